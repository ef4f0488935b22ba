''' <summary>
''' Checks login against the database in two ways: by calling GiGetLogIdPass directly with GsLogID
''' and GsLogPass set, and by driving LogOnFrm from a WhenShown callback once the modal dialog is
''' up. The constructor empties LogOn, PsnCode and LogOns, and xUnit builds a new instance for each
''' Fact, so each test adds the users it needs. Message boxes are checked through Messages captions,
''' and the cancel case runs in a child process because it ends the program.
''' </summary>
Public Class LoginTests

    Public Sub New()
        Exec("Delete From LogOn; Delete From PsnCode; Delete From LogOns")
    End Sub

    <Fact>
    Public Sub UserLogsInAgainstTheDatabase()
        AddUser("kim", 7, "김철수", "pw7")
        Connect()
        GsLogID = "kim"
        GsLogPass = "pw7"
        Assert.Equal(0, GiGetLogIdPass())
        Assert.Equal("김철수", GsUserName)
    End Sub

    <Fact>
    Public Sub LoginDialogClosesOnSuccess()
        AddUser("lee", 8, "이영희", "Pw8")
        StoreSettings("12345678")
        Using Dialog As New LogOnFrm
            WhenShown(Of LogOnFrm)(Sub(F) LogIn(F, "lee", "Pw8"))
            Dialog.ShowDialog()
            Assert.False(Dialog.Visible)
        End Using
        Assert.Equal("127.0.0.1", GsDB_Server)
        Assert.Equal("lee", GsUserID)
        Assert.Equal("이영희", GsUserName)
    End Sub

    <Fact>
    Public Sub FailedLoginKeepsTheDialog()
        AddUser("park", 9, "박민수", "right")
        StoreSettings()
        Using Dialog As New LogOnFrm, Boxes As New Messages
            Dim Stayed As New List(Of Boolean)
            WhenShown(Of LogOnFrm)(Sub(F)
                                       F.LogEnterCmd.PerformClick()
                                       Pump()
                                       Stayed.Add(F.Visible)
                                       LogIn(F, "park", "wrong")
                                       Pump(300)
                                       Stayed.Add(F.Visible)
                                       ' The stored password is "right", so this expects case to
                                       ' be ignored and the dialog to close, letting ShowDialog
                                       ' return.
                                       LogIn(F, "park", "RIGHT")
                                   End Sub)
            Dialog.ShowDialog()
            Assert.Equal({True, True}, Stayed)
            Assert.Equal({"로그인실패"}, Boxes.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub PasswordRules()
        AddUser("case", 11, "대소문자", "MiXeD")
        AddUser("none", 12, "무등록", "ignored", 1)
        AddUser("both", 13, "면허", "old")
        Exec("Insert Into LogOns Values (13, @p0)", GsStringEncoding("new"))
        Connect()
        Using Boxes As New Messages
            Assert.Equal(0, Check("case", "mixed"))
            Assert.Equal(2, Check("none", "ignored"))
            ' With LogOns holding a password for code 13, the old PsnCode password gives 1 and the
            ' new one, typed in upper case, gives 0.
            Assert.Equal(1, Check("both", "old"))
            Assert.Equal(0, Check("both", "NEW"))
            Assert.Equal(1, Check("nobody", "x"))
            Assert.Equal({"등록오류", "로그인실패", "로그인실패"}, Boxes.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub CancelEndsTheProgram()
        Dim Output As String = RunChild("cancel")
        Assert.Contains("clicked", Output)
        Assert.DoesNotContain("still running", Output)
    End Sub

    Private Function Check(ByVal Id As String, ByVal Pass As String) As Integer
        GsLogID = Id
        GsLogPass = Pass
        Check = GiGetLogIdPass()
        ' Pumping after each call gives any message box it raised time to be recorded before
        ' Captions is compared.
        Pump(300)
    End Function

End Class
