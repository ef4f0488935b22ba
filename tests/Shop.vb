' Test helpers: the test database (made by "stubs/db/db.sh teldafen_test"), rows put in with
' parameters, settings stored as the settings dialog stores them, and acting in the program's windows.
Imports Npgsql

Friend Module Shop
    Public Const Database As String = "teldafen_test"

    Sub Exec(ByVal Sql As String, ParamArray Values As Object())
        Scalar(Sql, Values)
    End Sub

    Function Scalar(ByVal Sql As String, ParamArray Values As Object()) As Object
        Using Db As New NpgsqlConnection("Host=127.0.0.1;Username=teldafen;Password=teldafen;Database=" & Database),
              Cmd As New NpgsqlCommand(Sql, Db)
            For I As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("p" & I, If(Values(I), DBNull.Value))
            Next
            Db.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    Sub AddUser(ByVal Id As String, ByVal Key As Integer, ByVal Name As String, ByVal Pass As String, Optional ByVal Sel10 As Integer = 0)
        Exec("Insert Into PsnCode Values (@p0, @p0 + 100, @p1)", Key, Name)
        Exec("Insert Into LogOn Values (@p0, @p1, @p2, @p3)", Id, Key, Pass, Sel10)
    End Sub

    ''' <summary>A receipt of Day; Lines holds goods key, quantity and unit price for each line.</summary>
    Sub AddReceipt(ByVal Day As Date, ByVal ChtNo As Integer, ByVal WrtTime As String, ByVal PsnKey As Object, ParamArray Lines As Integer())
        Dim Yymm As String = Day.ToString("yyMM")
        Exec("Select CreatePanTables(@p0)", Yymm)
        Exec("Insert Into PanChit" & Yymm & " Values (@p0, @p1, @p2, @p3, @p4, 1, @p5)", Day.Year, Day.Month, Day.Day, ChtNo, WrtTime, PsnKey)
        For I As Integer = 0 To Lines.Length - 1 Step 3
            Exec("Insert Into PanGods" & Yymm & " Values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p6 * @p7)",
                 Day.Year, Day.Month, Day.Day, ChtNo, I \ 3 + 1, Lines(I), CDec(Lines(I + 1)), CDec(Lines(I + 2)))
        Next
    End Sub

    ''' <summary>Stores the four database settings through the settings dialog's own save.</summary>
    Sub StoreSettings(Optional ByVal Server As String = "127.0.0.1", Optional ByVal Pass As String = "teldafen")
        Using Settings As New LogSettingFrm
            Settings.fsDB_Server = Server
            Settings.fsDB_Name = Database
            Settings.fsDB_ID = "teldafen"
            Settings.fsDB_Pass = Pass
            Settings.fsSetDbSelect()
        End Using
    End Sub

    ''' <summary>Opens GAdoCon as the program does, from the stored settings.</summary>
    Sub Connect()
        StoreSettings()
        GtGetDbSelect()
        GtDbConnect(GAdoCon)
    End Sub

    Sub Pump(Optional ByVal Ms As Integer = 100)
        Dim Until As Date = Now.AddMilliseconds(Ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < Until
    End Sub

    ''' <summary>Once a form of type T shows, Act runs on it from a timer of the modal loop.</summary>
    Sub WhenShown(Of T As Form)(ByVal Act As Action(Of T))
        Dim Tick As New Timer With {.Interval = 100}
        AddHandler Tick.Tick, Sub()
                                  Dim Found As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(F) F.Visible)
                                  If Found Is Nothing Then Return
                                  Tick.Dispose()
                                  Act(Found)
                              End Sub
        Tick.Start()
    End Sub

    ''' <summary>Types as a user does: into the box, then on to the next control, as the forms take a value when its box loses focus.</summary>
    Sub TypeInto(ByVal Box As TextBox, ByVal Text As String, ByVal NextControl As Control)
        Box.Focus()
        Pump(50)
        Box.Text = Text
        NextControl.Focus()
        Pump(50)
    End Sub

    Sub LogIn(ByVal Dialog As LogOnFrm, ByVal Id As String, ByVal Pass As String)
        TypeInto(Dialog.LogIDTxt, Id, Dialog.LogPassTxt)
        TypeInto(Dialog.LogPassTxt, Pass, Dialog.LogEnterCmd)
        Dialog.LogEnterCmd.PerformClick()
    End Sub

    ''' <summary>Shows the main window, logging in when its login dialog asks.</summary>
    ''' <summary>Runs Child.Main with Mode in a process of its own and returns what it printed; it must end with code 0.</summary>
    Function RunChild(ByVal Mode As String) As String
        StoreSettings()
        Dim Info As New ProcessStartInfo("mono", """" & GetType(Shop).Assembly.Location & """ " & Mode) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using Program As Process = Process.Start(Info)
            Dim Output As Threading.Tasks.Task(Of String) = Program.StandardOutput.ReadToEndAsync()
            If Not Program.WaitForExit(60000) Then Program.Kill()
            Program.WaitForExit()
            Assert.Equal(0, Program.ExitCode)
            Return Output.Result
        End Using
    End Function

    Function OpenMain(Optional ByVal Id As String = "tester", Optional ByVal Pass As String = "Secret") As frmMain
        StoreSettings()
        WhenShown(Of LogOnFrm)(Sub(Dialog) LogIn(Dialog, Id, Pass))
        Dim Main As New frmMain
        Main.Show()
        Pump()
        Return Main
    End Function
End Module

''' <summary>Closes each message box that opens while it lives, keeping its caption.</summary>
Friend Class Messages
    Implements IDisposable
    Public ReadOnly Captions As New List(Of String)
    Private ReadOnly Tick As New Timer With {.Interval = 100}

    Sub New()
        AddHandler Tick.Tick, Sub()
                                  For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(F) F.GetType().Name = "MessageBoxForm").ToList()
                                      Captions.Add(Box.Text)
                                      Console.WriteLine("message: " & Box.Text)
                                      Box.Close()
                                  Next
                              End Sub
        Tick.Start()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
    End Sub
End Class
