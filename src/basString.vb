''' <summary>
''' Stateless string helpers wrap the Visual Basic Len, Left, Right, Mid and Val functions, build
''' zero-padded digit strings, and filter characters. GsGetDbLeftHan and GoLenHan share one width
''' rule: a character whose Asc code is negative counts as two units, and any other character counts
''' as one. GsGetDbLeftHanSpace, GsGetString and GsGetStringTrim all cut text to a unit budget
''' through GsGetDbLeftHan.
''' </summary>
Module basString


    Public Function GoLen(ByVal Str As String) As Long
        GoLen = Len(Str)
    End Function

    Public Function GsLeft(ByVal Str As String, ByVal Ln As Long) As String
        GsLeft = Left(Str, Ln)
    End Function

    Public Function GsRight(ByVal Str As String, ByVal Ln As Long) As String
        GsRight = Right(Str, Ln)
    End Function

    ''' <summary>
    ''' A length of zero means "to the end of the string", so a zero-length slice cannot be asked
    ''' for.
    ''' </summary>
    Public Function GsMid(ByVal Str As String, ByVal Sta As Long, Optional ByVal Ln As Long = 0) As String
        If Ln <> 0 Then
            GsMid = Mid(Str, Sta, Ln)
        Else
            GsMid = Mid(Str, Sta)
        End If
    End Function

    Public Function GcGetValue(ByVal Str As String) As Decimal
        ' Concatenating with "" turns Nothing into an empty string. Val reads only the leading
        ' numeric part, so "12.5kg" gives 12.5 and text with no leading number gives 0.
        GcGetValue = CDec(Val("" & Str))
    End Function

    Public Function GsCstr(ByVal Vlu As Decimal, Optional ByVal Sx As Long = 0) As String
        GsCstr = Vlu
        ' Sx = 1 turns a zero into an empty string instead of "0".
        If Sx = 1 And Vlu = 0 Then GsCstr = ""
    End Function

    Public Function GsNos10(ByVal Vlu As Decimal, Optional ByVal Sx As Long = 0) As String
        ' Padding and then keeping the rightmost ten characters turns 42 into "0000000042", but a
        ' longer value loses its leftmost characters.
        GsNos10 = GsRight("0000000000" & Vlu, 10)
        If Sx = 1 And Vlu = 0 Then GsNos10 = ""
    End Function

    ''' <summary>
    ''' Keeps only digits, plus dots when iSel is 1. For example, "A1.2-3" gives "123", or "1.23"
    ''' with iSel = 1.
    ''' </summary>
    Public Function GsGetNumeric(ByVal S As String, Optional ByVal iSel As Integer = 0) As String
        Dim A0 As String
        Dim i As Long
        Dim iLen As Integer
        Dim Y As String = ""

        iLen = Len(S)
        If iLen <> 0 Then
            For i = 1 To iLen
                A0 = Mid(S, i, 1)
                If A0 >= "0" And A0 <= "9" Then Y = Y & A0
                If iSel = 1 And A0 = "." Then Y = Y & A0
            Next
        End If
        GsGetNumeric = Y
    End Function

    ''' <summary>
    ''' Both quote characters become backticks before any width cut. A nonzero Ln then trims the
    ''' result to Ln width units.
    ''' </summary>
    Public Function GsGetString(ByVal Str As String, Optional ByVal Ln As Long = 0) As String
        GsGetString = "" & Str
        If Len(GsGetString) Then
            GsGetString = Replace(GsGetString, "'", "`")
            GsGetString = Replace(GsGetString, Chr(34), "`")
            If Ln Then GsGetString = GsGetDbLeftHan(GsGetString, Ln)
        End If
    End Function

    Public Function GsGetStringTrim(ByVal Str As String, Optional ByVal Ln As Long = 0) As String
        GsGetStringTrim = Trim("" & Str)
        If Len(GsGetStringTrim) Then
            GsGetStringTrim = Replace(GsGetStringTrim, "'", "`")
            GsGetStringTrim = Replace(GsGetStringTrim, Chr(34), "`")
            If Ln Then GsGetStringTrim = Trim(GsGetDbLeftHan(GsGetStringTrim, Ln))
        End If
    End Function

    ''' <summary>
    ''' Returns the longest prefix that fits within Ln units without splitting a two-unit character.
    ''' With Ln = 5 and two two-unit characters followed by "ab", the running widths are 2, 4, 5 and
    ''' 6, so three characters are returned. An Ln of zero or less gives "".
    ''' </summary>
    Public Function GsGetDbLeftHan(ByVal Str As String, ByVal Ln As Long) As String
        Dim Y As String = ""
        Dim c As String
        Dim icode, ilen, rLen As Integer
        Dim i As Long

        If Str.Length = 0 Then GsGetDbLeftHan = "" : Exit Function

        ilen = 0
        rLen = 0
        For i = 1 To Str.Length
            c = Mid(Str, i, 1)
            icode = Asc(c)
            If icode < 0 Then
                ilen = ilen + 2
            Else
                ilen = ilen + 1
            End If
            If ilen > Ln Then Exit For
            ' rLen moves only after the width check, so it holds the last index that still fit.
            rLen = i
        Next
        If rLen > 0 Then Y = Left(Str, rLen)
        GsGetDbLeftHan = Y
    End Function

    ''' <summary>
    ''' Pads with spaces to exactly Ln units. When a two-unit character would overflow by one, the
    ''' cut stops short and one space fills the gap.
    ''' </summary>
    Public Function GsGetDbLeftHanSpace(ByVal Str As String, ByVal Ln As Long) As String
        GsGetDbLeftHanSpace = GsGetDbLeftHan(Str, Ln)
        If GoLenHan(GsGetDbLeftHanSpace) < Ln Then GsGetDbLeftHanSpace &= Space(Ln - GoLenHan(GsGetDbLeftHanSpace))
    End Function

    Public Function GoLenHan(ByVal Str As String) As Long
        Dim c As String
        Dim icode As Integer
        Dim i As Long
        Dim rLen As Long = 0

        If Str.Length = 0 Then GoLenHan = 0 : Exit Function

        For i = 1 To Str.Length
            c = Mid(Str, i, 1)
            icode = Asc(c)
            If icode < 0 Then
                rLen = rLen + 2
            Else
                rLen = rLen + 1
            End If
        Next
        GoLenHan = rLen
    End Function

    Public Function GsUpperToLow(ByVal Str As String) As String
        Dim A0 As String
        Dim i As Long
        Dim Y As String = ""

        If Str = "" Then GsUpperToLow = Y : Exit Function
        For i = 1 To Len(Str)
            A0 = Mid$(Str, i, 1)
            ' Only A through Z are shifted by 32 to their lowercase codes.
            If A0 >= "A" And A0 <= "Z" Then A0 = Chr(Asc(A0) + 32)
            Y = Y & A0
        Next
        GsUpperToLow = Y
    End Function

    ''' <summary>
    ''' Nothing checks the ranges, so 5, 3, 7 gives "00050307".
    ''' </summary>
    Public Function GsDateFormat(ByVal iYear As Integer, ByVal iMon As Integer, ByVal iDay As Integer) As String
        Dim Y As String
        Y = Right("0000" & iYear, 4) & Right("00" & iMon, 2) & Right("00" & iDay, 2)
        GsDateFormat = Y
    End Function

    Public Function GsTimeFormat(ByVal iHour As Integer, ByVal iMin As Integer, ByVal iSec As Integer) As String
        Dim Y As String
        Y = Right("00" & iHour, 2) & Right("00" & iMin, 2) & Right("00" & iSec, 2)
        GsTimeFormat = Y
    End Function

End Module
