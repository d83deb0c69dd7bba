' Evaluates the formulas stored for dynamic fields and writes the results back, keeping a year
' value and a 13-slot month breakdown per field in the recordsets RSDynamicFieldYear and
' RSDynamicFieldMonth. DoCalculation walks the list in CalculationIDs. It can first widen the list
' with supported fields and reorder it so dependencies come first. It then hands each formula to
' oneCalculation, which evaluates and saves it with batched writes that UpdateAll commits at the
' end. Formulas go through a recursive-descent evaluator whose tokenizer, getToken, turns bare
' whole numbers into field values and lookup words into database-chosen sub-formulas. Field reads
' go through locate helpers that move the shared recordset cursors, so each value must be read
' right after the locate that found it.
#Region "Imports"

Imports ADODB
Imports ElriDor

#End Region


<System.Runtime.InteropServices.ProgId("ClsCalculation_NET.ClsCalculation")> Partial Public Class ClsCalculation


#Region "Class constants"

    ''' <summary>
    ''' Field ID whose default month breakdown puts half the year value in each of the first two
    ''' financial months instead of twelve equal parts; DynamicFieldMonthValues and
    ''' SaveDynamicFieldSingleMonth both apply it.
    ''' </summary>
    Private Const DEFERRED_MILK_PAYMENTS_FIELD_ID As Integer = 6884
    ''' <summary>
    ''' Field ID whose year value gives the calendar month, 1 to 12, that opens the financial year;
    ''' read by YearStart.
    ''' </summary>
    Private Const TAX_START_MONTH_DYNFLD_ID As Integer = 11187
    ''' <summary>
    ''' Caps both the dependency list canCalcNow fills (sreorderdependencies in DoCalculation has
    ''' slots 0 to 100 and is used from 1) and how many times one item may be reordered before
    ''' DoCalculation calculates it anyway.
    ''' </summary>
    Private Const MAX_FIELDS_TO_REORDER As Integer = 100
    ''' <summary>
    ''' Limit on iterations of the main loop in DoCalculation, counting reorder retries as well as
    ''' advances, so a circular dependency cannot keep the loop running forever.
    ''' </summary>
    Private Const MAX_TIMES_AROUND_MAIN_CALC_LOOP As Integer = 40000
    ''' <summary>
    ''' Offsets added to vbObjectError to build the number that starts the evaluator's exception
    ''' messages; evaluateString recognises the NON_NUMERIC case by that text prefix.
    ''' </summary>
    Private Const NON_NUMERIC = 1
    Private Const PARENTHESIS_EXPECTED = 2
    Private Const NON_NUMERIC_DESCR = "Non numeric value"
    Private Const PARENTESIS_DESCR = "Parenthesis expected"
    ''' <summary>
    ''' Characters skipped between tokens, and characters that each form a one-character token;
    ''' getToken handles '&lt;' before these sets, so it always opens a bracketed constant.
    ''' </summary>
    Private Const TOKEN_WHITESPACE As String = " " & vbTab
    Private Const TOKEN_DELIMITERS As String = "+-/*^()<>"

#End Region

#Region "Class variables"

    'Stored from other calculations
    Private msStockTypeID As Integer
    ''' <summary>
    ''' Other-stock names filled by getStockTypeNames and overwritten only when a picklist entry is
    ''' found, so a name from an earlier lookup stays otherwise.
    ''' </summary>
    Private msStockOther2Name As String = ""
    Private msStockOtherName As String = ""

    'Stored from Arguments
    Private msLocaleID As String = ""
    ''' <summary>
    ''' Year record ID set through YearID; used to load year values, as the key of new year rows and
    ''' to find the calendar year in the Year table.
    ''' </summary>
    Private mlYearID As Integer

    'Stored from Class_Initialize
    Private mcolCalculationIDs As ClsCalculationIDS

    'Stored from DoCalculation
    Private x As Integer

    'Stored from ResetProgress
    Private mlSeconds As Integer

    'Expression properties
    Private mvarToken As String
    ' getToken's expression, read position and character sets, kept between calls
    Private msTokenExpr As String = ""
    ''' <summary>
    ''' Zero-based position of the next unread character in msTokenExpr; set back to 0 whenever
    ''' getToken is called with character sets.
    ''' </summary>
    Private miTokenPos As Integer
    Private msTokenWhitespace As String = ""
    Private msTokenDelimiters As String = ""


    'Stored from EvaluateMonth
    Private miMonth As Integer
    ''' <summary>
    ''' Field being calculated, set by EvaluateMonth together with miMonth; getToken passes it to
    ''' the lookup functions so each lookup word resolves for this field.
    ''' </summary>
    Private mlDynamicFieldID As Integer

    ''' <summary>
    ''' Calendar year for the year-range lookups and salary steps; -1 means not read yet, and the
    ''' first lookup that needs it reads it once from the Year table by mlYearID. Setting Year
    ''' beforehand skips that query.
    ''' </summary>
    Private _year As Integer = -1


#End Region


#Region "public properties"

    ''' <summary>
    ''' List of calculations DoCalculation walks; DoCalculation sets it to Nothing when it finishes,
    ''' so a fresh list must be assigned here before another run.
    ''' </summary>
    Public Property CalculationIDs() As ClsCalculationIDS
        Get
            CalculationIDs = mcolCalculationIDs
        End Get
        Set(ByVal Value As ClsCalculationIDS)
            mcolCalculationIDs = Value
        End Set
    End Property

    ''' <summary>
    ''' Locale code matched against the Constant column in the locale lookups and against the Locale
    ''' column of SalarySteps.
    ''' </summary>
    Public Property LocaleID() As String
        Get
            LocaleID = msLocaleID
        End Get
        Set(ByVal Value As String)
            msLocaleID = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the year also makes the year recordset hold that year's rows: it loads them when the
    ''' recordset is missing or closed. When the first row belongs to another year or the cursor
    ''' sits at EOF, pending changes are first saved with UpdateAll so they are not lost on reload.
    ''' </summary>
    Public Property YearID() As Integer
        Get
            YearID = mlYearID
        End Get
        Set(ByVal Value As Integer)

            On Error GoTo ErrorRoutine

            mlYearID = Value

            ' The recordset lives on the global object, so every instance, including the ones the
            ' lookups create, reads the same loaded year.
            If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear Is Nothing Then
                UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(Value)
            Else
                If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.State = 0 Then UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(Value)
                ' Only the first row's YearId is checked, on the rule that the recordset holds the
                ' rows of a single year.
                If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.EOF = False Then
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.MoveFirst()
                    If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("YearId").Value <> Value Then
                        UpdateAll()
                        UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(Value)
                    End If
                Else
                    ' At EOF the year cannot be checked, so pending changes are saved and the year
                    ' is reloaded anyway.
                    UpdateAll()
                    UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(Value)
                End If
            End If

ExitRoutine:

            Exit Property

ErrorRoutine:

            ' Errors are reported through RecordError and control resumes at ExitRoutine, which
            ' leaves the member; most methods in this class share that pattern.
            ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

            Resume ExitRoutine
            Resume Next

        End Set
    End Property

    ''' <summary>
    ''' Calendar year cache behind _year; leaving it at -1 lets the lookups load it on demand.
    ''' </summary>
    Public Property Year() As Integer
        Get
            Return _year
        End Get
        Set(ByVal value As Integer)
            _year = value
        End Set
    End Property

#End Region


#Region "public functions"


#Region "Finances"

    ''' <summary>
    ''' Month values of field 11190; gSTRefundFunction treats a nonzero month as the end of a tax
    ''' return period. Typed Object but holds the Double array DynamicFieldMonthValues returns.
    ''' </summary>
    Private ReadOnly Property FinalReturnMonth() As Object
        Get
            Return DynamicFieldMonthValues(11190)
        End Get
    End Property

    Public Function CumulativeFunction(ByVal ldynamicfieldid As Integer, ByVal imonth As Integer) As Double
        '*************************************************************************
        'Returns the running total of the month values up to imonth. When imonth
        'is 0, each month is weighted by the number of months left in the year.
        '*************************************************************************

        On Error GoTo ErrorRoutine

        Dim lmonthnum As Integer
        Dim dmonthtotal As Double
        Dim numarray() As Double

        dmonthtotal = 0
        numarray = DynamicFieldMonthValues(ldynamicfieldid)

        ' Weighted case: with 10 in every month the weights run from 12 down to 1 and add up to
        ' 78, giving 780. Financial month 1 weighs 12, month 12 weighs 1, and the Month13 slot is
        ' not used.
        If imonth = 0 Then
            For lmonthnum = 1 To 12
                dmonthtotal = dmonthtotal + (numarray(lmonthnum - 1) * (13 - lmonthnum))
            Next
        Else
            ' Plain case: imonth 3 with months 5, 7 and 2 gives 14. Values are in financial order,
            ' so index 0 is the month YearStart names; imonth 13 also adds the Month13 slot at
            ' index 12.
            For lmonthnum = 1 To imonth
                dmonthtotal = dmonthtotal + numarray(lmonthnum - 1)
            Next
        End If

ExitRoutine:

        CumulativeFunction = dmonthtotal
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Recalculates every flagged item in CalculationIDs. With bquick the list is taken as it is
    ''' and flagged items are computed in order; otherwise the list is first widened with supported
    ''' fields and each item waits until its dependencies are done. ucgrid and bupdategrid let
    ''' results be pushed into the visible grid, and lskipdynfieldid names one field whose formula
    ''' is not evaluated though its flag is still cleared.
    ''' </summary>
    Public Function DoCalculation(ByVal bquick As Boolean, Optional ByRef ucgrid As Control = Nothing, Optional ByVal bupdategrid As Boolean = False, Optional ByVal lskipdynfieldid As Integer = 0) As Boolean

        On Error GoTo ErrorRoutine

        Dim lstarttime As Integer
        Dim lnumreorders As Integer
        Dim ltotalcalculations As Integer
        Dim lcalc As Integer
        Dim lindex As Integer
        Dim sreorderdependencies(100) As String
        Dim lnumdependencies As Integer
        Dim ldo_calculation_loop As Integer
        Dim bdebugon As Boolean

        'give the user some feedback here that the computer has not frozen
        lstarttime = DateTime.Now.TimeOfDay.TotalSeconds()

        ' Debug mode only decides whether reaching the loop limit is reported.
        bdebugon = UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode

        ' InCalculations marks a run in progress; the main loop stops early if the flag is cleared
        ' while the run goes on, and it is set False again at the end.
        UpgradeSupport.ElriDorclsGlobal_definst.InCalculations = True

        ltotalcalculations = mcolCalculationIDs.Count
        ' The shared progress counter and the bar start from zero for each pass.
        x = 0
        UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Value = 0
        lcalc = 1
        ldo_calculation_loop = 0
        lnumreorders = 0

        '*************************************************************************
        'PASS 2: Find dependant calculations and insert them
        If bquick = False Then

            ' Count is read again on every pass, so items storeSupportedFields appends are visited
            ' in turn and their own supported fields are added too, pulling in the whole chain of
            ' fields reachable from the starting ones.
            Do While (lcalc <= mcolCalculationIDs.Count)
                With mcolCalculationIDs.Item(lcalc)
                    storeSupportedFields(.DynamicFieldID, .CalcType)
                End With

                Call moveToNextCalculation(lcalc, mcolCalculationIDs.Count, _
                                lnumreorders, TranslationHelper.TranslateIfNecessary("Pass 2 of 3: Finding dependant calculations..."))

                ' Keeps the window responsive while the list grows, since this pass can be long.
                System.Windows.Forms.Application.DoEvents()

            Loop

        End If

        '*************************************************************************
        'PASS 3 (or 2)
        ltotalcalculations = mcolCalculationIDs.Count
        x = 0
        UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Value = 0
        ' Maximum is one more than the current count; moveToNextCalculation raises it if the list
        ' later grows past it.
        UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Maximum = mcolCalculationIDs.Count + 1
        UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Refresh()
        lcalc = 1
        ldo_calculation_loop = 0
        lnumreorders = 0

        ' lcalc only advances through moveToNextCalculation; a reorder leaves it in place so the
        ' same position is tried again, and ldo_calculation_loop caps those retries.
        Do While (lcalc <= ltotalcalculations And ldo_calculation_loop < MAX_TIMES_AROUND_MAIN_CALC_LOOP)

            With mcolCalculationIDs.Item(lcalc)

                ' The value from xMap is used as the index into xDynoFields, whose entry carries
                ' the Recalculate flag for each calculation type.
                lindex = BasDynamicField.xMap(.DynamicFieldID)

                ' Items whose flag for this type is already clear are passed over, which also
                ' skips repeats of work done earlier in the run.
                If BasDynamicField.xDynoFields(lindex).Recalculate(.CalcType) Then

                    ' Quick mode trusts the list order and never checks dependencies.
                    If bquick = True Then

                        'Replace the end-of chain record calculation in the Quick Calculation query if applicable
                        If .DynamicFieldID <> lskipdynfieldid Then
                            oneCalculation(.DynamicFieldID, .CalcType, .Calculation, ucgrid, bupdategrid)
                        End If

                        'Clear its Recalculate flag
                        BasDynamicField.xDynoFields(lindex).Recalculate(.CalcType) = False

                        ' Quick mode shows the plain status text instead of the pass 3 text.
                        moveToNextCalculation(lcalc, ltotalcalculations, _
                                lnumreorders, "Calculating...")

                    ElseIf canCalcNow(lindex, .CalcType, sreorderdependencies, lnumdependencies) = True Then

                        'Replace the end-of chain record calculation in the Quick Calculation query if applicable
                        If .DynamicFieldID <> lskipdynfieldid Then
                            ' All dependencies are clear, so the item is calculated now; its
                            ' writes are batched and UpdateAll commits them after the loop.
                            oneCalculation(.DynamicFieldID, .CalcType, .Calculation, ucgrid, bupdategrid)
                        End If

                        'Clear its Recalculate flag
                        BasDynamicField.xDynoFields(lindex).Recalculate(.CalcType) = False

                        moveToNextCalculation(lcalc, ltotalcalculations, _
                                lnumreorders, TranslationHelper.TranslateIfNecessary("Pass 3 of 3: Calculating..."))

                    Else

                        ' Counts retries of this same item; moveToNextCalculation sets it back to
                        ' 0 whenever lcalc advances.
                        lnumreorders += 1

                        'Reorder the dependencies list...
                        If reOrderList(lcalc, sreorderdependencies, lnumdependencies) = False _
                                            Or lnumreorders > MAX_FIELDS_TO_REORDER Then

                            'Replace the end-of chain record calculation in the Quick Calculation query if applicable
                            If .DynamicFieldID <> lskipdynfieldid Then
                                ' Forced calculation: a dependency could not be moved because it
                                ' is not in the list, or this item has been reordered more than
                                ' MAX_FIELDS_TO_REORDER times, as happens with circular
                                ' dependencies. It is then calculated with whatever values its
                                ' dependencies hold.
                                oneCalculation(.DynamicFieldID, .CalcType, .Calculation, ucgrid, bupdategrid)
                            End If

                            'Clear its Recalculate flag
                            BasDynamicField.xDynoFields(lindex).Recalculate(.CalcType) = False

                            ' lcalc stays: the dependencies reOrderList moved in front now sit at
                            ' lcalc and are met next; once they are done this item, now cleared, is
                            ' passed over.
                            lnumreorders = 0

                        End If
                    End If

                Else

                    ' Nothing to do for this item, so move on.
                    moveToNextCalculation(lcalc, ltotalcalculations, _
                            lnumreorders, TranslationHelper.TranslateIfNecessary("Pass 3 of 3: Calculating..."))
                End If

            End With
            ldo_calculation_loop = ldo_calculation_loop + 1
            ' Checked on each iteration so a run can be stopped by clearing the flag elsewhere.
            If UpgradeSupport.ElriDorclsGlobal_definst.InCalculations = False Then Exit Do
        Loop

        'Debugging code
        If ldo_calculation_loop >= MAX_TIMES_AROUND_MAIN_CALC_LOOP And bdebugon = True Then
            ' Reported only in debug mode; otherwise a run cut short by the limit still saves and
            ' returns True.
            ClsGlobal.RecordError("The Do Calculation Loop exited on 'Max times Around Loop' = " & Str(ldo_calculation_loop), MsgBoxStyle.Information)
        End If

        'save all modified values to the table
        UpdateAll()

        ' Releases the list; CalculationIDs must be set again before the next call.
        mcolCalculationIDs = Nothing

        ' Whole seconds since the start; ResetProgress shows them in the status bar.
        mlSeconds = DateTime.Now.TimeOfDay.TotalSeconds() - lstarttime

        'reset progress
        ResetProgress()

        ' Cleared only after the writes and the progress reset, so the flag covers the whole run.
        UpgradeSupport.ElriDorclsGlobal_definst.InCalculations = False
        ' A completed run returns True; an error leaves False.
        DoCalculation = True

