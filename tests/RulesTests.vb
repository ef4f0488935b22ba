' The value and string rules that the screens and the stored settings rest on.
Public Class RulesTests

    <Fact>
    Public Sub EncodingRoundTripsInDigits()
        ' The empty string is an input too, so an empty encoding must decode back to empty.
        For Each Text As String In {"teldafen", "Pw 12!~", "새비번", ""}
            Dim Encoded As String = GsStringEncoding(Text)
            Assert.Matches("^([0-9]{6})*$", Encoded)
            ' Each character, Hangul included, takes exactly six digits, so three characters give
            ' eighteen.
            Assert.Equal(Len(Text) * 6, Len(Encoded))
            Assert.Equal(Text, GsStringDecoding(Encoded))
        Next
    End Sub

    <Fact>
    Public Sub CurrencyIsCutToTwoPlaces()
        ' Values are cut, not rounded: 12.3456 and -12.3456 give 12.34 and -12.34, a zero divisor
        ' gives 0, and 25 with 200 gives 12.5.
        Assert.Equal({12.34D, -12.34D, 1234.56D, 1234D, 0D, 3.33D, 3D, 12.5D},
                     {GcCvtToCurrency(12.3456D), GcCvtToCurrency(-12.3456D), GcStrToCurrency("1,234.567"), GcStrToIntCurrency("1,234.9"),
                      GcDiv(5, 0), GcDiv(10, 3), GcDiv(10, 3, 0), GcPiik1(25, 200)})
    End Sub

    <Fact>
    Public Sub ScreenFormats()
        ' Hangul counts as two width units, so "AB가나" measures 6 and a width of 5 keeps "AB가";
        ' trimming also turns the apostrophe into a backtick.
        Assert.Equal({"1,234,567", "-2", "1,234.50", "0000000123", "AB가", "6", "it`s", "1234.5", "012"},
                     {GsCurToString140(1234567.8D), GsCurToString140(-1.5D), GsCurToString122(1234.5D), GsNos10(123), GsGetDbLeftHan("AB가나", 5),
                      CStr(GoLenHan("AB가나")), GsGetStringTrim(" it's ", 0), GsGetNumeric("-12-34.5", 1), GsLeft(GsNos10(120000000), 3)})
    End Sub

End Class
