''' <summary>
''' ClsGlobal's number rules: shown and typed in the user's culture, saved in en-AU.
''' </summary>
Public Class NumberFormattingTests

    ''' <summary>
    ''' Each test instance gets its own ClsGlobal from NewGlobal, which deletes the settings file
    ''' first so the defaults apply.
    ''' </summary>
    Private ReadOnly mGlobal As ClsGlobal = NewGlobal()

    <Theory>
    <InlineData("en-AU", "1,234.5", 1234.5)>
    <InlineData("en-AU", "(12.5)", -12.5)>
    <InlineData("de-DE", "1.234,5", 1234.5)>
    <InlineData("de-DE", "(1.234,5)", -1234.5)>
    <InlineData("en-AU", "abc", 0)>
    Public Sub StringToDouble_ReadsTheDisplayCulture(ByVal sCulture As String, ByVal sTyped As String, ByVal dExpected As Double)
        ' The display culture picks the separators: "1,234.5" under en-AU and "1.234,5" under
        ' de-DE both give 1234.5. Parentheses make a value negative, and text that does not parse,
        ' such as "abc", gives 0.
        WithCulture(sCulture, Sub() Assert.Equal(dExpected, ClsGlobal.StringToDouble(sTyped)))
    End Sub

    <Theory>
    <InlineData("en-AU", "1,234.5", "1234.50000")>
    <InlineData("en-AU", "(12.5)", "-12.50000")>
    <InlineData("de-DE", "1.234,5", "1234.50000")>
    <InlineData("en-AU", "=1.5*2", "=1.5*2")>
    <InlineData("de-DE", "=1.000,5+2", "=1,000.5+2")>
    Public Sub FixedFormat_WritesTheSavingCulture(ByVal sCulture As String, ByVal sTyped As String, ByVal sExpected As String)
        ' The saved form uses "." with no grouping and five decimals, so de-DE "1.234,5" becomes
        ' "1234.50000". A leading "=" marks a formula, which keeps its operators while its numbers
        ' are rewritten: "=1.000,5+2" becomes "=1,000.5+2".
        WithCulture(sCulture, Sub() Assert.Equal(sExpected, mGlobal.FixedFormat(sTyped)))
    End Sub

    <Fact>
    Public Sub StringToInteger_RoundsHalvesToEven()
        WithCulture("en-AU", Sub()
                                 ' Halves round to the even neighbour: 2.5 gives 2 and 3.5 gives
                                 ' 4.
                                 Assert.Equal(2, ClsGlobal.StringToInteger("2.5"))
                                 Assert.Equal(4, ClsGlobal.StringToInteger("3.5"))
                             End Sub)
    End Sub

    <Theory>
    <InlineData("en-AU", "-1234.5", "Double", "(1,234.50)")>
    <InlineData("de-DE", "-1234.5", "Double", "(1.234,50)")>
    <InlineData("en-AU", "1234.4", "Integer", "1,234")>
    <InlineData("en-AU", "-1234.4", "Long", " (1,234)")>
    <InlineData("en-AU", "0.125", "Percent", "12.5 %")>
    <InlineData("de-DE", "0.125", "Percent", "12,5 %")>
    <InlineData("en-AU", "12.34567", "Currency4", "$ 12.3457")>
    <InlineData("en-AU", "0", "Accounting2", "$ -")>
    <InlineData("en-AU", "1234.5", "Accounting2", "$ 1,234.50")>
    <InlineData("en-AU", "not a number", "Double", "0.00")>
    <InlineData("en-AU", "not a number", "String", "not a number")>
    <InlineData("en-AU", "1234.5", "Dbl", "1234.5")>
    Public Sub GetFormattedDataFromSavedNumber_FormatsByDataType(ByVal sCulture As String, ByVal sSaved As String, ByVal sDataType As String, ByVal sExpected As String)
        ' The data type name chooses the pattern. Double has two decimals with negatives in
        ' parentheses, and Long adds a leading space before them. Percent multiplies by 100 (0.125
        ' gives "12.5 %"), Currency4 shows four decimals after "$ ", and Accounting2 shows zero as
        ' "$ -". Unparseable text gives "0.00" as Double, but String and the unknown "Dbl" return
        ' the input unchanged.
        WithCulture(sCulture, Sub() Assert.Equal(sExpected, mGlobal.GetFormattedDataFromSavedNumber(sSaved, sDataType)))
    End Sub

    <Fact>
    Public Sub GetFormattedDataFromDisplayNumber_ParsesTheDisplayCulture()
        ' The input is read with the display culture's separators and written back with two
        ' decimals in that same culture.
        WithCulture("de-DE", Sub() Assert.Equal("1.234,50", mGlobal.GetFormattedDataFromDisplayNumber("1.234,5", "Double")))
    End Sub

    <Theory>
    <InlineData("12=x", 7, 12)>
    <InlineData("=2*3", 7, 7)>
    <InlineData("", 7, 7)>
    <InlineData("(1,234.5)", 0, -1234.5)>
    Public Sub DoubleParse_UsesTheSavingCulture(ByVal sValue As String, ByVal dDefault As Double, ByVal dExpected As Double)
        ' Under de-DE the saved value still parses with "," for grouping and "." for decimals:
        ' "(1,234.5)" gives -1234.5. "12=x" yields its leading 12, while a formula or empty text
        ' gives the default 7.
        WithCulture("de-DE", Sub() Assert.Equal(dExpected, ClsGlobal.DoubleParse(sValue, dDefault)))
    End Sub

    <Theory>
    <InlineData("en-AU", "1.2.3+.5", "1.23+0.5")>
    <InlineData("de-DE", "1,2,3*,5", "1,23*0,5")>
    <InlineData("en-AU", "=.5", "=.5")>
    Public Sub RemoveExtraDecimals_LeavesOneSeparatorPerOperand(ByVal sCulture As String, ByVal sTyped As String, ByVal sExpected As String)
        ' Each operand keeps only its first decimal separator, so "1.2.3" becomes "1.23". An
        ' operand that begins with a separator after an operator gains a zero ("+.5" becomes
        ' "+0.5"), but one right after "=" does not.
        WithCulture(sCulture, Sub() Assert.Equal(sExpected, ClsGlobal.RemoveExtraDecimals(sTyped)))
    End Sub

    <Theory>
    <InlineData("="c, "", 0, "", True)>
    <InlineData("="c, "12", 2, "", False)>
    <InlineData("*"c, "=12", 3, "", True)>
    <InlineData("*"c, "12", 2, "", False)>
    <InlineData("-"c, "12", 0, "", True)>
    <InlineData("."c, "1.5", 3, "", False)>
    <InlineData("."c, "=1.5+2", 6, "", True)>
    <InlineData("x"c, "", 0, "", False)>
    Public Sub NumericKey_AcceptsNumbersAndFormulas(ByVal key As Char, ByVal sText As String, ByVal iSelStart As Integer, ByVal sSelText As String, ByVal bExpected As Boolean)
        ' "=" is accepted only into empty text, and "*" only inside a formula. "-" is accepted at
        ' the start, and "." is refused in a number that already has one but allowed in a new
        ' formula operand. Letters are refused.
        WithCulture("en-AU", Sub() Assert.Equal(bExpected, ClsGlobal.NumericKey(key, sText, iSelStart, sSelText)))
    End Sub

End Class