ExitRoutine:

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Returns 13 values in financial order: indexes 0 to 11 are months 1 to 12 of the financial
    ''' year and index 12 is the Month13 column. A stored month row is read with a rotation from
    ''' YearStart; without one, the year value is broken down by the standard rule. A field with no
    ''' year row, or with a null ID, gives all zeros.
    ''' </summary>
    Public Function DynamicFieldMonthValues(ByVal ldynamicfieldid As Integer) As Double()

        On Error GoTo ErrorRoutine

        Dim lmonth As Integer
        Dim lnumeric_year_value As Double
        ' Upper bound 12 gives 13 slots; every path, the error path included, returns this array.
        Dim numarray(12) As Double
        Dim lfirstmonth As Integer
        Dim lmonthnum As Integer
        Dim ldynamicfieldyearid As Integer

        If locateDynamicFieldYear(ldynamicfieldid) = True Then

            'const for that year
            If IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then GoTo ExitRoutine
            ' ID and year value are read now because YearStart and the month lookup that follow
            ' move the cursors; YearStart relocates RSDynamicFieldYear to the tax-start field.
            ldynamicfieldyearid = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value
            lnumeric_year_value = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value & "")

            'get the first month of the year for breaking out figures
            lfirstmonth = YearStart()

            'define month parameters for entering data
            If locateDynamicFieldYearMonth(ldynamicfieldyearid) = True Then

                'the data has been entered before and is held in the database
                lmonth = lfirstmonth
                ' Rotation example: with YearStart 4, index 0 reads Month4, index 8 reads Month12,
                ' index 9 wraps to Month1 and index 11 reads Month3.
                For lmonthnum = 1 To 12
                    numarray(lmonthnum - 1) = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth.Fields("Month" & CStr(lmonth)).Value & "")
                    lmonth = lmonth + 1
                    If lmonth = 13 Then lmonth = 1
                Next
                ' Month13 is not rotated; it always lands in index 12.
                numarray(12) = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth.Fields("Month13").Value & "")

            Else

                'needs to go to standard breakdown...
                If ldynamicfieldid = DEFERRED_MILK_PAYMENTS_FIELD_ID Then

                    ' Example: a year value of 1200 becomes 600 and 600 in financial months 1 and
                    ' 2, with zeros after.
                    numarray(0) = lnumeric_year_value / 2
                    numarray(1) = lnumeric_year_value / 2
                    For lmonthnum = 3 To 12

                        numarray(lmonthnum - 1) = 0
                    Next
                Else
                    'Breaks down into 12 equal months
                    For lmonthnum = 1 To 12

                        ' Example: a year value of 1200 becomes 100 in each month.
                        numarray(lmonthnum - 1) = lnumeric_year_value / 12
                    Next
                End If

                ' A derived breakdown holds nothing in Month13.
                numarray(12) = 0

            End If
        End If

ExitRoutine:

        DynamicFieldMonthValues = numarray
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Returns a field's year value as text in the saving culture, or "0" when the field has no
    ''' row. Text in exponent form is rewritten as a plain number, a lone "." is replaced by "0" and
    ''' written back at once, and bForceNumeric turns anything unparsable into "0".
    ''' </summary>
    Public Function DynamicFieldValue(ByVal iDynamicFieldId As Integer, Optional ByVal bForceNumeric As Boolean = False) As String

        Dim sReturn As String = String.Empty
        Dim eHold As Double
        Dim lExponent As Double
        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving
        Dim forceNumericValue As Double

        On Error GoTo ErrorRoutine

        'which value is to be returned
        If locateDynamicFieldYear(iDynamicFieldId) = True Then

            ' The stored text is taken as it is; the & "" turns a null into an empty string.
            sReturn = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value & ""

        ElseIf iDynamicFieldId = 22 Then

            'Treat cows days in milk as if it is "1"
            sReturn = "1"

        Else

            'needs to go to standard breakdown...
            sReturn = "0"

        End If

        ' Example: "2E3" parses whole and becomes "2000". If the whole text does not parse, the
        ' part before E and the part after it are parsed separately and combined as mantissa times
        ' 10 to the exponent; if either part fails, the text stays as it was.
        If sReturn.Contains("E") Then
            If Double.TryParse(sReturn, Globalization.NumberStyles.Float, cfpSaving, eHold) Then
                sReturn = eHold.ToString(cfpSaving)
            ElseIf (Double.TryParse(sReturn.Remove(sReturn.IndexOf("E")), Globalization.NumberStyles.Float, cfpSaving, eHold) And Double.TryParse(sReturn.Substring(sReturn.IndexOf("E") + 1), Globalization.NumberStyles.Float, cfpSaving, lExponent)) Then
                sReturn = (eHold * Math.Pow(10, lExponent)).ToString(cfpSaving)
            End If
        ElseIf sReturn.Contains("e") Then
            ' A lower-case exponent only gets the whole-text parse; on failure the text stays
            ' unchanged.
            If Double.TryParse(sReturn, Globalization.NumberStyles.Float, cfpSaving, eHold) Then
                sReturn = eHold.ToString(cfpSaving)
            End If

        ElseIf sReturn = "." Then
            ' Written at once rather than batched, so the stored text is corrected as well as the
            ' returned one.
            Me.SaveDynamicFieldData(iDynamicFieldId, "0", False)
            sReturn = "0"
        End If

        If bForceNumeric = True Then

            ' Unparsable text becomes 0, so the evaluator always receives a number for a field ID.
            forceNumericValue = ClsGlobal.DoubleParse(sReturn, cfpSaving, 0)
            sReturn = forceNumericValue.ToString(cfpSaving)

        End If

ExitRoutine:

        DynamicFieldValue = sReturn
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    Public Function DynamicFieldValueAsDouble(ByVal ldynamicfieldid As Integer, Optional ByVal bforcenumeric As Boolean = False) As Double
        ' The text value is parsed with a fallback of 0.
        Return ClsGlobal.DoubleParse(Me.DynamicFieldValue(ldynamicfieldid, bforcenumeric), 0)
    End Function


    ''' <summary>
    ''' Moves the RSDynamicField cursor to the row with this ID and returns whether it was found.
    ''' The current row is tested first so repeated calls for one field need no search; otherwise
    ''' the search restarts from the first row. Callers read the row's columns straight after,
    ''' before anything else moves the cursor.
    ''' </summary>
    Public Function LocateDynamicField(ByVal ldynamicfieldid As Integer) As Boolean

        On Error GoTo ErrorRoutine

        Dim llocated As Boolean
        Dim rsfield As Recordset


        rsfield = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicField
        If rsfield.EOF Then
            llocated = False
        Else
            llocated = rsfield.Fields("ID").Value = ldynamicfieldid
        End If

        If llocated = False Then

            ' Find searches forward from the current row, so the cursor goes to the first row
            ' before searching.
            rsfield.MoveFirst()
            If rsfield.EOF = False Then rsfield.Find("ID = " & CStr(ldynamicfieldid), 0, SearchDirectionEnum.adSearchForward)
            llocated = Not (rsfield.EOF = True)
        End If
        ' Only the local reference is dropped; the recordset itself stays open.
        rsfield = Nothing

ExitRoutine:

        LocateDynamicField = llocated
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Returns the stored formula for one calculation type: the month, Month12 and Month13 types
    ''' each have their own column and every other type uses Calculation. An unknown field gives an
    ''' empty string.
    ''' </summary>
    Public Function CalculationString(ByVal ldynamicfieldid As Integer, ByVal calctype As BasDynamicField.EmCalculationType) As String

        On Error GoTo ErrorRoutine

        Dim sCalculation As String = String.Empty
        Dim rsfield As Recordset

        rsfield = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicField

        ' rsfield is the same recordset LocateDynamicField positions, so the columns below come
        ' from the row it found.
        If LocateDynamicField(ldynamicfieldid) = True Then

            Select Case calctype
                Case BasDynamicField.EmCalculationType.emMonths
                    sCalculation = rsfield.Fields("MonthCalculation").Value & ""
                Case BasDynamicField.EmCalculationType.emMonth12
                    sCalculation = rsfield.Fields("Month12Calculation").Value & ""
                Case BasDynamicField.EmCalculationType.emMonth13
                    sCalculation = rsfield.Fields("Month13Calculation").Value & ""
                Case Else
                    sCalculation = rsfield.Fields("Calculation").Value & ""
            End Select

        Else
            sCalculation = ""
        End If

        rsfield = Nothing

