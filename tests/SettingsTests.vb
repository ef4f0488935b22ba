' The settings dialog, the server look-up, the settings tables and the rules read from them.
Public Class SettingsTests

    <Fact>
    Public Sub SettingsDialogShowsAndStoresEncodedSettings()
        ' Known stored values let the first display of the dialog be checked.
        StoreSettings("db.shop", "pw1")
        Dim Shown As String() = Nothing
        ' ShowDialog blocks until the dialog closes, so WhenShown runs this from a timer once it
        ' is visible, capturing the boxes before editing them.
        WhenShown(Of LogSettingFrm)(Sub(Dialog)
                                        Shown = {Dialog.LogServerTxt.Text, Dialog.LogDbTxt.Text, Dialog.LogIDTxt.Text, Dialog.LogPassTxt.Text}
                                        ' Focus moves on because the dialog takes a value only
                                        ' when its box loses focus.
                                        TypeInto(Dialog.LogServerTxt, "10.1.2.3", Dialog.LogDbTxt)
                                        TypeInto(Dialog.LogPassTxt, "새비번", Dialog.LogEnterCmd)
                                        Dialog.LogEnterCmd.PerformClick()
                                    End Sub)
        Call New LogSettingFrm().ShowDialog()
        ' The dialog shows decoded text, with the user and database that StoreSettings writes.
        Assert.Equal({"db.shop", Database, "teldafen", "pw1"}, Shown)
        ' Reloading the globals from storage proves the enter button saved both edits.
        GtGetDbSelect()
        Assert.Equal({"10.1.2.3", Database, "teldafen", "새비번"}, {GsDB_Server, GsDB_Name, GsDB_ID, GsDB_Pass})
        Assert.Equal(GsStringEncoding("10.1.2.3"), GetSetting("WelderixKorea", "Welderix2000Db", "WelderixServer"))
        ' The stored password is digits only, as the six-digit encoding gives.
        Assert.Matches("^[0-9]+$", GetSetting("WelderixKorea", "Welderix2000Db", "WelderixPass"))

        WhenShown(Of LogSettingFrm)(Sub(Dialog)
                                        TypeInto(Dialog.LogServerTxt, "other", Dialog.LogExitCmd)
                                        Dialog.LogExitCmd.PerformClick()
                                    End Sub)
        Call New LogSettingFrm().ShowDialog()
        GtGetDbSelect()
        Assert.Equal("10.1.2.3", GsDB_Server)
    End Sub

    <Fact>
    Public Sub ComputerNumberIsLookedUp()
        ' Only the first number is changed, keeping its trailing "AB"; the others come back as
        ' given, trimmed of surrounding spaces.
        Assert.Equal("127.0.0.1AB", GsGetComNoToIpNo("12345678AB"))
        Assert.Equal("87654321", GsGetComNoToIpNo("87654321"))
        Assert.Equal("db.shop.kr", GsGetComNoToIpNo(" db.shop.kr "))
        Assert.Equal("1234567X9", GsGetComNoToIpNo("1234567X9"))
    End Sub

    <Fact>
    Public Sub RegistryUpdatesKeepTheOtherColumns()
        Connect()
        ' Updates with a last argument of 1 write to MdoKorea, so it is emptied for the count of 3
        ' below.
        Exec("Delete From MdoRegistry Where RegKey In ('Keep', 'New''s'); Delete From MdoKorea")
        Exec("Insert Into MdoRegistry Values ('Keep', 1, 'c', 't', 1, 2, 3, 4, 5)")
        ' 3000000000 is beyond the Integer range. Each update changes only its own column, and "
        ' t2 " is stored trimmed.
        GiUpdateRegistry("Keep", 3000000000)
        GsUpdateRegistry("Keep", "c2")
        GtUpdateRegistry("Keep", " t2 ")
        Assert.Equal("3000000000|c2|t2|1|2|3|4|5", Scalar("Select concat_ws('|', RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) From MdoRegistry Where RegKey = 'Keep'"))
        ' With 1 the read goes to MdoKorea, where "Keep" is absent, so it gives 0.
        Assert.Equal({3000000000, 0}, {GiGetRegistry("Keep"), GiGetRegistry("Keep", 1)})

        ' Missing keys are inserted. The quote is stored as written but reads back as a backtick.
        GtUpdateRegistry("New's", "it's", 1)
        GsUpdateRegistry("Char", "x", 1)
        GiUpdateRegistry("Int", 4, 1)
        Assert.Equal("it's", Scalar("Select RegText From MdoKorea Where RegKey = 'New''s'"))
        ' "Char" exists only in MdoKorea, so the plain read finds nothing and gives "".
        Assert.Equal({"it`s", "x", "", "4"}, {GtGetRegistry("New's", 1), GsGetRegistry("Char", 1), GsGetRegistry("Char"), CStr(GiGetRegistry("Int", 1))})
        Assert.Equal(3L, Scalar("Select Count(*) From MdoKorea"))
    End Sub

    <Fact>
    Public Sub EnvironmentUpdatesKeepTheOtherColumns()
        Connect()
        Exec("Delete From WelderixEnvironment")
        Exec("Insert Into WelderixEnvironment Values ('POS', 'Keep', 1, 'c', 't', 1, 2, 3, 4, 5)")
        GiUpdateEnvironment("POS", "Keep", 3000000000)
        GsUpdateEnvironment("POS", "Keep", "c2")
        GtUpdateEnvironment("POS", "Keep", " t2 ")
        Assert.Equal("3000000000|c2|t2|1|2|3|4|5", Scalar("Select concat_ws('|', EnvInt, EnvChar, EnvText, EnvSss1, EnvSss2, EnvSss3, EnvSss4, EnvSss5) From WelderixEnvironment Where EnvKey = 'Keep'"))
        Assert.Equal(3000000000, GiGetEnvironment("POS", "Keep"))

        GiUpdateEnvironment("POS", "Int", 4)
        ' A quote in the section name as well as in the key must still reach the row.
        GsUpdateEnvironment("PO'S", "Char", "it's")
        GtUpdateEnvironment("POS", "Te'xt", "a'b")
        ' A key holding only a character value reads 0 as a number, and a missing key reads "".
        Assert.Equal({"4", "it`s", "a`b", "0", ""}, {CStr(GiGetEnvironment("POS", "Int")), GsGetEnvironment("PO'S", "Char"),
                     GtGetEnvironment("POS", "Te'xt"), CStr(GiGetEnvironment("POS", "Char")), GsGetEnvironment("POS", "None")})
        Assert.Equal("a'b", Scalar("Select EnvText From WelderixEnvironment Where EnvKey = 'Te''xt'"))
    End Sub

    <Fact>
    Public Sub MenuAuthorityCodes()
        Connect()
        Exec("Delete From Manage Where MngPsnKey = 50")
        ' The key ' mk ' is padded, yet the look-up of "mk" below finds it.
        Exec("Insert Into Manage Values (50, 'm0', 0, 0, 0, 0), (50, 'm1', 1, 0, 0, 0), (50, 'm2', 1, 1, 0, 0), (50, 'm3', 1, 1, 1, 0),
              (50, ' mk ', 1, 0, 0, 1), (50, 'k0', 0, 0, 0, 1)")
        GcUserKey = 50
        GsUserID = "clerk"
        Dim Codes As Func(Of Integer()) = Function() {"m0", "m1", "m2", "m3", "mk", "k0", "none"}.Select(Function(M) GiMenuAuthority(M)).ToArray()
        ' A row whose first flag and last flag are both set gives -1. The last flag alone, or no
        ' row at all, gives 0.
        Assert.Equal({0, 1, 2, 3, -1, 0, 0}, Codes())
        GsWelderixSpecialID = "boss"
        GsUserID = "boss"
        ' When the user is the special ID, each 0 becomes 1, while -1 and the codes above 1 stay.
        Assert.Equal({1, 1, 2, 3, -1, 1, 1}, Codes())
    End Sub

    <Fact>
    Public Sub DateSettingsSpareTheSpecialUser()
        Connect()
        Try
            Exec("Insert Into MdoRegistry (RegKey, RegInt, RegChar, RegText) Values ('WelderixChgDate', 1, '', ''),
                  ('WelderixViewDate', 0, '20250307', ''), ('WelderixSpecialID', 0, '', @p0)", GsStringEncoding("boss"))
            GtMenuFrmActive()
            GsUserID = "clerk"
            ' With the view date 20250307, days up to and including it give 1 and the next day
            ' gives 0.
            Assert.Equal({1, 1, 1, 0}, {GiWelderixChangeDate(), GiWelderixViewDate(2024, 12, 31), GiWelderixViewDate(2025, 3, 7), GiWelderixViewDate(2025, 3, 8)})
            GsUserID = "boss"
            ' The special user gets 0 from both, even on the stored day.
            Assert.Equal({0, 0}, {GiWelderixChangeDate(), GiWelderixViewDate(2025, 3, 7)})
        Finally
            ' The rows go even when an assertion fails, so they reach no later test.
            Exec("Delete From MdoRegistry Where RegKey Like 'Welderix%'")
        End Try
    End Sub

End Class
