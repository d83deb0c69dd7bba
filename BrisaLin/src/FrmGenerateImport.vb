' Builds an import spreadsheet from the application's database, then formats it for data entry. On
' OK, the user picks a save path that defaults to the database file's name. Access automation
' exports the query "ImportDynamicFieldsQry" to that path. Excel automation then reopens the file
' to freeze the header, name the data block "ImportRange", unlock one column and protect the
' sheet. Formatting runs only when the export reports success. The form also keeps a checkbox in
' step with the registry value "Office2000Warning".
Imports ElriDor
Imports ElriDor.ClsGlobal

Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Office.Interop
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Friend Class FrmGenerateImport
    Inherits System.Windows.Forms.Form
    'This form will not open a spreadsheet for import

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Disposes the form as soon as it has closed.
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Writes the checkbox state to the registry as "1" or "0", and the Load handler reads it back
    ''' the next time the form opens.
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

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        Dim sSSName As String = ""

        On Error GoTo ErrLabel
        ' Replace is case-sensitive, so "C:\Data\Brisa.mdb" becomes "C:\Data\BrisaImport.xlsx",
        ' while a name ending in ".MDB" is left unchanged.
        sSSName = UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database.Replace(".mdb", "Import.xlsx")
        sSSName = SaveDialog("Microsoft Excel (.xlsx)|*.xlsx|Microsoft Excel (.xls)|*.xls", "Save Import Spreedsheet To...", sSSName)

        ' An empty name skips both steps. Formatting is attempted only when the export returns
        ' True.
        If sSSName <> "" Then
            If Me.exportSpreadsheet_Access(sSSName) Then
                formatSpreadsheet(sSSName)
            End If
        End If
' The form closes on success, on cancel and after an error alike.
ExitHere:
        Me.Close()
        Exit Sub
ErrLabel:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "cmdOK_Click" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Resume ExitHere
        Resume Next
    End Sub

    Private Function exportSpreadsheet_Access(ByVal sSSName As String) As Boolean

        Dim vFlag As Integer
        Dim xAccess As Access.Application
        Dim xSSH As Access.AcSpreadSheetType

        Dim sRoot As String = ""
        xAccess = BasStartup.AccessObject(sRoot)

        Me.Cursor = Cursors.WaitCursor
        ' Val reads the version string numerically, so "12.0" gives 12. For version 11 or later,
        ' the current AutomationSecurity is kept in vFlag and lowered for the export, then
        ' restored after the transfer.
        If Not xAccess Is Nothing AndAlso Val(CStr(xAccess.SysCmd(Access.AcSysCmdAction.acSysCmdAccessVer))) >= 11 Then
            vFlag = xAccess.Application.AutomationSecurity
            xAccess.Application.AutomationSecurity = Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityLow
        End If
        On Error GoTo ErrHand
        If xAccess Is Nothing Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("You need to have Access installed in order to use the import facility for BrisaLin."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Any existing file at the target path is deleted first, so the export writes a new
            ' file.
            If Dir(sSSName) <> "" Then System.IO.File.Delete(sSSName)
            ' The format follows the extension: a name ending in ".xls" uses the Excel 8 format,
            ' and anything else, including ".XLS" in capitals, uses the Excel 12 XML format.
            xSSH = Access.AcSpreadSheetType.acSpreadsheetTypeExcel12Xml
            If sSSName.EndsWith(".xls") Then
                xSSH = Access.AcSpreadSheetType.acSpreadsheetTypeExcel8
            End If

            xAccess.DoCmd.TransferSpreadsheet(Microsoft.Office.Interop.Access.AcDataTransferType.acExport, xSSH, "ImportDynamicFieldsQry", sSSName)

            If Val(CStr(xAccess.SysCmd(Access.AcSysCmdAction.acSysCmdAccessVer))) >= 11 Then
                xAccess.Application.AutomationSecurity = CType(vFlag, Microsoft.Office.Core.MsoAutomationSecurity)
            End If

            ' Quits Access and saves all changes.
            xAccess.Quit(Microsoft.Office.Interop.Access.AcQuitOption.acQuitSaveAll)
            'release object
            xAccess = Nothing
            ' This is the only path that sets True. When Access is unavailable the function keeps
            ' its default of False, so the caller skips formatting.
            exportSpreadsheet_Access = True
        End If

ExitHere:
        Me.Cursor = Cursors.Default
        Exit Function
ErrHand:
        ' Any error during the export makes the function return False.
        exportSpreadsheet_Access = False
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "ExportSpreadsheet" & vbCr & "Line Number: " & Erl() & vbCrLf & "Check the spreadsheet is not already open.. Close it and retry if it is.", MsgBoxStyle.Critical)
        Resume ExitHere
        Resume Next
    End Function

    Private Function formatSpreadsheet(ByVal sSSName As String) As Boolean
        Dim objImportSS As Excel.Application = Nothing

        On Error GoTo ErrHand
        formatSpreadsheet = False
        Me.Cursor = Cursors.WaitCursor
        ' Dir returns an empty string when the file does not exist, for example when the export
        ' did not produce it.
        If Dir(sSSName) = "" Then
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("The spreadsheet: '{0}' is not available! Please re-try generating the import spreadsheet."), sSSName), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            objImportSS = BasStartup.GetExcel
            If objImportSS Is Nothing Then
                MessageBox.Show(TranslationHelper.TranslateIfNecessary("Excel must be installed and available for the import to work."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                With objImportSS.Application
                    ' Turns off Excel prompts while the workbook is reworked, and turns them back
                    ' on after the save.
                    .DisplayAlerts = False
                    .Workbooks.Open(sSSName)
                    .Rows("1:1").Select()

                    'Add some formatting
                    .Selection.AutoFormat(Format:=BasStartup.XlConsts.cxlRangeAutoFormatSimple, Number:=True, Font:=True, Alignment:=True, Border:=False, Pattern:=True, Width:=True)

                    ' Splitting at row 1 and then freezing panes keeps the header row visible
                    ' while scrolling.
                    With .ActiveWindow
                        .SplitColumn = 0
                        .SplitRow = 1
                    End With
                    .ActiveWindow.FreezePanes = True
                    .Cells.Select()
                    .Cells.EntireColumn.AutoFit()
                    .Rows("1:1").Select()
                    ' End to the right from row 1 reaches the last filled header cell, and that
                    ' cell's column is set to width 20.
                    .Selection.End(XlConsts.cxlToRight).Select()
                    .Selection.EntireColumn.ColumnWidth = 20

                    'Tweak column widths
                    .Columns("C:C").ColumnWidth = 16
                    .Columns("E:E").ColumnWidth = 30
                    .Columns("F:F").ColumnWidth = 9
                    .Visible = True

                    'Now lets make a Name for all the data so we can Add Validation to the Sheet
                    .Range("A1").Select()
                    ' Selects the contiguous block that starts at A1. It stops at the first empty
                    ' header cell and at the first empty cell below. That block becomes the
                    ' sheet-level name "ImportRange".
                    .Range(.Selection, .Selection.End(XlConsts.cxlToRight)).Select()
                    .Range(.Selection, .Selection.End(XlConsts.cxlToDown)).Select()
                    .ActiveSheet.Names.Add(Name:="ImportRange", RefersToR1C1:=.Range(.Selection.AddressLocal))
                    .Rows("1:1").Select()
                    'Unlock the additional cells before protecting the sheet
                    .Selection.End(XlConsts.cxlToRight).Offset(1, 0).Select()
                    ' Starting one row below the last header cell, selects down that column as far
                    ' as End down reaches. Only these cells are unlocked.
                    .Range(.Selection, .Selection.End(XlConsts.cxlToDown)).Select()
                    .Selection.Locked = False
                    ' Protects the sheet with no password, so locked cells are read-only and the
                    ' unlocked column stays editable.
                    .ActiveSheet.Protect(, True, True, True)
                    .ActiveWorkbook.Save()
                    .Visible = True
                    .DisplayAlerts = True
                End With
                'release object
                objImportSS = Nothing
                MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Spreadsheet has been saved to {0}"), sSSName), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                formatSpreadsheet = True
            End If
        End If
ExitHere:
        Me.Cursor = Cursors.Default
        Exit Function
ErrHand:
        ' When the Excel object was never obtained, the logged message says that Excel could not
        ' be started.
        If objImportSS Is Nothing Then
            RecordError("Excel could not be started.. " & vbCrLf & Err.Description & vbCr & vbCr & "Source: " & Err.Source & "FormatSpreadsheet" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
            Resume ExitHere
        Else
            RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "FormatSpreadsheet" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
            Resume ExitHere
        End If
        Resume Next
    End Function

    Private Sub frmGenerateImport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The default "1" means the checkbox starts checked until the user changes it.
        If Val(GetSetting("BRISALIN", "Settings", "Office2000Warning", "1")) = 0 Then
            ChkShowOffice2000Warning.CheckState = CheckState.Unchecked
        Else
            ChkShowOffice2000Warning.CheckState = CheckState.Checked
        End If

        ' The checkbox is hidden when the "OfficeXPInst" setting is 1.
        ChkShowOffice2000Warning.Visible = Not (Val(GetSetting("BRISALIN", "Settings", "OfficeXPInst", "0")) = 1) 'Setting will be 1 if an XP install.

        TranslateFormIfNecessary()
    End Sub

    ''' <summary>
    ''' Passes each caption on the form through the translation helper. The Load handler calls this
    ''' after setting the checkbox.
    ''' </summary>
    Private Sub TranslateFormIfNecessary()
        ChkShowOffice2000Warning.Text = TranslationHelper.TranslateIfNecessary(ChkShowOffice2000Warning.Text)
        CmdCancel.Text = TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
        CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        LblExplanation.Text = TranslationHelper.TranslateIfNecessary(LblExplanation.Text)
        Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub
End Class