ExitRoutine:

        CalculationString = sCalculation
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Picks one formula row for the field from CalculationDynamicField, limited to the current
    ''' locale or 'Default' and ordered by Order_, evaluates it in a separate instance and returns
    ''' the result. sOtherStockName is set to the other-stock name when the field's stock type is 4
    ''' or 6.
    ''' </summary>
    Public Function LookupCalculationByLocale(ByVal iDynamicFieldID As Integer, _
                Optional ByRef sOtherStockName As String = "") As String

        Dim sCalculation As String = String.Empty

        On Error GoTo ErrorRoutine

        Dim sHoldCalculation As String = ""
        Dim rsLookupCalculations As Recordset

        'Get this value from the database
        msStockTypeID = getStockType(iDynamicFieldID)
        getStockTypeNames()

        ' Type 4 uses the first other-stock name and type 6 the second; any other type leaves
        ' sOtherStockName as passed in, so only '+' rows or rows whose StockType equals that text
        ' can match.
        If msStockTypeID = 4 Then
            sOtherStockName = msStockOtherName
        ElseIf msStockTypeID = 6 Then
            sOtherStockName = msStockOther2Name
        End If

        Dim LookupCalculations As New ADODB.Command

        With LookupCalculations
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select DynamicFieldId, " & _
                                    " Description as Calculation, " & _
                                    "Sign as StockType, " & _
                                    "Constant as Locale " & _
                            "From CalculationDynamicField " & _
                            "WHERE (DynamicFieldID = CalculationID) AND " & _
            "DynamicFieldID =  " & Str(iDynamicFieldID) & " AND (Constant= ? or Constant='Default') " & _
                            "ORDER BY Order_"
        End With
        ' The locale is bound to the ? placeholder rather than placed in the SQL text.
        AddTextParameter(LookupCalculations, msLocaleID)
        rsLookupCalculations = LookupCalculations.Execute

        ' No rows at all: the error is recorded and the empty result returned; CloseRoutine still
        ' closes the recordset.
        If rsLookupCalculations.EOF Then
            ClsGlobal.RecordError("Cannot find Lookup calculation for: " _
                        & iDynamicFieldID & vbCrLf & "Source: " & Err.Source _
                        , MsgBoxStyle.Critical)
            GoTo CloseRoutine
        End If

        ' Each row's formula is held as the loop goes, so when no row matches, the last row's
        ' formula is used.
        Do While rsLookupCalculations.EOF = False

            sHoldCalculation = rsLookupCalculations.Fields("Calculation").Value _
                                & ""
            sHoldCalculation = sHoldCalculation.Trim()

            ' A '+' row matches only when its own locale is the current one, so a '+' row for
            ' 'Default' is not chosen here; other rows match by stock name.
            If rsLookupCalculations.Fields("StockType").Value.Trim() = "+" Then
                If rsLookupCalculations.Fields("Locale").Value.Trim() = _
                        msLocaleID Then

                    ' MoveLast followed by the MoveNext below leaves the cursor at EOF, ending the
                    ' loop with this row's formula held.
                    rsLookupCalculations.MoveLast()

                End If
            ElseIf rsLookupCalculations.Fields("StockType").Value.Trim() = sOtherStockName.Trim() Then
                rsLookupCalculations.MoveLast()
            End If

            rsLookupCalculations.MoveNext()

        Loop


        ' A separate instance is used because this method runs from getToken in the middle of a
        ' parse; evaluating on Me would overwrite the token state of the outer expression. The new
        ' instance starts with an empty locale, a YearID of 0 and _year at -1.
        Dim EvaluateLookupCalculation As New ClsCalculation
        'Pass the calculation to a private sub which will pull apart the calculation string
        sCalculation = EvaluateLookupCalculation.Evaluate(sHoldCalculation, iDynamicFieldID)

CloseRoutine:

        ' Reached on both the found and the not-found path, so the recordset is closed either way;
        ' an error goes to ErrorRoutine instead.
        rsLookupCalculations.Close()
        rsLookupCalculations = Nothing
        LookupCalculations = Nothing

ExitRoutine:

        LookupCalculationByLocale = sCalculation

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Chooses the formula row for the field whose Constant column holds a year range "start_end"
    ''' containing the calendar year, evaluates it in a separate instance and returns the result. If
    ''' the Year row for mlYearID is missing, a message is shown and "0.0" returned.
    ''' </summary>
    Public Function LookupCalculationByYear(ByVal iDynamicFieldID As Integer) As String

        Dim sCalculation As String = String.Empty

        On Error GoTo ErrorRoutine

        Dim sHoldCalculation As String = ""
        Dim sLocale As String()
        Dim rsLookupCalculations As Recordset

        ' Cached after the first read, so later lookups on this instance skip the query.
        If _year = -1 Then
            Dim YearSQL As New ADODB.Command
            Dim inyear As Recordset

            With YearSQL

                .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn

                .CommandText = "SELECT * FROM [Year] WHERE ID = " & mlYearID

            End With

            inyear = YearSQL.Execute

            If inyear.EOF Then
                'currently not there
                System.Windows.Forms.MessageBox.Show("LookupCalculationByYear: Could not find Year value for current Year.",
                                         Application.ProductName,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Error,
                                         MessageBoxDefaultButton.Button1)

                LookupCalculationByYear = "0.0"

                ' Leaves directly, so the lookup query and its cleanup are not reached.
                Exit Function

            End If

            _year = CInt(inyear.Fields("Year").Value)

            inyear = Nothing
            YearSQL = Nothing
        End If

        Dim LookupCalculations As New ADODB.Command
        With LookupCalculations
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select DynamicFieldId, " & _
                                    " Description as Calculation, " & _
                                    "Sign as StockType, " & _
                                    "Constant as Locale " & _
                            "From CalculationDynamicField " & _
                            "WHERE (DynamicFieldID = CalculationID) AND " & _
            "DynamicFieldID =  " & Str(iDynamicFieldID)
        End With
        rsLookupCalculations = LookupCalculations.Execute

        If rsLookupCalculations.EOF Then
            ClsGlobal.RecordError("Cannot find Lookup calculation for: " _
                        & iDynamicFieldID & vbCrLf & "Source: " & Err.Source _
                        , MsgBoxStyle.Critical)
            GoTo CloseRoutine
        End If

        Do While rsLookupCalculations.EOF = False

            ' Example: "2015_2019" splits into 2015 and 2019, and year 2017 matches; both bounds
            ' are inclusive. The query has no ORDER BY, so the first matching row read wins.
            sLocale = CStr(rsLookupCalculations.Fields("Locale").Value).Trim.Split("_"c)

            If _year >= CInt(sLocale(0)) And
                _year <= CInt(sLocale(1)) Then
                'BUG 507: added the & "" to get rid of overflow
                sHoldCalculation = rsLookupCalculations.Fields("Calculation").Value & ""
                sHoldCalculation = sHoldCalculation.Trim()

                rsLookupCalculations.MoveLast()
            End If

            rsLookupCalculations.MoveNext()

        Loop

        ' Unlike the locale lookup, no row is used unless its range matches, and an empty result
        ' is reported.
        If sHoldCalculation.Length = 0 Then
            ClsGlobal.RecordError("Cannot find Lookup calculation for: " _
                        & iDynamicFieldID & vbCrLf & "Source: " & Err.Source _
                        , MsgBoxStyle.Critical)
        Else
            Dim EvaluateLookupCalculation As New ClsCalculation
            'Pass the calculation to a private sub which will pull apart the calculation string
            sCalculation = EvaluateLookupCalculation.Evaluate(sHoldCalculation, iDynamicFieldID)
        End If

CloseRoutine:

        rsLookupCalculations.Close()
        rsLookupCalculations = Nothing
        LookupCalculations = Nothing

ExitRoutine:

        LookupCalculationByYear = sCalculation

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Combines both lookups: Constant holds "locale_start_end", rows are limited by prefix to the
    ''' current locale or Default and ordered by Order_, and a row matches only when its year range
    ''' holds the calendar year. The chosen formula is evaluated in a separate instance.
    ''' </summary>
    Public Function LookupCalculationByLocaleYear(ByVal iDynamicFieldID As Integer, _
                Optional ByRef sOtherStockName As String = "") As String

        Dim sCalculation As String = String.Empty

        On Error GoTo ErrorRoutine

        Dim sHoldCalculation As String = ""
        Dim sLocale As String()
        Dim rsLookupCalculations As Recordset


        If _year = -1 Then
            Dim YearSQL As New ADODB.Command
            Dim inyear As Recordset

            With YearSQL

                .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn

                .CommandText = "SELECT * FROM [Year] WHERE ID = " & mlYearID

            End With

            inyear = YearSQL.Execute

            If inyear.EOF Then
                'currently not there
                System.Windows.Forms.MessageBox.Show("LookupCalculationByYear: Could not find Year value for current Year.",
                                         Application.ProductName,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Error,
                                         MessageBoxDefaultButton.Button1)

                LookupCalculationByLocaleYear = "0.0"

                Exit Function

            End If

            _year = CInt(inyear.Fields("Year").Value)

            inyear = Nothing
            YearSQL = Nothing
        End If

        'Get this value from the database
        msStockTypeID = getStockType(iDynamicFieldID)
        getStockTypeNames()

        If msStockTypeID = 4 Then
            sOtherStockName = msStockOtherName
        ElseIf msStockTypeID = 6 Then
            sOtherStockName = msStockOther2Name
        End If

        Dim LookupCalculations As New ADODB.Command

        With LookupCalculations
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select DynamicFieldId, " & _
                                    " Description as Calculation, " & _
                                    "Sign as StockType, " & _
                                    "Constant as Locale " & _
                            "From CalculationDynamicField " & _
                            "WHERE (DynamicFieldID = CalculationID) AND " & _
            "DynamicFieldID =  " & Str(iDynamicFieldID) & " AND (Constant LIKE ? or Constant LIKE '" & "Default" & "%') " & _
                            "ORDER BY Order_"
        End With
        ' The trailing % makes the parameter a prefix match, so rows like "locale_2015_2019" for
        ' the current locale are returned.
        AddTextParameter(LookupCalculations, msLocaleID & "%")
        rsLookupCalculations = LookupCalculations.Execute

        If rsLookupCalculations.EOF Then
            ClsGlobal.RecordError("Cannot find Lookup calculation for: " _
                        & iDynamicFieldID & vbCrLf & "Source: " & Err.Source _
                        , MsgBoxStyle.Critical)
            GoTo CloseRoutine
        End If

        ' The formula is held before the row is tested, so when no row matches the last row read
        ' is used.
        Do While rsLookupCalculations.EOF = False
            'BUG 507: added the & "" to get rid of overflow
            sHoldCalculation = rsLookupCalculations.Fields("Calculation").Value & ""
            sHoldCalculation = sHoldCalculation.Trim()

            sLocale = CStr(rsLookupCalculations.Fields("Locale").Value).Trim.Split("_"c)

            If rsLookupCalculations.Fields("StockType").Value.Trim() = "+" Then

                ' Example: Constant "Default_2015_2019" with StockType "+" matches for year 2016
                ' in any locale; a '+' row needs its locale part to be the current one or Default.
                If (sLocale(0).Trim = msLocaleID Or sLocale(0).Trim = "Default") _
                        And _year >= CInt(sLocale(1)) And _year <= CInt(sLocale(2)) Then

                    rsLookupCalculations.MoveLast()

                End If

            ElseIf rsLookupCalculations.Fields("StockType").Value.Trim() = sOtherStockName.Trim() _
                                    And (_year >= CInt(sLocale(1))) _
                                    And (_year <= CInt(sLocale(2))) Then
                ' Other rows match by stock name, with the same inclusive year range.
                rsLookupCalculations.MoveLast()
            End If

            rsLookupCalculations.MoveNext()

        Loop


        Dim EvaluateLookupCalculation As New ClsCalculation
        'Pass the calculation to a private sub which will pull apart the calculation string
        sCalculation = EvaluateLookupCalculation.Evaluate(sHoldCalculation, iDynamicFieldID)

