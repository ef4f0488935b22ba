' Runs a job that ends the program, in a process of its own, for the tests that watch it end:
' TELDAFEN.Tests.exe cancel | viewdate | button | menu. It prints what it does and each message's caption.
Module Child
    Sub Main(ByVal Args As String())
        Console.OutputEncoding = New Text.UTF8Encoding(False)
        Dim Boxes As New Messages
        Select Case Args(0)
            Case "cancel"
                WhenShown(Of LogOnFrm)(Sub(Dialog)
                                           Console.WriteLine("clicked")
                                           Dialog.LogExitCmd.PerformClick()
                                       End Sub)
                Call New frmMain().Show()
            Case "viewdate"
                OpenMain()
            Case "button"
                Console.WriteLine("clicked")
                OpenMain().ChtExitCmd.PerformClick()
            Case "menu"
                Console.WriteLine("clicked")
                OpenMain().종료ToolStripMenuItem.PerformClick()
        End Select
        Console.WriteLine("still running")
        Environment.Exit(3)
    End Sub
End Module
