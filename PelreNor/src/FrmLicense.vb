' Shows a license price dialog. The user picks a locale, and the form looks up that locale's row
' in the LicenseSettings table and works out the cost per license, subtotal, tax and total for the
' number of licenses typed in. Loading fills the locale list from that table, and each later
' choice runs one query and writes the results into the indexed text boxes and labels. OK, Cancel
' or closing the window sets BlnCancelled, which the caller reads once the dialog ends. The
' handlers reach controls only through the TxtDetails and LblDetails arrays, so the Initialize
' methods must fill those arrays first.
Imports ElriDor.ClsGlobal
Imports ElriDor.ClsSettings

Friend Class FrmLicense
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True after Cancel or a user close with no dialog result set, and false after OK.
    ''' </summary>
    Public BlnCancelled As Boolean
    ''' <summary>
    ''' Two decimals with digit grouping, so 1234.5 shows as 1,234.50 under a display format that
    ''' groups with commas.
    ''' </summary>
    Private Const numberFormat As String = "#,##0.00"

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    Public Sub InitializeLine1()
        Line1(1) = _Line1_1
        Line1(0) = _Line1_0
    End Sub

    ''' <summary>
    ''' Index slots as the handlers use them: 0 is the license count, 1 the cost per license, 2 the
    ''' subtotal, 3 the tax and 4 the total.
    ''' </summary>
    Public Sub InitializeTxtDetails()
        TxtDetails(4) = _txtDetails_4
        TxtDetails(3) = _txtDetails_3
        TxtDetails(2) = _txtDetails_2
        TxtDetails(1) = _txtDetails_1
        TxtDetails(0) = _txtDetails_0
    End Sub

    Public Sub InitializeLblDetails()
        LblDetails(8) = _lblDetails_8
        LblDetails(7) = _lblDetails_7
        LblDetails(6) = _lblDetails_6
        LblDetails(1) = _lblDetails_1
        LblDetails(5) = _lblDetails_5
        LblDetails(4) = _lblDetails_4
        LblDetails(3) = _lblDetails_3
        LblDetails(2) = _lblDetails_2
        LblDetails(0) = _lblDetails_0
    End Sub

    Private Sub CboLocale_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboLocale.SelectedIndexChanged
        On Error GoTo ErrHand

        Dim loclRS As ADODB.Recordset
        Dim loclCostPerLicense As Double
        Dim loclTotal As Double
        Dim loclTaxDesc As String
        Dim loclTaxRate As Double
        Dim loclTaxable As Boolean
        Dim loclCurrency As String
        Dim loclNoLicenses As Double

        loclRS = New ADODB.Recordset
        ' Single quotes in the locale are doubled so the name stays inside the SQL string literal.
        loclRS.Open("SELECT * FROM LicenseSettings WHERE Locale='" & Replace(CboLocale.Text, "'", "''") & "'", ElriDorclsGlobal_definst.ADOGlobalConn, , , ADODB.CommandTypeEnum.adCmdText)

        ' Stored values are parsed with the saving format provider, and the typed count with the
        ' display provider.
        loclCostPerLicense = ElriDor.ClsGlobal.DoubleParse(CStr(loclRS.Fields("Amount").Value), ConstFormatProviderForSaving, 0)
        loclTaxDesc = CStr(loclRS.Fields("TaxDesc").Value)
        loclTaxRate = ElriDor.ClsGlobal.DoubleParse(CStr(loclRS.Fields("TaxRate").Value), ConstFormatProviderForSaving, 0)
        loclTaxable = CBool(loclRS.Fields("Taxable").Value)
        loclCurrency = CStr(loclRS.Fields("Currency").Value)
        loclNoLicenses = ElriDor.ClsGlobal.DoubleParse(TxtDetails(0).Text, ConstFormatProviderForDisplay, 0)

        ' For example, 3 licenses at 50 give a subtotal of 150.
        loclTotal = loclCostPerLicense * loclNoLicenses

        TxtDetails(1).Text = loclCostPerLicense.ToString(numberFormat, ConstFormatProviderForDisplay)
        TxtDetails(2).Text = loclTotal.ToString(numberFormat, ConstFormatProviderForDisplay)

        LblDetails(3).Text = loclTaxDesc
        ' Tax is shown even when the locale is not taxable, so 150 at a rate of 0.2 shows 30.00.
        TxtDetails(3).Text = (loclTotal * loclTaxRate).ToString(numberFormat, ConstFormatProviderForDisplay)
        ' If taxable, the total is 150 * 1.2 = 180.00. Otherwise it equals the subtotal, 150.00.
        If loclTaxable Then
            'add tax
            TxtDetails(4).Text = (loclTotal * (1.0# + loclTaxRate)).ToString(numberFormat, ConstFormatProviderForDisplay)
        Else
            TxtDetails(4).Text = loclTotal.ToString(numberFormat, ConstFormatProviderForDisplay)
        End If

        ' Every currency label gets the selected locale's currency.
        LblDetails(5).Text = loclCurrency
        LblDetails(6).Text = loclCurrency
        LblDetails(7).Text = loclCurrency
        LblDetails(8).Text = loclCurrency

        loclRS.Close()
        Exit Sub
ErrHand:
        ' The error is logged, and execution carries on at the statement after the one that
        ' failed.
        RecordError(Err.Description, MsgBoxStyle.Critical)
        Resume Next
    End Sub


    ''' <summary>
    ''' Setting DialogResult ends the dialog and keeps the form alive so the caller can read
    ''' BlnCancelled.
    ''' </summary>
    Private Sub Cmdcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdcancel.Click
        BlnCancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOk.Click
        ' OK clears any flag left over from an earlier close.
        BlnCancelled = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub frmLicense_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHand

        Dim OldCursor As System.Windows.Forms.Cursor
        Dim RstLicenseSettings As ADODB.Recordset
        ' Kept so the cursor can be restored when the load finishes.
        OldCursor = Me.Cursor

        LoadFormSettings(My.Application.Info.Title, Me, 5505, 2640, 4500, 4965)
        RstLicenseSettings = New ADODB.Recordset
        ' Opens the whole table directly, and each row's Locale becomes one list entry in table
        ' order.
        RstLicenseSettings.Open("LicenseSettings", ElriDorclsGlobal_definst.ADOGlobalConn, , , ADODB.CommandTypeEnum.adCmdTableDirect)
        Do While Not RstLicenseSettings.EOF
            CboLocale.Items.Add(RstLicenseSettings.Fields("Locale").Value)
            RstLicenseSettings.MoveNext()
        Loop
        RstLicenseSettings.Close()
ExitHere:
        Me.Cursor = OldCursor
        Exit Sub
ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Private Sub frmLicense_FormClosing(ByVal eventSender As Object, _
         ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Read here and written back at the end, so this handler never changes whether the close
        ' goes ahead.
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Closing the window counts as cancelling, but other close reasons keep the value already
        ' set, and so does the close that ends the dialog after OK or Cancel.
        If eventArgs.CloseReason = CloseReason.UserClosing And Me.DialogResult = System.Windows.Forms.DialogResult.None Then
            BlnCancelled = True
        End If
        ' Runs on every close, so LoadFormSettings can restore these settings the next time the
        ' form loads.
        SaveFormSettings(My.Application.Info.Title, Me)

        eventArgs.Cancel = Cancel
    End Sub

End Class