CloseRoutine:

        rsLookupCalculations.Close()
        rsLookupCalculations = Nothing
        LookupCalculations = Nothing

ExitRoutine:

        LookupCalculationByLocaleYear = sCalculation

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Evaluates a typed-in formula in which numbers are literal values: each run of digits and
    ''' decimal separators is wrapped in angle brackets so getToken treats it as a constant instead
    ''' of a field ID. The wrapped text goes back to the caller through ByRef. An empty formula
    ''' gives "0".
    ''' </summary>
    Public Function EvaluateCalculation(ByRef sCalculation As String) As String

        On Error GoTo ErrorRoutine

        Dim sReturn As String = String.Empty
        Dim l As Integer
        Dim f As Double

        If sCalculation.Length = 0 Then
            EvaluateCalculation = "0"
            Exit Function
        End If

        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving
        Dim decimalSeparator As String = ClsGlobal.ConstDecimalSeparatorForSaving

        'wrap all numbers in "<" and ">"
        l = 1
        ' Trace for "5+12.5": '5' gets a '<' in front, the scan stops at '+', and '>' is inserted
        ' there, giving "<5>+12.5"; 12.5 is treated the same way, the '.' counting when it is the
        ' saving decimal separator, giving "<5>+<12.5>". After each insertion l steps past the new
        ' '>'.
        Do
            If Double.TryParse(sCalculation.Substring(l - 1, 1), Globalization.NumberStyles.Number, cfpSaving, f) Then
                'now locate end of number and add a ">"
                sCalculation = sCalculation.Substring(0, Math.Min(sCalculation.Length, l - 1)) & "<" & sCalculation.Substring(l - 1)

                Do
                    l = l + 1
                    If l > sCalculation.Length Then Exit Do
                Loop While Double.TryParse(sCalculation.Substring(l - 1, 1), Globalization.NumberStyles.Number, cfpSaving, f) Or
                            sCalculation.Substring(l - 1, 1) = decimalSeparator

                sCalculation = sCalculation.Substring(0, Math.Min(sCalculation.Length, l - 1)) & ">" & sCalculation.Substring(l - 1)

            End If
            l = l + 1
        Loop While l <= sCalculation.Length

        ' Field ID 0 means lookup words resolve for no particular field.
        sReturn = Evaluate(sCalculation, 0)

ExitRoutine:

        EvaluateCalculation = sReturn
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Fills the bar briefly, empties it, resets the progress counter moveToNextCalculation uses
    ''' and shows mlSeconds from the last DoCalculation. Does nothing when no progress bar is set.
    ''' </summary>
    Public Sub ResetProgress()


        If UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar Is Nothing = False Then

            With UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar
                ' Showing the full bar before emptying it gives a visible finished state.
                .Value = .Maximum
                .Refresh()
                .Value = 0
            End With
            x = 0
            ' mlSeconds is set only by DoCalculation, so outside a run this shows the last run's
            ' time.
            UpgradeSupport.ElriDorclsGlobal_definst.StatusBar.Items(0).Text = String.Format(TranslationHelper.TranslateIfNecessary("Calculation Finished {0} secs."), mlSeconds)

        End If

    End Sub

    ''' <summary>
    ''' Formats the number in the saving culture before storing it as text, the same culture the
    ''' evaluator parses with.
    ''' </summary>
    Public Function SaveDynamicFieldData(ByVal lDynamicFieldId As Integer, ByVal dfieldValue As Double, Optional ByVal bBatchUpdates As Boolean = False) As Boolean

        Dim sValue As String = dfieldValue.ToString(ClsGlobal.ConstFormatProviderForSaving)
        Return Me.SaveDynamicFieldData(lDynamicFieldId, sValue, bBatchUpdates)


    End Function

    ''' <summary>
    ''' Stores a field's year value for mlYearID, adding the row when missing. Returns True when a
    ''' value was written or queued; field ID 0, an unchanged value or an error give False. With
    ''' bBatchUpdates the change stays pending in the recordset until UpdateAll or another batch
    ''' update writes it.
    ''' </summary>
    Public Function SaveDynamicFieldData(ByVal lDynamicFieldId As Integer, ByVal sFieldValue As String, Optional ByVal bBatchUpdates As Boolean = False) As Boolean

        Dim lsuccess As Boolean

        On Error GoTo ErrorRoutine

        ' The text goes through TranslateBackToEnglish first, so the comparison below is against
        ' the stored form.
        sFieldValue = TranslationHelper.TranslateBackToEnglish(sFieldValue)

        ' Field ID 0 stands for no field; the method then returns False.
        If lDynamicFieldId = 0 Then

            'Undefined Dynamic Field: nothing to save

        Else

            lsuccess = False
            With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear
                If locateDynamicFieldYear(lDynamicFieldId) = False Then

                    ' A new row gets its year and field keys here; Modified and Value are set
                    ' below for new and existing rows alike.
                    .AddNew()
                    .Fields("YearID").Value = mlYearID
                    .Fields("DynamicFieldID").Value = lDynamicFieldId

                ElseIf IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value) = False Then

                    ' Skipping an unchanged value leaves Modified as it was and avoids a write.
                    If sFieldValue = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value Then GoTo ExitRoutine

                End If
                ' Modified is stamped with the server time before the value is set.
                UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value = sFieldValue
                If bBatchUpdates = False Then
                    ' Only the current row is written, so other pending changes stay queued.
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectCurrent)
                End If
                lsuccess = True

            End With
        End If

ExitRoutine:

        SaveDynamicFieldData = lsuccess
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function


    'BUG 1095
    Public Function SaveDynamicFieldMonthData(ByVal ldynamicfieldid As Integer, ByVal dmonthtotals() As Double, Optional ByVal bbatchupdates As Boolean = False) As Boolean

        ' Writes 11 financial months of a field into its month row, creating the year row (value
        ' "0") and the month row when missing. Values are placed by rotating from YearStart;
        ' financial month 12 and Month13 are not written here. Returns False for field ID 0, when
        ' the year row still cannot be found after adding it, or on error.
        On Error GoTo ErrorRoutine

        Dim ldynamicfieldyearid As Integer
        Dim lsuccess As Boolean = False
        Dim imonthnumber As Integer
        Dim i As Integer

        If ldynamicfieldid = 0 Then
            Exit Function
        End If

        If locateDynamicFieldYear(ldynamicfieldid) = True Then
            '---------------------------------------------------------------------------------------
            'A newly added record has no ID until it has been written to the database,
            'so force the write before the ID is read.
            '---------------------------------------------------------------------------------------
            If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                'Force an update to the database
                UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectAll)

                'We should have an ID value now...
                'BUG 528: the resync fixes records written out without the ID being updated
                If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)
                End If

            End If
            '---------------------------------------------------------------------------------------
            'we've got an id value
            ldynamicfieldyearid = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value
        Else
            'add the value
            SaveDynamicFieldData(ldynamicfieldid, "0", False)
            ' The row was just added and written with value "0", so it can now be found.
            If locateDynamicFieldYear(ldynamicfieldid) = True Then
                '---------------------------------------------------------------------------------------
                'A newly added record has no ID until it has been written to the database,
                'so force the write before the ID is read.
                '---------------------------------------------------------------------------------------
                If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                    'Force an update to the database
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectAll)

                    'We should have an ID value now...
                    'BUG 528: the resync fixes records written out without the ID being updated
                    If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                        UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)
                    End If
                End If
                '---------------------------------------------------------------------------------------

                ldynamicfieldyearid = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value
            Else
                ClsGlobal.RecordError("Could not find value for Dynamic Field: " & ldynamicfieldid, MsgBoxStyle.Information, True)

                Exit Function
            End If
        End If

        'add into the month table
        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth
            ' The lookup moves the month recordset cursor; a missing row is added and keyed to the
            ' year row ID.
            If locateDynamicFieldYearMonth(ldynamicfieldyearid) = False Then
                'need to add this record to the database
                .AddNew()

                ' The month row points at the year row, which is why the year row ID had to exist
                ' first.
                .Fields("DynamicFieldYearID").Value = ldynamicfieldyearid
            End If
            .Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime

            'Determine the current 'start' month
            imonthnumber = YearStart()

            '*************************************************
            'BUG 1311
            'Only 11 months are passed in here now - the public month 13 field is recalculated here,
            'hidden in the middle of the table.

            For i = 1 To 11

                ' Rotation example: with YearStart 7, i from 1 to 6 fills Month7 to Month12 and i
                ' from 7 to 11 fills Month1 to Month5, so Month6, financial month 12, keeps its
                ' value.
                .Fields("Month" & imonthnumber.ToString).Value = dmonthtotals(i - 1)

                imonthnumber += 1
                If imonthnumber = 13 Then imonthnumber = 1
            Next
            '*****************************************************************

            If bbatchupdates = False Then
                ' The write is followed by Resync, which reloads the written rows from the
                ' database.
                .UpdateBatch(AffectEnum.adAffectAll)

                .Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)

            End If
            ' Reported as success even when the writes are only queued.
            lsuccess = True

        End With

ExitRoutine:

        SaveDynamicFieldMonthData = lsuccess
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    'BUG 1095
    Public Function SaveDynamicFieldSingleMonth(ByVal ldynamicfieldid As Integer, ByVal imonth As Integer, ByVal dmonthtotal As Double, Optional ByVal bbatchupdates As Boolean = False) As Boolean

        ' Writes one financial month, or Month13 when imonth is 13, creating the year row and
        ' month row when needed. A new month row is first filled with the default breakdown of the
        ' year value so the other months are not empty. Returns False when the year row cannot be
        ' found after adding it, or on error.
        Dim lsuccess As Boolean

        On Error GoTo ErrorRoutine

        Dim ldynamicfieldyearid As Integer
        Dim lmonthnum As Integer
        Dim lnumeric_year_value As Double
        Dim lyearstart As Integer

        'define month parameters
        lyearstart = YearStart()

        ' YearStart was read first because it moves RSDynamicFieldYear to another row; this locate
        ' puts the cursor back on this field.
        If locateDynamicFieldYear(ldynamicfieldid) = True Then
            '---------------------------------------------------------------------------------------
            'A newly added record has no ID until it has been written to the database,
            'so force the write before the ID is read.
            '---------------------------------------------------------------------------------------
            If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                'Force an update to the database
                UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectAll)

                'We should have an ID value now...
                UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)

            End If
            '---------------------------------------------------------------------------------------

            'we've got an id value
            ldynamicfieldyearid = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value
        Else
            'add the value
            SaveDynamicFieldData(ldynamicfieldid, "0", bbatchupdates)
            If locateDynamicFieldYear(ldynamicfieldid) = True Then
                '---------------------------------------------------------------------------------------
                'A newly added record has no ID until it has been written to the database,
                'so force the write before the ID is read.
                '---------------------------------------------------------------------------------------
                If Convert.IsDBNull(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value) = True Then
                    'Force an update to the database
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectAll)

                    'We should have an ID value now...
                    UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)
                End If
                '---------------------------------------------------------------------------------------

                If locateDynamicFieldYear(ldynamicfieldid) = True Then
                    ' Located again because the write and resync came in between, and the ID is
                    ' read from the row found.
                    ldynamicfieldyearid = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("ID").Value
                Else
                    Exit Function
                End If
            Else
                Exit Function
            End If
        End If

        '-------------------------------------------------------------------------------
        'BUG 3691
        'add into the month table
        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth
            If locateDynamicFieldYearMonth(ldynamicfieldyearid) = False Then

                'need to add this record to the database
                .AddNew()
                .Fields("DynamicFieldYearID").Value = ldynamicfieldyearid

                ' The year cursor is still on this field's row, since only the month recordset was
                ' moved.
                lnumeric_year_value = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value & "")

                If ldynamicfieldid = DEFERRED_MILK_PAYMENTS_FIELD_ID Then
                    ' Same default breakdown as DynamicFieldMonthValues; with YearStart 12 the
                    ' halves go to Month12 and Month1.
                    .Fields("Month" & lyearstart.ToString).Value = lnumeric_year_value / 2
                    If lyearstart = 12 Then
                        .Fields("Month1").Value = lnumeric_year_value / 2
                    Else
                        .Fields("Month" & (lyearstart + 1).ToString).Value = lnumeric_year_value / 2
                    End If
                Else
                    For lmonthnum = 1 To 12
                        ' Each calendar column gets a twelfth, so no rotation is needed here.
                        .Fields("Month" & lmonthnum.ToString).Value = lnumeric_year_value / 12
                    Next
                End If

            End If

            .Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
            If imonth = 13 Then
                .Fields("Month13").Value = dmonthtotal
            Else
                ' Example: YearStart 7 and imonth 12 give 18, wrapped to Month6; imonth 1 gives
                ' Month7.
                lmonthnum = lyearstart + imonth - 1
                If lmonthnum > 12 Then lmonthnum = lmonthnum - 12

                .Fields("Month" & lmonthnum.ToString).Value = dmonthtotal

            End If
            '-------------------------------------------------------------------------------

            If bbatchupdates = False Then
                .UpdateBatch(AffectEnum.adAffectAll)

                .Resync(AffectEnum.adAffectAll, ResyncEnum.adResyncAllValues)

            End If
            lsuccess = True

        End With

