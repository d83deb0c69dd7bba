Imports System.Reflection
Imports ClosedXML.Excel

''' <summary>
''' File > Excel Mapped Import: FrmGenerateImport's export and formatting of ImportDynamicFieldsQry
''' (what its OK does after the save dialog), and FrmImport's OK (the sheet into
''' ImportDynamicFieldsTable, the import queries, the calculations), on a year of the database made
''' by make-data.sh. The message boxes the jobs show are answered OK by a timer on this thread.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    Private ReadOnly miYear As Integer
    Private ReadOnly msFolder As String
    Private ReadOnly msOldDatabase As String
    Private ReadOnly msOldConnection As String
    Private ReadOnly mMessages As New List(Of String)
    Private ReadOnly mTimer As System.Windows.Forms.Timer

    Public Sub New()
        ' The global connection as the test finds it.
        If Conn().State = ADODB.ObjectStateEnum.adStateOpen Then msOldConnection = Conn().ConnectionString
        Dim sDb As String = OpenNewDatabase()
        UseProgressControls()
        With UpgradeSupport.ElriDorclsGlobal_definst
            ' Access opens the database of the settings (BasStartup.AccessObject).
            msOldDatabase = .Settings.Database
            .Settings.Database = sDb
            .LoadStaticData()
        End With
        BasDynamicField.BuildDynamicFieldDataStructures()
        miYear = AddDairyYear()
        SetValue(miYear, 2001, "300")
        SetValue(miYear, 2002, "420")
        SetValue(miYear, 2005, "7.5")
        msFolder = Path.GetDirectoryName(sDb)

        mTimer = AnswerMessageBoxes(mMessages, Function(caption) DialogResult.OK)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
        UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database = msOldDatabase
        ' Left open on this test's database, the program's start (TestProgram) could not open its
        ' own; once the program runs, its connection is put back.
        If Conn().State = ADODB.ObjectStateEnum.adStateOpen Then Conn().Close()
        If msOldConnection IsNot Nothing AndAlso Application.OpenForms("FrmMain") IsNot Nothing Then Conn().Open(msOldConnection)
    End Sub

    <Fact>
    Public Sub GenerateBaseSpreadsheet_GivesTheQuerysRowsAndColumns()
        Dim sFile As String = Path.Combine(msFolder, "BrisaLinImport.xlsx")

        GenerateBaseSpreadsheet(sFile)

        Dim qry As ADODB.Recordset = Conn().Execute("SELECT * FROM ImportDynamicFieldsQry")
        Using wb As New XLWorkbook(sFile)
            ' The sheet FrmImport reads back as the range "ImportDynamicFieldsQry$".
            Dim ws As IXLWorksheet = wb.Worksheet("ImportDynamicFieldsQry")
            For c As Integer = 0 To qry.Fields.Count - 1
                Assert.Equal(qry.Fields(c).Name, ws.Cell(1, c + 1).GetString())
            Next
            Assert.True(ws.Cell(1, qry.Fields.Count + 1).IsEmpty())
            Dim r As Integer = 2
            Do Until qry.EOF
                For c As Integer = 0 To qry.Fields.Count - 1
                    Assert.Equal(CStr(qry.Fields(c).Value & ""), ws.Cell(r, c + 1).GetFormattedString())
                Next
                r += 1
                qry.MoveNext()
            Loop
            Assert.True(r > 2)
            Assert.True(ws.Row(r).IsEmpty())

            ' Formatted by Excel: the header row frozen, ImportRange over the whole block, the sheet
            ' protected with only the last (Value) column open to edits.
            Assert.Equal(1, ws.SheetView.SplitRow)
            Dim name As IXLDefinedName = Nothing
            Assert.True(wb.DefinedNames.TryGetValue("ImportRange", name))
            Assert.Equal(r - 1, name.Ranges.First().RowCount())
            Assert.Equal(qry.Fields.Count, name.Ranges.First().ColumnCount())
            Assert.True(ws.IsProtected)
            Assert.False(ws.Cell(2, qry.Fields.Count).Style.Protection.Locked)
            Assert.True(ws.Cell(2, qry.Fields.Count - 1).Style.Protection.Locked)
        End Using
    End Sub

    <Fact>
    Public Sub ImportSpreadsheet_WritesTheChangedValueIntoTheYearAndRunsTheCalculations()
        Dim sFile As String = FilledInSpreadsheet()

        ImportIntoTheYear(sFile)

        ' The question before the import and the success message after it: no error box.
        Assert.Equal(2, mMessages.Count)
        Assert.StartsWith("Are you sure you want to import into Year: '2025 Actual'", mMessages(0))
        Assert.Equal("The spreadsheet has been imported into the Year table sucessfully.", mMessages(1))
        ' Cows milked changed from 300, other income typed into a field the year did not hold yet.
        Assert.Equal("350", StoredValue(miYear, 2001))
        Assert.Equal("5000", StoredValue(miYear, 2102))
        ' A blank Value cell leaves the year's value as it was.
        Assert.Equal("420", StoredValue(miYear, 2002))
        ' The calculations ran on the imported figures: total milk solids (2003 = 2001*2002) and
        ' total income (2103 = milk revenue 2101 + other income 2102).
        Assert.Equal("147000", StoredValue(miYear, 2003))
        Assert.Equal("1107500", StoredValue(miYear, 2103))
        Assert.False(IsDBNull(Conn().Execute("SELECT Modified FROM [Year] WHERE ID = " & miYear).Fields(0).Value))
    End Sub

    <Fact>
    Public Sub ImportSpreadsheet_NoEarlierImportTable_StillImports()
        Dim sFile As String = FilledInSpreadsheet()
        ' Access's error 7874 (no table to delete) is passed over.
        Conn().Execute("DROP TABLE ImportDynamicFieldsTable")

        ImportIntoTheYear(sFile)

        Assert.Equal(2, mMessages.Count)
        Assert.Equal("350", StoredValue(miYear, 2001))
    End Sub

    <Fact>
    Public Sub ImportSpreadsheet_NoYearChosen_ImportsNothing()
        Dim sFile As String = FilledInSpreadsheet()
        Dim frm As New FrmImport
        frm.TxtSpreadsheet.Text = sFile

        CallPrivate(frm, "CmdOK_Click", frm.CmdOK, EventArgs.Empty)

        Assert.Equal({"Locate an Existing Year to Import into..."}, mMessages.ToArray())
        Assert.Equal("300", StoredValue(miYear, 2001))
    End Sub

    ''' <summary>The base spreadsheet with the farm's figures typed into its Value column.</summary>
    Private Function FilledInSpreadsheet() As String
        Dim sFile As String = Path.Combine(msFolder, "FarmImport.xlsx")
        GenerateBaseSpreadsheet(sFile)
        Using wb As New XLWorkbook(sFile)
            For Each row As IXLRow In wb.Worksheet("ImportDynamicFieldsQry").RowsUsed().Skip(1)
                Select Case row.Cell(1).GetValue(Of Integer)()
                    Case 2001 : row.Cell(6).Value = 350.0
                    Case 2102 : row.Cell(6).Value = 5000.0
                End Select
            Next
            wb.Save()
        End Using
        mMessages.Clear()
        Return sFile
    End Function

    ''' <summary>FrmGenerateImport's OK once the save dialog has given the file name.</summary>
    Private Sub GenerateBaseSpreadsheet(ByVal sFile As String)
        Using frm As New FrmGenerateImport
            Assert.True(CBool(CallPrivate(frm, "exportSpreadsheet_Access", sFile)))
            Assert.True(CBool(CallPrivate(frm, "formatSpreadsheet", sFile)))
        End Using
    End Sub

    ''' <summary>FrmImport's OK with the file and the year chosen (as FrmYears hands the year back).</summary>
    Private Sub ImportIntoTheYear(ByVal sFile As String)
        Dim frm As New FrmImport
        frm.TxtSpreadsheet.Text = sFile
        frm.YearID = miYear
        frm.YearName = "2025 Actual"
        CallPrivate(frm, "CmdOK_Click", frm.CmdOK, EventArgs.Empty)
    End Sub

    Private Shared Function CallPrivate(ByVal obj As Object, ByVal sName As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(obj, args)
    End Function

End Class
