''' <summary>
''' A year made in FrmYearAdd's year header (YearControl), saved by SaveRoutine and read back by
''' YearControl.LoadRecord, as FrmYears' New and Open do.
''' </summary>
Public Class YearTests
    Implements IDisposable

    Public Sub New()
        OpenNewDatabase()
        UseProgressControls()
        ProvideProgramImages()
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
        BasDynamicField.BuildDynamicFieldDataStructures()
    End Sub

    <Fact>
    Public Sub NewYear_IsSavedAndReadBack()
        AddDairyYear()
        Dim iFarm As Integer = CInt(Conn().Execute("SELECT MAX(ID) FROM Farm").Fields(0).Value)
        Conn().Execute("UPDATE Farm SET AreaSheep = 10, AreaOther2 = 5, AreaCrop = 3, AreaTotal = 18 WHERE ID = " & iFarm)

        Dim frmAdd As New FrmYearAdd
        frmAdd.Mode = ElriDor.ClsGlobal.EmEditMode.emNew
        With frmAdd.UcYearControl
            .CboFields(0).SelectedIndex = 0
            .CboFields(1).SelectedIndex = 0
            .TxtFields(0).Text = "2026 Budget"
            .YearYear = "2026"
            .OptActual(1).Checked = True
            .TxtArea(11).Text = "150"
            .CboCFYearStart.SelectedIndex = 6

            Assert.True(.SaveRoutine())
        End With

        Dim yr As ADODB.Recordset = Conn().Execute("SELECT * FROM [Year] WHERE Name = '2026 Budget'")
        Assert.False(yr.EOF)
        Dim iYear As Integer = CInt(yr.Fields("ID").Value)
        Assert.Equal(iFarm, CInt(yr.Fields("FarmID").Value))
        Assert.Equal(2026, CInt(yr.Fields("Year").Value))
        Assert.False(CBool(yr.Fields("Actual").Value))
        ' A new year's defaults (CalculationID 10) and the start of its financial year (July).
        Assert.Equal("1", StoredValue(iYear, 22))
        Assert.Equal("7", StoredValue(iYear, 11187))
        ' The effective area beside dairy counts sheep, beef and both other areas and crop.
        Assert.Equal("18", StoredValue(iYear, 326))
        ' The combined four-year market option, left clear, is stored as such.
        Assert.Equal("False", StoredValue(iYear, 11355))

        ' FrmYears' Open: the year's record loaded into a year header.
        Dim frmEdit As New FrmYearAdd
        frmEdit.YearID = iYear
        frmEdit.Mode = ElriDor.ClsGlobal.EmEditMode.emDelete
        With frmEdit.UcYearControl
            Assert.Equal("2026 Budget", .YearName)
            Assert.Equal("2026", .YearYear)
            Assert.True(.OptActual(1).Checked)
            Assert.Equal(6, .CboCFYearStart.SelectedIndex)
        End With
        ' Closing the dialog removes a field's extra copies and keeps its first row.
        Conn().Execute("INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (" & iYear & ", 22, '1')")
        frmEdit.Show()
        frmEdit.Close()
        Assert.Equal(1, CInt(Conn().Execute("SELECT COUNT(*) FROM DynamicFieldYear WHERE YearID = " & iYear & " AND DynamicFieldID = 22").Fields(0).Value))
    End Sub

    <Fact>
    Public Sub Rollover_TheNewYearStoresItsOwnYearNumber()
        ' FrmYears' Rollover of a synchronised (calculated) year.
        Dim iOld As Integer = AddDairyYear()
        Conn().Execute("UPDATE [Year] SET Calculated = 1 WHERE ID = " & iOld)
        SetValue(iOld, 309, "2025")
        Dim messages As New List(Of String)

        Dim frmAdd As New FrmYearAdd
        frmAdd.YearID = iOld
        frmAdd.Mode = ElriDor.ClsGlobal.EmEditMode.emRollover
        ' The year header without its dialog's RolloverDone handler, which refreshes FrmYears.
        Dim uc As YearControl = frmAdd.UcYearControl
        frmAdd.UcYearControl = Nothing
        ' Yes to the rollover's "Are you sure ?", No to the other questions (the scaler).
        Using AnswerMessageBoxes(messages, Function(caption) If(caption = "Rollover", DialogResult.Yes, DialogResult.No))
            Assert.True(uc.SaveRoutine())
        End Using

        Dim iNew As Integer = CInt(Conn().Execute("SELECT MAX(ID) FROM [Year]").Fields(0).Value)
        Assert.NotEqual(iOld, iNew)
        Assert.Equal(2026, CInt(Conn().Execute("SELECT [Year] FROM [Year] WHERE ID = " & iNew).Fields(0).Value))
        Assert.Equal("2026", StoredValue(iNew, 309))
        Assert.Equal("2025", StoredValue(iOld, 309))
    End Sub

    <Fact>
    Public Sub AreaDetails_CombinedSheepBeefUnticked_OpensTheSheepAndBeefAreasAgain()
        ' YearControl's View Area Details on an editable year with sheep and beef; its warnings answered OK.
        Dim messages As New List(Of String)
        Using AnswerMessageBoxes(messages, Function(caption) DialogResult.OK)
            Dim frm As New FrmYearAreaDetail
            frm.HasSheepArea = True
            frm.HasBeef_Area = True
            frm.Editable = True
            frm.Show()
            frm.ChkFarmType(14).CheckState = CheckState.Checked
            Assert.False(frm.TxtField(4).Enabled)
            frm.ChkFarmType(14).CheckState = CheckState.Unchecked
            Assert.True(frm.TxtField(4).Enabled)
            Assert.True(frm.TxtField(6).Enabled)
            ' Closed without OK (as by its close box), the dialog's changes are not taken.
            frm.Close()
            Assert.True(frm.Cancelled)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDatabase()
    End Sub

End Class
