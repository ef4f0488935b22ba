' Collects a login ID and password, keeps the last value read from each text box in two fields,
' and on the enter button copies them to shared globals, connects to the database, checks the
' login and disconnects. The fields change only when a box loses focus, so the entry check sees
' the text as it was when focus last left each box. Up, Down and Enter move focus from ID to
' password to the enter button, and Escape moves it to the exit button. A zero result from the
' login check closes the form, and any other result returns focus to the ID box.
Option Strict Off
Option Explicit On

Public Class LogOnFrm


    ''' <summary>
    ''' Holds the ID text as returned by GsGetStringTrim on LostFocus. It is cleared on Load and
    ''' after the settings dialog.
    ''' </summary>
    Private fsLogID As String
    Private fsLogPass As String

    '로그종료버튼 클릭
    Private Sub LogExitCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogExitCmd.Click
        LogExitCmd.Enabled = False
        ' Close is followed by End, so the whole application stops, not only this form.
        Me.Close()
        End
    End Sub

    '로그시작버튼 클릭
    Private Sub LogEnterCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogEnterCmd.Click


        '디비 접속 및 전역변수에 값할당
        fsFormEnterRtn()

    End Sub

   
    '------------------------------------------------------------------------------------------------
    '아이디텍스트에 포커스 들어왔을 때
    '------------------------------------------------------------------------------------------------
    Private Sub LogIDTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogIDTxt.GotFocus

        LogIDTxt.BackColor = Color.Yellow

    End Sub

    '아이디텍스트에서 키다운
    Private Sub LogIDTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogIDTxt.KeyDown
        'ESC키
        If (e.KeyCode = Keys.Escape) Then
            ' Escape only moves focus to the exit button, and the user must still press it.
            LogExitCmd.Focus()
        End If

        '업키
        If (e.KeyCode = Keys.Up) Then

            ' The ID box is the first field, so Up keeps focus here.
            LogIDTxt.Focus()

        End If

        '다운키  비밀번호로 포커스 이동
        If (e.KeyCode = Keys.Down) Then

            LogPassTxt.Focus()

        End If

        '엔터키  비밀번호로 포커스 이동
        If (e.KeyCode = Keys.Return) Then

            LogPassTxt.Focus()

        End If

    End Sub
    Private Sub LogIDTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogIDTxt.LostFocus

        LogIDTxt.BackColor = Color.White
        ' The box text is overwritten with the stored value, so what is shown matches what is
        ' later sent.
        fsLogID = basString.GsGetStringTrim(LogIDTxt.Text, 10)
        LogIDTxt.Text = fsLogID

    End Sub

    '패스워드텍스트에 포커스 들어왔을 때
    Private Sub LogPassTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogPassTxt.GotFocus

        LogPassTxt.BackColor = Color.Yellow

    End Sub

    '패스워드텍스트에서 키다운
    Private Sub LogPassTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogPassTxt.KeyDown

        'ESC키
        If (e.KeyCode = Keys.Escape) Then
            LogExitCmd.Focus()
        End If

        '업키  아이디로 포커스 이동
        If (e.KeyCode = Keys.Up) Then

            LogIDTxt.Focus()

        End If

        '다운키  확인으로 포커스 이동
        If (e.KeyCode = Keys.Down) Then

            LogEnterCmd.Focus()

        End If

        '엔터키  확인으로 포커스 이동
        If (e.KeyCode = Keys.Return) Then

            LogEnterCmd.Focus()

        End If

    End Sub

    Private Sub LogPassTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogPassTxt.LostFocus

        LogPassTxt.BackColor = Color.White
        ' The password field is refreshed the same way as the ID field, and only when this box
        ' loses focus.
        fsLogPass = basString.GsGetStringTrim(LogPassTxt.Text, 10)
        LogPassTxt.Text = fsLogPass

    End Sub

  
    '-------------------------------------------------------------------------------------
    ' 로그인 폼 로드시
    '-------------------------------------------------------------------------------------
    Private Sub LogOnFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clearing both fields stops an earlier session's values from carrying over.
        fsLogID = ""
        fsLogPass = ""

    End Sub
    '-------------------------------------------------------------------------------------------------------
    'DB연결폼 버튼 클릭 함수   확인 clk
    '-------------------------------------------------------------------------------------------------------
    Private Sub fsFormEnterRtn()


        '------------------------------------------------------------------------------
        'ID 및 PASS 입력체크  입력이 없으면 종료, 설정용 계정이면 설정폼 출력
        '------------------------------------------------------------------------------
        If (fsLogID = "" And fsLogPass = "") Then
            ' Exits only when both are blank. If just one is blank, the login still proceeds.
            Exit Sub
        ElseIf (fsLogID = "SETUPADMIN" And fsLogPass = "<SETTINGS_PASSWORD>") Then
            ' ShowDialog blocks until the settings form closes. Afterward both boxes and fields
            ' are cleared, so this account never reaches the globals.
            LogSettingFrm.ShowDialog()

            LogIDTxt.Text = ""
            LogPassTxt.Text = ""
            fsLogID = ""
            fsLogPass = ""

            LogIDTxt.Focus()
            Exit Sub
        End If

        '-------------------------------------------------------------------------------------------------------
        '입력된 아이디 비밀번호를 공통변수에 할당한다.
        '-------------------------------------------------------------------------------------------------------
        GsLogID = fsLogID
        GsLogPass = fsLogPass

        '-------------------------------------------------------------------------------------------------------
        'DB접속
        '-------------------------------------------------------------------------------------------------------
        LogEnterCmd.Enabled = False

        ' The order is GtGetDbSelect, then GsDB_Server is overwritten with GsGetComNoToIpNo's
        ' result, and then GtDbConnect.
        GtGetDbSelect()
        GsDB_Server = GsGetComNoToIpNo(GsDB_Server)

        GtDbConnect(GAdoCon)

      

        Dim liResult As Integer

        liResult = GiGetLogIdPass()


        ' The connection is closed whatever the result, before the button is enabled again.
        GtDbDisConnect(GAdoCon)

        LogEnterCmd.Enabled = True


        ' Any nonzero result keeps the form open with the typed values kept.
        If liResult = 0 Then

            Me.Close()

        Else
            LogIDTxt.Focus()
        End If

    End Sub

End Class
