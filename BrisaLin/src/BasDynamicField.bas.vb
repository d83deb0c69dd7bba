' Builds in-memory tables of dynamic fields and their calculation links from two global
' recordsets, and splits and runs "immediate" calculation lists against those tables.
' BuildDynamicFieldDataStructures must run first: it fills xDynoFields with one slot per field
' record, starting at 1, and fills xMap, which turns a field ID into its slot (0 means the ID was
' not loaded). DoImmediateCalcs then reads both tables to find each field's calculation text.
' GetCalculationStrs splits a stored calculation string into its main part and the immediate list
' that DoImmediateCalcs takes. Each EmCalculationType value also serves as an index into the
' per-field arrays.
Option Strict Off
Option Explicit On

Imports ElriDor.clsGlobal
<System.Runtime.InteropServices.ProgId("BasDynamicField_NET.BasDynamicField")>
Public Module BasDynamicField
    ''' <summary>
    ''' Values start at 1, so each member indexes slots 1 to 4 of the per-field arrays and slot 0 is
    ''' never filled with data.
    ''' </summary>
    Public Enum EmCalculationType
        emStandard = 1
        emMonths = 2
        emMonth12 = 3
        emMonth13 = 4
    End Enum

    Public Structure DynamicFieldType
        Dim Id As Integer

        ''' <summary>
        ''' Entry calcType holds how many links of that type are stored, and those links sit at
        ''' supportedFields(calcType, 1) up to supportedFields(calcType, count).
        ''' </summary>
        <VBFixedArray(4)> Dim numSupportedFields() As Integer
        ''' <summary>
        ''' Fields that the link rows name as affecting this field. The first dimension runs 0 to
        ''' emMonth13; in the second dimension, column 0 stays empty.
        ''' </summary>
        Dim supportedFields(,) As SupportedFieldType

        <VBFixedArray(4)> Dim numDependentFields() As Integer
        ''' <summary>
        ''' Fields that the link rows name as affected by this field, laid out like supportedFields.
        ''' </summary>
        Dim dependentFields(,) As DependentFieldType

        <VBFixedArray(4)> Dim Recalculate() As Boolean

        <VBFixedArray(4)> Dim Calculation() As String

        ''' <summary>
        ''' A structure cannot size its fixed arrays itself, so this sizes each one to 0..4. Every
        ''' xDynoFields element is created through it before the build writes into it.
        ''' </summary>
        Public Shared Function CreateInstance() As DynamicFieldType
            Dim result As New DynamicFieldType()
            ReDim result.numSupportedFields(4)
            ReDim result.numDependentFields(4)
            ReDim result.Recalculate(4)
            ReDim result.Calculation(4)
            Return result
        End Function
    End Structure

    Public Structure SupportedFieldType
        Dim Index As Integer
        Dim Id As Integer
        Dim calcType As EmCalculationType
    End Structure

    Public Structure DependentFieldType
        Dim Index As Integer
        Dim Id As Integer
        Dim calcType As EmCalculationType
    End Structure

    Private xNumDynoFields As Integer
    ''' <summary>
    ''' Filled at 1 to N by the build, and slot 0 is left as an empty instance.
    ''' </summary>
    Public xDynoFields() As DynamicFieldType
    ''' <summary>
    ''' Indexed by field ID and holds the xDynoFields slot. A value of 0 means the ID is not loaded,
    ''' and after the build the upper bound equals the highest loaded ID.
    ''' </summary>
    Public xMap() As Integer
    ''' <summary>
    ''' Bookmark of the first field record, saved as the build starts.
    ''' </summary>
    Public GBkMkRSStart As Double

    Public Sub BuildDynamicFieldDataStructures()

        On Error GoTo DynamicFieldsError

        Dim dependcol As Integer
        Dim DepedantCol As Integer
        Dim i As Integer
        Dim lMap As Integer
        Dim Idx As Integer
        Dim calcType, depcalcType As EmCalculationType

        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicField

            xNumDynoFields = .RecordCount
            ' ReDim to the count gives bounds 0..N, so N records fill slots 1..N.
            ReDim xDynoFields(xNumDynoFields)
            ReDim xMap(xNumDynoFields)
            lMap = 0

            For Idx = 0 To xNumDynoFields
                xDynoFields(Idx) = DynamicFieldType.CreateInstance()
            Next Idx

            .MoveFirst()
            GBkMkRSStart = .Bookmark
            ' Slots start at 1 so that 0 in xMap can mean "not loaded".
            i = 1
            Do While (Not .EOF)
                xDynoFields(i).Id = CInt(.Fields.Item("ID").Value)
                xDynoFields(i).Calculation(0) = ""
                ' Appending "" turns a null database value into an empty string.
                xDynoFields(i).Calculation(EmCalculationType.emStandard) = .Fields.Item("Calculation").Value & ""
                xDynoFields(i).Calculation(EmCalculationType.emMonths) = .Fields.Item("MonthCalculation").Value & ""
                xDynoFields(i).Calculation(EmCalculationType.emMonth12) = .Fields.Item("Month12Calculation").Value & ""
                xDynoFields(i).Calculation(EmCalculationType.emMonth13) = .Fields.Item("Month13Calculation").Value & ""

                xDynoFields(i).numDependentFields(0) = 0
                xDynoFields(i).numDependentFields(EmCalculationType.emStandard) = 0
                xDynoFields(i).numDependentFields(EmCalculationType.emMonths) = 0
                xDynoFields(i).numDependentFields(EmCalculationType.emMonth12) = 0
                xDynoFields(i).numDependentFields(EmCalculationType.emMonth13) = 0

                xDynoFields(i).numSupportedFields(0) = 0
                xDynoFields(i).numSupportedFields(EmCalculationType.emStandard) = 0
                xDynoFields(i).numSupportedFields(EmCalculationType.emMonths) = 0
                xDynoFields(i).numSupportedFields(EmCalculationType.emMonth12) = 0
                xDynoFields(i).numSupportedFields(EmCalculationType.emMonth13) = 0


                xDynoFields(i).Recalculate(0) = False
                xDynoFields(i).Recalculate(EmCalculationType.emStandard) = False
                xDynoFields(i).Recalculate(EmCalculationType.emMonths) = False
                xDynoFields(i).Recalculate(EmCalculationType.emMonth12) = False
                xDynoFields(i).Recalculate(EmCalculationType.emMonth13) = False

                ' lMap tracks the highest ID seen so far.
                If .Fields.Item("ID").Value > lMap Then
                    lMap = .Fields.Item("ID").Value
                End If

                ' The map grows with 1000 spare entries instead of once per record. For example,
                ' with 10 records and a first ID of 5000, the bound becomes 6000.
                If lMap > xMap.GetUpperBound(0) Then
                    ReDim Preserve xMap(lMap + 1000)
                End If

                xMap(.Fields.Item("ID").Value) = i
                i = i + 1
                .MoveNext()
            Loop
        End With
        ' Trims the spare entries so the bound is exactly the highest ID.
        ReDim Preserve xMap(lMap)

        ' Find out what other fields each field is supporting
        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldDependancy

            .MoveFirst()
            Do While (Not .EOF)
                dependcol = 0
                DepedantCol = 0
                ' A link row says that DynamicFieldID affects AffectedDynamicFieldID. This pass
                ' records, on the affected field, which fields support it.
                dependcol = xMap(.Fields.Item("AffectedDynamicFieldID").Value)

                ' If either ID maps to 0, that field is not loaded, and the row is skipped.
                If dependcol = 0 Then
                    ' Dynamic Field Not Active

                    GoTo NextRec
                Else
                    DepedantCol = xMap(.Fields.Item("DynamicFieldID").Value)
                    If DepedantCol = 0 Then
                        GoTo NextRec
                    End If
                End If

                ' Empty or unrecognised text falls through to emStandard.
                Select Case .Fields.Item("AffectedDependancyType").Value.ToString()
                    Case "MONTHS" : calcType = EmCalculationType.emMonths
                    Case "MONTH12" : calcType = EmCalculationType.emMonth12
                    Case "MONTH13" : calcType = EmCalculationType.emMonth13
                    Case Else : calcType = EmCalculationType.emStandard
                End Select

                Select Case .Fields.Item("DependancyType").Value.ToString
                    Case "MONTHS" : depcalcType = EmCalculationType.emMonths
                    Case "MONTH12" : depcalcType = EmCalculationType.emMonth12
                    Case "MONTH13" : depcalcType = EmCalculationType.emMonth13
                    Case Else : depcalcType = EmCalculationType.emStandard
                End Select
                With xDynoFields(dependcol)
                    ' The count is raised before storing, so the first entry of a type lands in
                    ' column 1.
                    .numSupportedFields(calcType) += 1

                    ' If more than one type of field is being supported then increase the array size
                    If .numSupportedFields(EmCalculationType.emStandard) + .numSupportedFields(EmCalculationType.emMonths) + .numSupportedFields(EmCalculationType.emMonth12) + .numSupportedFields(EmCalculationType.emMonth13) = 1 Then
                        ' The first link of any type creates a fresh (4,1) array. Later links grow
                        ' only column counts. For example, standard, then months, then standard
                        ' gives counts 1, 1, 2: the months entry fits at (2,1), and the second
                        ' standard entry forces a resize to (4,2).
                        ReDim xDynoFields(dependcol).supportedFields(EmCalculationType.emMonth13, 1)
                    Else
                        If .numSupportedFields(calcType) > xDynoFields(dependcol).supportedFields.GetUpperBound(1) Then
                            ' ReDim Preserve may change only the last dimension, which is why the
                            ' type dimension stays fixed at emMonth13.
                            ReDim Preserve .supportedFields(EmCalculationType.emMonth13, .numSupportedFields(calcType))
                        End If
                    End If

                    ' Stores the slot and ID of the supporting field and the calculation type of
                    ' that field that is involved in the link.
                    .supportedFields(calcType, .numSupportedFields(calcType)).Index = DepedantCol
                    .supportedFields(calcType, .numSupportedFields(calcType)).Id = xDynoFields(DepedantCol).Id
                    .supportedFields(calcType, .numSupportedFields(calcType)).calcType = depcalcType
                End With
NextRec:
                .MoveNext()
            Loop

        End With

        ' MAP the dependancies
        With UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldDependancy
            .MoveFirst()
            Do While (Not .EOF)
                DepedantCol = 0
                dependcol = 0
                ' This pass mirrors the first. On the DynamicFieldID field it records the fields
                ' that field affects, keyed by its own DependancyType.
                DepedantCol = xMap(.Fields.Item("DynamicFieldID").Value)
                dependcol = xMap(.Fields.Item("AffectedDynamicFieldID").Value)
                If DepedantCol = 0 Or dependcol = 0 Then
                    GoTo NextDep
                End If

                Select Case .Fields.Item("DependancyType").Value.ToString()
                    Case "MONTHS" : calcType = EmCalculationType.emMonths
                    Case "MONTH12" : calcType = EmCalculationType.emMonth12
                    Case "MONTH13" : calcType = EmCalculationType.emMonth13
                    Case Else : calcType = EmCalculationType.emStandard
                End Select

                Select Case .Fields.Item("AffectedDependancyType").Value.ToString()
                    Case "MONTHS" : depcalcType = EmCalculationType.emMonths
                    Case "MONTH12" : depcalcType = EmCalculationType.emMonth12
                    Case "MONTH13" : depcalcType = EmCalculationType.emMonth13
                    Case Else : depcalcType = EmCalculationType.emStandard
                End Select

                With xDynoFields(DepedantCol)
                    .numDependentFields(calcType) += 1

                    ' If more than one type of field is being supported then increase the array size
                    If .numDependentFields(EmCalculationType.emStandard) + .numDependentFields(EmCalculationType.emMonths) + .numDependentFields(EmCalculationType.emMonth12) + .numDependentFields(EmCalculationType.emMonth13) = 1 Then
                        ReDim .dependentFields(EmCalculationType.emMonth13, 1)
                    Else
                        If .numDependentFields(calcType) > .dependentFields.GetUpperBound(1) Then
                            ReDim Preserve .dependentFields(EmCalculationType.emMonth13, .numDependentFields(calcType))
                        End If
                    End If

                    .dependentFields(calcType, .numDependentFields(calcType)).Index = dependcol
                    .dependentFields(calcType, .numDependentFields(calcType)).Id = xDynoFields(dependcol).Id
                    .dependentFields(calcType, .numDependentFields(calcType)).calcType = depcalcType
                End With

NextDep:
                .MoveNext()
            Loop
        End With

        Exit Sub

DynamicFieldsError:
        ' If the link recordset is at its end, for example when the error arose while reading
        ' field records, the message omits the link IDs. Otherwise it names the current link row.
        If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldDependancy.EOF Then
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Else
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source & vbCrLf & "DynamicFieldID= " & UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldDependancy.Fields.Item("DynamicFieldID").Value & vbCr _
                       & vbLf & "Affcted DynamicFieldID=" & UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldDependancy.Fields.Item("AffectedDynamicFieldID").Value, MsgBoxStyle.Critical)
        End If
        ' Execution continues at the statement after the failing one, so the build goes on past a
        ' bad row.
        Resume Next
    End Sub

    Public Function GetCalculationStrs(ByVal sinstring As String, ByRef simmediatecalc As String) As String
        Dim calcstr As String

        On Error GoTo calcstrerr

        ' The test is true when "Immed:" appears anywhere in the string.
        If sinstring.IndexOf("Immed:") + 1 <> 0 Then
            ' Example: "A+B,Immed:3,5" gives calcstr "A+B" and an immediate list of "3,5".
            calcstr = sinstring.Split(","c)(0)
            simmediatecalc = sinstring.Substring(Len(calcstr) + 1)
            simmediatecalc = simmediatecalc.Replace("Immed:", "")
        Else
            calcstr = sinstring
            simmediatecalc = ""
        End If

exit_calcstrerr:
        GetCalculationStrs = calcstr
        Exit Function

' After logging, the function returns the input unchanged as the main calculation.
calcstrerr:
        ' Resets any wait cursor before the error message is shown.
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        calcstr = sinstring
        Resume exit_calcstrerr

    End Function

    ''' <summary>
    ''' Each comma-separated item is either a bare field ID, which uses that field's stored
    ''' calculation of calctype, or "ID=expression", which supplies the text directly. All items are
    ''' loaded into one ClsCalculationIDS and run in a single DoCalculation call.
    ''' </summary>
    Public Function DoImmediateCalcs(ByRef ocalc As ClsCalculation, ByVal simmedcalcln As String, ByVal calctype As EmCalculationType, ByVal lskipdynfieldid As Integer, Optional ByRef objcontrol As Control = Nothing) As Boolean

        On Error GoTo dicsaerr

        Dim ocalcids As ClsCalculationIDS
        Dim slist() As String
        Dim lList As Integer
        Dim lcolumn As Integer
        Dim scalculation As String
        Dim scalculation12 As String
        Dim i As Integer

        ocalcids = New ClsCalculationIDS
        slist = simmedcalcln.Split(","c)

        For i = slist.GetLowerBound(0) To slist.GetUpperBound(0)
            ' Gives the 1-based position of "=", or 0 when the item is a bare ID.
            lList = slist(i).IndexOf("="c) + 1
            If lList = 0 Then
                lcolumn = CInt(slist(i))
                ' Goes through xMap, so the ID must belong to a field loaded by the build.
                scalculation = xDynoFields(xMap(lcolumn)).Calculation(calctype)
            Else
                ' Example: for "12=A+B", lList is 3. The substring "12=" is passed to Val, which
                ' stops at "=" and yields 12, and the expression is "A+B".
                lcolumn = CInt(Val(slist(i).Substring(0, Math.Min(slist(i).Length, lList))))
                scalculation = slist(i).Substring(lList)
            End If

            ocalcids.Add(lcolumn, calctype, scalculation)

            ' A months calculation also queues the Month12 calculation for the same field. If that
            ' field has no Month12 text, the months text is used instead.
            If calctype = EmCalculationType.emMonths Then
                scalculation12 = xDynoFields(xMap(lcolumn)).Calculation(EmCalculationType.emMonth12)
                If scalculation12 = "" Then
                    scalculation12 = scalculation
                End If

                ocalcids.Add(lcolumn, EmCalculationType.emMonth12, scalculation12)
            End If
        Next i

        ocalc.CalculationIDs = ocalcids
        ' The control is passed both as an object and as a flag that says whether one was
        ' supplied.
        ocalc.DoCalculation(True, objcontrol, objcontrol IsNot Nothing, lskipdynfieldid)
        ocalcids = Nothing

exitdoimmedcalcs:

        Exit Function

dicsaerr:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume exitdoimmedcalcs
        Resume Next

    End Function

End Module
