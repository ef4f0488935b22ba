''' <summary>
''' A settings dialog for the database server, database name, ID and password. On load it calls
''' GtGetDbSelect, copies the global GsDB_ values into the four fs fields and shows them in the text
''' boxes. Each box turns yellow while focused. When a box loses focus, its text is passed through
''' GsGetStringTrim with a limit of 30, stored in its field and written back to the box. Up, Down
''' and Enter move between the boxes, and Escape moves focus to the exit button. The enter button
''' saves the fields through fsSetDbSelect and closes the form; the exit button closes without
''' saving.
''' </summary>
Public Class LogSettingFrm
    ''' <summary>
    ''' Holds the last trimmed value of its text box. fsSetDbSelect saves these fields, not the box
    ''' text, so they only change when a box loses focus.
    ''' </summary>
    Public fsDB_Server As String
    Public fsDB_Name As String
    Public fsDB_ID As String
    Public fsDB_Pass As String

    Private Sub LogSettingFrm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Activated fires each time the form becomes active, so returning from another window also
        ' puts focus back on the first box.
        Me.LogServerTxt.Focus()
    End Sub

    Private Sub LogSettingFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GtGetDbSelect is called before the globals are read.
        Call GtGetDbSelect()
        Me.fsDB_Server = GsDB_Server
        Me.fsDB_Name = GsDB_Name
        Me.fsDB_ID = GsDB_ID
        Me.fsDB_Pass = GsDB_Pass

        Me.LogServerTxt.Text = Me.fsDB_Server
        Me.LogDbTxt.Text = Me.fsDB_Name
        Me.LogIDTxt.Text = Me.fsDB_ID
        Me.LogPassTxt.Text = Me.fsDB_Pass

    End Sub

    Private Sub LogEnterCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogEnterCmd.Click

        ' Disabling the button blocks a second click while the four values are being saved.
        ' Clicking the button or tabbing to it takes focus from the edited box, so its LostFocus
        ' handler has already updated the field.
        Me.LogEnterCmd.Enabled = False
        Call Me.fsSetDbSelect()
        Me.LogEnterCmd.Enabled = True
        Me.Close()
    End Sub

    Private Sub LogExitCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogExitCmd.Click

        Me.Close()
    End Sub

    Private Sub LogServerTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogServerTxt.GotFocus
        Me.LogServerTxt.BackColor = Color.Yellow
    End Sub

    Private Sub LogServerTxt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogServerTxt.KeyDown
        ' Escape only moves focus to the exit button. The form closes when that button is then
        ' clicked.
        If e.KeyCode = Keys.Escape Then Me.LogExitCmd.Focus()
        ' The server box is the first field, so Up keeps focus where it is.
        If e.KeyCode = Keys.Up Then Me.LogServerTxt.Focus()
        If e.KeyCode = Keys.Down Then Me.LogDbTxt.Focus()
        If e.KeyCode = Keys.Enter Then
            Me.LogDbTxt.Focus()
        End If

    End Sub

    Private Sub LogServerTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogServerTxt.LostFocus
        Me.LogServerTxt.BackColor = Color.White
        ' The trimmed value is written back to the box so it shows exactly what will be saved.
        Me.fsDB_Server = GsGetStringTrim(Me.LogServerTxt.Text, 30)
        Me.LogServerTxt.Text = Me.fsDB_Server

    End Sub

    Private Sub LogDbTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogDbTxt.GotFocus
        Me.LogDbTxt.BackColor = Color.Yellow
    End Sub

    Private Sub LogDbTxt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogDbTxt.KeyDown
        If e.KeyCode = Keys.Escape Then Me.LogExitCmd.Focus()
        If e.KeyCode = Keys.Up Then Me.LogServerTxt.Focus()
        If e.KeyCode = Keys.Down Then Me.LogIDTxt.Focus()
        If e.KeyCode = Keys.Enter Then
            Me.LogIDTxt.Focus()
        End If
    End Sub

    Private Sub LogDbTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogDbTxt.LostFocus
        Me.LogDbTxt.BackColor = Color.White
        Me.fsDB_Name = GsGetStringTrim(Me.LogDbTxt.Text, 30)
        Me.LogDbTxt.Text = Me.fsDB_Name

    End Sub

    Private Sub LogIDTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogIDTxt.GotFocus
        Me.LogIDTxt.BackColor = Color.Yellow
    End Sub

    Private Sub LogIDTxt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogIDTxt.KeyDown
        If e.KeyCode = Keys.Escape Then Me.LogExitCmd.Focus()
        If e.KeyCode = Keys.Up Then Me.LogDbTxt.Focus()
        If e.KeyCode = Keys.Down Then Me.LogPassTxt.Focus()
        If e.KeyCode = Keys.Enter Then
            Me.LogPassTxt.Focus()
        End If
    End Sub

    Private Sub LogIDTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogIDTxt.LostFocus
        Me.LogIDTxt.BackColor = Color.White
        Me.fsDB_ID = GsGetStringTrim(Me.LogIDTxt.Text, 30)
        Me.LogIDTxt.Text = Me.fsDB_ID
    End Sub

    Private Sub LogPassTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogPassTxt.GotFocus
        Me.LogPassTxt.BackColor = Color.Yellow
    End Sub

    Private Sub LogPassTxt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogPassTxt.KeyDown
        If e.KeyCode = Keys.Escape Then Me.LogExitCmd.Focus()
        If e.KeyCode = Keys.Up Then Me.LogIDTxt.Focus()
        ' Down and Enter on the last field both move to the enter button, so a second Enter there
        ' clicks it and saves.
        If e.KeyCode = Keys.Down Then Me.LogEnterCmd.Focus()
        If e.KeyCode = Keys.Enter Then
            Me.LogEnterCmd.Focus()
        End If
    End Sub

    Private Sub LogPassTxt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogPassTxt.LostFocus
        Me.LogPassTxt.BackColor = Color.White
        Me.fsDB_Pass = GsGetStringTrim(Me.LogPassTxt.Text, 30)
        Me.LogPassTxt.Text = Me.fsDB_Pass
    End Sub
    ''' <summary>
    ''' Each value is passed through GsStringEncoding and stored with SaveSetting, the VB per-user
    ''' registry settings store, under a fixed application and section with one key per value.
    ''' </summary>
    Public Sub fsSetDbSelect()

        SaveSetting("WelderixKorea", "Welderix2000Db", "WelderixServer", GsStringEncoding(fsDB_Server))
        SaveSetting("WelderixKorea", "Welderix2000Db", "WelderixDB", GsStringEncoding(fsDB_Name))
        SaveSetting("WelderixKorea", "Welderix2000Db", "WelderixID", GsStringEncoding(fsDB_ID))
        SaveSetting("WelderixKorea", "Welderix2000Db", "WelderixPass", GsStringEncoding(fsDB_Pass))

    End Sub
End Class