ExitRoutine:

        SaveDynamicFieldSingleMonth = lsuccess
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Writes every pending change of the year and month recordsets, then requeries the month
    ''' recordset. Both the normal path and the error path end at ExitRoutine, so it returns True
    ''' either way; failures are reported only through RecordError.
    ''' </summary>
    Public Function UpdateAll() As Boolean

        On Error GoTo ErrorRoutine

        ' Year rows are written before month rows, whose DynamicFieldYearID points at them.
        UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.UpdateBatch(AffectEnum.adAffectAllChapters)
        '-----------------------------------------------------------
        'Bug 1200: resyncing here caused problems when other updates were made,
        'so the month values are requeried instead.
        UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth.UpdateBatch(AffectEnum.adAffectAllChapters)
        UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth.Requery()

ExitRoutine:

        UpdateAll = True
        Exit Function

ErrorRoutine:

        Dim trace As StackTrace = New StackTrace(True)
        Dim sTrace As String = ""

        Dim stackArray() As StackFrame = trace.GetFrames()

        ' The trace stops at the first frame without a file name and keeps the frames before it.
        For i As Integer = 0 To stackArray.Length - 1

            If (stackArray(i).GetFileName() = "") Then

                Exit For

            End If

            sTrace = sTrace & stackArray(i).GetMethod().ToString() & Environment.NewLine

        Next


        ClsGlobal.RecordError(Err.Number & ": " & Err.Description & vbCrLf & "Source: " &
            "UpdateAll - " & Err.Source & vbCrLf & sTrace _
            , MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Each instance starts with an empty calculation list.
    ''' </summary>
    Public Sub New()

        On Error GoTo ErrorRoutine

        mcolCalculationIDs = New ClsCalculationIDS

ExitRoutine:

        Exit Sub

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns the calendar month that opens the financial year, from the tax-start field,
    ''' defaulting to 1 when that field has no row or a value of 0. It moves the RSDynamicFieldYear
    ''' cursor, so callers read the row they need before calling it.
    ''' </summary>
    Public Function YearStart() As Integer

        Dim lyearstart As Integer

        If locateDynamicFieldYear(TAX_START_MONTH_DYNFLD_ID) = True Then

            lyearstart = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.Fields("Value").Value & "")

            If lyearstart = 0 Then lyearstart = 1

        Else
            lyearstart = 1
        End If

        YearStart = lyearstart

    End Function

#End Region

#Region "Evaluator"

    ''' <summary>
    ''' Evaluates a formula against year values, as month 0.
    ''' </summary>
    Public Function Evaluate(ByVal expr As String, ByVal iDynamicFieldId As Integer) As String
        Return Me.EvaluateMonth(expr, iDynamicFieldId, 0)
    End Function

    ''' <summary>
    ''' A result that does not parse, such as "Error", becomes 0.
    ''' </summary>
    Public Function EvaluateToDouble(ByVal expr As String, ByVal iDynamicFieldId As Integer) As Double
        Return ClsGlobal.DoubleParse(Me.Evaluate(expr, iDynamicFieldId), 0)
    End Function

    ''' <summary>
    ''' Stores the field and month in the fields getToken reads, then parses. Month 0 uses year
    ''' values; months 1 to 12 and 13 use that index of each referenced field's month values. These
    ''' are instance fields, which is why nested lookups use new instances.
    ''' </summary>
    Public Function EvaluateMonth(ByVal expr As String, ByVal iDynamicFieldId As Integer, ByVal iMonth As Integer) As String

        Me.mlDynamicFieldID = iDynamicFieldId
        Me.miMonth = iMonth

        Return evaluateString(expr)

    End Function

    ''' <summary>
    ''' With month 0 it returns the negated year value of the field. Otherwise it splits the 12
    ''' financial months into periods ending where FinalReturnMonth is nonzero, totals each period
    ''' and moves each total to a payment month one to three months later. The delay comes from
    ''' paymentsMade for totals of zero or more and from fundsReceived for negative totals. Totals
    ''' landing in imonth are returned negated; for imonth 13, those landing after month 12.
    ''' </summary>
    Private Function gSTRefundFunction(ByVal ldynamicfieldid As Integer, ByVal imonth As Integer) As Double

        Dim lpaymadecalcperiod As Integer

        On Error GoTo ErrorRoutine

        Dim lpaymentmonth As Integer
        Dim lprevmonth As Integer
        Dim linitialmonth As Integer
        Dim dgstrefund As Double = 0
        Dim ltotal As Double
        Dim numarray() As Double
        Dim returnmonths() As Double
        Dim lmonthnum As Integer
        Dim lyearpos As Integer

        If imonth = 0 Then
            dgstrefund = Me.DynamicFieldValueAsDouble(ldynamicfieldid, False)
        Else
            numarray = DynamicFieldMonthValues(ldynamicfieldid)
            lprevmonth = 1
            returnmonths = FinalReturnMonth

            For lmonthnum = 1 To 12
                ' A nonzero value in returnmonths at index lmonthnum - 1 closes a tax period at
                ' financial month lmonthnum, as numarray is read. When imonth is 13, month 12 always
                ' closes the last period, so anything left over is still counted.
                If returnmonths(lmonthnum - 1) Or (lmonthnum = 12 And imonth = 13) Then
                    'add up tax to this point
                    linitialmonth = lmonthnum
                    ltotal = 0
                    For lyearpos = lprevmonth To linitialmonth
                        ltotal = ltotal + numarray(lyearpos - 1)
                    Next
                    ' Example: periods close at months 2 and 4, month values 100, 50, -30, 10,
                    ' paymentsMade 2 and fundsReceived 1. Months 1 and 2 total 150, paid in month
                    ' 4; months 3 and 4 total -20, paid in month 5. imonth 4 returns -150 and
                    ' imonth 5 returns 20.
                    If ltotal >= 0 Then
                        'payment is due back
                        Select Case paymentsMade() - 1
                            ' A setting of 1, 2 or 3 gives a delay of that many months; any other
                            ' setting keeps the delay of the previous period, which starts at 0.
                            Case 0
                                lpaymadecalcperiod = 1
                            Case 1
                                lpaymadecalcperiod = 2
                            Case 2
                                lpaymadecalcperiod = 3
                        End Select
                    Else
                        'fund is due back...
                        Select Case fundsReceived() - 1
                            Case 0
                                lpaymadecalcperiod = 1
                            Case 1
                                lpaymadecalcperiod = 2
                            Case 2
                                lpaymadecalcperiod = 3
                        End Select
                    End If

                    ' Example: a period closing in month 11 with a delay of 2 gives month 13,
                    ' which only counts for imonth 13.
                    lpaymentmonth = linitialmonth + lpaymadecalcperiod
                    If (lpaymentmonth > 12 And imonth = 13) Or lpaymentmonth = imonth Then dgstrefund = dgstrefund + ltotal
                    ' The next period starts the month after this one closed.
                    lprevmonth = linitialmonth + 1
                End If
            Next
        End If

ExitRoutine:

        ' The sum is returned with its sign flipped, in both the year and the month case.
        gSTRefundFunction = -dgstrefund
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Moves the RSDynamicFieldYear cursor to this field's row for the loaded year and returns
    ''' whether it exists. The current row is tested first so consecutive reads of one field need no
    ''' search; otherwise Find runs forward from the bookmark held in BasDynamicField.GBkMkRSStart.
    ''' </summary>
    Private Function locateDynamicFieldYear(ByVal iDynamicFieldId As Integer) As Boolean

        On Error GoTo ErrorRoutine

        ' A closed recordset is loaded for mlYearID before searching.
        If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.State = 0 Then
            UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(mlYearID)
        End If

        Dim lflag As Boolean
        Dim rsfieldyear As Recordset

        rsfieldyear = UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear

        If rsfieldyear.EOF Then

            ' At EOF there is no current row to test, so the search runs straight away.
            rsfieldyear.Find("DynamicFieldID=" & iDynamicFieldId, 0, SearchDirectionEnum.adSearchForward, BasDynamicField.GBkMkRSStart)
            lflag = rsfieldyear.EOF = False
        Else

            If (rsfieldyear.Fields("DynamicFieldID").Value = iDynamicFieldId) Then

                lflag = True
            Else
                rsfieldyear.Find("DynamicFieldID=" & iDynamicFieldId, 0, SearchDirectionEnum.adSearchForward, BasDynamicField.GBkMkRSStart)
                lflag = rsfieldyear.EOF = False
            End If
        End If
        rsfieldyear = Nothing

ExitRoutine:

        locateDynamicFieldYear = lflag
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Moves the month recordset cursor to the row for a year row ID, testing the current row
    ''' before searching from the first row. Callers add the row when this returns False.
    ''' </summary>
    Private Function locateDynamicFieldYearMonth(ByVal ldynamicfieldyearid As Integer) As Boolean

        Dim lflag As Boolean

        On Error GoTo ErrorRoutine

        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth

            ' BOF and EOF together mean no rows, so the result is False without a search.
            If .BOF And .EOF Then
                GoTo ExitRoutine
            End If

            If .EOF Then
                lflag = False
            Else
                lflag = (.Fields("DynamicFieldYearID").Value = ldynamicfieldyearid)
            End If

            If lflag = False Then
                .MoveFirst()
                If .EOF = False Then .Find("DynamicFieldYearID=" & CStr(ldynamicfieldyearid), 0, SearchDirectionEnum.adSearchForward)
                lflag = (.EOF = False)
            End If
        End With


ExitRoutine:

            locateDynamicFieldYearMonth = lflag

            Exit Function

