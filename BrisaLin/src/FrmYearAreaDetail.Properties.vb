' Implements the farm-area dialog: the caller loads stored areas and enterprise flags through the
' public properties, the user edits text boxes, checkboxes and combos, and CmdOK_Click copies the
' edited values back into the same backing fields, but only after Validate_Renamed passes.
' enabledFields and the two setFieldFormat overloads enable, grey out or clear the inputs tied to
' each enterprise checkbox index. hasDataChanged compares the boxes against the backing fields, so
' it only means something before OK overwrites them. Cancelled, HasChanged and the area properties
' report the outcome to the caller after the dialog closes. Most handlers save the cursor in
' mpcMousePointer on entry, restore it on exit, and trap runtime errors, reporting them through
' ClsGlobal.RecordError instead of raising them.
Option Strict Off
Option Explicit On

Imports BrisaLin.TypeConstants
Imports ElriDor
Imports VB = Microsoft.VisualBasic
Partial Friend Class FrmYearAreaDetail
	Inherits System.Windows.Forms.Form

	
	
	
	''' <summary>
	''' Stored as given by AreaEditMode; no routine in this class branches on it.
	''' </summary>
	Public Enum editMode
		farm = 0
		year = 1
	End Enum
	
	''' <summary>
	''' Indexes into the TxtField control array. Some members share a value: eAreaEffective is 7
	''' like eAreaBeef_NE, and eAreaCalcTotal is 11 like eAreaOther2NE. As a result,
	''' Validate_Renamed's TxtTotals(fieldList.eAreaEffective) reads the same box as
	''' TxtTotals(totalsList.totalEF).
	''' </summary>
	Private Enum fieldList
		eAreaARTotal = 0
		eAreaDairyYGAdj = 1
		eAreaDairyTE = 2
		eAreaDairyNE = 3
		eAreaSheepEF = 4
		eAreaSheepNE = 5
		eAreaBeef_EF = 6
		eAreaBeef_NE = 7
		eAreaOtherEF = 8
		eAreaOtherNE = 9
		eAreaEffective = 7
		eAreaCalcTotal = 11
		eAreaOther2EF = 10
		eAreaOther2NE = 11
		eAreaCropEF = 12
		eAreaCropNE = 13
		eAreaSheepBeefEF = 14
		eAreaSheepBeefNE = 15
		eAreaSheepBeefPercentEF = 16
		eAreaSheepBeefPercentNE = 17
	End Enum
	
	''' <summary>
	''' Indexes into the TxtTotals control array. dairyEF to otherEF (1 to 4) equal the matching
	''' ChkFarmType indexes, which the zero-area loop in Validate_Renamed relies on. other2EF and
	''' cropEF (12, 13) do not match checkboxes 6 and 7, so that loop maps them explicitly.
	''' </summary>
	Private Enum totalsList
		dairyEF = 1
		sheepEF = 2
		beefEF = 3
		otherEF = 4
		dairyEFBottom = 5
		sheepBeefOtherEFBottom = 6
		totalEF = 7
		dairyNEBottom = 8
		sheepBeefOtherNEBottom = 9
		totalNE = 10
		totalCalculated = 11
		other2EF = 12
		cropEF = 13
	End Enum
	
    ''' <summary>
    ''' Commits the dialog: runs every validation, then copies checkbox states, combo selections and
    ''' box values into the backing fields read by the public properties.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        ' On a failed check nothing is copied and the dialog stays open for correction.
        If Validate_Renamed() Then
            ' Must run before the copying below, because hasDataChanged compares the boxes against
            ' these same fields; after the copy they would always match. The Or keeps a change
            ' seen on an earlier OK.
            mbDataChanged = mbDataChanged Or hasDataChanged()
            ' The combined sheep-beef tick also turns on the separate sheep and beef flags on the
            ' two lines after dairy, whatever their own checkboxes show.
            mbSheepBeef = ChkFarmType(C_SHEEPBeef).CheckState = System.Windows.Forms.CheckState.Checked
            mbDairy = ChkFarmType(1).CheckState = System.Windows.Forms.CheckState.Checked
            mbbBeef = ChkFarmType(3).CheckState = System.Windows.Forms.CheckState.Checked Or mbSheepBeef
            mbSheep = ChkFarmType(2).CheckState = System.Windows.Forms.CheckState.Checked Or mbSheepBeef
            mbOther = ChkFarmType(4).CheckState = System.Windows.Forms.CheckState.Checked
            mbOther2 = ChkFarmType(6).CheckState = System.Windows.Forms.CheckState.Checked
            mbCrop = ChkFarmType(7).CheckState = System.Windows.Forms.CheckState.Checked

            mbAreaOtherProd1Meat = ChkOtherProductType1(1).CheckState = System.Windows.Forms.CheckState.Checked
            mbAreaOtherProd1Milk = ChkOtherProductType1(2).CheckState = System.Windows.Forms.CheckState.Checked
            mbAreaOtherProd1Fibr = ChkOtherProductType1(3).CheckState = System.Windows.Forms.CheckState.Checked

            mbAreaOtherProd2Meat = ChkOtherProductType2(1).CheckState = System.Windows.Forms.CheckState.Checked
            mbAreaOtherProd2Milk = ChkOtherProductType2(2).CheckState = System.Windows.Forms.CheckState.Checked
            mbAreaOtherProd2Fibr = ChkOtherProductType2(3).CheckState = System.Windows.Forms.CheckState.Checked

            ' The OtherName setter writes msOtherName, which setHaAcCaptions passes to token
            ' substitution; its getter reads the combo instead.
            OtherName = CboOtherType.Text
            Other2Name = CboOther2Type.Text

            mdAreaTotalFM = TxtField(fieldList.eAreaARTotal).TextValueFixed
            mdAreaDairyEF = txtEffectiveMilking.TextValueFixed
            mdAreaDairyYG = txtEffectiveYoung.TextValueFixed
            mdAreaDairyYGAdj = TxtField(fieldList.eAreaDairyYGAdj).TextValueFixed
            mdAreaDairyTE = TxtField(fieldList.eAreaDairyTE).TextValueFixed
            mdAreaDairyNE = TxtField(fieldList.eAreaDairyNE).TextValueFixed
            mdAreaSheepEF = TxtField(fieldList.eAreaSheepEF).TextValueFixed
            mdAreaSheepNE = TxtField(fieldList.eAreaSheepNE).TextValueFixed

            mdAreaSheepBeefEF = TxtField(fieldList.eAreaSheepBeefEF).TextValueFixed
            mdAreaSheepBeefNE = TxtField(fieldList.eAreaSheepBeefNE).TextValueFixed
            mdAreaSheepBeefPercentEF = TxtField(fieldList.eAreaSheepBeefPercentEF).TextValueFixed
            mdAreaSheepBeefPercentNE = TxtField(fieldList.eAreaSheepBeefPercentNE).TextValueFixed

            mdAreaBeef_EF = TxtField(fieldList.eAreaBeef_EF).TextValueFixed
            mdAreaBeef_NE = TxtField(fieldList.eAreaBeef_NE).TextValueFixed
            mdAreaOtherEF = TxtField(fieldList.eAreaOtherEF).TextValueFixed
            mdAreaOtherNE = TxtField(fieldList.eAreaOtherNE).TextValueFixed
            mdAreaOther2EF = TxtField(fieldList.eAreaOther2EF).TextValueFixed
            mdAreaOther2NE = TxtField(fieldList.eAreaOther2NE).TextValueFixed
            mdAreaCropEF = TxtField(fieldList.eAreaCropEF).TextValueFixed
            mdAreaCropNE = TxtField(fieldList.eAreaCropNE).TextValueFixed
            ' With no selection the previous ID is kept rather than cleared.
            If (CboOtherType.SelectedIndex <> -1) Then
                miAreaOtherID = CType(CboOtherType.SelectedItem, ClsListItem).Id
            End If
            If (CboOther2Type.SelectedIndex <> -1) Then
                miAreaOther2ID = CType(CboOther2Type.SelectedItem, ClsListItem).Id
            End If
            ' The effective total is taken from the totals row, not from an input box, and is
            ' exposed only through the read-only AreaEffectiv.
            mdAreaEffective = TxtTotals(totalsList.totalEF).TextValueFixed

            mbCancelled = False
            ' Setting DialogResult on a form shown modally closes it and returns OK to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Sub
' The default cursor is shown while the error is reported; Resume ExitLabel then restores the
' saved cursor and leaves without setting a result.
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
        Resume Next
    End Sub


    ''' <summary>
    ''' Closes without committing. The user is asked to confirm only when a number differs from its
    ''' stored value; checkbox or combo changes alone close without a prompt.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        If hasDataChanged() Then
            If MessageBox.Show(TranslationHelper.TranslateIfNecessary("Area data will not be changed. You must complete this information before you can save.") _
                                    & VB.vbCrLf & VB.vbCrLf & TranslationHelper.TranslateIfNecessary("Do you still want to cancel?"), _
                    TranslationHelper.TranslateIfNecessary("Cancel"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then
                ' Answering No leaves the dialog open with mbCancelled unchanged.
                Exit Sub
            End If
        End If

        mbCancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Sub
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
    End Sub


    ''' <summary>
    ''' Applies one enterprise checkbox's state to its inputs. licheckindex is the ChkFarmType
    ''' index; abchkvalue 1 enables, any other value disables, so CInt(CheckState.Indeterminate),
    ''' which is 2, disables. absettozero also blanks the fields. Index 5 has no fields and does
    ''' nothing.
    ''' </summary>
    Private Sub enabledFields(ByVal licheckindex As Integer, ByVal abchkvalue As Integer, ByVal absettozero As Boolean)
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        Select Case licheckindex
            ' The young-stock adjustment stays enabled whenever the dairy box is ticked, even if
            ' the caller passes 0; only the total and non-effective dairy fields follow
            ' abchkvalue.
            Case 1
                If ChkFarmType(1).CheckState = System.Windows.Forms.CheckState.Checked Then
                    setFieldFormat(TxtField(fieldList.eAreaDairyYGAdj), 1, absettozero)
                Else
                    setFieldFormat(TxtField(fieldList.eAreaDairyYGAdj), abchkvalue, absettozero)
                End If
                setFieldFormat(TxtField(fieldList.eAreaDairyTE), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaDairyNE), abchkvalue, absettozero)
            Case C_SHEEPBeef
                setFieldFormat(TxtField(fieldList.eAreaSheepBeefEF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaSheepBeefNE), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaSheepBeefPercentEF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaSheepBeefPercentNE), abchkvalue, absettozero)
                ' While the combined box is ticked the separate sheep and beef fields are disabled.
                ' Otherwise each follows its own checkbox. These calls do not zero them.
                Call enabledFields(2, If(abchkvalue = 1, 0, CInt(ChkFarmType(2).CheckState)), False)
                Call enabledFields(3, If(abchkvalue = 1, 0, CInt(ChkFarmType(3).CheckState)), False)
            Case 2
                setFieldFormat(TxtField(fieldList.eAreaSheepEF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaSheepNE), abchkvalue, absettozero)
            Case 3
                setFieldFormat(TxtField(fieldList.eAreaBeef_EF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaBeef_NE), abchkvalue, absettozero)
            Case 4
                setFieldFormat(TxtField(fieldList.eAreaOtherEF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaOtherNE), abchkvalue, absettozero)
                setFieldFormat(CboOtherType, abchkvalue, absettozero)
            Case 6
                setFieldFormat(TxtField(fieldList.eAreaOther2EF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaOther2NE), abchkvalue, absettozero)
                setFieldFormat(CboOther2Type, abchkvalue, absettozero)
            Case 7
                setFieldFormat(TxtField(fieldList.eAreaCropEF), abchkvalue, absettozero)
                setFieldFormat(TxtField(fieldList.eAreaCropNE), abchkvalue, absettozero)
            Case 5
        End Select

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Sub
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
    End Sub

    ''' <summary>
    ''' Enables the box only when aienabled is exactly 1 and shades it to match; with absettozero it
    ''' also writes "0.0".
    ''' </summary>
    Private Sub setFieldFormat(ByRef aofield As System.Windows.Forms.TextBox, ByVal aienabled As Integer, ByVal absettozero As Boolean)
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        With aofield
            .Enabled = (aienabled = 1)
            ' Disabled boxes get a fixed colour so they stand out from editable white ones.
            .BackColor = If(.Enabled, System.Drawing.Color.White, System.Drawing.ColorTranslator.FromOle(&HE0E0E0))
            If absettozero Then
                ' The reset text parses as 0, so hasDataChanged reports a change if the stored
                ' value was non-zero.
                .Text = "0.0"
            End If
        End With

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Sub
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
    End Sub

    ''' <summary>
    ''' ComboBox twin of the text-box overload; resetting clears the selection instead of writing a
    ''' number.
    ''' </summary>
    Private Sub setFieldFormat(ByRef aofield As System.Windows.Forms.ComboBox, ByVal aienabled As Integer, ByVal absettozero As Boolean)
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        With aofield
            .Enabled = (aienabled = 1)
            .BackColor = If(.Enabled, System.Drawing.Color.White, System.Drawing.ColorTranslator.FromOle(&HE0E0E0))
            If absettozero Then
                ' After this CmdOK_Click keeps the previous ID, and if the checkbox is ticked,
                ' Validate_Renamed's cannot-be-blank check rejects the empty combo.
                .SelectedIndex = -1
            End If
        End With

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Sub
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
    End Sub

    ''' <summary>
    ''' True when any of the 18 numeric TxtField values differs from its backing field.
    ''' txtEffectiveMilking, txtEffectiveYoung, the checkboxes and the combos are not compared. The
    ''' Or chain evaluates every term. On an error the function returns False.
    ''' </summary>
    Private Function hasDataChanged() As Boolean
        Dim lbDataChanged As Boolean
        On Error GoTo ErrLabel
        mpcMousePointer = Me.Cursor

        lbDataChanged = False
        ' Each stored Double goes through Str and Val before comparing, so both sides are
        ' compared as parsed numbers.
        If (TxtField(fieldList.eAreaARTotal).TextValueFixed <> Val(Str(mdAreaTotalFM).Trim)) Or _
         (TxtField(fieldList.eAreaDairyTE).TextValueFixed <> Val(Str(mdAreaDairyTE).Trim)) Or _
           (TxtField(fieldList.eAreaDairyYGAdj).TextValueFixed <> Val(Str(mdAreaDairyYGAdj).Trim)) Or _
             (TxtField(fieldList.eAreaDairyNE).TextValueFixed <> Val(Str(mdAreaDairyNE).Trim)) Or _
                (TxtField(fieldList.eAreaSheepEF).TextValueFixed <> Val(Str(mdAreaSheepEF).Trim)) Or _
                  (TxtField(fieldList.eAreaSheepNE).TextValueFixed <> Val(Str(mdAreaSheepNE).Trim)) Or _
                   (TxtField(fieldList.eAreaSheepBeefEF).TextValueFixed <> Val(Str(mdAreaSheepBeefEF).Trim)) Or _
                  (TxtField(fieldList.eAreaSheepBeefNE).TextValueFixed <> Val(Str(mdAreaSheepBeefNE).Trim)) Or _
                   (TxtField(fieldList.eAreaSheepBeefPercentEF).TextValueFixed <> Val(Str(mdAreaSheepBeefPercentEF).Trim)) Or _
                  (TxtField(fieldList.eAreaSheepBeefPercentNE).TextValueFixed <> Val(Str(mdAreaSheepBeefPercentNE).Trim)) Or _
                 (TxtField(fieldList.eAreaBeef_EF).TextValueFixed <> Val(Str(mdAreaBeef_EF).Trim)) Or _
                  (TxtField(fieldList.eAreaBeef_NE).TextValueFixed <> Val(Str(mdAreaBeef_NE).Trim)) Or _
                   (TxtField(fieldList.eAreaOtherEF).TextValueFixed <> Val(Str(mdAreaOtherEF).Trim)) Or _
                    (TxtField(fieldList.eAreaOtherNE).TextValueFixed <> Val(Str(mdAreaOtherNE).Trim)) Or _
                     (TxtField(fieldList.eAreaOther2EF).TextValueFixed <> Val(Str(mdAreaOther2EF).Trim)) Or _
                    (TxtField(fieldList.eAreaOther2NE).TextValueFixed <> Val(Str(mdAreaOther2NE).Trim)) Or _
                     (TxtField(fieldList.eAreaCropEF).TextValueFixed <> Val(Str(mdAreaCropEF).Trim)) Or _
                   (TxtField(fieldList.eAreaCropNE).TextValueFixed <> Val(Str(mdAreaCropNE).Trim)) Then
            ' For a stored 12.5, Str gives " 12.5", Trim and Val give 12.5, so a box reading 12.5
            ' counts as unchanged while 12.51 counts as changed.
            lbDataChanged = True
        End If

        hasDataChanged = lbDataChanged

ExitLabel:
        Me.Cursor = mpcMousePointer
        Exit Function
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
    End Function

    ''' <summary>
    ''' Plain accessor over _year; Validate_Renamed gives ClsValidate YearID, not this value.
    ''' </summary>
    Public Property Year() As Integer
        Get
            Year = _year
        End Get

        Set(ByVal Value As Integer)
            _year = Value
        End Set
    End Property


	''' <summary>
	''' False after a committed OK and True after a confirmed cancel. Closing the form any other way
	''' does not change mbCancelled here.
	''' </summary>
	Public ReadOnly Property Cancelled() As Boolean
		Get
			Cancelled = mbCancelled
		End Get
	End Property

	
	''' <summary>
	''' The caller sets this before showing the dialog. A successful OK overwrites it from checkbox
	''' 1.
	''' </summary>
	Public Property HasDairyArea() As Boolean
		Get
			HasDairyArea = mbDairy
		End Get
		Set(ByVal Value As Boolean)
			mbDairy = Value
		End Set
	End Property

	
	''' <summary>
	''' Besides being reported, mbSheepBeef gates the first totals check in Validate_Renamed. That
	''' check sees the value from before the current OK, since the flag is refreshed only after
	''' validation passes.
	''' </summary>
	Public Property HasSheepBeefArea() As Boolean
		Get
			HasSheepBeefArea = mbSheepBeef
		End Get
		Set(ByVal Value As Boolean)
			mbSheepBeef = Value
		End Set
	End Property
	
	''' <summary>
	''' After OK this is True if either the sheep box or the combined sheep-beef box was ticked;
	''' HasBeef_Area follows the same rule.
	''' </summary>
	Public Property HasSheepArea() As Boolean
		Get
			HasSheepArea = mbSheep
		End Get
		Set(ByVal Value As Boolean)
			mbSheep = Value
		End Set
	End Property
	
	
	Public Property HasBeef_Area() As Boolean
		Get
			HasBeef_Area = mbbBeef
		End Get
		Set(ByVal Value As Boolean)
			mbbBeef = Value
		End Set
	End Property
	
	
	
	Public Property HasOtherArea() As Boolean
		Get
			HasOtherArea = mbOther
		End Get
		Set(ByVal Value As Boolean)
			mbOther = Value
		End Set
	End Property
	
	
	
	Public Property HasOther2Area() As Boolean
		Get
			HasOther2Area = mbOther2
		End Get
		Set(ByVal Value As Boolean)
			mbOther2 = Value
		End Set
	End Property
	
	
	Public Property HasCropArea() As Boolean
		Get
			HasCropArea = mbCrop
		End Get
		Set(ByVal Value As Boolean)
			mbCrop = Value
		End Set
	End Property
	
	
	Public Property Editable() As Boolean
		Get
			Editable = mbEditable
		End Get
		Set(ByVal Value As Boolean)
			mbEditable = Value
		End Set
	End Property
	
	''' <summary>
	''' Once an OK detects a change this stays True for the form's lifetime, because CmdOK_Click ORs
	''' into it.
	''' </summary>
	Public ReadOnly Property HasChanged() As Boolean
		Get
			HasChanged = mbDataChanged
		End Get
	End Property
	
	Public Property AreaTotlFarm() As Double
		Get
			AreaTotlFarm = mdAreaTotalFM
		End Get
		Set(ByVal Value As Double)
			mdAreaTotalFM = Value
		End Set
	End Property
	
	''' <summary>
	''' On OK this is filled from txtEffectiveMilking, which hasDataChanged does not compare.
	''' </summary>
	Public Property AreaDairyEff() As Double
		Get
			AreaDairyEff = mdAreaDairyEF
		End Get
		Set(ByVal Value As Double)
			mdAreaDairyEF = Value
		End Set
	End Property
	
	
	''' <summary>
	''' On OK this is filled from txtEffectiveYoung, which hasDataChanged does not compare.
	''' </summary>
	Public Property AreaDairyYng() As Double
		Get
			AreaDairyYng = mdAreaDairyYG
		End Get
		Set(ByVal Value As Double)
			mdAreaDairyYG = Value
		End Set
	End Property
	
	''' <summary>
	''' May be negative: Validate_Renamed only requires young area plus adjustment to be zero or
	''' more.
	''' </summary>
	Public Property AreaDairyYngAdj() As Double
		Get
			AreaDairyYngAdj = mdAreaDairyYGAdj
		End Get
		Set(ByVal Value As Double)
			mdAreaDairyYGAdj = Value
		End Set
	End Property
	
	Public Property AreaDairyTotalEff() As Double
		Get
			AreaDairyTotalEff = mdAreaDairyTE
		End Get
		Set(ByVal Value As Double)
			mdAreaDairyTE = Value
		End Set
	End Property
	
	
	Public Property AreaDairyNef() As Double
		Get
			AreaDairyNef = mdAreaDairyNE
		End Get
		Set(ByVal Value As Double)
			mdAreaDairyNE = Value
		End Set
	End Property
	
	
	Public Property AreaSheepEff() As Double
		Get
			AreaSheepEff = mdAreaSheepEF
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepEF = Value
		End Set
	End Property
	
	
	Public Property AreaSheepNef() As Double
		Get
			AreaSheepNef = mdAreaSheepNE
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepNE = Value
		End Set
	End Property
	
	
	Public Property AreaSheepBeefEff() As Double
		Get
			AreaSheepBeefEff = mdAreaSheepBeefEF
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepBeefEF = Value
		End Set
	End Property
	
	Public Property AreaSheepBeefNef() As Double
		Get
			AreaSheepBeefNef = mdAreaSheepBeefNE
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepBeefNE = Value
		End Set
	End Property
	
	Public Property AreaSheepBeefPercentEff() As Double
		Get
			AreaSheepBeefPercentEff = mdAreaSheepBeefPercentEF
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepBeefPercentEF = Value
		End Set
	End Property
	
	Public Property AreaSheepBeefPercentNef() As Double
		Get
			AreaSheepBeefPercentNef = mdAreaSheepBeefPercentNE
		End Get
		Set(ByVal Value As Double)
			mdAreaSheepBeefPercentNE = Value
		End Set
	End Property
	
	Public Property AreaBeef_Eff() As Double
		Get
			AreaBeef_Eff = mdAreaBeef_EF
		End Get
		Set(ByVal Value As Double)
			mdAreaBeef_EF = Value
		End Set
	End Property
	
	Public Property AreaBeefNeff() As Double
		Get
			AreaBeefNeff = mdAreaBeef_NE
		End Get
		Set(ByVal Value As Double)
			mdAreaBeef_NE = Value
		End Set
	End Property
	
	Public Property AreaOtherEff() As Double
		Get
			AreaOtherEff = mdAreaOtherEF
		End Get
		Set(ByVal Value As Double)
			mdAreaOtherEF = Value
		End Set
	End Property
	Public Property AreaOtherNef() As Double
		Get
			AreaOtherNef = mdAreaOtherNE
		End Get
		Set(ByVal Value As Double)
			mdAreaOtherNE = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Unchanged by OK when the Other combo has no selection.
	''' </summary>
	Public Property AreaOther_ID() As Integer
		Get
			AreaOther_ID = miAreaOtherID
		End Get
		Set(ByVal Value As Integer)
			miAreaOtherID = Value
		End Set
	End Property
	
	''' <summary>
	''' The getter reads the selected combo item, not msOtherName, so a value set here is not
	''' returned here; it only feeds setHaAcCaptions.
	''' </summary>
	Public Property OtherName() As String
		Get
			OtherName = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(CboOtherType, CboOtherType.SelectedIndex)
		End Get
		Set(ByVal Value As String)
			msOtherName = Value
		End Set
	End Property
	
	''' <summary>
	''' Unlike OtherName, both directions use msOther2Name; CmdOK_Click sets it from
	''' CboOther2Type.Text.
	''' </summary>
	Public Property Other2Name() As String
		Get
			Other2Name = msOther2Name
		End Get
		Set(ByVal Value As String)
			msOther2Name = Value
		End Set
	End Property
	
	Public Property AreaOther2Eff() As Double
		Get
			AreaOther2Eff = mdAreaOther2EF
		End Get
		Set(ByVal Value As Double)
			mdAreaOther2EF = Value
		End Set
	End Property
	
	Public Property AreaOther2Nef() As Double
		Get
			AreaOther2Nef = mdAreaOther2NE
		End Get
		Set(ByVal Value As Double)
			mdAreaOther2NE = Value
		End Set
	End Property
	
	Public Property AreaOther2_ID() As Integer
		Get
			AreaOther2_ID = miAreaOther2ID
		End Get
		Set(ByVal Value As Integer)
			miAreaOther2ID = Value
		End Set
	End Property
	
	Public Property AreaCropEff() As Double
		Get
			AreaCropEff = mdAreaCropEF
		End Get
		Set(ByVal Value As Double)
			mdAreaCropEF = Value
		End Set
	End Property
	
	Public Property AreaCropNef() As Double
		Get
			AreaCropNef = mdAreaCropNE
		End Get
		Set(ByVal Value As Double)
			mdAreaCropNE = Value
		End Set
	End Property
	
	Public Property AreaOtherProd1Meat() As Boolean
		Get
			AreaOtherProd1Meat = mbAreaOtherProd1Meat
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd1Meat = Value
		End Set
	End Property
	
	
	Public Property AreaOtherProd1Fibr() As Boolean
		Get
			AreaOtherProd1Fibr = mbAreaOtherProd1Fibr
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd1Fibr = Value
		End Set
	End Property
	
	Public Property AreaOtherProd1Milk() As Boolean
		Get
			AreaOtherProd1Milk = mbAreaOtherProd1Milk
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd1Milk = Value
		End Set
	End Property
	
	Public Property AreaOtherProd2Meat() As Boolean
		Get
			AreaOtherProd2Meat = mbAreaOtherProd2Meat
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd2Meat = Value
		End Set
	End Property
	
	Public Property AreaOtherProd2Fibr() As Boolean
		Get
			AreaOtherProd2Fibr = mbAreaOtherProd2Fibr
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd2Fibr = Value
		End Set
	End Property
	
	Public Property AreaOtherProd2Milk() As Boolean
		Get
			AreaOtherProd2Milk = mbAreaOtherProd2Milk
		End Get
		Set(ByVal Value As Boolean)
			mbAreaOtherProd2Milk = Value
		End Set
	End Property
	
	
	Public ReadOnly Property AreaCrop_ID() As Integer
		Get
			AreaCrop_ID = miAreaCropID
		End Get
		
	End Property
	
	''' <summary>
	''' Refreshed only by a successful OK; before that it holds whatever mdAreaEffective already
	''' had.
	''' </summary>
	Public ReadOnly Property AreaEffectiv() As Double
		Get
			AreaEffectiv = mdAreaEffective
		End Get
	End Property
	
	''' <summary>
	''' Disabling Frame1 also disables every control inside it, as WinForms containers do.
	''' </summary>
	Public WriteOnly Property Locked() As Boolean
		Set(ByVal Value As Boolean)
			Frame1.Enabled = Not Value
		End Set
	End Property
	
	
	Public Property LocaleID() As String
		Get
			LocaleID = msLocaleID
		End Get
		Set(ByVal Value As String)
			msLocaleID = Value
		End Set
	End Property
	
	Public Property ProperClose() As Boolean
		Get
			ProperClose = _properClose
		End Get
		Set(ByVal Value As Boolean)
			_properClose = Value
		End Set
	End Property
	
	
	Public Property AutoSaveRunAllCalcs() As Boolean
		Get
			AutoSaveRunAllCalcs = _AutoSaveRunAllCalcs
		End Get
		Set(ByVal Value As Boolean)
			_AutoSaveRunAllCalcs = Value
		End Set
	End Property
	
	
	Public Property AreaEditMode() As editMode
		Get
			AreaEditMode = _areaEditMode
		End Get
		Set(ByVal Value As editMode)
			_areaEditMode = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Runs the checks in order and stops at the first failure, returning False: non-negative
	''' boxes, a non-zero farm total, Other and Other2 type selections when ticked, the young-stock
	''' limit, totals agreement and zero-area confirmations. True is returned only when every step
	''' is passed or confirmed.
	''' </summary>
	Private Function Validate_Renamed() As Boolean
		Validate_Renamed = False
		On Error GoTo ErrLabel
        Dim loCV As ClsValidate
        Dim lbNotCancelled As Boolean
        Dim liResponse As System.Windows.Forms.DialogResult
        Dim lsMsg As String = ""
        'portion of lsMsg showing the animal:
        'warn if area is zero
        Dim arsLivestockName(6) As String

        mpcMousePointer = Me.Cursor
        lbNotCancelled = False
        loCV = New ClsValidate
        With loCV
            .Title = "Edit Farm Areas"
            .YearID = YearID
            'Handle all fields
            .ValidateType = ClsValidate.EnumValidateType.evtNonNegative
            ' Each box is handed to ClsValidate in turn with the non-negative rule, except the
            ' young-stock adjustment, which gets the combined check below.
            For liCount As Integer = 0 To TxtField.Length - 1
                .Control = TxtField(liCount)
                ' Example: young area 5 with adjustment -3 sums to 2 and passes; adjustment -6
                ' sums to -1 and fails.
                If liCount = fieldList.eAreaDairyYGAdj Then
                    If txtEffectiveYoung.TextValueFixed + TxtField(liCount).TextValueFixed < 0 Then
                        ' The call lets ClsValidate report the failure on this control; its result
                        ' is ignored and validation stops.
                        .Validated()
                        Exit Function
                    End If
                Else
                    If Not .Validated Then
                        Exit Function
                    End If
                End If
            Next liCount

            ' The farm's total area may not be zero.
            .ValidateType = ClsValidate.EnumValidateType.evtNonZero
            .Control = TxtField(fieldList.eAreaARTotal)
            If Not .Validated Then
                Exit Function
            End If

            ' totalsList.otherEF is 4, so this reads checkbox 4, the Other enterprise.
            If ChkFarmType(totalsList.otherEF).CheckState = System.Windows.Forms.CheckState.Checked Then

                .ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
                .Control = CboOtherType
                If Not .Validated Then
                    Exit Function
                End If
            End If
            If ChkFarmType(6).CheckState = System.Windows.Forms.CheckState.Checked Then

                .ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
                .Control = CboOther2Type
                If Not .Validated Then
                    Exit Function
                End If
            End If

            ' Example: with an effective total of 100, a dairy total of 50 and milking area 25,
            ' the difference 25 is above 20, so the exceeds-maximum rule is applied to the
            ' adjustment box.
            If TxtField(fieldList.eAreaDairyTE).TextValueFixed - txtEffectiveMilking.TextValueFixed > (TxtTotals(fieldList.eAreaEffective).TextValueFixed * 0.20) Then
                .ValidateType = ClsValidate.EnumValidateType.evtExceedsMaximum
                .Control = TxtField(fieldList.eAreaDairyYGAdj)
                If Not .Validated Then
                    Exit Function
                End If
            End If

        End With
        loCV = Nothing

        ' Any difference fails, even a tiny one from floating-point sums, because the comparison
        ' is exact.
        If mbSheepBeef And (TxtField(fieldList.eAreaARTotal).TextValueFixed - TxtTotals(totalsList.totalCalculated).TextValueFixed) <> 0 Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Totals do not match. Please check your data."), TranslationHelper.TranslateIfNecessary("Invalid Totals"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If

        ' Applied whatever the enterprise flags are, with the same message as the sheep-beef case.
        If TxtField(fieldList.eAreaARTotal).TextValueFixed - TxtTotals(totalsList.totalCalculated).TextValueFixed <> 0 Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Totals do not match. Please check your data."), TranslationHelper.TranslateIfNecessary("Invalid Totals"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If

        ' Names sit at checkbox index minus one; slot 4 stays empty because index 5 is skipped
        ' below.
        arsLivestockName(0) = "Dairy"
        arsLivestockName(1) = "Sheep"
        arsLivestockName(2) = "Beef"
        arsLivestockName(3) = "Other"
        arsLivestockName(5) = "Other2"
        arsLivestockName(6) = "Crop"
        For liCount As Integer = 1 To 7
            If liCount <> 5 Then
                ' The check applies only to ticked enterprises. Other2 and Crop read their totals
                ' at other2EF and cropEF; the others share the checkbox index.
                If ChkFarmType(liCount).CheckState = System.Windows.Forms.CheckState.Checked And TxtTotals(If(liCount = 6, totalsList.other2EF, If(liCount = 7, totalsList.cropEF, liCount))).TextValueFixed = 0 Then
                    ' Unlike the other messages in this class, this text is not passed through
                    ' TranslationHelper.
                    lsMsg = "Are you sure you want to create a " & arsLivestockName(liCount - 1) & " area equal to zero?" & _
                    vbCrLf & vbCrLf & "Choose OK to create the area and close this form." & vbCrLf & _
                    "Choose Cancel to continue editing areas."
                    liResponse = MessageBox.Show(lsMsg, "Farm Areas", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk)

                    ' Cancel returns False and keeps the dialog open. OK moves on, so each ticked
                    ' zero-area enterprise gets its own prompt.
                    If liResponse <> System.Windows.Forms.DialogResult.OK Then
                        Exit Function
                    End If
                End If
            End If
        Next liCount
        lbNotCancelled = True

ExitLabel:
        Return lbNotCancelled
' Returns lbNotCancelled, which is still False for an error raised before the checks finish.
ErrLabel:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
        Resume Next

    End Function

	
    ''' <summary>
    ''' Replaces tokens in the caption and in every Label's text using the locale and the two Other
    ''' names, so msOtherName and msOther2Name must be set before it runs.
    ''' </summary>
    Private Sub setHaAcCaptions()
        On Error GoTo ErrLabel
        Dim loWalker As ClsControlWalker
        Dim loEnum As IEnumerator
        Dim loControl As System.Windows.Forms.Control

        ' The locale and both names are handed over before any substitution, and the same names
        ' are passed to every SubstituteTokens call below.
        Call UpgradeSupport.ElriDorclsGlobal_definst.GetTokenExchangeTable(msLocaleID, msOtherName, msOther2Name)

        loWalker = New ClsControlWalker(Me)
        If Not loWalker Is Nothing Then
            loEnum = loWalker.Controls.GetEnumerator
            While loEnum.MoveNext
                loControl = CType(loEnum.Current, System.Windows.Forms.Control)
                ' This stays in force for the rest of the routine, so later errors, including in
                ' the caption update, are skipped instead of reaching ErrLabel.
                On Error Resume Next
                ' Exact type match: controls of types derived from Label are left unchanged.
                If loControl.GetType.Equals(GetType(System.Windows.Forms.Label)) Then
                    loControl.Text = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(loControl.Text, msOtherName, msOther2Name)
                End If
            End While
            ' The enumerator is disposed only when its type supports IDisposable.
            If TypeOf loEnum Is IDisposable Then
                CType(loEnum, IDisposable).Dispose()
            End If
        End If

        Me.Text = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(Me.Text, msOtherName, msOther2Name)

ExitLabel:
        Exit Sub
ErrLabel:
        Call ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitLabel
        Resume Next
    End Sub

End Class
