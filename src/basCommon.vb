Option Strict Off
Option Explicit On
Imports System.Windows.Forms
''' <summary>
''' Holds the shared database and login state and the helpers around it. GtGetDbSelect reads the
''' connection settings from the registry and decodes them into the GsDB_ globals, and GtDbConnect
''' builds an ODBC connection string from those globals. The query functions then run on the shared
''' GAdoCon. GiGetLogIdPass checks the typed login ID and password against the LogOn tables and
''' fills the GsUser and GcUserKey globals, which GiMenuAuthority then uses to look up per-menu
''' rights. GsStringEncoding and GsStringDecoding are a reversible digit scramble that turns each
''' character into six digits and back.
''' </summary>
Module basCommon
    '-----------------------------------------------------------------------------
    '
    '   DB Connect String 정리
    '
    '-----------------------------------------------------------------------------
    '   DB Setting...
    '   Common Global String Data...
    Public GsDB_Server As String
    Public GsDB_Name As String
    Public GsDB_ID As String
    Public GsDB_Pass As String

    Public GstrSQL As String
    Public GstrSQL2 As String

    ''' <summary>
    ''' Must be set before GiGetLogIdPass is called; GsLogID becomes the LogID filter and GsLogPass
    ''' is compared without regard to case.
    ''' </summary>
    Public GsLogID As String
    Public GsLogPass As String

    ''' <summary>
    ''' Filled by GiGetLogIdPass from the matched LogOn row; GcUserKey is the person key that
    ''' GiMenuAuthority filters Manage rows on.
    ''' </summary>
    Public GsUserID As String
    Public GsUserName As String
    Public GsUserPass As String
    Public GsUserPass2 As String
    Public GcUserKey As Decimal
    ''' <summary>
    ''' GiGetLogIdPass and GiMenuAuthority open their recordsets on this shared connection, so it
    ''' must be open before either is called.
    ''' </summary>
    Public GAdoCon As New ADODB.Connection
    Public GAdoRst As New ADODB.Recordset
    Public GAdoCom As New ADODB.Command
    Public GAdoPra As New ADODB.Parameter

    '-----------------------------------------------------------------------------
    '
    '   DB Connect/DisConnect... Trainning~~
    '
    '-----------------------------------------------------------------------------
    Public Sub GtDbConnect(ByRef AdoCon As ADODB.Connection)

        On Error GoTo GtDbConnect_Error

        ' AdoCon is ByRef, so the caller's variable is replaced by this new connection.
        AdoCon = New ADODB.Connection
        With AdoCon
            '커넥션 타임아웃 30초
            .ConnectionTimeout = 30
            '커맨드 타임아웃 무제한으로
            .CommandTimeout = 0
            ' Recordsets opened on this connection inherit the client-side cursor location, so
            ' their RecordCount is known right after Open; the login and menu checks test it.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            'DB_Server   :   연결 서버
            'DB_Name     :   연결 DB명
            'DB_ID       :   연결 아이디
            'DB_Pass     :   연결 비밀번호
            .ConnectionString = "Server=" & GsDB_Server & ";" &
                                "Driver={SQL Server};" &
                                "Uid=" & GsDB_ID & ";" &
                                "Pwd=" & GsDB_Pass & ";" &
                                "Database=" & GsDB_Name & ";"

            ' Connects with the SQL Server ODBC driver using the decoded settings; GtGetDbSelect
            ' must run first, or every part of the string is empty.
            .Open()
        End With

        Exit Sub

' Any failure shows the error number and description, and then End stops the whole program, so no
' caller continues without a connection.
GtDbConnect_Error:
        MsgBox("오류번호 : " & Err.Number & vbCrLf & "오류내용 : " & Err.Description, MsgBoxStyle.Critical, "DB연결실패")
        End

    End Sub

    Public Sub GtDbDisConnect(ByRef AdoCon As ADODB.Connection)

        ' Errors are ignored so a closed or never-opened connection can be passed; AdoCon is
        ' ByRef, so the caller's variable ends up Nothing.
        On Error Resume Next
        AdoCon.Close()
        AdoCon = Nothing

    End Sub

    '-----------------------------
    ' Login 로그인 정보 확인
    '-----------------------------
    '
    Public Function GiGetLogIdPass() As Integer

        '-----------------------------
        ' WELDERIX Form Control... Trainning~~
        ' ( Open Key Event 가공된 Form 적용 )
        Dim AdoRstLogOn As New ADODB.Recordset
        Dim Str As String
        Dim GiTempReturnStatus As Integer

        ' Return codes: 0 means the password matched, 1 means an unknown ID or a wrong password
        ' (the default), and 2 means the user has no password at all.
        GiTempReturnStatus = 1
        '-----------------------------
        '작업 내역      :

        ' 로그인 ID및 PASSWORD 확인...

        Str = " Select  A.*, B.PcdName, C.LgsPwd As LogPwd2 " & _
              " From    LogOn A, PsnCode B, LogOns C " & _
              " Where   A.LogPsnKey*=B.PcdKey   " & _
              " And   A.LogPsnKey*=C.LgsPsnKey   " & _
              " And   A.LogID='" & Replace(GsLogID, "'", "''") & "' "
        ' The *= operators are SQL Server's legacy outer-join syntax, so a LogOn row comes back
        ' even without a matching PsnCode or LogOns row; single quotes in the ID are doubled.
        AdoRstLogOn.Open(Str, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        '-----------------------------
        '작업시작
        '-----------------------------

        If AdoRstLogOn.RecordCount > 0 Then

            ' These globals are filled before the password check, so they hold the looked-up user
            ' even when the function returns 1.
            GsUserID = GsGetStringTrim(AdoRstLogOn.Fields("LogId").Value.ToString, 0)
            GcUserKey = GcGetValue(AdoRstLogOn.Fields("LogPsnKey").Value.ToString)
            GsUserName = GsGetStringTrim(AdoRstLogOn.Fields("PcdName").Value.ToString, 0)
            GsUserPass = GsGetStringTrim(AdoRstLogOn.Fields("LogPwd").Value.ToString, 0)
            '비밀번호 무등록 사용자 비번 등록안한 사용자
            '비밀번호 무등록
            If (1 = GcGetValue(AdoRstLogOn.Fields("LogSel10").Value.ToString)) Then
                '공백을 기본값 설정으로...
                GsUserPass = ""
            End If
            '일반적인 사용자 로그인(면허에 비밀번호 존재)
            GsUserPass2 = GsStringDecoding(GsGetStringTrim(AdoRstLogOn.Fields("LogPwd2").Value.ToString, 0))
            ' A non-empty decoded LogOns password overrides the LogOn one, including one blanked
            ' by LogSel10. For example, LogPwd "abc" with LogSel10 = 1 and LogPwd2 decoding to
            ' "xyz" leaves GsUserPass as "xyz".
            If (GsUserPass2 <> "") Then
                GsUserPass = GsUserPass2
            End If

            '비밀번호가 등록된 경우...        
            If GsUserPass <> "" Then
                '비밀번호 대문자 확인후 접속 제어 설정
                If GsUserPass.ToLower <> GsLogPass.ToLower Then
                    ' On a mismatch, control jumps into the Else branch and shows the same message
                    ' as an unknown ID, so the status stays 1.
                    GoTo Err_MsgBox_Exit
                Else
                    GiTempReturnStatus = 0
                End If
            Else
                ' With no password stored anywhere, GsLogPass is never checked and 2 is returned.
                MsgBox("* 이전비번 없음 !", MsgBoxStyle.OkOnly, "등록오류")
                GiTempReturnStatus = 2
            End If

        Else
            '비밀번호 등록 안된 사용자? 무등록 비번허용?
Err_MsgBox_Exit:
            '일단...무등록 비번 ON , 없을 경우.....Skip
            MsgBox("사용자ID 또는 비밀번호를 확인하세요 !", MsgBoxStyle.Information, "로그인실패")

            '-----------------------------
            ' 작업종료
            '-----------------------------
        End If

        AdoRstLogOn.Close()
        GtDestroyRecordSet(AdoRstLogOn)

        GiGetLogIdPass = GiTempReturnStatus

    End Function

    '-----------------------------------------------------------------------------
    '
    ' Adodb Recordset DisConnect... Trainning~~
    '
    '-----------------------------------------------------------------------------
    Public Sub GtDestroyRecordSet(ByVal AdoRst As ADODB.Recordset)

        ' Errors are ignored, so a recordset that is already closed, as both callers here pass,
        ' raises nothing. AdoRst is ByVal, so setting it to Nothing clears only this local
        ' reference.
        On Error Resume Next
        AdoRst.Close()
        AdoRst = Nothing

    End Sub

    '-----------------------------------------------------------------------------
    '
    '   DB Select String 정리
    '
    '-----------------------------------------------------------------------------
    Public Sub GtGetDbSelect()

        ' Each value comes from the per-user VB registry settings with an empty default, is
        ' trimmed, and then goes through GsStringDecoding, so the registry holds encoded digit
        ' strings; a missing setting yields "".
        GsDB_Server = GsStringDecoding(GsGetStringTrim(GetSetting("WelderixKorea", "Welderix2000Db", "WelderixServer", ""), 0))
        GsDB_Name = GsStringDecoding(GsGetStringTrim(GetSetting("WelderixKorea", "Welderix2000Db", "WelderixDB", ""), 0))
        GsDB_ID = GsStringDecoding(GsGetStringTrim(GetSetting("WelderixKorea", "Welderix2000Db", "WelderixID", ""), 0))
        GsDB_Pass = GsStringDecoding(GsGetStringTrim(GetSetting("WelderixKorea", "Welderix2000Db", "WelderixPass", ""), 0))

    End Sub

    '-----------------------------------------------------------------------------
    '
    '   WELDERIX2000 Menu Authority Select (메뉴권한설정)
    '
    '-----------------------------------------------------------------------------
    Public Function GiMenuAuthority(ByVal Str As String) As Integer    ' 외부에서 가져온다.

        '(0)- Failed
        '(1)- All Authority
        '(2)- All Only view
        '(3)- Only Print
        '(4)- All Unit run

        Dim AdoRst As New ADODB.Recordset
        Dim StrSelect As String
        Dim iTempAll As Integer, iTempView As Integer, iTempPrint As Integer, iTempKyolje As Integer
        Dim iTempFunction As Integer

        ' Starts at 0, the failed code, which is returned when no Manage row matches and the
        ' special-ID rule does not apply.
        iTempFunction = 0                                       '현재 모듈에 대한 기능 허용코드
        '-----------------------------
        ' DB Select 접속 및 메뉴정보 불러오기
        ' Recordset Master Setting
        StrSelect = " Select  * " & _
                    " From    Manage " & _
                    " Where   MngPsnKey=" & GcUserKey & "" & _
                    "    And   Ltrim(Rtrim(MngMnuID))='" & Replace(Trim(Str), "'", "''") & "' "
        ' Matches the trimmed menu ID for GcUserKey, so GiGetLogIdPass must have set the key
        ' first.
        AdoRst.Open(StrSelect, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        '-----------------------------
        '작업 시작

        iTempAll = 0
        iTempPrint = 0
        iTempView = 0
        iTempKyolje = 0

        If AdoRst.RecordCount > 0 Then

            iTempAll = Val(GsGetStringTrim(AdoRst.Fields("MngMnuAll").Value.ToString, 0))
            iTempView = Val(GsGetStringTrim(AdoRst.Fields("MngMnuView").Value.ToString, 0))
            iTempPrint = Val(GsGetStringTrim(AdoRst.Fields("MngPrint").Value.ToString, 0))
            iTempKyolje = Val(GsGetStringTrim(AdoRst.Fields("MngKyolje").Value.ToString, 0))

        End If

        ' Later flags override earlier ones, so print beats view and view beats all, and Kyolje
        ' then flips the sign. For example, All = 1, View = 1 and Kyolje = 1 gives 1, then 2, then
        ' -2; if only Kyolje is 1, the result stays 0.
        If iTempAll = 1 Then iTempFunction = 1                      '(1)- All Authority
        If iTempView = 1 Then iTempFunction = 2                     '(2)- All Only view
        If iTempPrint = 1 Then iTempFunction = 3                    '(3)- Only Print
        If iTempKyolje = 1 Then iTempFunction = iTempFunction * -1  '(1)- All Menu Power

        '로그인 유저에 따라서 특정시스템아이디일 경우는 무조건 공개 ^^
        If Trim(GsUserID) = Trim(GsWelderixSpecialID) And iTempFunction = 0 Then

            ' Applies only when the result is still 0, so any code found in Manage, including a
            ' negative one, is kept for this ID.
            iTempFunction = 1

        End If

        '-----------------------------
        '작업 끝
        AdoRst.Close()
        GtDestroyRecordSet(AdoRst)

        GiMenuAuthority = iTempFunction

    End Function

    ''' <summary>
    ''' Each character becomes six digits: a sign flag (1 for a non-negative Asc, 2 otherwise) plus
    ''' a five-digit code. The digits are shuffled, each is shifted by its place in the block, then
    ''' again by the last digit of its place in the whole string, and finally the string is rotated
    ''' left two digits once per character. Worked example: "A" (65) gives "100065", shuffled to
    ''' "500160", then "623516", then "746962", then rotated to "696274". Empty input returns "".
    ''' </summary>
    Public Function GsStringEncoding(ByVal Str As String) As String

        Dim GsTempValue As String
        Dim i, j As Integer
        Dim GlTempLen As Long
        Dim GiTempAsc As Long
        Dim StrMid1, StrMid2 As String
        Dim GsTemp As String
        Dim GsInputStr As String

        GsTempValue = ""
        GsInputStr = Str

        StrMid1 = ""

        GlTempLen = Len(GsInputStr)
        If GlTempLen <> 0 Then
            For i = 1 To GlTempLen

                GiTempAsc = Asc(Mid(GsInputStr, i, 1))
                If GiTempAsc >= 0 Then
                    StrMid2 = "1" & Right("00000" & CStr(CUInt(GiTempAsc)), 5)
                Else
                    StrMid2 = "2" & Right("00000" & CStr(CUInt(-GiTempAsc)), 5)
                End If

                ' The shuffle order is 6,2,4,1,5,3; GsStringDecoding applies the inverse order
                ' 4,2,6,3,5,1.
                StrMid2 = Mid(StrMid2, 6, 1) & Mid(StrMid2, 2, 1) & Mid(StrMid2, 4, 1) & Mid(StrMid2, 1, 1) & Mid(StrMid2, 5, 1) & Mid(StrMid2, 3, 1)

                GsTemp = ""
                For j = 1 To 6
                    GiTempAsc = Val(Mid(StrMid2, j, 1))
                    GiTempAsc = GiTempAsc + j
                    ' Right(…,1) keeps only the last digit, so each shift wraps modulo 10; for
                    ' example, 6+5=11 becomes 1.
                    GsTemp = GsTemp & Right(GiTempAsc, 1)
                Next j

                StrMid1 = StrMid1 & GsTemp

            Next i

            GsTemp = ""
            For i = 1 To Len(StrMid1)
                GiTempAsc = Val(Mid(StrMid1, i, 1))
                GiTempAsc = GiTempAsc + Val(Right(CStr(i), 1))
                GsTemp = GsTemp & Right(GiTempAsc, 1)
            Next i
            StrMid1 = GsTemp

            For i = 1 To GlTempLen
                ' The number of rotations equals the character count, so the total shift is two
                ' digits per character.
                StrMid1 = Mid(StrMid1, 3) & Left(StrMid1, 2)
            Next i

        End If

        GsTempValue = StrMid1

        GsStringEncoding = GsTempValue

    End Function

    ''' <summary>
    ''' Reverses GsStringEncoding. It rotates right two digits once per six-digit block, removes the
    ''' whole-string shifts, and then, block by block, removes the in-block shifts, undoes the
    ''' shuffle and reads the sign flag and five digits as the character code. Example: "696274"
    ''' gives "746962", then "623516", then "500160", then "100065", then Chr(65) = "A". Any runtime
    ''' error returns "".
    ''' </summary>
    Public Function GsStringDecoding(ByVal Str As String) As String

        On Error GoTo ret_str

        Dim GsTempValue As String
        Dim i, j As Integer
        Dim GlTempLen As Long
        Dim GiTempAsc As Long
        Dim TempStr, StrMid1, StrMid2 As String
        Dim GsTemp As String
        Dim GsInputStr As String
        Dim GsAscString As String

        GsTempValue = ""
        GsInputStr = Str

        GsAscString = ""
        StrMid1 = ""

        GlTempLen = Len(GsInputStr)
        If GlTempLen <> 0 Then

            ' Each character occupies six digits, so this is the character count used for both the
            ' rotation loop and the block loop.
            GlTempLen = Len(GsInputStr) / 6
            For i = 1 To GlTempLen
                GsInputStr = Right(GsInputStr, 2) & Left(GsInputStr, Len(GsInputStr) - 2)
            Next i

            GsTemp = ""
            For i = 1 To Len(GsInputStr)
                GiTempAsc = Val(Mid(GsInputStr, i, 1))
                ' When the digit equals the shift, the else branch gives 10, which Right(…,1)
                ' turns into 0, so the wraparound is undone correctly.
                If GiTempAsc > Val(Right(CStr(i), 1)) Then
                    GiTempAsc = GiTempAsc - Val(Right(CStr(i), 1))
                Else
                    GiTempAsc = GiTempAsc + 10 - Val(Right(CStr(i), 1))
                End If
                GsTemp = GsTemp & Right(GiTempAsc, 1)
            Next i
            GsInputStr = GsTemp

            For i = 1 To GlTempLen

                TempStr = Mid(GsInputStr, (i - 1) * 6 + 1, 6)

                GsTemp = ""
                For j = 1 To 6
                    GiTempAsc = Val(Mid(TempStr, j, 1))
                    If GiTempAsc > j Then
                        GiTempAsc = GiTempAsc - j
                    Else
                        GiTempAsc = GiTempAsc + 10 - j
                    End If
                    GsTemp = GsTemp & Right(GiTempAsc, 1)
                Next j

                GsTemp = Mid(GsTemp, 4, 1) & Mid(GsTemp, 2, 1) & Mid(GsTemp, 6, 1) & Mid(GsTemp, 3, 1) & Mid(GsTemp, 5, 1) & Mid(GsTemp, 1, 1)
                TempStr = Mid(GsTemp, 2, 5)
                If Left(GsTemp, 1) = "1" Then
                    GiTempAsc = Val(TempStr)
                Else
                    GiTempAsc = Val(TempStr) * (-1)
                End If
                ' A leading "1" means a non-negative code; any other flag is read as negative.
                StrMid1 = StrMid1 & Chr(GiTempAsc)

            Next i
        End If

        GsTempValue = StrMid1

        GsStringDecoding = GsTempValue

        Exit Function

ret_str:

        GsStringDecoding = ""

    End Function

End Module