ErrorRoutine:

            ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

            Resume ExitRoutine
            Resume Next

    End Function

    ''' <summary>
    ''' Works out an allowance from a gross payroll and a table of salary steps. The field's
    ''' CalculationDynamicField row gives the step type and either a field ID whose value is the
    ''' payroll (type "Dairy") or a formula that computes it. Steps for the current locale are used
    ''' when any exist, else the 'Default' ones, walked in Order_ until one applies.
    ''' </summary>
    Private Function managementSalaryFunction(ByVal iDynamicFieldId As Integer) As Double

        Dim ldynamicfieldid As Integer

        On Error GoTo ErrorRoutine

        Dim lallowwages, lgrosspayroll, lprevstep As Double
        Dim sLocaleCulture As String
        Dim calculation As String = ""
        Dim lsentinal As Boolean
        Dim salaryincludes As String = ""
        Dim arrayText() As String
        Dim ValueSQL As New ADODB.Command
        Dim inValue As Recordset

        With ValueSQL
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select DynamicFieldID_Operator as Operator, " & _
                    "Constant, " & _
                    "Description as Calculation " & _
                    "From CalculationDynamicField WHERE DynamicFieldID = " & _
                    Str(iDynamicFieldId)
        End With
        inValue = ValueSQL.Execute

        ' Only the first row is read; with no row the payroll field ID is 0 and the formula empty.
        If Not inValue.EOF Then
            ' Val turns a null or non-numeric operator column into 0.
            ldynamicfieldid = CInt(Val(inValue.Fields(0).Value & ""))
            salaryincludes = inValue.Fields(1).Value
            calculation = inValue.Fields(2).Value & ""
        End If

        inValue.Close()
        inValue = Nothing
        ValueSQL = Nothing

        'check of salaryincludes can be removed (no longer needed)
        If salaryincludes = "Dairy" Then
            lgrosspayroll = Me.DynamicFieldValueAsDouble(ldynamicfieldid, False)
        Else
            Dim EvaluateLookupCalculation As New ClsCalculation
            ' The formula is evaluated on a separate instance, whose token state is independent of
            ' this one's.
            lgrosspayroll = Val(EvaluateLookupCalculation.evaluateString(calculation))
        End If

        '********************************************************************************
        'Salary steps are held in the database

        lallowwages = 0
        Dim sSQL As String
        Dim CheckForSpecificLocaleSQL As New ADODB.Command

        With CheckForSpecificLocaleSQL
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select * From SalarySteps Where Locale=?"
        End With
        ' A locale is used only if at least one SalarySteps row exists for it; otherwise all steps
        ' come from 'Default'.
        AddTextParameter(CheckForSpecificLocaleSQL, msLocaleID)
        inValue = CheckForSpecificLocaleSQL.Execute
        If inValue.EOF Then
            sLocaleCulture = "Default"
        Else
            sLocaleCulture = msLocaleID
        End If

        inValue.Close()
        inValue = Nothing
        CheckForSpecificLocaleSQL = Nothing

        sSQL = "SELECT * FROM SalarySteps WHERE (Type LIKE ?) AND (Locale=?) ORDER BY Order_"
        Dim ResultSQL As New ADODB.Command

        With ResultSQL
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = sSQL
        End With
        ' Placeholders bind in the order parameters are appended: the type prefix first, then the
        ' locale.
        AddTextParameter(ResultSQL, salaryincludes & "%")
        AddTextParameter(ResultSQL, sLocaleCulture)
        Dim inResult As Recordset
        inResult = ResultSQL.Execute
        lsentinal = False
        lprevstep = 0

        ' lsentinal ends the walk as soon as a step applies.
        Do While inResult.EOF = False And lsentinal = False

            ' A Type like "Dairy_2015_2019" limits the row to those years, inclusive; a Type
            ' without an underscore applies to every year.
            arrayText = CStr(inResult.Fields("Type").Value).Split("_"c)

            If arrayText.Length > 1 Then
                ' The calendar year is loaded only when a step row carries a year range.
                If _year = -1 Then
                    Dim YearSQL As New ADODB.Command
                    Dim inyear As Recordset

                    With YearSQL

                        .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn

                        .CommandText = "SELECT * FROM [Year] WHERE ID = " & mlYearID

                    End With

                    inyear = YearSQL.Execute

                    If inyear.EOF Then
                        'currently not there
                        System.Windows.Forms.MessageBox.Show("managementSalaryFunction: Could not find Year value for current Year.",
                                                 Application.ProductName,
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error,
                                                 MessageBoxDefaultButton.Button1)

                        managementSalaryFunction = 0

                        Exit Function

                    End If

                    _year = CInt(inyear.Fields("Year").Value)

                    inyear = Nothing
                    YearSQL = Nothing
                End If

                If _year >= CInt(arrayText(1)) And
                    _year <= CInt(arrayText(2)) Then

                    ' Example: steps 50000 (Scalar 0.1, Cutoff 0) then 100000 (Scalar 0.05, Cutoff
                    ' 5000), payroll 70000. The first step is passed and kept as 50000; the second
                    ' stops the walk, giving (70000 - 50000) * 0.05 + 5000 = 6000. If no step
                    ' stops the walk, the result is 0.
                    If lgrosspayroll < inResult.Fields("Step").Value Or inResult.Fields("Step").Value = -1 Then
                        lallowwages = lgrosspayroll - lprevstep
                        lallowwages = (lallowwages * inResult.Fields("Scalar").Value) + inResult.Fields("Cutoff").Value
                        lsentinal = True
                    Else
                        lprevstep = inResult.Fields("Step").Value
                        inResult.MoveNext()
                    End If
                Else
                    ' A row outside the year range is skipped without becoming the previous step.
                    inResult.MoveNext()
                End If
            Else

                ' Same step test for rows without a year range.
                If lgrosspayroll < inResult.Fields("Step").Value Or inResult.Fields("Step").Value = -1 Then
                    lallowwages = lgrosspayroll - lprevstep
                    lallowwages = (lallowwages * inResult.Fields("Scalar").Value) + inResult.Fields("Cutoff").Value
                    lsentinal = True
                Else
                    lprevstep = inResult.Fields("Step").Value
                    inResult.MoveNext()
                End If
            End If

        Loop

        inResult.Close()
        inResult = Nothing
        ResultSQL = Nothing

        managementSalaryFunction = lallowwages

ExitRoutine:

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Sums financial months iMonthStart to iMonthEnd inclusive, counting from 1; 3 to 5 adds
    ''' indexes 2, 3 and 4, and 13 reaches the Month13 slot. A start after the end gives 0.
    ''' </summary>
    Private Function monthSumFunction(ByVal iDynamicFieldId As Integer, ByVal iMonthStart As Integer, ByVal iMonthEnd As Integer) As Double

        On Error GoTo ErrorRoutine

        Dim lmonthcounter As Integer
        Dim monthcost As Double = 0
        Dim cmisarray() As Double

        cmisarray = DynamicFieldMonthValues(iDynamicFieldId)

        For lmonthcounter = iMonthStart To iMonthEnd
            monthcost = monthcost + cmisarray(lmonthcounter - 1)
        Next

ExitRoutine:

        monthSumFunction = monthcost
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Adds two weighted terms built from fixed expressions. Bare whole numbers in these strings
    ''' are read by getToken as dynamic field IDs and replaced by their year values; only values in
    ''' angle brackets are literal. Each term is zero when the ratio computed just before it is
    ''' below the threshold in its own expression.
    ''' </summary>
    Private Function youngStockAreaFunction() As Double

        Dim repalc1, repalc2, weightedmean2 As Double
        Dim lclasscalc As ClsCalculation

        lclasscalc = New ClsCalculation

        ' repalc1 and repalc2 only decide whether a term is zero; the term expressions compute the
        ' same ratio again.
        repalc1 = lclasscalc.EvaluateToDouble("(516*497+500*530)/(516+500)", 0)

        repalc2 = lclasscalc.EvaluateToDouble("(637*628+620*633)/(637+620)", 0)

        Dim weightedmean1 As Double = lclasscalc.EvaluateToDouble("((516+500)/(2060+546))/<0.25>", 0) * If(repalc1 < 12.001, 0, lclasscalc.EvaluateToDouble("(((516*497+500*530)/(516+500))-<12.001>)*<12>/<52>*<0.5>/<100>*314", 0))
        weightedmean2 = lclasscalc.EvaluateToDouble("((637+620)/(2060+546))/<0.25>", 0) * If(repalc2 < 2.001, 0, lclasscalc.EvaluateToDouble("(((637*628+620*633)/(637+620))-<2.001>)*<12>/<52>*<1>/<100>*314", 0))
        Return weightedmean1 + weightedmean2

    End Function


    ''' <summary>
    ''' Same as the overload above, with the area given as text placed inside angle brackets, so it
    ''' is taken as a literal number instead of the field ID used there.
    ''' </summary>
    Private Function youngStockAreaFunction(ByVal area As String) As Double

        Dim repalc1, repalc2, weightedmean2 As Double
        Dim lclasscalc As ClsCalculation

        lclasscalc = New ClsCalculation

        repalc1 = lclasscalc.EvaluateToDouble("(516*497+500*530)/(516+500)", 0)

        repalc2 = lclasscalc.EvaluateToDouble("(637*628+620*633)/(637+620)", 0)

        Dim weightedmean1 As Double = lclasscalc.EvaluateToDouble("((516+500)/(2060+546))/<0.25>", 0) * If(repalc1 < 12.001, 0, lclasscalc.EvaluateToDouble("(((516*497+500*530)/(516+500))-<12.001>)*<12>/<52>*<0.5>/<100>*<" & area & ">", 0))
        weightedmean2 = lclasscalc.EvaluateToDouble("((637+620)/(2060+546))/<0.25>", 0) * If(repalc2 < 2.001, 0, lclasscalc.EvaluateToDouble("(((637*628+620*633)/(637+620))-<2.001>)*<12>/<52>*<1>/<100>*<" & area & ">", 0))
        Return weightedmean1 + weightedmean2

    End Function

#End Region

