' Start-command helper: stores the database settings as the settings dialog (LogSettingFrm) stores
' them, each encoded by the program's own GsStringEncoding.
' Usage: SeedSettings.exe server database user password
Module SeedSettings

    Sub Main(ByVal Args As String())
        Dim Settings As New TELDAFEN.LogSettingFrm
        Settings.fsDB_Server = Args(0)
        Settings.fsDB_Name = Args(1)
        Settings.fsDB_ID = Args(2)
        Settings.fsDB_Pass = Args(3)
        Settings.fsSetDbSelect()
    End Sub

End Module
