REM  *****  CRJArray  *****

'Add own sort routine with sort keys and alphabeta start positions to
'speed up searching of large arrays

'Searching may use wildcard searching using '*' or '?' to match 1 or more (*)
'or 1(?) characters.
'Returns index of first match.

''' <summary>
''' Items stay in the order they were added. idxArray lists their positions in sorted order and
''' is rebuilt lazily, only when isSorted is False and a sorted read or search needs it.
''' </summary>
Friend Class CRJArray
    Private isSorted As Boolean

    'currently only works with strings.
    'IF needed, create other classes such as CIDArray toi handle integers
    'or wrap 'objects'(Friend Functions) that check TypeOf then branch to
    'an appropriate array handling class.

    Private ItemArray() As String           '0 based
    ''' <summary>
    ''' idxArray(k) is the ItemArray position of the k-th smallest item. It is only valid while
    ''' isSorted is True.
    ''' </summary>
    Private idxArray() As Integer           'supports creation of a View based on current index for sorted arrays
    Public CaseSensitive As Boolean

    ''' <summary>
    ''' Reads and writes through Item or SortedItem move currentIndex. RemoveItem falls back to
    ''' it when no index is passed.
    ''' </summary>
    Private currentIndex As Integer         'equivalent to CurrentRecord so it has a value but can't be set

    Private lCount As Integer               'current item count

    Public Sub AddItem(ByVal item As String)
        ' ReDim Preserve allocates a new array and copies every item on each add.
        ReDim Preserve ItemArray(lCount)
        ItemArray(lCount) = item
        currentIndex = lCount 'set new count as current record
        lCount += 1
        ' Any change to the items invalidates idxArray, so the next sorted read or search
        ' sorts again.
        isSorted = False
    End Sub

    Public Sub RemoveItem(Optional ByVal index As Integer = -1)
        If index <> -1 Then currentIndex = index
        ' Each later item shifts down one slot, overwriting the removed one. For example,
        ' removing index 0 from A,B,C leaves B,C.
        For cnt As Integer = currentIndex To lCount - 2
            ItemArray(cnt) = ItemArray(cnt + 1)
        Next
        lCount -= 1
        ' When the last item is removed, lCount becomes 0 and ReDim to -1 leaves a zero-length
        ' array.
        ReDim Preserve ItemArray(lCount - 1)
        isSorted = False
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = lCount
        End Get
    End Property

    'READ/Write index a Sorted Version of the array
    Default Public Property SortedItem(ByVal idx As Integer) As String
        Get
            SortedItem = String.Empty
            ' Only the upper bound is checked. An index past the last item throws an Exception
            ' with the message "9".
            If idx > lCount - 1 Then Throw New System.Exception("9")
            If isSorted = False Then
                Sort()
            End If

            ' idx is a sorted position. idxArray maps it to the storage slot, and that slot
            ' becomes currentIndex.
            SortedItem = ItemArray(idxArray(idx))
            currentIndex = idxArray(idx)

        End Get
        Set(ByVal Value As String)
            If idx > lCount - 1 Then Throw New System.Exception("9")
            If isSorted = False Then
                Call Sort()
            End If

            ' The value is written into the slot that held the idx-th sorted item. After the
            ' re-sort it may sit at a different sorted position.
            Dim slot As Integer = idxArray(idx)
            ItemArray(slot) = Value
            Call Sort()         'needs resort as item now changed

            'set current index to new value
            currentIndex = slot

        End Set
    End Property
    'as above but actual array index
    Public Property Item(ByVal idx As Integer) As String
        Get
            Item = String.Empty
            If idx > lCount - 1 Then Throw New System.Exception("9")

            Item = ItemArray(idx)
            currentIndex = idx

        End Get
        Set(ByVal Value As String)
            ' Writing past the end grows the array. Skipped slots stay Nothing: with Count 3,
            ' setting Item(5) gives Count 6 with slots 3 and 4 empty.
            If idx > lCount - 1 Then   'auto grow when filling array using
                ReDim Preserve ItemArray(idx)  'array.NewItem = value style.
                lCount = idx + 1
            End If

            ItemArray(idx) = Value
            currentIndex = idx
            isSorted = False
        End Set
    End Property

    'returns the Index to the base Item array for the passed SORTED array
    'This wil let the user sort and view an array by item index against oinly indexing the actual array once

    Public ReadOnly Property SortedToItemIndex(ByVal sortedindex As Integer) As Integer
        Get
            ' idxArray is rebuilt first when it is out of date.
            If isSorted = False Then
                Call Sort()
            End If
            Return idxArray(sortedindex)
        End Get
    End Property

    'returns the SORTED Index of passed item index
    Public ReadOnly Property ItemToSortedIndex(ByVal index As Integer) As Integer
        Get
            ' This searches by value, so with duplicate values it may return the sorted
            ' position of another equal item.
            Return SearchArray(ItemArray(index), CaseSensitive)
        End Get
    End Property

    Private Sub Sort()

        '1. build and sort search array
        'if generating a view based on current arrangement then use
        'SortedToItemIndex(SortedIndex) to relate to original index
        Dim vt As VariantType = VarType(ItemArray(0))

        ' The case-insensitive sort orders upper-cased copies. They sit at the same positions
        ' as ItemArray, so idxArray still indexes ItemArray.
        If CaseSensitive Or vt <> VariantType.String Then
            quickSort(ItemArray, idxArray)
        Else
            'only use non case sensitive for strings
            Dim tempidx(lCount - 1) As String
            For cnt As Integer = 0 To lCount - 1
                tempidx(cnt) = ItemArray(cnt).ToUpper
            Next
            quickSort(tempidx, idxArray)
        End If

        isSorted = True

    End Sub

    ' sorts index array that determines order, iarray remains in same order.
    'startpoint&endpoint allow arrays to be subdivided
    Private Sub quickSort(ByVal iarray() As String, ByRef index As System.Array, Optional ByRef startpoint As Integer = 0, Optional ByRef endpoint As Integer = 0)
        Dim right, left, temp As Integer
        Dim cvalue As String

        '1 value ONLY so no sort required!
        If iarray.GetUpperBound(0) = iarray.GetLowerBound(0) Then
            ' A single item gets the one-entry index {0}.
            index = System.Array.CreateInstance(GetType(Integer), {lCount}, {0})
            index.SetValue(0, 0)
            Exit Sub
        End If

        'If it's the first time in.. set the startpoint (leftmost)
        'and endpoints (rightmost)and then sort the array
        'into a basic index order (in order they stand)
        If startpoint = 0 And endpoint = 0 Then
            startpoint = 0
            endpoint = lCount - 1
            ' Only the outermost call, which passes 0 and 0, creates the index, sized to
            ' lCount.
            index = System.Array.CreateInstance(GetType(Integer), {endpoint - startpoint + 1}, {startpoint})
        End If

        ' In a permutation two different slots never both hold 0, so this is true only for a
        ' newly created index. It is filled as identity, e.g. lCount 4 gives {0,1,2,3}.
        If index.GetValue(startpoint) = 0 And index.GetValue(endpoint) = 0 And startpoint <> endpoint Then

            For CurrentPos As Integer = startpoint To endpoint
                index.SetValue(CurrentPos, CurrentPos)
            Next
        End If

        left = startpoint
        right = endpoint
        'Set up comparison value
        '- here we choose the midpoint of the array
        'This usually keeps recursion to a minimum
        cvalue = iarray(index.GetValue((startpoint + endpoint) \ 2))

        'While the pointers are still pointing at the original
        'array, we go forward comaparing until we find a value
        'greater than the comparison value. Then we go up the original array
        'and comparing until we find a value less than it.
        While left <= right

            ' String < follows the file's Option Compare setting. The endpoint and startpoint
            ' limits stop each scan at the edge of the current range.
            While ((iarray(index.GetValue(left)) < cvalue) And (left < endpoint))
                left += 1
            End While

            While ((cvalue < iarray(index.GetValue(right))) And (right > startpoint))
                right -= 1
            End While

            'Once we have found a value bigger than the low one
            'and a value less than the high one, we can swap their
            'POINTERS to the ORIGINAL array - this way the original
            'array never gets touched, and the routine always winds
            'up with a complete index of the array from low to high.

            If left <= right Then
                ' Only positions in index are swapped; iarray itself is never reordered.
                temp = index.GetValue(left)
                index.SetValue(index.GetValue(right), left)
                index.SetValue(temp, right)
                left += 1
                right -= 1
            End If

        End While

        'Sort one half of the split array (from start of
        'the array portion we are currently sorting to the split point)
        '- the idea here is that it
        'needs to do progressivly smaller portions of the whole
        'array until they hit the end, then the earlier calls
        'to the routine regain control and start the process off
        'again on the other half of the array they began with,
        'the level of recursion depends on how long the
        'original array was
        If startpoint < right Then
            ' Recursion continues on each partition that still has more than one element.
            quickSort(iarray, index, startpoint, right)
        End If

        'Sort the other half of the original array
        'up to the rightmost end of the array
        If left < endpoint Then
            quickSort(iarray, index, left, endpoint)
        End If

        'Once all the recursion has finished, reading the original array
        'pointed to by the pointer array from left to right gives
        'the original array in ascending order;
        'the original array itself is still in exactly the same order
        'it was in before the sort started.

    End Sub

    'SearchValue: value to search for
    'boolcasesensitive: Optional
    'usewildcards: Optional.
    '   "*" can be used to match 1 or more of any chars in the string
    '   "?" can be used to match a single char in the string
    '   Wild cards can be used at any position (start, end or in the middle)
    'returns first match
    Public Function SearchArray(ByVal searchvalue As String, Optional ByVal boolcasesensitive As Boolean = True, Optional ByVal usewildcards As Boolean = False) As Integer
        Dim idx As Integer = 0, lastidx As Integer
        Dim usingwildcard As Boolean
        Dim sv As String = ""

        If lCount = 0 Then Return -1

        ' The search reads idxArray, so it must be current first.
        If isSorted = False Then
            Call Sort()
        End If

        'if searchvalue contains a wildcard then we need to add chars into the
        'search value as we need an exact match to make progress.
        'We substitute a ? with the actual char from the base comparer
        'We repleace a * with the tail end of the matching base
        If usewildcards = True And (searchvalue.IndexOf("*"c) >= 0 Or searchvalue.IndexOf("?"c) >= 0) Then
            ' * and ? are only wildcards when usewildcards is True; otherwise they are
            ' compared literally.
            usingwildcard = True
        End If

        Dim lowerbound As Integer = 0
        Dim upperbound As Integer = lCount - 1
        Dim PrevQ As Integer

        Dim found As Boolean

        ' do the wildcards early so avoid having to iterate thru whole list, 
        ' if needed fabricate search values to be an exact match 
        ' "search option" piece ensures a "starts with" and "ends with" types of searchs are faster
        If usingwildcard = True Then
            ' PrevQ is the 1-based position of the first *, or 0 when there is none. For
            ' "AB*D" it is 3.
            PrevQ = searchvalue.IndexOf("*"c) + 1
            ' The wildcard search is a linear scan in sorted order. It returns the sorted
            ' position of the first matching item.
            For cnt1 As Integer = lowerbound To upperbound
                If PrevQ > 1 Then
                    'wildcard is present
                    sv = resolveQuestion(searchvalue.Substring(0, Math.Min(searchvalue.Length, PrevQ - 1)), ItemArray(idxArray(cnt1))) & "*" & resolveQuestion(searchvalue.Substring(PrevQ), ItemArray(idxArray(cnt1)).Substring(ItemArray(idxArray(cnt1)).Length - Math.Min(ItemArray(idxArray(cnt1)).Length, searchvalue.Length - PrevQ)))
                Else 'no preceding chars!
                    If PrevQ > 0 Then  'and a wildcard is 1st char
                        sv = "*"
                    Else
                        sv = ""        'no wildcard at ALL 
                    End If
                    sv = sv & resolveQuestion(searchvalue.Substring(PrevQ), If(PrevQ > 0, ItemArray(idxArray(cnt1)).Substring(ItemArray(idxArray(cnt1)).Length - Math.Min(ItemArray(idxArray(cnt1)).Length, searchvalue.Length - PrevQ)), ItemArray(idxArray(cnt1))))
                End If

                'now check for match as the fuxzy sv value has all wildcard chars replaced by the matching
                'char(s) from the itemarray(cnt1) value
                found = checkMatch(sv, ItemArray(idxArray(cnt1)))
                If found = True Then
                    idx = cnt1
                    SearchArray = idx
                    Exit Function
                End If
            Next
        End If


        'at the end of a binary search the lowerbound and upperbound pointers will 'cross'
        lastidx = lowerbound - 1

        ' Midpoint of the range; for bounds 0 and 9 it is floor(4.5) = 4.
        idx = Math.Floor(((upperbound - lowerbound) / 2) + lowerbound)

        'the bounds normally converge on the searchvalue
        While Not (upperbound = lowerbound Or searchvalue = ItemArray(idxArray(idx)) Or found Or (searchvalue.ToUpper = ItemArray(idxArray(idx)).ToUpper And Not boolcasesensitive))
            If usingwildcard = True Then
                found = checkMatch(searchvalue, ItemArray(idxArray(idx)))
                If found = True Then Exit While
            End If

            ' These comparisons follow the ordering Sort used, which depends on the
            ' CaseSensitive field, not boolcasesensitive.
            If (CaseSensitive And (searchvalue > ItemArray(idxArray(idx)) Or (searchvalue.ToUpper > ItemArray(idxArray(idx)).ToUpper And Not boolcasesensitive))) Or (Not CaseSensitive And searchvalue.ToUpper > ItemArray(idxArray(idx)).ToUpper) Then
                'searchvalue greater than value at idx so idx shifts up
                lowerbound = idx
            Else
                upperbound = idx
            End If

            ' With adjacent bounds the midpoint would repeat, so one bound steps inward. For
            ' bounds 3 and 4 with idx 3, lowerbound becomes 4 and the loop ends.
            If lowerbound = upperbound - 1 Then
                If idx = lowerbound Then
                    lowerbound += 1
                Else
                    upperbound -= 1
                End If
                idx = lowerbound
            Else
                idx = Math.Floor(((upperbound - lowerbound) / 2) + lowerbound)
            End If

        End While
        ' The loop also ends when the bounds meet without a match, so the result is checked
        ' again here.
        If searchvalue = ItemArray(idxArray(idx)) Or (usingwildcard = True And found = True) Or (searchvalue.ToUpper = ItemArray(idxArray(idx)).ToUpper And Not boolcasesensitive) Then
            lastidx = idx
        Else
            lastidx = lastidx 'as above, no match
        End If

        ' The result is a sorted position, not an ItemArray index, or -1 when nothing matches.
        SearchArray = lastidx
    End Function

    'txt has wildcards '?' so objective is to replace them with the matching chars of base
    Private Function resolveQuestion(ByVal txt As String, ByVal base As String) As String
        Dim pos As Integer = txt.IndexOf("?"c) + 1
        While pos > 0
            If pos = 1 Then
                txt = base.PadRight(1).Substring(0, 1) & txt.Substring(1)
            Else
                ' Each ? takes the base character at the same position. "T?G" against "TWG"
                ' gives "T" & "W" & "G".
                txt = txt.Substring(0, Math.Min(txt.Length, pos - 1)) & base.PadRight(pos).Substring(pos - 1, 1) & txt.Substring(pos)
            End If
            pos = txt.IndexOf("?"c) + 1
        End While
        Return txt
    End Function
    'searchvalue has wildcards '*' and/or '?' so objective is to change it to a 'standard' searchvalue and check it matches basevalue
    Private Function checkMatch(ByVal searchvalue As String, ByVal basevalue As String) As Boolean
        Dim found As Boolean = False
        Dim pos As Integer = searchvalue.IndexOf("*"c) + 1 ' extract leading chars up to the wildcard and replace an '?' with matching base value (eg,"TWG" matches "TW?")
        If pos > 1 Then
            searchvalue = resolveQuestion(searchvalue.Substring(0, Math.Min(searchvalue.Length, pos - 1)), _
                                          basevalue.Substring(0, Math.Min(basevalue.Length, pos - 1))) & searchvalue.Substring(pos - 1)
            ' The part before the * must equal the same-length start of basevalue.
            If searchvalue.Substring(0, Math.Min(searchvalue.Length, pos - 1)) = basevalue.Substring(0, Math.Min(basevalue.Length, pos - 1)) Then
                ' The text after the * is compared with the same-length end of basevalue. For
                ' "TW*G" against "TWIG", "TW" matches the start and "G" matches the end.
                If searchvalue.Substring(pos) = basevalue.Substring(basevalue.Length - Math.Min(basevalue.Length, searchvalue.Substring(pos).Length)) Then
                    found = True
                Else
                    found = False
                End If
            Else
                found = False
            End If
        Else
            ' With no * (pos 0) or a leading * (pos 1), the ? characters are resolved against
            ' the whole base and only the trailing Length - pos characters are compared.
            searchvalue = resolveQuestion(searchvalue, basevalue)
            If searchvalue.Substring(searchvalue.Length - Math.Min(searchvalue.Length, searchvalue.Length - pos)) = basevalue.Substring(basevalue.Length - Math.Min(basevalue.Length, searchvalue.Length - pos)) Then
                found = True
            Else
                found = False
            End If
        End If
        Return found
    End Function

    Public Sub New()
        ' Case-sensitive by default, which also selects the case-sensitive sort.
        CaseSensitive = True
    End Sub

End Class