#Region "Recalculations"

    ''' <summary>
    ''' Evaluates one formula for one calculation type, saves it with batched writes and, when
    ''' bUpdateGrid is set, shows it in the grid. Standard formulas save a year value; the month
    ''' type evaluates financial months 1 to 11; Month12 and Month13 evaluate with month 12 or 13
    ''' and save that one month. Other grid control types show an error message.
    ''' </summary>
    Private Function oneCalculation(ByVal iDynamicFieldId As Integer, ByVal calcType As BasDynamicField.EmCalculationType,
                                    ByVal sCalculation As String, ByRef ucgrid As Control, ByVal bUpdateGrid As Boolean) As Boolean

        On Error GoTo ErrorRoutine

        Dim sSaveData As String = ""
        Dim monthArray(12) As Double
        Dim I As Integer

        ' Comparing with "" skips both an empty string and Nothing.
        If sCalculation > "" Then

            Select Case calcType
                Case BasDynamicField.EmCalculationType.emStandard

                    ' The year result is saved as text and stays batched until UpdateAll.
                    sSaveData = Evaluate(sCalculation, iDynamicFieldId)

                    'change month data to passthrough
                    SaveDynamicFieldData(iDynamicFieldId, sSaveData, True)

                    If bUpdateGrid = True Then

                        If TypeOf (ucgrid) Is PasswordGrid Then

                            CType(ucgrid, PasswordGrid).UpdateOneEditableCell(iDynamicFieldId, sSaveData)

                        ElseIf TypeOf (ucgrid) Is FrmStockReconcil Then

                            CType(ucgrid, FrmStockReconcil).UpdateOneEditableCell(iDynamicFieldId, sSaveData)

                        Else
                            MessageBox.Show("Function oneCalculation() wasn't passed either a PasswordGrid or a FrmStockReconcil." _
                                        & Environment.NewLine & "Please tell Pat Sample about this.", "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If

                    End If

                Case BasDynamicField.EmCalculationType.emMonths

                    For I = 1 To 11

                        monthArray(I - 1) = Val(EvaluateMonth(sCalculation, iDynamicFieldId, I))

                    Next

                    'BUG 1311: the 13th element no longer needs to be passed in.
                    SaveDynamicFieldMonthData(iDynamicFieldId, monthArray, True)

                    If bUpdateGrid = True Then

                        If TypeOf (ucgrid) Is PasswordGrid Then

                            ' Only the first 11 entries were filled, and 11 is passed with the
                            ' array.
                            CType(ucgrid, PasswordGrid).UpdateMonthCells(iDynamicFieldId, monthArray, 11)

                        Else
                            MessageBox.Show("Function oneCalculation() wasn't passed either a PasswordGrid or a FrmStockReconcil." _
                                        & Environment.NewLine & "Please tell Pat Sample about this.", "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If

                    End If

                Case BasDynamicField.EmCalculationType.emMonth12

                    ' Month 12 reads index 11 of each referenced field's month values.
                    sSaveData = EvaluateMonth(sCalculation, iDynamicFieldId, 12)

                    SaveDynamicFieldSingleMonth(iDynamicFieldId, 12, Val(sSaveData), True)
                    If bUpdateGrid = True Then
                        If TypeOf (ucgrid) Is PasswordGrid Then

                            CType(ucgrid, PasswordGrid).UpdateOneCell(iDynamicFieldId, PasswordGrid.EnumPasswordGridInfoColumns.colEditableLast - 1, sSaveData)

                        Else
                            MessageBox.Show("Function oneCalculation() wasn't passed either a PasswordGrid or a FrmStockReconcil." _
                                        & Environment.NewLine & "Please tell Pat Sample about this.", "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If

                    End If

                Case BasDynamicField.EmCalculationType.emMonth13

                    ' Month 13 reads index 12, the Month13 column, of each referenced field.
                    sSaveData = EvaluateMonth(sCalculation, iDynamicFieldId, 13)
                    SaveDynamicFieldSingleMonth(iDynamicFieldId, 13, Val(sSaveData), True)

                    If bUpdateGrid = True Then
                        If TypeOf (ucgrid) Is PasswordGrid Then

                            CType(ucgrid, PasswordGrid).UpdateOneCell(iDynamicFieldId,
                                    PasswordGrid.EnumPasswordGridInfoColumns.colEditableLast, sSaveData)
                        Else
                            MessageBox.Show("Function oneCalculation() wasn't passed either a PasswordGrid or a FrmStockReconcil." _
                                        & Environment.NewLine & "Please tell Pat Sample about this.", "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If


                    End If

            End Select
        End If

ExitRoutine:

        ' The result is False on every path; DoCalculation does not use it.
        oneCalculation = False
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Appends to the calculation list each field that the given field supports for this
    ''' calculation type, with the formula stored for that field's own type. DoCalculation calls it
    ''' for each list item in turn, so the list grows to cover all fields reachable this way.
    ''' </summary>
    Private Sub storeSupportedFields(ByVal dynamicfieldid As Integer, ByVal calctype As BasDynamicField.EmCalculationType)

        Dim lindex, j As Integer
        Dim ldynamicfieldid As Integer
        Dim lcalc As BasDynamicField.EmCalculationType

        'This puts the supported (by this field id passed in)fields into the collection which will be used.

        lindex = BasDynamicField.xMap(dynamicfieldid) 'Find the index of the field that has been passed in.

        With BasDynamicField.xDynoFields(lindex)

            ' The supported-field lists are kept per calculation type and read with 1-based
            ' positions.
            For j = 1 To .numSupportedFields(calctype)
                ' lindex is reused from here for the supported field, whose formula is taken for
                ' its own calculation type.
                lindex = .supportedFields(calctype, j).Index ' The index of the supported field

                ldynamicfieldid = .supportedFields(calctype, j).Id ' The DynamicFieldID of the supported field
                lcalc = .supportedFields(calctype, j).calcType ' The type of the supported field

                'Remember, the collection is automatically stored in the right position.
                mcolCalculationIDs.Add(ldynamicfieldid, lcalc, BasDynamicField.xDynoFields(lindex).Calculation(lcalc))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Reads the TaxScalar column of the field's definition row; an unknown field or non-numeric
    ''' text gives 0.
    ''' </summary>
    Private Function taxScalarFunction(ByVal ldynamicfieldid As Integer) As Double

        On Error GoTo ErrorRoutine

        Dim taxScalar As Double = 0

        If LocateDynamicField(ldynamicfieldid) = True Then
            taxScalar = Val(UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicField.Fields("TaxScalar").Value & "")
        Else
            taxScalar = 0
        End If

ExitRoutine:

        taxScalarFunction = taxScalar
        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function


    ''' <summary>
    ''' Year value of field 11191; gSTRefundFunction takes it as the delay setting for negative
    ''' period totals.
    ''' </summary>
    Private Function fundsReceived() As Double
        Return Me.DynamicFieldValueAsDouble(11191, False)
    End Function

    ''' <summary>
    ''' Year value of field 11192; the delay setting for period totals of zero or more.
    ''' </summary>
    Private Function paymentsMade() As Double
        Return Me.DynamicFieldValueAsDouble(11192, False)

    End Function

    ''' <summary>
    ''' Returns True when none of the item's dependencies for this type still has its Recalculate
    ''' flag set. Otherwise it fills lrecalcfirstlist from index 1 with the keys of those
    ''' dependencies and returns False with their count in numfieldstorecalcfirst.
    ''' </summary>
    Private Function canCalcNow(ByVal dynoindex As Integer, ByVal calctype As BasDynamicField.EmCalculationType, _
                ByRef lrecalcfirstlist() As String, ByRef numfieldstorecalcfirst As Integer) As Boolean
        '*************************************************************************
        'This function checks that the dependencies of the currently passed calc
        'have actually been updated (calculated) yet.
        'If any dependency still needs recalculating, the lrecalcfirstlist is set
        'up so that the caller can do something about it. If
        'numfieldstorecalcfirst comes back from this function as >0 then the
        'calling function is in a position to call the reorder function.
        '
        'Each list entry holds the DynamicFieldID (as a string) followed by a
        'letter for the calc type, e.g. "37884B".
        '*************************************************************************

        On Error GoTo ErrorRoutine

        Dim dynamicfieldid As Integer
        Dim sSearchID As String
        Dim dependentcalctype As BasDynamicField.EmCalculationType
        Dim LCounter As Integer

        sSearchID = ""
        numfieldstorecalcfirst = 0
        ' The dependency list belongs to the waiting item's calculation type, and each dependency
        ' carries its own type.
        With BasDynamicField.xDynoFields(dynoindex)
            For LCounter = 1 To .numDependentFields(calctype)
                dynamicfieldid = .dependentFields(calctype, LCounter).Index
                dependentcalctype = .dependentFields(calctype, LCounter).calcType
                ' The dependency's Index locates its flags, while its Id forms the list key below.
                If BasDynamicField.xDynoFields(dynamicfieldid).Recalculate(dependentcalctype) Then

                    numfieldstorecalcfirst = numfieldstorecalcfirst + 1

                    'Limit the number of fields that can be reordered to 100. If the number is higher than that, then perform
                    'the calculation(s) the way they are now currently ordered. May result in a suboptimal calculation, but
                    'will speed the convergence a lot
                    If numfieldstorecalcfirst > MAX_FIELDS_TO_REORDER Then
                        numfieldstorecalcfirst = MAX_FIELDS_TO_REORDER
                        Exit For
                    End If

                    dynamicfieldid = .dependentFields(calctype, LCounter).Id
                    ' Chr(64 + type) turns type 1 into "A" and type 2 into "B", so dependency
                    ' field 500 of type 2 gives "500B"; reOrderList looks items up by this key.
                    sSearchID = CStr(dynamicfieldid) & Chr(64 + dependentcalctype)
                    lrecalcfirstlist(numfieldstorecalcfirst) = sSearchID

                End If
            Next
        End With

        'Evaluate to true, if numfieldstorecalcfirst is 0 (ie that there is no fields
        'required to be recalculated before
        canCalcNow = (numfieldstorecalcfirst = 0)

ExitRoutine:

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Moves each listed dependency from its place in the calculation list to ahead of position
    ''' lcalc, so DoCalculation meets it before the waiting item. Returns False if any key is not in
    ''' the list, which makes DoCalculation calculate the waiting item at once; the other keys are
    ''' still moved.
    ''' </summary>
    Private Function reOrderList(ByVal lcalc As Integer, ByRef ldependencieslist() As String, ByVal lnumdependencies As Integer) As Boolean

        On Error GoTo ErrorRoutine

        Dim lCalcID As ClsCalculationID
        Dim lLoop As Integer

        reOrderList = True

        For lLoop = 1 To lnumdependencies
            'Check if the item currently exists in the list before trying to manipulate it
            If mcolCalculationIDs.Exists(ldependencieslist(lLoop)) = True Then
                lCalcID = mcolCalculationIDs.Item(ldependencieslist(lLoop))
                ' The item is taken out first and added back ahead of position lcalc under the
                ' same key.
                mcolCalculationIDs.Remove(ldependencieslist(lLoop))
                mcolCalculationIDs.AddBefore(lCalcID, ldependencieslist(lLoop), lcalc)

                lCalcID = Nothing
            Else
                'Allows a breakpoint when debugging DoCalculation.
                If UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode = True Then
                End If

                reOrderList = False
            End If
        Next

ExitRoutine:

        Exit Function

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ExitRoutine
        Resume Next

    End Function

    ''' <summary>
    ''' Advances DoCalculation's list position and, at every 50th position, moves the progress bar
    ''' and status text. It also clears the reorder counter, since the next item starts with no
    ''' retries.
    ''' </summary>
    Private Sub moveToNextCalculation(ByRef lcalc As Integer, ByVal linitialcount As Integer,
                                ByRef inumreorders As Integer, Optional ByVal sstatustext As String = "Calculating...")

        On Error GoTo ErrorRoutine

        ' A custom status text is kept; an empty one or the plain English default is replaced by
        ' its translation.
        If String.IsNullOrEmpty(sstatustext) = True OrElse sstatustext = "Calculating..." Then
            sstatustext = TranslationHelper.TranslateIfNecessary("Calculating...")
        End If

        lcalc = lcalc + 1
        ' Progress moves in steps of 50 through the counter x, so it only approximates the
        ' position; lcalc reaching 100 adds 50.
        If lcalc Mod 50 = 0 Then
            x = x + 50
            If x <= (UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Maximum) Then
                UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Value = x
                UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Refresh()
            End If
            UpgradeSupport.ElriDorclsGlobal_definst.StatusBar.Items(0).Text = sstatustext & Str(x) & " of " & Str(linitialcount) & " (Reorders: " & Str(inumreorders) & ")"
            UpgradeSupport.ElriDorclsGlobal_definst.StatusBar.Refresh()

            ' Pass 2 can grow the list past the maximum set at the start; the maximum is then
            ' raised by 10000 so later values still fit.
            If UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Maximum <= (mcolCalculationIDs.Count) Then
                UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar.Maximum = (mcolCalculationIDs.Count) + 10000
            End If
        End If

        ' Reset on every advance, so the count DoCalculation compares with MAX_FIELDS_TO_REORDER
        ' is per item.
        inumreorders = 0

ExitRoutine:

        Exit Sub

ErrorRoutine:

        ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & ".frmAccount.Form_Load (Sub)" & vbCr & "Line Number: " & CStr(Erl), MsgBoxStyle.Critical)
        Resume ExitRoutine
        Resume Next

    End Sub

#End Region

#Region "Interpretation functions"

    ''' <summary>
    ''' Parses and evaluates a whole expression. The first getToken call passes the character sets,
    ''' which resets the tokenizer to this expression; evalExp then consumes tokens through
    ''' mvarToken. Results are numbers as text in the saving culture.
    ''' </summary>
    Private Function evaluateString(ByVal expr As String) As String

        On Error GoTo ErrorRoutine

        Dim varData As String = ""

        mvarToken = String.Empty
        mvarToken = getToken(expr, TOKEN_WHITESPACE, TOKEN_DELIMITERS)
        evalExp(varData)

ExitRoutine:

        evaluateString = varData
        Exit Function

ErrorRoutine:

        ' evalAtom raises the non-numeric code as a plain exception whose message starts with the
        ' number vbObjectError + NON_NUMERIC, so it is recognised by that text and execution
        ' resumes after the failed statement. Any other error, such as a missing ')', is recorded
        ' and "Error" returned.
        If Err.Description.StartsWith("-2147221503") Then ' Non numeric value
            evaluateString = "0"
            Resume Next
        End If

        evaluateString = "Error"
        ClsGlobal.RecordError("Error in Evlauate string" & vbCrLf & Err.Description, MsgBoxStyle.Critical, False)

    End Function

    ''' <summary>
    ''' An expression with no tokens evaluates to "0".
    ''' </summary>
    Private Sub evalExp(ByRef varToken As String)

        'Entry point
        'Initial call of expression recursion

        If String.IsNullOrEmpty(mvarToken) = False Then

            evalExp2(varToken)

        Else
            varToken = "0"

        End If

    End Sub

    'Evaluate left to right
    'Level 2 stuff
    'make +- add symbol
    Private Sub evalExp2(ByRef varData As String)

        ' Lowest precedence: adds or subtracts terms from left to right, so "8-3-2" gives 3.
        Dim [operator] As String = String.Empty
        Dim varTemp As String = String.Empty

        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving

        evalExp3(varData)

        Do While mvarToken = "+" Or mvarToken = "-"

            [operator] = mvarToken
            mvarToken = getToken(String.Empty, "", "")
            evalExp3(varTemp)

            ' Operands that do not parse count as 0.
            Dim leftValue As Double = ClsGlobal.DoubleParse(varData, cfpSaving, 0)
            Dim rightValue As Double = ClsGlobal.DoubleParse(varTemp, cfpSaving, 0)

            If [operator] = "+" Then
                varData = (leftValue + rightValue).ToString(cfpSaving)

            ElseIf [operator] = "-" Then
                varData = (leftValue - rightValue).ToString(cfpSaving)

            End If

        Loop

    End Sub

    'Level 3 stuff
    'Level3 is done first at a high level
    Private Sub evalExp3(ByRef varData As String)

        ' Multiplies or divides factors from left to right, so "8/4*2" gives 4.
        Dim [operator] As String = String.Empty
        Dim varTemp As String = String.Empty

        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving

        evalExp4(varData)

        Do While mvarToken = "*" Or mvarToken = "/"

            [operator] = mvarToken

            mvarToken = getToken(String.Empty, "", "")
            evalExp4(varTemp)

            Dim leftValue As Double = ClsGlobal.DoubleParse(varData, cfpSaving, 0)
            Dim rightValue As Double = ClsGlobal.DoubleParse(varTemp, cfpSaving, 0)

            If [operator] = "*" Then

                varData = (leftValue * rightValue).ToString(cfpSaving)

            ElseIf [operator] = "/" Then

                ' Division by zero gives "0" rather than infinity.
                If rightValue = 0 Then
                    varData = CStr(0)
                Else
                    varData = (leftValue / rightValue).ToString(cfpSaving)
                End If

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Applies a leading sign after the power level, so "-2^2" gives -4; a '+' sign has no effect.
    ''' </summary>
    Private Sub evalExp4(ByRef varData As String)

        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving
        Dim unitary As String = ""

        If (mvarToken = "+" Or mvarToken = "-") Then

            unitary = mvarToken
            mvarToken = getToken(String.Empty, "", "")

        End If

        evalExp4Point5(varData)
        If unitary = "-" Then
            varData = (ClsGlobal.DoubleParse(varData, cfpSaving, 0) * -1).ToString(cfpSaving)
        End If

    End Sub

    ''' <summary>
    ''' Applies a single '^' between two primaries, so "2^3" gives 8. The exponent is read by
    ''' evalExp5, so a signed exponent needs brackets, as in 2^(-1).
    ''' </summary>
    Private Sub evalExp4Point5(ByRef varData As String)

        Dim varTemp As String = String.Empty
        Dim [operator] As String = String.Empty

        Dim cfpSaving As Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving

        evalExp5(varData)

        [operator] = mvarToken

        If [operator] = "^" Then

            mvarToken = getToken(String.Empty, "", "")

            evalExp5(varTemp)

            If [operator] = "^" Then

                Dim leftValue As Double = ClsGlobal.DoubleParse(varData, cfpSaving, 0)
                Dim rightValue As Double = ClsGlobal.DoubleParse(varTemp, cfpSaving, 0)

                varData = (leftValue ^ rightValue).ToString(cfpSaving)

            End If

            [operator] = mvarToken

        End If

    End Sub

    ''' <summary>
    ''' A bracket starts again at the top level; after the inner expression the current token must
    ''' be ')' or the parenthesis error is raised.
    ''' </summary>
    Private Sub evalExp5(ByRef varData As String)

        If mvarToken = "(" Then

            ' The '(' is consumed before the inner expression is parsed.
            mvarToken = getToken(String.Empty, "", "")

            evalExp(varData)

            If mvarToken <> ")" Then

                Throw New Exception((vbObjectError + PARENTHESIS_EXPECTED).ToString() & ", Expression parser, " & PARENTESIS_DESCR)

            End If

            mvarToken = getToken(String.Empty, "", "")

        Else
            evalAtom(varData)

        End If

    End Sub

    ''' <summary>
    ''' Accepts a number, a bracketed constant with its brackets stripped, or a token containing
    ''' '='; anything else raises the non-numeric error. Field values and lookup results already
    ''' arrive here as text from getToken.
    ''' </summary>
    Private Sub evalAtom(ByRef data As String)
        Dim hold As Double

        If Double.TryParse(mvarToken, Globalization.NumberStyles.Number, ClsGlobal.ConstFormatProviderForSaving, hold) Then
            data = mvarToken
        ElseIf mvarToken.StartsWith("<") And mvarToken.EndsWith(">") Then
            ' Example: "<12.5>" becomes "12.5".
            data = mvarToken.Substring(1, Math.Min(mvarToken.Length, Len(mvarToken) - 2))
        ElseIf mvarToken.IndexOf("="c) >= 0 Then
            data = mvarToken
        Else
            Throw New Exception((vbObjectError + NON_NUMERIC).ToString() & ", Expression parser, " & NON_NUMERIC_DESCR)
        End If

        ' Each primary consumes exactly one token, so the operator levels find the next one in
        ' mvarToken.
        mvarToken = getToken(String.Empty, "", "")

    End Sub

    ''' <summary>
    ''' Returns the next token of the expression. A call with whitespace or delimiters given starts
    ''' a new expression; later calls pass empty strings and read on. At the end it returns "".
    ''' A token is one delimiter, a whole "&lt;...&gt;" constant, or a word. A whole number is a
    ''' dynamic field ID and is returned as that field's value (its month value when a month is
    ''' being evaluated); a word naming one of the lookup functions returns that lookup for the
    ''' field being calculated; any other word is returned as it is.
    ''' </summary>
    Private Function getToken(ByVal expr As String, ByVal whitespace As String, ByVal delimiters As String) As String

        Dim iStart As Integer
        Dim lId As Integer
        Dim sWord As String

        If whitespace <> "" Or delimiters <> "" Then
            msTokenExpr = expr & ""
            msTokenWhitespace = whitespace
            msTokenDelimiters = delimiters
            miTokenPos = 0
        End If

        ' Whitespace is skipped; at the end of the text "" is returned, which the operator loops
        ' treat as no operator.
        Do While miTokenPos < msTokenExpr.Length AndAlso msTokenWhitespace.IndexOf(msTokenExpr.Chars(miTokenPos)) >= 0
            miTokenPos += 1
        Loop
        If miTokenPos >= msTokenExpr.Length Then Return ""

        iStart = miTokenPos
        ' A '<' opens a constant read up to the next '>' inclusive, or to the end of the text if
        ' none follows, so "<0.25>" is one token.
        If msTokenExpr.Chars(miTokenPos) = "<"c Then
            miTokenPos = msTokenExpr.IndexOf(">"c, iStart)
            If miTokenPos < 0 Then miTokenPos = msTokenExpr.Length - 1
            miTokenPos += 1
            Return msTokenExpr.Substring(iStart, miTokenPos - iStart)
        ElseIf msTokenDelimiters.IndexOf(msTokenExpr.Chars(miTokenPos)) >= 0 Then
            ' A delimiter is a one-character token; a '>' met here is returned alone.
            miTokenPos += 1
            Return msTokenExpr.Substring(iStart, 1)
        End If

        ' A word runs until whitespace or a delimiter, so names and decimal numbers such as "12.5"
        ' come back as single words.
        Do While miTokenPos < msTokenExpr.Length AndAlso msTokenWhitespace.IndexOf(msTokenExpr.Chars(miTokenPos)) < 0 AndAlso msTokenDelimiters.IndexOf(msTokenExpr.Chars(miTokenPos)) < 0
            miTokenPos += 1
        Loop
        sWord = msTokenExpr.Substring(iStart, miTokenPos - iStart)

        ' NumberStyles.None accepts digits only, so "516" becomes a field value while "12.5" is
        ' returned as a word for evalAtom to read as a literal. Example: in "12*<3>" with field 12
        ' holding "4", the tokens are "4", "*", "<3>" and the result is "12".
        If Integer.TryParse(sWord, Globalization.NumberStyles.None, ClsGlobal.ConstFormatProviderForSaving, lId) Then
            If miMonth > 0 Then
                ' During a month evaluation the field's financial month value is used; miMonth 13
                ' reads the Month13 slot.
                Return DynamicFieldMonthValues(lId)(miMonth - 1).ToString(ClsGlobal.ConstFormatProviderForSaving)
            End If
            Return DynamicFieldValue(lId, True)
        End If

        ' Lookup words match in any letter case and resolve for the field in mlDynamicFieldID.
        Select Case sWord.ToUpperInvariant()
            Case "LOOKUPCALCULATIONBYLOCALE" : Return LookupCalculationByLocale(mlDynamicFieldID)
            Case "LOOKUPCALCULATIONBYYEAR" : Return LookupCalculationByYear(mlDynamicFieldID)
            Case "LOOKUPCALCULATIONBYLOCALEYEAR" : Return LookupCalculationByLocaleYear(mlDynamicFieldID)
        End Select

        ' Other words, including decimal numbers and tokens containing '=', are passed on for
        ' evalAtom to accept or reject.
        Return sWord

    End Function

#End Region

#Region "Select statements"

    ''' <summary>
    ''' Appends a positional text parameter; parameters bind to ? placeholders in append order. The
    ''' size is at least 1, so an empty value still gets a positive length.
    ''' </summary>
    Private Shared Sub AddTextParameter(ByVal cmd As ADODB.Command, ByVal sValue As String)
        Dim sText As String = sValue & ""
        cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, sText.Length), sText))
    End Sub

    ' Functions currently required for management salaries
    Private Function getStockType(ByVal ldynamicfieldid As Integer) As Integer

        ' Returns the StockTypeID of the field's definition, or 0 when the field is not found.
        Dim lstocktypeid As Integer = 0
        Dim rsvalue As Recordset
        Dim sSQL As String

        sSQL = "Select StockTypeID From DynamicField where ID = " & ldynamicfieldid

        ' An unknown field gives 0, which matches neither 4 nor 6 in the callers.
        rsvalue = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute(sSQL)

        If rsvalue.EOF = False Then

            lstocktypeid = rsvalue.Fields(0).Value
            rsvalue.Close()
        End If

        rsvalue = Nothing

        Return lstocktypeid

    End Function

    ''' <summary>
    ''' For stock type 4 or 6 it reads the grouping number stored as the year value of field 328 or
    ''' 100328, and takes the first OTHERFARMTYPE picklist entry in that group as the stock name.
    ''' Other stock types change nothing.
    ''' </summary>
    Private Sub getStockTypeNames()

        'Looks up the names of the other farm stock types for the current year

        Dim lvalueindex As Integer
        Dim lothervalueindex As Integer
        Dim sSql As String
        Dim rsOtherStockID As Recordset
        Dim rsOtherStock As Recordset

        ' GroupingID is appended in each branch; a missing year row leaves the grouping number at
        ' 0.
        sSql = "SELECT Picklist.PicklistEntry " & _
                    "FROM PicklistHeader LEFT JOIN Picklist ON PicklistHeader.ID = Picklist.PicklistID " & _
                    "Where PicklistHeader.PicklistName = " & "'" & "OTHERFARMTYPE" & "' " & _
                    " AND GroupingID = "
        If msStockTypeID = 4 Then
            'Look up OthersStockID
            rsOtherStockID = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Select Value From DynamicFieldYear where DynamicFieldID = 328 " & " AND YearID =" & mlYearID)
            If rsOtherStockID.EOF = False Then
                ' Val turns a null or non-numeric value into 0.
                lvalueindex = Val(rsOtherStockID.Fields(0).Value & "")
            End If
            rsOtherStockID.Close()
            rsOtherStockID = Nothing

            'Store the names of Other Farm Stock in the Class-Level variable msStockOtherName
            rsOtherStock = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute(sSql & lvalueindex)
            If rsOtherStock.EOF = False Then
                msStockOtherName = rsOtherStock.Fields(0).Value & ""
            End If
            rsOtherStock.Close()
            rsOtherStock = Nothing

        ElseIf msStockTypeID = 6 Then
            'Lookup otherstockid2
            rsOtherStockID = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Select Value From DynamicFieldYear where DynamicFieldID = 100328 " & " AND YearID =" & mlYearID)
            If rsOtherStockID.EOF = False Then
                lothervalueindex = Val(rsOtherStockID.Fields(0).Value & "")
            End If
            rsOtherStockID.Close()
            rsOtherStockID = Nothing

            'Store the names of Other Farm Stock in the Class-Level variable msStockOther2Name
            rsOtherStock = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute(sSql & lothervalueindex)
            If rsOtherStock.EOF = False Then
                msStockOther2Name = rsOtherStock.Fields(0).Value & ""
            End If
            rsOtherStock.Close()
            rsOtherStock = Nothing

        End If

    End Sub

#End Region

#End Region


End Class
