' Saves this control's per-year settings to the database through ADO. The license type, the
' combined four-year market flag and the currency conversion rate are each kept as a dynamic-field
' row keyed by YearID and a DynamicFieldID. When no row exists one is added, otherwise the
' existing row is updated. The area allowance is written to the Farm row instead. Three of the
' routines skip writing while mbLoading is True and need a positive mlYearID, and errors are
' passed to RecordError.
Imports System.Globalization
Imports ElriDor.ClsGlobal

Partial Public Class YearControl
    Inherits System.Windows.Forms.UserControl

#Region "FlexGrid Variables"

#End Region

#Region "Public Properties"

#End Region

    Private Sub saveLicenseType()

        On Error GoTo ErrorHandler
        If (mbLoading = True) Then Exit Sub

        ' The first checked box wins, tested in the order 6, 5, 4, so with boxes 6 and 4 both
        ' checked the Full Upgrade text is saved, and with none checked the full-license text is
        ' saved.
        Select Case True
            Case ChkCheckboxes(6).CheckState = CheckState.Checked
                ' Full Upgrade
                msLicenseType = Const_UpgradeToFullText
            Case ChkCheckboxes(5).CheckState = CheckState.Checked
                ' Upgrade to Physical
                msLicenseType = Const_UpgradeToPhysicalText
            Case ChkCheckboxes(4).CheckState = CheckState.Checked
                ' Annual Report
                msLicenseType = Const_AnnualReportText
            Case Else
                msLicenseType = Const_FullLicenseText
        End Select

        If mlYearID > 0 Then
            Dim rsLicenseTypeLoad As New ADODB.Recordset
            rsLicenseTypeLoad.Open(LicenseTypeSQL(mlYearID), UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' EOF means this year has no license-type row yet, so a new one is created and keyed
            ' before the value is assigned.
            If rsLicenseTypeLoad.EOF Then
                rsLicenseTypeLoad.AddNew()
                rsLicenseTypeLoad("DynamicFieldID").Value = 11352
                rsLicenseTypeLoad("YearID").Value = mlYearID
            End If
            rsLicenseTypeLoad(C_RSFldLicenseType).Value = msLicenseType
            ' With adLockBatchOptimistic, edits stay in the local recordset until UpdateBatch
            ' sends them to the database.
            rsLicenseTypeLoad.UpdateBatch()
            rsLicenseTypeLoad = Nothing
        End If
        Exit Sub
ErrorHandler:
        RecordError(Err.Description & vbCr & vbCr & _
        "Source: " & Err.Source & "SaveLicenseType" & vbCr & _
        "Line Number: " & Erl(), MsgBoxStyle.Critical)
        ' Resume Next carries on at the statement after the one that failed, so the remaining
        ' steps still run.
        Resume Next
    End Sub

    Private Sub saveHasCombined4YearMarket()
        On Error GoTo LocalErr
        If mbLoading = True Then Exit Sub


        If mlYearID > 0 Then
            Dim rsCombined4YearMarketLoad As New ADODB.Recordset()
            rsCombined4YearMarketLoad.Open(HasCombined4YearMarketSQL(mlYearID), UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            If rsCombined4YearMarketLoad.EOF Then
                rsCombined4YearMarketLoad.AddNew()
                rsCombined4YearMarketLoad("DynamicFieldID").Value = 11355
                rsCombined4YearMarketLoad("YearID").Value = mlYearID
                rsCombined4YearMarketLoad(C_RSFldHasCombined4YearMarket).Value = mbHasCombined4YearMarket
            End If
            ' The write happens when the field holds a value (a new row has just been given one) or
            ' mbHasCombined4YearMarket is True, so a cleared option is stored as False.
            If rsCombined4YearMarketLoad(C_RSFldHasCombined4YearMarket).Value & "" <> "" Or mbHasCombined4YearMarket Then
                ' Concatenating with an empty string stores the Boolean as its text form.
                rsCombined4YearMarketLoad(C_RSFldHasCombined4YearMarket).Value = mbHasCombined4YearMarket & ""
                rsCombined4YearMarketLoad.UpdateBatch()
            End If
            rsCombined4YearMarketLoad = Nothing
        End If
        Exit Sub
LocalErr:
        RecordError(Err.Description & vbCr & vbCr & _
        "Source: " & Err.Source & "SaveHasCombined4YearMarket" & vbCr & _
        "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Resume Next
    End Sub


    Private Sub saveCurrencyConversionRate()
        On Error GoTo LocalErr

        If mbLoading = True Then Exit Sub

        If mlYearID > 0 Then

            ' The shared year recordset is loaded for this year only when it is not already open.
            If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.State = ADODB.ObjectStateEnum.adStateClosed Then
                UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(mlYearID)
            End If

            With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear
                Dim oFormat As CultureInfo = ConstFormatProviderForSaving
                Dim bFound As Boolean

                ' A recordset at EOF cannot be read, so it is searched from the start bookmark,
                ' and a failed Find leaves it at EOF again.
                If .EOF Then
                    .Find("DynamicFieldID=" & 22, SearchDirection:=ADODB.SearchDirectionEnum.adSearchForward, Start:=BasDynamicField.GBkMkRSStart)
                    bFound = Not .EOF
                Else
                    ' If the current row is already field 22 it is reused without moving, avoiding
                    ' a search.
                    If .Fields("DynamicFieldID").Value = 22 Then
                        bFound = True
                    Else
                        .Find("DynamicFieldID=" & 22, SearchDirection:=ADODB.SearchDirectionEnum.adSearchForward, Start:=BasDynamicField.GBkMkRSStart)
                        bFound = Not .EOF
                    End If
                End If

                If Not bFound Then
                    .AddNew()
                    .Fields("YearID").Value = mlYearID
                    .Fields("DynamicFieldID").Value = 22
                End If

                ' The modification time comes from the server clock rather than the local machine.
                .Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                ' The rate is formatted with the saving culture rather than the user's current
                ' culture, so the stored decimal text does not depend on the machine's locale.
                .Fields("Value").Value = CurrencyConversionRate.ToString(oFormat)
                ' adAffectCurrent sends only this row, leaving any other pending changes in the
                ' shared recordset untouched.
                .UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End With
        End If

        Exit Sub
LocalErr:
        RecordError(Err.Description & vbCr & vbCr & _
        "Source: " & Err.Source & "saveCurrencyConversionRate" & vbCr & _
        "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Private Sub saveAreaAllowance()
        On Error GoTo LocalErr
        ' Nothing is written unless TxtFields(5) holds non-blank text.
        If (Me.TxtFields(5).Text.Trim() <> "") Then
            Dim lYearsUsed As Integer
            lYearsUsed = (mlEditableAreaAllowance - mlEditableAreasLeft)
            ' Example: with an allowance of 5 and 3 areas left, 2 years count as used, while
            ' upgrade-to-physical and annual-report licenses add one for 3.
            If (msLicenseType = Const_UpgradeToPhysicalText Or msLicenseType = Const_AnnualReportText) Then
                lYearsUsed = (mlEditableAreaAllowance - mlEditableAreasLeft) + 1
            Else
                lYearsUsed = (mlEditableAreaAllowance - mlEditableAreasLeft)
            End If
            With UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
                .Execute("UPDATE Farm SET FreeAreaYearsUsed = " & lYearsUsed & " Where ID = " & mlFarmID, , ADODB.CommandTypeEnum.adCmdText)
            End With
        End If
LocalExit:
        Exit Sub
LocalErr:
        ' The cursor is reset before the error message, and control then leaves through LocalExit.
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbNewLine & "Source: SaveAreaAllowance " & Err.Source, MsgBoxStyle.Critical)
        Resume LocalExit
        Resume Next
    End Sub


End Class
