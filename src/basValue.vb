''' <summary>
''' Decimal arithmetic, ratio, formatting and parsing helpers share one rounding rule in
''' GcCvtToCurrency, which truncates a value to at most two decimals by rewriting it as text. GcAdd,
''' GcSub, GcMul and GcDiv trap any arithmetic error, return 0, and then apply the Sx mode. The
''' ratio functions chain these calls, dividing with Sx = 1 so the quotient is not cut before it is
''' scaled to a percentage. The parsers filter characters before calling Val and differ in which
''' characters they keep and how many they read.
''' </summary>
Module basValue

    ''' <summary>
    ''' Sx = 0 applies Int, which floors (-1.5 becomes -2). Sx = 2 truncates to two decimals, and
    ''' any other Sx returns the exact sum. An overflow is trapped and leaves the result at 0.
    ''' </summary>
    Public Function GcAdd(ByVal Val1 As Decimal, ByVal Val2 As Decimal, Optional ByVal Sx As Integer = 2) As Decimal
        On Error Resume Next
        GcAdd = 0
        Err.Clear()
        GcAdd = Val1 + Val2
        If Err.Number Then GcAdd = 0
        If Sx = 0 Then GcAdd = Int(GcAdd)
        If Sx = 2 Then GcAdd = GcCvtToCurrency(GcAdd)
    End Function

    Public Function GcSub(ByVal Val1 As Decimal, ByVal Val2 As Decimal, Optional ByVal Sx As Integer = 2) As Decimal
        On Error Resume Next
        GcSub = 0
        Err.Clear()
        GcSub = Val1 - Val2
        If Err.Number Then GcSub = 0
        If Sx = 0 Then GcSub = Int(GcSub)
        If Sx = 2 Then GcSub = GcCvtToCurrency(GcSub)
    End Function

    Public Function GcMul(ByVal Val1 As Decimal, ByVal Val2 As Decimal, Optional ByVal Sx As Integer = 2) As Decimal
        On Error Resume Next
        GcMul = 0
        Err.Clear()
        GcMul = Val1 * Val2
        If Err.Number Then GcMul = 0
        If Sx = 0 Then GcMul = Int(GcMul)
        If Sx = 2 Then GcMul = GcCvtToCurrency(GcMul)
    End Function

    Public Function GcDiv(ByVal Val1 As Decimal, ByVal Val2 As Decimal, Optional ByVal Sx As Integer = 2) As Decimal
        On Error Resume Next
        GcDiv = 0
        Err.Clear()
        ' A zero divisor raises an error, so the result stays at the 0 assigned above.
        GcDiv = Val1 / Val2
        If Err.Number Then GcDiv = 0
        If Sx = 0 Then GcDiv = Int(GcDiv)
        If Sx = 2 Then GcDiv = GcCvtToCurrency(GcDiv)
    End Function

    Public Function GcAbs(ByVal Vlu As Decimal) As Decimal
        GcAbs = Vlu
        If GcAbs < 0 Then GcAbs = GcAbs * -1
    End Function

    ''' <summary>
    ''' Iik 25 and Gum 200 give 0.125 unrounded, which scales to 12.5.
    ''' </summary>
    Public Function GcPiik1(ByVal Iik As Decimal, ByVal Gum As Decimal) As Decimal

        GcPiik1 = GcMul(GcDiv(Iik, Gum, 1), 100)

    End Function

    Public Function GcPiik2(ByVal Iik As Decimal, ByVal Gum As Decimal) As Decimal

        ' 25 and 200 give 25 / 175 = 0.142857..., which truncates to 14.28 after scaling. When Gum
        ' equals Iik, the divisor is zero and the result is 0.
        GcPiik2 = GcMul(GcDiv(Iik, GcSub(Gum, Iik, 1), 1), 100)

    End Function

    Public Function GcWiik1(ByVal Iik As Decimal, ByVal Won As Decimal)

        ' Dividing by Won + Iik means 25 and 175 give 12.5.
        GcWiik1 = GcMul(GcDiv(Iik, GcAdd(Won, Iik, 1), 1), 100)

    End Function

    Public Function GcWiik2(ByVal Iik As Decimal, ByVal Won As Decimal)

        GcWiik2 = GcMul(GcDiv(Iik, Won, 1), 100)

    End Function

    Public Function GsIntToString3(ByVal Vlu As Long, Optional ByVal Sx As Integer = 0) As String
        GsIntToString3 = Trim(Format(Int(Vlu), "##0"))
        If Sx = 1 And Vlu = 0 Then GsIntToString3 = ""
    End Function

    Public Function GsIntToString4(ByVal Vlu As Long, Optional ByVal Sx As Integer = 0) As String
        GsIntToString4 = Trim(Format(Int(Vlu), "###0"))
        If Sx = 1 And Vlu = 0 Then GsIntToString4 = ""
    End Function

    Public Function GsIntToString6(ByVal Vlu As Long, Optional ByVal Sx As Integer = 0) As String
        GsIntToString6 = Trim(Format(Int(Vlu), "#####0"))
        If Sx = 1 And Vlu = 0 Then GsIntToString6 = ""
    End Function

    Public Function GsCurToString140(ByVal Vlu As Decimal, Optional ByVal Sx As Integer = 0) As String
        ' Int drops the fraction before digit grouping, so 1234567.89 gives "1,234,567".
        GsCurToString140 = Trim(Format(Int(Vlu), "##,###,###,###,##0"))
        If Sx = 1 And Vlu = 0 Then GsCurToString140 = ""
    End Function

    Public Function GsCurToString122(ByVal Vlu As Decimal, Optional ByVal Sx As Integer = 0) As String
        GsCurToString122 = Trim(Format(Vlu, "###,###,###,##0.00"))
        If Sx = 1 And Vlu = 0 Then GsCurToString122 = ""
    End Function

    ''' <summary>
    ''' Digits are collected and only the first two are read, so "A-123" gives 12 and the sign is
    ''' lost. Text with no digits gives 0. The 3, 4, 6 and 7 variants differ only in their digit
    ''' limit.
    ''' </summary>
    Public Function GiStrToInteger2(ByVal Str As String) As Integer
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Integer = 0
        Dim Str1, Str2 As String

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 >= "0" And A0 <= "9" Then Str2 = Str2 & A0
            Next
            Y1 = GcAbs(Int(Val(Left(Str2, 2))))
        End If
        GiStrToInteger2 = Y1
    End Function

    Public Function GiStrToInteger3(ByVal Str As String) As Integer
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Integer = 0
        Dim Str1, Str2 As String

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 >= "0" And A0 <= "9" Then Str2 = Str2 & A0
            Next
            Y1 = GcAbs(Int(Val(Left(Str2, 3))))
        End If
        GiStrToInteger3 = Y1
    End Function

    Public Function GiStrToInteger4(ByVal Str As String) As Integer
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Integer = 0
        Dim Str1, Str2 As String

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 >= "0" And A0 <= "9" Then Str2 = Str2 & A0
            Next
            Y1 = GcAbs(Int(Val(Left(Str2, 4))))
        End If
        GiStrToInteger4 = Y1
    End Function

    Public Function GoStrToInteger6(ByVal Str As String) As Long
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Long = 0
        Dim Str1, Str2 As String

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 >= "0" And A0 <= "9" Then Str2 = Str2 & A0
            Next
            Y1 = GcAbs(Val(Left(Str2, 6)))
        End If
        GoStrToInteger6 = Y1
    End Function

    Public Function GoStrToInteger7(ByVal Str As String) As Long
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Long = 0
        Dim Str1, Str2 As String

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 >= "0" And A0 <= "9" Then Str2 = Str2 & A0
            Next
            Y1 = GcAbs(Val(Left(Str2, 7)))
        End If
        GoStrToInteger7 = Y1
    End Function

    ''' <summary>
    ''' Scanning stops at the first dot, and commas are skipped, so "-1,234.9" gives -1234.
    ''' </summary>
    Public Function GcStrToIntCurrency(ByVal Str As String) As Decimal
        Dim A0 As String
        Dim i As Integer
        Dim Y1 As Decimal
        Dim Str1, Str2 As String

        Y1 = 0

        Str1 = Str
        If Len(Str1) Then
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If A0 = "." Then Exit For
                If (A0 >= "0" And A0 <= "9") Or A0 = "+" Or A0 = "-" Then Str2 = Str2 & A0
            Next
            Y1 = CDec(Val(Left(Str2, 14)))
        End If
        GcStrToIntCurrency = Y1
    End Function

    Public Function GcStrToCurrency(ByVal Str As String) As Decimal
        Dim A0 As String
        Dim i, iMin, iFoot As Integer
        Dim Y1 As Decimal
        Dim Str1, Str2 As String

        Y1 = 0

        Str1 = Str
        If Len(Str1) Then
            iFoot = 0
            iMin = 0
            Str2 = ""
            ' After the first dot, iMin counts the dot and each following kept character, so at
            ' most two decimals survive. A second dot also stops the scan, so "1,234.567" becomes
            ' 1234.56.
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If (A0 >= "0" And A0 <= "9") Or A0 = "+" Or A0 = "-" Or A0 = "." Then
                    If A0 = "." Then iFoot = iFoot + 1 : If iFoot > 1 Then Exit For
                    If iFoot = 1 Then iMin = iMin + 1 : If iMin > 3 Then Exit For
                    Str2 = Str2 & A0
                End If
            Next
            Y1 = CDec(Val(Left(Str2, 14)))
        End If
        GcStrToCurrency = Y1
    End Function

    ''' <summary>
    ''' Str adds a leading space for non-negative values, which Trim removes. The scan then
    ''' truncates rather than rounds, so 12.3456 becomes 12.34 and -1.239 becomes -1.23.
    ''' </summary>
    Public Function GcCvtToCurrency(ByVal Vlu As Decimal) As Decimal
        Dim Y1 As Decimal
        Dim A0 As String
        Dim i, cCnt, cKeep As Integer
        Dim Str1 As String
        Dim Str2 As String

        Y1 = 0

        Str1 = Trim(Str(Vlu))
        If Len(Str1) Then
            cCnt = 0
            cKeep = 0
            Str2 = ""
            For i = 1 To Len(Str1)
                A0 = Mid(Str1, i, 1)
                If (A0 >= "0" And A0 <= "9") Or A0 = "+" Or A0 = "-" Or A0 = "." Then
                    If A0 = "." Then cCnt = cCnt + 1 : If cCnt > 1 Then Exit For
                    If cCnt = 1 Then cKeep = cKeep + 1 : If cKeep > 3 Then Exit For
                    Str2 = Str2 & A0
                End If
            Next
            ' Only the first 14 kept characters reach Val.
            Y1 = CDec(Val(Left(Str2, 14)))
        End If
        GcCvtToCurrency = Y1
    End Function

End Module
