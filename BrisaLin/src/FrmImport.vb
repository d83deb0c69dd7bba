' Lets the user pick an Excel workbook and a target year, then imports the workbook into that
' year. CmdOK_Click checks the path and the year, looks up the locale of the farm that owns the
' year, and passes the file to importSpreadsheet_Access, which uses Access automation to copy the
' sheet into ImportDynamicFieldsTable. DoImportQueries runs only when that function returns True,
' followed by RunAllCalculations in the normal case. Both calls use the presence flags that the
' YearID setter loaded from Year_get, so YearID must be set before OK is pressed. Whenever the
' path text changes, it is saved to Settings.ImportPath.
Option Strict Off
Option Explicit On
Imports ADODB
Imports ElriDor
Imports ElriDor.ClsGlobal

Friend Class FrmImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the target year. It stays 0 until YearID is set, and CmdOK_Click refuses to import
    ''' while it is 0 or less.
    ''' </summary>
    Private mlYearID As Integer
	''' <summary>
	''' The YearID setter copies these presence flags from the Year_get row, and they are passed
	''' unchanged to DoImportQueries and RunAllCalculations. If Year_get returns no row, they keep
	''' their earlier values.
	''' </summary>
	Private mbCrop As Boolean
	Private mbOther As Boolean
	Private mbSheep As Boolean
	Private mbDairy As Boolean
	Private mbBeef As Boolean
	Private mbOther2 As Boolean
	Private mbStockRec As Boolean
    ''' <summary>
    ''' CmdOK_Click sets this to False at its start, after the YearID setter has read it from
    ''' LongAccountsFlag.
    ''' </summary>
    Private mbFertRec As Boolean

    ''' <summary>
    ''' Locale of the farm that owns the chosen year, filled in by CmdOK_Click. It is an empty
    ''' string when the database field is Null.
    ''' </summary>
    Dim msLocaleID As String = ""
    Dim fY As FrmYears

    ''' <summary>
    ''' True only while InitializeComponent runs, so text set by the designer does not cause a
    ''' settings save in TxtSpreadsheet_TextChanged.
    ''' </summary>
    Private isInitializingComponent As Boolean = True
    Public Sub New()

        MyBase.New()
        isInitializingComponent = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializingComponent = False

    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it has closed.
    ''' </summary>
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Stores the check state as "1" or "0" under BRISALIN/Settings/Office2000Warning.
    ''' frmImport_Load reads it back with "1" as the default.
    ''' </summary>
    Private Sub ChkShowOffice2000Warning_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkShowOffice2000Warning.CheckStateChanged
        If ChkShowOffice2000Warning.CheckState = System.Windows.Forms.CheckState.Checked Then
            SaveSetting("BRISALIN", "Settings", "Office2000Warning", "1")
        Else
            SaveSetting("BRISALIN", "Settings", "Office2000Warning", "0")
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdLocationDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdLocationDB.Click
        On Error GoTo LocationDB_Error1
        Dim openFile As OpenFileDialog = New OpenFileDialog

        Dim strFilter As String
        Dim sInitDir As String
        Dim sFileName As String

        strFilter = "Microsoft Excel (.xlsx)|*.xlsx|Microsoft Excel (.xls)|*.xls"

        ' Splits the current path at its last backslash. For C:\Data\farm.xlsx the index is 7, so
        ' the first 8 characters, C:\Data\, become the start folder and the remaining 9
        ' characters, farm.xlsx, become the file name. With no backslash the index is -1, which
        ' gives an empty folder and the whole text as the name.
        sInitDir = TxtSpreadsheet.Text.Substring(0, Math.Min(TxtSpreadsheet.Text.Length, If(TxtSpreadsheet.Text = "" And 0, 0, TxtSpreadsheet.Text.LastIndexOf("\") + 1)))
        sFileName = TxtSpreadsheet.Text.Substring(TxtSpreadsheet.Text.Length - Math.Min(TxtSpreadsheet.Text.Length, Len(TxtSpreadsheet.Text) - If(TxtSpreadsheet.Text = "" And 0, 0, TxtSpreadsheet.Text.LastIndexOf("\") + 1)))

        With openFile
            .InitialDirectory = sInitDir
            .FileName = sFileName
            .Filter = strFilter
            .Title = "Select Spreadsheet.."

            ' The text box changes only on OK, and that change also saves the path through
            ' TxtSpreadsheet_TextChanged.
            If .ShowDialog = DialogResult.OK Then
                TxtSpreadsheet.Text = .FileName
            End If
        End With

Err_CmdLocationDB_Click:
        Exit Sub

' Any dialog error resets the cursor, is logged, and resumes at the exit label.
LocationDB_Error1:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume Err_CmdLocationDB_Click
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click

        Dim sSSName As String = ""
        Dim adoRst As Recordset
        Dim sProductName As String

    On Error GoTo Error_Handler

        sSSName = TxtSpreadsheet.Text
        mbFertRec = False

        sProductName = TranslationHelper.TranslateIfNecessary(Application.ProductName)
        ' Or evaluates both sides, so a blank name also fails the File.Exists test.
        If Not System.IO.File.Exists(sSSName) Or sSSName.Trim = "" Then
            'Locate an Existing Spreadsheet before Importing...
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Locate an Existing Spreadsheet before Importing..."), sProductName,
            MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' YearID returns mlYearID, which only the YearID setter assigns.
        If TxtYearName.Text.Trim() = "" Or YearID <= 0 Then
            'Locate an Existing Year to Import into...
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Locate an Existing Year to Import into..."), sProductName,
            MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Are you sure you want to import into Year: '{0}'. " _
                                         + "The import will overwrite data in the Year if it is already populated."), TxtYearName.Text), sProductName,
                           MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        adoRst = New Recordset
        ' The locale comes from the Farm row joined to the chosen year. The cursor is forward-only
        ' because only the first row is read.
        adoRst.Open("Select LocaleID From [Farm] INNER JOIN [Year] On [Farm].Id = [Year].FarmID " _
                  & "Where [Year].Id = " & mlYearID, ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockBatchOptimistic, CommandTypeEnum.adCmdText)

        With adoRst
            If .EOF Then

                'Could not find that Year in the database. Please re-select the Year
                MessageBox.Show(TranslationHelper.TranslateIfNecessary("Could not find that Year in the database. " _
                                                  + "Please re-select the Year"), sProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                ' Appending "" turns a Null LocaleID into an empty string.
                msLocaleID = .Fields(0).Value & ""

            End If
        End With

        ' Nothing else runs unless the workbook reached ImportDynamicFieldsTable. On False the
        ' form simply closes, because importSpreadsheet_Access has already shown or logged the
        ' reason.
        If importSpreadsheet_Access(sSSName) = True Then
            ' The token table for the locale is loaded before the import queries run. DoEvents
            ' lets pending window messages be handled before the form hides.
            ElriDorclsGlobal_definst.GetTokenExchangeTable(msLocaleID, "", "")
            System.Windows.Forms.Application.DoEvents()

            Me.Hide()
            DoImportQueries(mlYearID, msLocaleID, mbDairy, mbSheep, mbBeef, mbOther, mbOther2, mbCrop, mbStockRec, False, mbFertRec, False)

            ' When both DebugMode and Reserved are set, the calculations are skipped and only the
            ' import queries have run.
            If ElriDorclsGlobal_definst.Settings.DebugMode And ElriDorclsGlobal_definst.Settings.Reserved Then

                MessageBox.Show(TranslationHelper.TranslateIfNecessary("The spreadsheet has been imported into the Year table sucessfully. " _
                                                  + "No Calcs Run."), sProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Else
                ' The success message appears only when RunAllCalculations returns True, but the
                ' form closes either way.
                If RunAllCalculations(mlYearID, msLocaleID, mbDairy, mbSheep, mbBeef, mbOther, mbOther2, mbCrop, mbStockRec, mbFertRec, True, "") Then
                    MessageBox.Show(TranslationHelper.TranslateIfNecessary("The spreadsheet has been imported into the Year table sucessfully."), sProductName,
                  MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

        End If

        Me.Close()

        Exit Sub

' Any error in the sequence is logged with its Erl line number, and the sub exits without closing
' the form. If the failure came after Me.Hide, the form stays hidden but open.
Error_Handler:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & _
           "cmdOK_Click" & vbCr & "Line Number: " & Erl, vbCritical)

        Exit Sub

        Resume Next

    End Sub

    Private Function importSpreadsheet_Access(ByVal sSSName As String) As Boolean

        Dim AccessObject_Renamed As Microsoft.Office.Interop.Access.Application

        importSpreadsheet_Access = False

        ' AccessObject("") supplies the Access automation instance. The wait cursor stays on until
        ' the error_handler label resets it, and every exit path passes through that label.
        AccessObject_Renamed = AccessObject("")
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim CurrentAutomationSecurity As Integer

        ' The version check and the security change run under Resume Next, so a missing or older
        ' Access does not stop the function here. For version 11 or later, the current
        ' AutomationSecurity is saved so it can be restored after the transfer.
        On Error Resume Next
        If Val(AccessObject_Renamed.SysCmd(Microsoft.Office.Interop.Access.AcSysCmdAction.acSysCmdAccessVer, System.Reflection.Missing.Value, System.Reflection.Missing.Value)) >= 11 Then
            CurrentAutomationSecurity = AccessObject_Renamed.Application.AutomationSecurity
            AccessObject_Renamed.Application.AutomationSecurity = Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityLow
        End If
        On Error GoTo Error_Handler2
        ' This Nothing test comes after the guarded calls above, so a missing Access instance
        ' reaches this message rather than raising an error.
        If AccessObject_Renamed Is Nothing Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("You need Access present"), TranslationHelper.TranslateIfNecessary(Application.ProductName))
        Else

            ' Copy data from the spreadsheet.
            With AccessObject_Renamed
                ' Removes the table left by a previous import, so TransferSpreadsheet builds it
                ' again.
                .DoCmd.DeleteObject(Microsoft.Office.Interop.Access.AcObjectType.acTable, "ImportDynamicFieldsTable")

                ' The format follows the extension. Only names ending in lower-case .xls use the
                ' Excel 97-2003 type, and every other name uses Excel 12 XML.
                Dim ssType As Microsoft.Office.Interop.Access.AcSpreadSheetType = Microsoft.Office.Interop.Access.AcSpreadSheetType.acSpreadsheetTypeExcel12Xml
                If sSSName.EndsWith(".xls") Then ssType = Microsoft.Office.Interop.Access.AcSpreadSheetType.acSpreadsheetTypeExcel8

                ' HasFieldNames is True, so the first row supplies the column names. Only the
                ' range ImportDynamicFieldsQry$ is read.
                .DoCmd.TransferSpreadsheet(Microsoft.Office.Interop.Access.AcDataTransferType.acImport, ssType, _
                    "ImportDynamicFieldsTable", sSSName, True, "ImportDynamicFieldsQry$")
            End With

            If Val(AccessObject_Renamed.SysCmd(Microsoft.Office.Interop.Access.AcSysCmdAction.acSysCmdAccessVer, System.Reflection.Missing.Value, System.Reflection.Missing.Value)) >= 11 Then
                AccessObject_Renamed.Application.AutomationSecurity = CurrentAutomationSecurity
            End If

            ' acQuitSaveAll saves the objects Access has open before it exits.
            AccessObject_Renamed.Quit(Microsoft.Office.Interop.Access.AcQuitOption.acQuitSaveAll)

            AccessObject_Renamed = Nothing

            importSpreadsheet_Access = True
        End If

error_handler:
        Me.Cursor = System.Windows.Forms.Cursors.Default

        Exit Function

' The result is set to False first. Error 7874 resumes at the statement after the failing one, so
' the remaining steps still run and can set the result back to True. Any other error is logged and
' jumps to error_handler to restore the cursor.
Error_Handler2:
        importSpreadsheet_Access = False
        If Err.Number = 7874 Then Resume Next
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & _
           "ImportSpreadsheet" & vbCr & "Line Number: " & Erl & vbCrLf & _
           "Check the spreadsheet is not already open.. Close it and retry if it is.", vbCritical)
        GoTo error_handler

        Resume Next

    End Function
    ''' <summary>
    ''' Hides this form and shows FrmYears non-modally, with ImportMode set and this form passed as
    ''' ImportForm.
    ''' </summary>
    Private Sub CmdYears_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdYears.Click
        Me.Hide()
        ' Under Mono, hiding a modal dialog ends it but leaves the forms it disabled disabled.
        For Each frm As Form In Application.OpenForms : frm.Enabled = True : Next
        fY = New FrmYears
        fY.ImportMode = True
        fY.ImportForm = Me
        fY.Show()
    End Sub

    ''' <summary>
    ''' Setting the year also reloads the import flags for it, while reading it returns the stored
    ''' id.
    ''' </summary>
    Public Property YearID() As Integer
        Get
            YearID = mlYearID
        End Get
        Set(ByVal Value As Integer)
            Dim adoCmd As ADODB.Command
            Dim adoRst As ADODB.Recordset

            'Store the YearID and the YearRec
            mlYearID = Value

            'load the year-table info. This tells us which tables to import into the database..
            adoCmd = New ADODB.Command
            adoCmd.CommandText = "Year_get"
            adoCmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            ' Year_get receives the id as its only parameter, and the -1 leaves the command
            ' options unspecified.
            adoRst = adoCmd.Execute(, New Object() {mlYearID}, -1)

            ' With no row, the flags keep their previous values even though mlYearID already holds
            ' the new id.
            If Not adoRst.EOF Then
                'Set the booleans for whether the parent tables are present.
                mbDairy = adoRst.Fields("DairyPresent").Value
                mbSheep = adoRst.Fields("SheepPresent").Value
                mbBeef = adoRst.Fields("BeefPresent").Value
                mbOther = adoRst.Fields("OtherPresent").Value
                mbOther2 = adoRst.Fields("Other2Present").Value
                mbCrop = adoRst.Fields("CropPresent").Value
                mbStockRec = adoRst.Fields("UseStockReconciliation").Value
                mbFertRec = adoRst.Fields("LongAccountsFlag").Value
            End If
            adoRst.Close()
            adoRst = Nothing

        End Set
    End Property

    ''' <summary>
    ''' Only sets the displayed name. CmdOK_Click uses it for the blank check and for the
    ''' confirmation text.
    ''' </summary>
    Public WriteOnly Property YearName() As String
        Set(ByVal sName As String)
            TxtYearName.Text = sName
        End Set
    End Property

    Private Sub frmImport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' A missing setting counts as "1", so the box starts checked unless "0" was stored.
        If Val(GetSetting("BRISALIN", "Settings", "Office2000Warning", "1")) = 0 Then
            ChkShowOffice2000Warning.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ChkShowOffice2000Warning.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' The box is hidden when OfficeXPInst is stored as 1.
        ChkShowOffice2000Warning.Visible = Not (Val(GetSetting("BRISALIN", "Settings", "OfficeXPInst", "0")) = 1)

        ' Dir returns an empty string when ImportPath names no existing file. In that case the
        ' default is the database path with .mdb replaced, so C:\Farm\data.mdb becomes
        ' C:\Farm\dataImport.xlsx.
        If Dir(ElriDorclsGlobal_definst.Settings.ImportPath) = "" Then

            ' The flag was already cleared in the constructor, so this assignment, like the one in
            ' the Else branch, also saves the path through TxtSpreadsheet_TextChanged.
            TxtSpreadsheet.Text = ElriDorclsGlobal_definst.Settings.Database.Trim().Replace(".mdb", "Import.xlsx")
        Else
            TxtSpreadsheet.Text = ElriDorclsGlobal_definst.Settings.ImportPath.Trim
        End If

        TranslateFormIfNecessary()

        isInitializingComponent = False
    End Sub

    ''' <summary>
    ''' Replaces each caption with its translation, in place.
    ''' </summary>
    Private Sub TranslateFormIfNecessary()
        ChkShowOffice2000Warning.Text = TranslationHelper.TranslateIfNecessary(ChkShowOffice2000Warning.Text)
        CmdYears.Text = TranslationHelper.TranslateIfNecessary(CmdYears.Text)
        CmdLocationDB.Text = TranslationHelper.TranslateIfNecessary(CmdLocationDB.Text)
        CmdCancel.Text = TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
        CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        Label2.Text = TranslationHelper.TranslateIfNecessary(Label2.Text)
        LblExplanation.Text = TranslationHelper.TranslateIfNecessary(LblExplanation.Text)
        Label1.Text = TranslationHelper.TranslateIfNecessary(Label1.Text)
        Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub

    Private Sub TxtSpreadsheet_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSpreadsheet.TextChanged
        ' Every change to the path, whether typed or chosen in the dialog, is written to
        ' Settings.ImportPath and saved at once.
        If Not isInitializingComponent Then
            ElriDorclsGlobal_definst.Settings.ImportPath = TxtSpreadsheet.Text
            ElriDorclsGlobal_definst.Settings.Save()
        End If
    End Sub
End Class
