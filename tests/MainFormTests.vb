Imports System.Drawing

' The main window as the program joins it: each test logs in through the dialog that frmMain_Load
' opens, then clicks and reads the grids. Expected rows are worked out by hand from Sales.Prepare.
Public Class MainFormTests

    Public Sub New()
        ' Prepare runs before every Fact, since xUnit builds a new instance per test, so each test
        ' starts from the same sales the expected rows are worked from.
        Prepare()
    End Sub

    <Fact>
    Public Sub StartAsksForLoginAndShowsTheUser()
        Using Main As frmMain = OpenMain()
            Assert.True(Main.Visible)
            Assert.Equal("박관리", Main.ToolStripStatusLabel3.Text.Trim())
            ' The date label is read only after 1.2 seconds of pumping, so it need not be set by
            ' the time OpenMain returns.
            Pump(1200)
            Assert.Equal(Today.ToString("yyyy-MM-dd"), Main.ToolStripStatusLabel2.Text.Trim())
            Assert.True(Main.dtPicker1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SummaryListsTheDepartmentsTheUserMaySee()
        Using Main As frmMain = OpenMain()
            Main.ChtListCmd.PerformClick()
            ' Rows read code|name|count|average|amount|share|note, with averages and shares cut
            ' rather than rounded. For 식품, 15,000 over 11 is 1,363.6, shown as 1,363, and
            ' 15,000/24,600 is 60.975%, shown as 60.97. The total still reads 100.00, though the
            ' parts add to 99.98.
            Assert.Equal({"000|부문없음|2|300|600|2.43|", "012|식품|11|1,363|15,000|60.97|", "013|생활용품|3|3,000|9,000|36.58|타사",
                          "|[ 합    계 ]|16|1,537|24,600|100.00|"}, Rows(Main.fpSpread1))
            For Col As Integer = 1 To 7
                Main.fpSpread1.Row = 4
                Main.fpSpread1.Col = Col
                ' Only the total row, row 4, is yellow on red, in all seven columns.
                Assert.Equal({Color.Yellow, Color.Red}, {Main.fpSpread1.BackColor, Main.fpSpread1.ForeColor})
                Main.fpSpread1.Row = 3
                Assert.NotEqual(Color.Yellow, Main.fpSpread1.BackColor)
            Next
            Assert.False(Main.Timer2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ViewStartsTheRefreshThatKeepsTheLines()
        Using Main As frmMain = OpenMain()
            ' View, unlike List, starts Timer2 at 180,000 ms, which is three minutes.
            Main.ChtViewCmd.PerformClick()
            Assert.True(Main.Timer2.Enabled)
            Assert.Equal(180000, Main.Timer2.Interval)
            DoubleClick(Main.fpSpread1, 2)
            DoubleClick(Main.fpSpread2, 1)
            Dim Lines As String() = Rows(Main.fpSpread3)
            Assert.Equal(3, Lines.Length)
            ' A 50 ms interval lets a tick fall inside the 400 ms pump. After it, fpSpread1 still
            ' has 4 rows and fpSpread2 is emptied. The line grid and the hour label keep their
            ' values while the department label is cleared.
            Main.Timer2.Interval = 50
            Pump(400)
            Assert.Equal({4, 0}, {Main.fpSpread1.MaxRows, Main.fpSpread2.MaxRows})
            Assert.Equal(Lines, Rows(Main.fpSpread3))
            Assert.Equal({"", "09"}, {Main.BmnNameLbl.Text, Main.BmnTimeLbl.Text})
        End Using
    End Sub

    <Fact>
    Public Sub SchemeChoosesTheDepartmentsAndTheirCodeKind()
        Using Main As frmMain = OpenMain()
            Main.BmnSel2Opt.PerformClick()
            Main.ChtListCmd.PerformClick()
            ' Scheme 2 gives other codes and totals, worked the same way: 28,600 over 17 is
            ' 1,682.35, cut to 1,682, and 9,100/28,600 is 31.818%, cut to 31.81.
            Assert.Equal({"000|미지정|4|2,275|9,100|31.81|", "021|본점매장|9|1,277|11,500|40.20|", "022|온라인|4|2,000|8,000|27.97|타사",
                          "|[ 합    계 ]|17|1,682|28,600|100.00|"}, Rows(Main.fpSpread1))
            Main.BmnSel3Opt.PerformClick()
            Main.ChtListCmd.PerformClick()
            ' Scheme 3 yields no rows at all, not even a total row.
            Assert.Equal(0, Main.fpSpread1.MaxRows)
            Main.BmnSel1Opt.PerformClick()
            Main.ChtListCmd.PerformClick()
            Assert.Equal(4, Main.fpSpread1.MaxRows)
        End Using
    End Sub

    <Fact>
    Public Sub DepartmentRowOpensItsHours()
        Using Main As frmMain = OpenMain()
            Main.ChtListCmd.PerformClick()
            DoubleClick(Main.fpSpread1, 2)
            Assert.Equal("식품", Main.BmnNameLbl.Text)
            ' Shares here are of the department's 15,000, so 5,500 gives 36.66, and the three
            ' hours add to 99.99 against a total of 100.00.
            Assert.Equal({"09|오전09시~오전10시|4|1,375|5,500|36.66", "10|오전10시~오전11시|2|2,500|5,000|33.33",
                          "14|오후02시~오후03시|5|900|4,500|30.00", "|[ 합    계 ]|11|1,363|15,000|100.00"}, Rows(Main.fpSpread2))
            PressEnter(Main.fpSpread1, 3)
            Assert.Equal("생활용품", Main.BmnNameLbl.Text)
            Assert.Equal({"09|오전09시~오전10시|3|3,000|9,000|100.00", "|[ 합    계 ]|3|3,000|9,000|100.00"}, Rows(Main.fpSpread2))
            ' Neither the total row nor row 1 opens hours, so the hour grid keeps 생활용품 with its 2
            ' rows.
            For Each Row As Integer In {4, 1}
                Activate(Main.fpSpread1, Row)
                Main.BmnView1Cmd.PerformClick()
                Assert.Equal({"생활용품", "2"}, {Main.BmnNameLbl.Text, CStr(Main.fpSpread2.MaxRows)})
            Next
            Activate(Main.fpSpread1, 2)
            Main.BmnView1Cmd.PerformClick()
            Assert.Equal(4, Main.fpSpread2.MaxRows)
        End Using
    End Sub

    <Fact>
    Public Sub HourRowOpensItsLines()
        Using Main As frmMain = OpenMain()
            Main.ChtListCmd.PerformClick()
            DoubleClick(Main.fpSpread1, 2)
            DoubleClick(Main.fpSpread2, 1)
            Assert.Equal("09", Main.BmnTimeLbl.Text)
            Dim Lines As String() = Rows(Main.fpSpread3)
            Assert.Equal({"1|1|B001|라면|120g|2|1,000|2,000|091500|1|101 : 김판매", "1|2|B002|우유|1L|1|2,500|2,500|091500|1|101 : 김판매",
                          "2|1|B001|라면|120g|1|1,000|1,000|094500|1|102 : 이계산"}, Lines.OrderBy(Function(L) L).ToArray())
            ' Lines are compared sorted because only one position is asserted: the grid's third
            ' row must be the 09:45:00 sale.
            Assert.Equal("094500", Lines(2).Split("|"c)(8))
            PressEnter(Main.fpSpread2, 2)
            Assert.Equal({"3|1|B002|우유|1L|2|2,500|5,000|103000|1|0 : "}, Rows(Main.fpSpread3))
            Activate(Main.fpSpread2, 4)
            Main.BmnView2Cmd.PerformClick()
            ' The hour grid's total row opens 5 lines, more than hour 09's 3, under the hour label
            ' 00.
            Assert.Equal({"00", "5"}, {Main.BmnTimeLbl.Text, CStr(Main.fpSpread3.MaxRows)})
            Main.GdsSel2Opt.PerformClick()
            Activate(Main.fpSpread2, 1)
            Main.BmnView2Cmd.PerformClick()
            ' GdsSel2Opt sums lines per goods code: B001's 2 and 1 become 3 for 3,000, and the
            ' time column is blank while the per-sale columns read 0.
            Assert.Equal({"0|0|B001|라면|120g|3|1,000|3,000||0|0 : ", "0|0|B002|우유|1L|1|2,500|2,500||0|0 : "}, Rows(Main.fpSpread3))
            Main.dtPicker1.Value = ManyDay
            Main.GdsSel1Opt.PerformClick()
            Main.ChtListCmd.PerformClick()
            DoubleClick(Main.fpSpread1, 1)
            DoubleClick(Main.fpSpread2, 1)
            Assert.Equal({"200|1|M0|G0||1|10|10|000000|1|101 : 김판매"}, Rows(Main.fpSpread3))
        End Using
    End Sub

    <Fact>
    Public Sub DatePickerChoosesTheDayForUsersWithAuthority()
        Using Main As frmMain = OpenMain()
            Main.dtPicker1.Value = OtherDay
            Main.ChtListCmd.PerformClick()
            Assert.Equal({"012|식품|1|1,000|1,000|100.00|", "|[ 합    계 ]|1|1,000|1,000|100.00|"}, Rows(Main.fpSpread1))
        End Using
        Using Main As frmMain = OpenMain("plain", "plain")
            Assert.False(Main.dtPicker1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeDateSettingLocksTheDateButNotForTheSpecialUser()
        Try
            ' WelderixChgDate = 1 disables the picker, and adding a WelderixSpecialID of tester
            ' enables it again. The Finally removes every Welderix key so later tests open without
            ' them.
            Exec("Insert Into MdoRegistry (RegKey, RegInt) Values ('WelderixChgDate', 1)")
            Using Main As frmMain = OpenMain()
                Assert.False(Main.dtPicker1.Enabled)
            End Using
            Exec("Insert Into MdoRegistry (RegKey, RegText) Values ('WelderixSpecialID', @p0)", GsStringEncoding("tester"))
            Using Main As frmMain = OpenMain()
                Assert.True(Main.dtPicker1.Enabled)
            End Using
        Finally
            Exec("Delete From MdoRegistry Where RegKey Like 'Welderix%'")
        End Try
    End Sub

    <Fact>
    Public Sub ViewDateLockEndsTheProgram()
        Try
            ' A WelderixViewDate of today makes the program show 결재작업 and end, so it runs in a
            ' child process whose output must lack "still running".
            Exec("Insert Into MdoRegistry (RegKey, RegChar) Values ('WelderixViewDate', @p0)", Today.ToString("yyyyMMdd"))
            Dim Output As String = RunChild("viewdate")
            Assert.Contains("message: 결재작업", Output)
            Assert.DoesNotContain("still running", Output)
        Finally
            Exec("Delete From MdoRegistry Where RegKey Like 'Welderix%'")
        End Try
    End Sub

    <Fact>
    Public Sub NavigationMovesInTheGridThatHadTheFocus()
        Using Main As frmMain = OpenMain()
            Main.dtPicker1.Value = ManyDay
            Main.ChtListCmd.PerformClick()
            Dim Moves As Func(Of AxFPSpreadADO.AxfpSpread, Button(), Integer()) =
                Function(Grid, Buttons) Buttons.Select(Function(B)
                                                           B.PerformClick()
                                                           Return Grid.ActiveRow
                                                       End Function).ToArray()
            ' ManyDay fills fpSpread1 with 41 rows, and its page step is 34. PgDn goes from 1 to
            ' 35, then stops at 41. PgUp from 40 gives 6, then 1, and Up on row 1 stays there.
            Assert.Equal({41, 1, 35, 41, 40, 6, 1, 1, 2}, Moves(Main.fpSpread1, {Main.GotoEndCmd, Main.GotoHomeCmd, Main.GotoPgDnCmd,
                          Main.GotoPgDnCmd, Main.GotoUpCmd, Main.GotoPgUpCmd, Main.GotoPgUpCmd, Main.GotoUpCmd, Main.GotoDownCmd}))
            DoubleClick(Main.fpSpread1, 1)
            ' fpSpread2 pages by 16: from 1 to 17, then to its last row, 21. Down at 21 stays, and
            ' PgUp from 20 gives 4.
            Assert.Equal({17, 21, 21, 20, 4, 1}, Moves(Main.fpSpread2, {Main.GotoPgDnCmd, Main.GotoPgDnCmd, Main.GotoDownCmd,
                          Main.GotoUpCmd, Main.GotoPgUpCmd, Main.GotoHomeCmd}))
            Activate(Main.fpSpread2, 21)
            Main.BmnView2Cmd.PerformClick()
            Assert.Equal({17, 21, 1}, Moves(Main.fpSpread3, {Main.GotoPgDnCmd, Main.GotoEndCmd, Main.GotoHomeCmd}))
            ' Moving in fpSpread3 leaves the other grids' active rows where they were.
            Assert.Equal({1, 21}, {Main.fpSpread1.ActiveRow, Main.fpSpread2.ActiveRow})
        End Using
    End Sub

    <Fact>
    Public Sub ExitButtonAndMenuEndTheProgram()
        ' Each mode runs in a child process, because ending the program would also end the test
        ' run.
        For Each Mode As String In {"button", "menu"}
            Dim Output As String = RunChild(Mode)
            Assert.Contains("clicked", Output)
            Assert.DoesNotContain("still running", Output)
        Next
    End Sub

End Class
