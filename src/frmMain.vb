''' <summary>
''' Shows one day's sales at three levels of detail: by group in fpSpread1, by hour for one group in
''' fpSpread2, and by receipt line or by product for one hour in fpSpread3. Load reads today into
''' fiYear, fiMon and fiDay, repeats the login dialog until GiGetLogIdPass accepts, and then starts
''' the status-bar clock. dtPicker1 and the BmnSel options later change the date and fiBmn, which
''' every query uses. Each level has a *Rtn method that reads the selected row of the grid above
''' into fiBmnNo or fiBmnTime and then calls a *Sub method that builds SQL against the month tables,
''' so the grids are drilled from fpSpread1 downward. fiSheet remembers the last grid that had
''' focus, and the navigation buttons move that grid's active row.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' fiYear, fiMon and fiDay hold the query date as plain numbers. They choose the
    ''' PanGods/PanChit month tables and supply the day filter in every query.
    ''' </summary>
    Dim fiYear As Integer
    Dim fiMon As Integer
    Dim fiDay As Integer
    ''' <summary>
    ''' fiBmn is 1, 2 or 3 and is pasted into SQL as text. For example, fiBmn 2 produces
    ''' C.GcdBmn2Key, D.EcdIO=102 and C.BviIO=2.
    ''' </summary>
    Dim fiBmn As Integer
    ''' <summary>
    ''' Set only by the grids' GotFocus handlers, so a navigation button still knows which grid to
    ''' move after it takes focus itself.
    ''' </summary>
    Dim fiSheet As Integer

    ''' <summary>
    ''' Group number read back from column 1 of fpSpread1. Both the hourly query and the receipt
    ''' query compare it with EcdNo divided by 10,000,000.
    ''' </summary>
    Dim fiBmnNo As Integer
    Dim fsBmnName As String
    ''' <summary>
    ''' Hour 0 to 23 read from column 1 of fpSpread2, or -1 when the totals row was chosen, meaning
    ''' the whole day.
    ''' </summary>
    Dim fiBmnTime As Integer

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LsDate As String

        fiBmn = 1
        fiSheet = 1

        ' The yyyy-MM-dd format fixes the positions Mid reads: characters 1-4 are the year, 6-7
        ' the month and 9-10 the day. For example, a month field "03" becomes fiMon 3 after Val.
        LsDate = Format(Date.Now, "yyyy-MM-dd")
        fiYear = Val(Mid(LsDate, 1, 4))
        fiMon = Val(Mid(LsDate, 6, 2))
        fiDay = Val(Mid(LsDate, 9, 2))

        ' Both timers stay off during login. Timer2 starts only when ChtViewCmd is clicked.
        Timer1.Enabled = False
        Timer2.Enabled = False

        GtGetDbSelect()                                                                                         'B/C    MSSQL 데이타베이스 처리

        'B/C    ID, PASSWORD 검색 (BASS0900)
        Do
            ' Credentials are cleared before each dialog so a rejected attempt does not carry its
            ' values into the next one.
            GsLogID = ""
            GsLogPass = ""
            LogOnFrm.ShowDialog()
            GtDbConnect(GAdoCon)
            If GiGetLogIdPass() = 0 Then
                Exit Do
            End If

            ' Any result other than 0 closes the connection, so the next pass reopens it with
            ' GtDbConnect.
            GtDbDisConnect(GAdoCon)
        Loop

        GtMenuFrmActive()                                                                                       'B/C    메뉴

        ' The clock starts only after a successful login.
        Timer1.Enabled = True

        ' Placeholder texts stay until the first Timer1 tick writes the real date and time.
        ToolStripStatusLabel4.Text = Space$(1) & "" & Space$(1)
        ToolStripStatusLabel3.Text = Space$(1) & GsUserName & Space$(1)
        ToolStripStatusLabel2.Text = Space$(1) & "0000-00-00" & Space$(2)
        ToolStripStatusLabel1.Text = Space$(1) & "00:00:00" & Space$(1)


        GiPwrkAutority = GiMenuAuthority("mnu09902")

        ' The date picker stays enabled only for authority 1 or -1 on mnu09902, and
        ' GiWelderixChangeDate() = 1 locks it regardless.
        If GiPwrkAutority <> 1 And GiPwrkAutority <> -1 Then            'B/C    담당자가 아닌경우
            dtPicker1.Enabled = False
        End If

        If GiWelderixChangeDate() = 1 Then
            dtPicker1.Enabled = False
        End If

        ' If GiWelderixViewDate blocks today's date, the message shows the limit and End stops the
        ' whole application, not just this form.
        If GiWelderixViewDate(fiYear, fiMon, fiDay) = 1 Then
            MsgBox("* 조회작업 불가입니다 (" & GsWelderixViewDate & "까지) ..... !", , "결재작업")
            End
        End If

    End Sub


    ''' <summary>
    ''' GAdoCon is the shared connection that every query in this form opens its recordset on.
    ''' </summary>
    Private Sub frmMain_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        GtDbDisConnect(GAdoCon)                                         '  AdoCon 닫기
    End Sub

    Private Sub BmnSel1Opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BmnSel1Opt.CheckedChanged
        ' Choosing an option only changes fiBmn. The grids keep their old rows until a list or
        ' view command runs the query again.
        fiBmn = 1
    End Sub

    Private Sub BmnSel2Opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BmnSel2Opt.CheckedChanged
        fiBmn = 2
    End Sub

    Private Sub BmnSel3Opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BmnSel3Opt.CheckedChanged
        fiBmn = 3
    End Sub

    ''' <summary>
    ''' End stops the whole application at once. No form closing events run, and GAdoCon is not
    ''' closed here.
    ''' </summary>
    Private Sub ChtExitCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChtExitCmd.Click
        End
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick rewrites the date and time labels in the status bar.
        ToolStripStatusLabel2.Text = Space(1) & Format(Date.Now, "yyyy-MM-dd") & Space(1)
        ToolStripStatusLabel1.Text = Space(1) & Format(Date.Now, "HH:mm:ss") & Space(1)
    End Sub

    ''' <summary>
    ''' Timer2 refreshes fpSpread1 with Sx 1, which keeps fpSpread3 and the time label but clears
    ''' fpSpread2 and the group label. Nothing in this form disables Timer2 once it has started.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        fsDisplayDataRtn(1)
    End Sub

    ''' <summary>
    ''' Only the date fields change here. The grids show the old date until the next list or view
    ''' command queries again.
    ''' </summary>
    Private Sub dtPicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtPicker1.ValueChanged
        Dim LsDate As String

        LsDate = Format(dtPicker1.Value, "yyyy-MM-dd")
        fiYear = Val(Mid(LsDate, 1, 4))
        fiMon = Val(Mid(LsDate, 6, 2))
        fiDay = Val(Mid(LsDate, 9, 2))
    End Sub

    ''' <summary>
    ''' One refresh with Sx 0, which also clears fpSpread3 and the time label.
    ''' </summary>
    Private Sub ChtListCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChtListCmd.Click
        fsDisplayDataRtn(0)
    End Sub

    ''' <summary>
    ''' Same refresh as the list command, and it also starts the periodic refresh through Timer2.
    ''' </summary>
    Private Sub ChtViewCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChtViewCmd.Click
        fsDisplayDataRtn(0)
        Timer2.Enabled = True           'B/C    t2
    End Sub

    Private Sub BmnView1Cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BmnView1Cmd.Click
        fsDisplayDat1Rtn()
    End Sub

    Private Sub BmnView2Cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BmnView2Cmd.Click
        fsDisplayDat2Rtn()
    End Sub

    ''' <summary>
    ''' Double-click and Enter both open the hourly breakdown for fpSpread1's active row.
    ''' </summary>
    Private Sub fpSpread1_DblClick(ByVal sender As System.Object, ByVal e As AxFPSpreadADO._DSpreadEvents_DblClickEvent) Handles fpSpread1.DblClick
        fsDisplayDat1Rtn()
    End Sub

    Private Sub fpSpread1_KeyDownEvent(ByVal sender As System.Object, ByVal e As AxFPSpreadADO._DSpreadEvents_KeyDownEvent) Handles fpSpread1.KeyDownEvent
        If e.keyCode = Keys.Enter Then                                      '       Enter 키
            fsDisplayDat1Rtn()
        End If
    End Sub

    ''' <summary>
    ''' Double-click and Enter both open the goods list for fpSpread2's active row.
    ''' </summary>
    Private Sub fpSpread2_DblClick(ByVal sender As System.Object, ByVal e As AxFPSpreadADO._DSpreadEvents_DblClickEvent) Handles fpSpread2.DblClick
        fsDisplayDat2Rtn()
    End Sub

    Private Sub fpSpread2_KeyDownEvent(ByVal sender As System.Object, ByVal e As AxFPSpreadADO._DSpreadEvents_KeyDownEvent) Handles fpSpread2.KeyDownEvent
        If e.keyCode = Keys.Enter Then                                      '       Enter 키
            fsDisplayDat2Rtn()
        End If
    End Sub

    Private Sub 종료ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 종료ToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' fiSheet is updated only here and in the two handlers below, so it keeps pointing at the last
    ''' grid the user was in.
    ''' </summary>
    Private Sub fpSpread1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fpSpread1.GotFocus
        fiSheet = 1
    End Sub

    Private Sub fpSpread2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fpSpread2.GotFocus
        fiSheet = 2
    End Sub

    Private Sub fpSpread3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fpSpread3.GotFocus
        fiSheet = 3
    End Sub

    ''' <summary>
    ''' Moves to row 1, column 1 of the grid in fiSheet and skips empty grids. On Error Resume Next
    ''' makes any error raised by the spread control continue with the next statement.
    ''' </summary>
    Private Sub GotoHomeCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoHomeCmd.Click
        On Error Resume Next

        If fiSheet = 1 Then
            If fpSpread1.MaxRows > 0 Then
                fpSpread1.Row = 1
                fpSpread1.Col = 1
                fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread1.Focus()
            End If
        End If

        If fiSheet = 2 Then
            If fpSpread2.MaxRows > 0 Then
                fpSpread2.Row = 1
                fpSpread2.Col = 1
                fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread2.Focus()
            End If
        End If

        If fiSheet = 3 Then
            If fpSpread3.MaxRows > 0 Then
                fpSpread3.Row = 1
                fpSpread3.Col = 1
                fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps up one row at a time: 34 rows in fpSpread1 and 16 in the other two, stopping at row 1.
    ''' For example, active row 20 in fpSpread2 ends on row 4, while row 10 ends on row 1 and the
    ''' remaining passes only call Focus.
    ''' </summary>
    Private Sub GotoPgUpCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoPgUpCmd.Click
        On Error Resume Next

        Dim Lp1 As Long

        If fiSheet = 1 Then
            For Lp1 = 1 To 34
                If fpSpread1.MaxRows > 0 Then
                    If fpSpread1.ActiveRow > 1 Then
                        fpSpread1.Row = fpSpread1.ActiveRow - 1
                        fpSpread1.Col = 1
                        fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread1.Focus()
                End If
            Next
        End If

        If fiSheet = 2 Then
            For Lp1 = 1 To 16
                If fpSpread2.MaxRows > 0 Then
                    If fpSpread2.ActiveRow > 1 Then
                        fpSpread2.Row = fpSpread2.ActiveRow - 1
                        fpSpread2.Col = 1
                        fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread2.Focus()
                End If
            Next
        End If

        If fiSheet = 3 Then
            For Lp1 = 1 To 16
                If fpSpread3.MaxRows > 0 Then
                    If fpSpread3.ActiveRow > 1 Then
                        fpSpread3.Row = fpSpread3.ActiveRow - 1
                        fpSpread3.Col = 1
                        fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread3.Focus()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Moves one row up. On row 1 it only gives the grid focus.
    ''' </summary>
    Private Sub GotoUpCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoUpCmd.Click
        On Error Resume Next

        If fiSheet = 1 Then
            If fpSpread1.MaxRows > 0 Then
                If fpSpread1.ActiveRow > 1 Then
                    fpSpread1.Row = fpSpread1.ActiveRow - 1
                    fpSpread1.Col = 1
                    fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread1.Focus()
            End If
        End If

        If fiSheet = 2 Then
            If fpSpread2.MaxRows > 0 Then
                If fpSpread2.ActiveRow > 1 Then
                    fpSpread2.Row = fpSpread2.ActiveRow - 1
                    fpSpread2.Col = 1
                    fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread2.Focus()
            End If
        End If

        If fiSheet = 3 Then
            If fpSpread3.MaxRows > 0 Then
                If fpSpread3.ActiveRow > 1 Then
                    fpSpread3.Row = fpSpread3.ActiveRow - 1
                    fpSpread3.Col = 1
                    fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves one row down. MaxRows includes the yellow totals row, so the totals row can be
    ''' reached.
    ''' </summary>
    Private Sub GotoDownCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoDownCmd.Click
        On Error Resume Next

        If fiSheet = 1 Then
            If fpSpread1.MaxRows > 0 Then
                If fpSpread1.ActiveRow < fpSpread1.MaxRows Then
                    fpSpread1.Row = fpSpread1.ActiveRow + 1
                    fpSpread1.Col = 1
                    fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread1.Focus()
            End If
        End If

        If fiSheet = 2 Then
            If fpSpread2.MaxRows > 0 Then
                If fpSpread2.ActiveRow < fpSpread2.MaxRows Then
                    fpSpread2.Row = fpSpread2.ActiveRow + 1
                    fpSpread2.Col = 1
                    fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread2.Focus()
            End If
        End If

        If fiSheet = 3 Then
            If fpSpread3.MaxRows > 0 Then
                If fpSpread3.ActiveRow < fpSpread3.MaxRows Then
                    fpSpread3.Row = fpSpread3.ActiveRow + 1
                    fpSpread3.Col = 1
                    fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                End If
                fpSpread3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of page up: up to 34 or 16 single steps down, stopping at MaxRows.
    ''' </summary>
    Private Sub GotoPgDnCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoPgDnCmd.Click
        On Error Resume Next

        Dim Lp1 As Long

        If fiSheet = 1 Then
            For Lp1 = 1 To 34
                If fpSpread1.MaxRows > 0 Then
                    If fpSpread1.ActiveRow < fpSpread1.MaxRows Then
                        fpSpread1.Row = fpSpread1.ActiveRow + 1
                        fpSpread1.Col = 1
                        fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread1.Focus()
                End If
            Next
        End If

        If fiSheet = 2 Then
            For Lp1 = 1 To 16
                If fpSpread2.MaxRows > 0 Then
                    If fpSpread2.ActiveRow < fpSpread2.MaxRows Then
                        fpSpread2.Row = fpSpread2.ActiveRow + 1
                        fpSpread2.Col = 1
                        fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread2.Focus()
                End If
            Next
        End If

        If fiSheet = 3 Then
            For Lp1 = 1 To 16
                If fpSpread3.MaxRows > 0 Then
                    If fpSpread3.ActiveRow < fpSpread3.MaxRows Then
                        fpSpread3.Row = fpSpread3.ActiveRow + 1
                        fpSpread3.Col = 1
                        fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                    End If
                    fpSpread3.Focus()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Jumps to MaxRows, which is the totals row whenever the grid holds data.
    ''' </summary>
    Private Sub GotoEndCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoEndCmd.Click
        On Error Resume Next

        If fiSheet = 1 Then
            If fpSpread1.MaxRows > 0 Then
                fpSpread1.Row = fpSpread1.MaxRows
                fpSpread1.Col = 1
                fpSpread1.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread1.Focus()
            End If
        End If

        If fiSheet = 2 Then
            If fpSpread2.MaxRows > 0 Then
                fpSpread2.Row = fpSpread2.MaxRows
                fpSpread2.Col = 1
                fpSpread2.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread2.Focus()
            End If
        End If

        If fiSheet = 3 Then
            If fpSpread3.MaxRows > 0 Then
                fpSpread3.Row = fpSpread3.MaxRows
                fpSpread3.Col = 1
                fpSpread3.Action = FPSpreadADO.ActionConstants.ActionActiveCell
                fpSpread3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps the group query in a busy state. Both query buttons are disabled and the wait cursor
    ''' is set, and DoEvents lets these changes paint before the query blocks the UI thread.
    ''' </summary>
    Private Sub fsDisplayDataRtn(ByVal Sx As Integer)
        '        Display data_Rtn
        Me.UseWaitCursor = True
        ChtViewCmd.Enabled = False
        ChtListCmd.Enabled = False

        My.Application.DoEvents()

        fsDisplayDataSub(Sx)

        ChtViewCmd.Enabled = True
        ChtListCmd.Enabled = True
        Me.UseWaitCursor = False

        ' From here on, errors are ignored. This covers only the Focus call.
        On Error Resume Next

        fpSpread1.Focus()

    End Sub

    ''' <summary>
    ''' Reads the group number and name from fpSpread1's active row and then fills the hourly grid.
    ''' An active row below 1 means nothing is selected.
    ''' </summary>
    Private Sub fsDisplayDat1Rtn()
        'Display data1_Rtn

        If fpSpread1.ActiveRow < 1 Then
            Exit Sub
        End If

        ' Setting Row and Col points the control at one cell, and Value then reads that cell.
        fpSpread1.Row = fpSpread1.ActiveRow
        fpSpread1.Col = 1
        fiBmnNo = GcGetValue(fpSpread1.Value)

        fpSpread1.Col = 2
        fsBmnName = GsGetStringTrim(fpSpread1.Value, 0)

        ' Stops when column 1 yields 0. The totals row never has column 1 written. fsBmnName is
        ' already read but the label is left unchanged in that case.
        If fiBmnNo = 0 Then
            Exit Sub
        End If

        BmnNameLbl.Text = fsBmnName

        Me.UseWaitCursor = True
        BmnView1Cmd.Enabled = False

        My.Application.DoEvents()

        fsDisplayDat1Sub()

        BmnView1Cmd.Enabled = True
        Me.UseWaitCursor = False

        On Error Resume Next

        fpSpread2.Focus()

    End Sub

    ''' <summary>
    ''' Reads the hour from fpSpread2's active row into fiBmnTime and then fills fpSpread3. It
    ''' reuses fiBmnNo from the last fsDisplayDat1Rtn, so the goods belong to the group shown in
    ''' fpSpread2.
    ''' </summary>
    Private Sub fsDisplayDat2Rtn()
        'Display data2_Rtn

        Dim Sx As String

        If fpSpread2.ActiveRow < 1 Then
            Exit Sub
        End If

        fpSpread2.Row = fpSpread2.ActiveRow

        fpSpread2.Col = 1
        Sx = GsGetStringTrim(fpSpread2.Value, 0)
        ' The total row has no hour in column 1. Its fiBmnTime -1 tells the receipt query to take
        ' no time limit, and it is shown as "00".
        fiBmnTime = IIf(Sx = "", -1, Val(Sx))
        ' For the totals row the label shows "00", while fiBmnTime is already -1.
        If Sx = "" Then
            Sx = "00"
        End If

        BmnTimeLbl.Text = Sx

        Me.UseWaitCursor = True
        BmnView2Cmd.Enabled = False

        My.Application.DoEvents()

        fsDisplayDat2Sub()

        BmnView2Cmd.Enabled = True
        Me.UseWaitCursor = False

        On Error Resume Next

        fpSpread3.Focus()
    End Sub


    ''' <summary>
    ''' Lists the day's quantity and amount per group for fiBmn, adds a totals row, and then fills
    ''' column 6 from each row's amount and the grand total. Sx 0 also clears fpSpread3 and the time
    ''' label, and Sx 1 (the timer refresh) keeps them.
    ''' </summary>
    Private Sub fsDisplayDataSub(ByVal Sx As Integer)
        'Display data_Sub

        Dim AdoRs As New ADODB.Recordset
        Dim LsSql As String
        Dim LlX As Long
        Dim LiSu As Decimal
        Dim LiGum As Decimal

        Dim LiRecordCount As Long
        Dim LiToSu As Decimal
        Dim LiToGum As Decimal

        ' The table suffix is the last two digits of the year followed by a two-digit month. For
        ' example, a year ending in 09 with fiMon 3 gives "09" & "03", so the query reads
        ' PanGods0903. Padding with "00" before GsRight keeps single-digit months at two
        ' characters.
        Dim LsPanTable As String

        ' In the inner query, each goods line is mapped to its group's ExtCode through the
        ' GcdBmnNKey column chosen by fiBmn. *= is the old outer-join form, so lines without a
        ' matching code get ExtNo 0. EcdNo is cut down to a multiple of 10,000,000. For example,
        ' 123456789 becomes 12 * 10000000 = 120000000, so all codes sharing the leading digits
        ' fall into one group.
        LsPanTable = GsRight("00" & fiYear, 2) & GsRight("00" & fiMon, 2)

        'B/C    자료읽기
        LsSql = " Select " & _
            " T.ExtNo," & _
            " B.EcdName," & _
            " B.EcdJata, " & _
            " Sum(T.PcgSu) As PcgSu," & _
            " Sum(T.PcgGum) As PcgGum " & _
            " From  " & _
            " ( " & _
            " Select " & _
            " ExtNo=Case When D.EcdNo Is Null Then 0 Else " & _
            "Cast(Cast( D.EcdNo / 10000000 As BigInt) * 10000000 As BigInt) End," & _
            "                   B.PcgSu, B.PcgGum " & _
            "           From    PanGods" & LsPanTable & " B, GdsCode C, ExtCode D " & _
            "           Where   B.PcgYear=" & fiYear & _
            "             And   B.PcgMon=" & fiMon & _
            "             And   B.PcgDay=" & fiDay & _
            "             And   B.PcgGdsKey=C.GcdKey " & _
            "             And   C.GcdBmn" & fiBmn & "Key*=D.EcdKey And D.EcdIO=10" & fiBmn & " "
        ' The Union All adds one row of zeros. The outer filter PcgSu<>0 Or PcgGum<>0 applies
        ' before grouping, so that row and any line with both values zero never reach the sums.
        ' Groups appear only if BmnView has a row for the current user ID, the same fiBmn and
        ' BviSel1 1. The user ID's quotes are doubled before it goes into the string.
        LsSql = LsSql & "          Union All " & _
            "           Select " & _
            " 0 As ExtNo, " & _
            "                  0 As PcgSu, 0 As PcgGum " & _
            "         ) T, ExtCode B, BmnView C " & _
            " Where  T.ExtNo*=B.EcdNo And B.EcdIO=10" & fiBmn & "   " & _
            " And  (T.PcgSu<>0 Or T.PcgGum<>0) " & _
            "   And  T.ExtNo=C.BviNo " & _
            "   And  C.BviID='" & Replace(GsUserID, "'", "''") & "' " & _
            "   And  C.BviIO=" & fiBmn & " " & _
            "   And  C.BviSel1=1 " & _
            " Group By T.ExtNo, B.EcdName, B.EcdJata " & _
            " Order By T.ExtNo "

        ' A keyset cursor is used so RecordCount returns the real count that sizes the grid and
        ' bounds the loop.
        AdoRs.Open(LsSql, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        LiRecordCount = AdoRs.RecordCount

        ' The group label is always cleared because fpSpread2 is always emptied below.
        BmnNameLbl.Text = ""
        If Sx = 0 Then
            BmnTimeLbl.Text = ""
        End If

        ' Setting MaxRows to 0 first means no row from the previous result remains when the grid
        ' is resized to the new count.
        fpSpread1.MaxRows = 0
        fpSpread2.MaxRows = 0
        If Sx = 0 Then
            fpSpread3.MaxRows = 0
        End If

        fpSpread1.MaxRows = LiRecordCount

        ' With no records, no totals row is added and column 6 is never computed.
        If LiRecordCount <> 0 Then
            LiToSu = 0
            LiToGum = 0

            For LlX = 1 To LiRecordCount
                fpSpread1.Row = LlX

                ' Column 4 below is PcgGum divided by PcgSu to 2 places.
                LiSu = GcGetValue(AdoRs.Fields("PcgSu").Value.ToString())
                LiGum = GcGetValue(AdoRs.Fields("PcgGum").Value.ToString())

                ' The running totals feed the totals row and the column 6 pass that runs after the
                ' loop.
                LiToSu = LiToSu + LiSu
                LiToGum = LiToGum + LiGum

                fpSpread1.Col = 1
                ' Column 1 keeps the first three characters of GsNos10's text for ExtNo.
                ' fsDisplayDat1Rtn reads this cell back as fiBmnNo.
                fpSpread1.Value = GsLeft(GsNos10(GcGetValue(AdoRs("ExtNo").Value.ToString), 0), 3)

                fpSpread1.Col = 2
                fpSpread1.Value = GsGetStringTrim(AdoRs("EcdName").Value.ToString, 0)

                fpSpread1.Col = 3
                fpSpread1.Value = GsCurToString140(LiSu, 0)

                fpSpread1.Col = 4
                fpSpread1.Value = GsCurToString140(GcDiv(LiGum, LiSu, 2), 0)

                fpSpread1.Col = 5
                fpSpread1.Value = GsCurToString140(LiGum, 0)

                ' Column 6 is left blank here because it needs the grand total, which is known
                ' only after the loop finishes.
                fpSpread1.Col = 6
                fpSpread1.Value = ""

                fpSpread1.Col = 7
                ' Shows a fixed label when EcdJata is true and leaves the cell blank otherwise.
                fpSpread1.Value = IIf(AdoRs("EcdJata").Value = False, "", "타사")

                AdoRs.MoveNext()
            Next LlX

            ' The totals row is appended after the data rows. Row stays on it, so the color loop
            ' below paints only this row.
            fpSpread1.MaxRows = fpSpread1.MaxRows + 1
            fpSpread1.Row = fpSpread1.MaxRows

            fpSpread1.Col = 2
            fpSpread1.Value = "[ 합    계 ]"

            fpSpread1.Col = 3
            fpSpread1.Value = GsCurToString140(LiToSu, 0)

            fpSpread1.Col = 4
            fpSpread1.Value = GsCurToString140(GcDiv(LiToGum, LiToSu, 2), 0)

            fpSpread1.Col = 5
            fpSpread1.Value = GsCurToString140(LiToGum, 0)

            fpSpread1.Col = 6
            ' Every column of the totals row gets a yellow background and red text.
            For LlX = 1 To fpSpread1.MaxCols
                fpSpread1.Col = LlX
                fpSpread1.BackColor = Color.Yellow
                fpSpread1.ForeColor = Color.Red
            Next

            ' A second pass over all rows, including the totals row. The per-row amounts were not
            ' kept, so column 5 is read back from its text with GcStrToCurrency. GcPiik1 of that
            ' amount and LiToGum is then written to column 6.
            For LlX = 1 To fpSpread1.MaxRows
                fpSpread1.Row = LlX

                fpSpread1.Col = 5
                LiGum = GcStrToCurrency(fpSpread1.Value)

                fpSpread1.Col = 6
                fpSpread1.Value = GsCurToString122(GcPiik1(LiGum, LiToGum), 0)
            Next

        End If

        ' The recordset is closed and released on every path, including when it returned zero
        ' rows.
        AdoRs.Close()
        GtDestroyRecordSet(AdoRs)

    End Sub

    ''' <summary>
    ''' Lists quantity and amount per hour for group fiBmnNo, with a totals row and column 6 filled
    ''' the same way as fpSpread1. The join uses plain = instead of *=, so only goods with a
    ''' matching group code are counted. Rows are grouped and sorted by the first two characters of
    ''' PctWrtTime.
    ''' </summary>
    Private Sub fsDisplayDat1Sub()
        'Display data1_Sub

        Dim AdoRs As New ADODB.Recordset
        Dim LsSql As String
        Dim LlX As Long
        Dim LiTime As Integer
        Dim LiSu As Decimal
        Dim LiGum As Decimal
        Dim LsTime As String
        Dim LlRecordCount As Long
        Dim LsText As String
        Dim LiToSu As Decimal
        Dim LiToGum As Decimal

        Dim LsPanTable As String

        ' Receipts (PanChit) and their lines (PanGods) are joined on year, month, day and receipt
        ' number within the same month tables.
        LsPanTable = GsRight("00" & fiYear, 2) & GsRight("00" & fiMon, 2)

        'B/C    시간대별    칼라
        LsSql = " Select " & _
            " Substring(A.PctWrtTime,1,2) As PctWrtTime, " & _
            "         Sum(B.PcgSu) As PcgSu, Sum(B.PcgGum) As PcgGum " & _
            " From   " & _
            " PanChit" & LsPanTable & " A, PanGods" & LsPanTable & " B, GdsCode C, ExtCode D " & _
            " Where  " & _
            " B.PcgYear=" & fiYear & _
            "   And   B.PcgMon=" & fiMon & _
            "   And   B.PcgDay=" & fiDay & _
            "   And   A.PctYear=B.PcgYear " & _
            "   And   A.PctMon=B.PcgMon " & _
            "   And   A.PctDay=B.PcgDay " & _
            "   And   A.PctChtNo=B.PcgChtNo " & _
            "   And   B.PcgGdsKey=C.GcdKey " & _
            "   And   C.GcdBmn" & fiBmn & "Key=D.EcdKey And D.EcdIO=10" & fiBmn & " " & _
            "   And   Cast(D.EcdNo / 10000000 As BigInt)=" & fiBmnNo & " " & _
            " Group By Substring(A.PctWrtTime,1,2) " & _
            " Order by 1 "

        ' Keyset cursor, so RecordCount gives the row count used below.
        AdoRs.Open(LsSql, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        LlRecordCount = AdoRs.RecordCount

        ' fpSpread3 is cleared too, because its receipts belong to the previously chosen group or
        ' hour.
        fpSpread2.MaxRows = 0
        fpSpread3.MaxRows = 0

        fpSpread2.MaxRows = LlRecordCount

        If LlRecordCount <> 0 Then
            LiToSu = 0
            LiToGum = 0

            For LlX = 1 To LlRecordCount
                fpSpread2.Row = LlX


                LsTime = GsGetStringTrim(AdoRs.Fields("PctWrtTime").Value.ToString(), 0)
                ' The hour is taken from the first two characters. For example, "09" gives 9.
                LiTime = Val(GsLeft(LsTime, 2))

                ' Hour 24 and any value outside 0 to 23 are folded into 0, so they get the first
                ' label and "00" in column 1. For example, "24" and "99" both become 0.
                If LiTime = 0 Or LiTime = 24 Then
                    LiTime = 0
                End If
                If LiTime < 0 Or LiTime > 23 Then
                    LiTime = 0
                End If

                LiSu = GcGetValue(AdoRs("PcgSu").Value.ToString)
                LiGum = GcGetValue(AdoRs("PcgGum").Value.ToString)

                LiToSu = LiToSu + LiSu
                LiToGum = LiToGum + LiGum

                LsText = ""
                If LiTime = 0 Then LsText = "오전12시~오전01시"
                If LiTime = 1 Then LsText = "오전01시~오전02시"
                If LiTime = 2 Then LsText = "오전02시~오전03시"
                If LiTime = 3 Then LsText = "오전03시~오전04시"
                If LiTime = 4 Then LsText = "오전04시~오전05시"
                If LiTime = 5 Then LsText = "오전05시~오전06시"
                If LiTime = 6 Then LsText = "오전06시~오전07시"
                If LiTime = 7 Then LsText = "오전07시~오전08시"
                If LiTime = 8 Then LsText = "오전08시~오전09시"
                If LiTime = 9 Then LsText = "오전09시~오전10시"
                If LiTime = 10 Then LsText = "오전10시~오전11시"
                If LiTime = 11 Then LsText = "오전11시~오후12시"

                If LiTime = 12 Then LsText = "오후12시~오후01시"
                If LiTime = 13 Then LsText = "오후01시~오후02시"
                If LiTime = 14 Then LsText = "오후02시~오후03시"
                If LiTime = 15 Then LsText = "오후03시~오후04시"
                If LiTime = 16 Then LsText = "오후04시~오후05시"
                If LiTime = 17 Then LsText = "오후05시~오후06시"
                If LiTime = 18 Then LsText = "오후06시~오후07시"
                If LiTime = 19 Then LsText = "오후07시~오후08시"
                If LiTime = 20 Then LsText = "오후08시~오후09시"
                If LiTime = 21 Then LsText = "오후09시~오후10시"
                If LiTime = 22 Then LsText = "오후10시~오후11시"
                If LiTime = 23 Then LsText = "오후11시~오전12시"

                fpSpread2.Col = 1
                ' Column 1 gets a two-digit hour, for example 7 becomes "07". fsDisplayDat2Rtn
                ' reads it back with Val.
                fpSpread2.Value = GsRight("00" & LiTime, 2)

                fpSpread2.Col = 2
                fpSpread2.Value = LsText

                fpSpread2.Col = 3
                fpSpread2.Value = GsCurToString140(LiSu, 0)

                fpSpread2.Col = 4
                fpSpread2.Value = GsCurToString140(GcDiv(LiGum, LiSu, 2), 0)

                fpSpread2.Col = 5
                fpSpread2.Value = GsCurToString140(LiGum, 0)

                fpSpread2.Col = 6
                fpSpread2.Value = ""

                AdoRs.MoveNext()
            Next LlX

            ' The totals row leaves column 1 empty, which fsDisplayDat2Rtn turns into fiBmnTime
            ' -1.
            fpSpread2.MaxRows = fpSpread2.MaxRows + 1
            fpSpread2.Row = fpSpread2.MaxRows

            fpSpread2.Col = 2
            fpSpread2.Value = "[ 합    계 ]"

            fpSpread2.Col = 3
            fpSpread2.Value = GsCurToString140(LiToSu, 0)

            fpSpread2.Col = 4
            fpSpread2.Value = GsCurToString140(GcDiv(LiToGum, LiToSu, 2), 0)

            fpSpread2.Col = 5
            fpSpread2.Value = GsCurToString140(LiToGum, 0)

            fpSpread2.Col = 6
            For LlX = 1 To fpSpread2.MaxCols
                fpSpread2.Col = LlX
                fpSpread2.BackColor = Color.Yellow
                fpSpread2.ForeColor = Color.Red
            Next

            ' Same second pass as in fsDisplayDataSub: each row's column 5 is paired with LiToGum
            ' through GcPiik1 into column 6.
            For LlX = 1 To fpSpread2.MaxRows
                fpSpread2.Row = LlX

                fpSpread2.Col = 5
                LiGum = GcStrToCurrency(fpSpread2.Value)

                fpSpread2.Col = 6
                fpSpread2.Value = GsCurToString122(GcPiik1(LiGum, LiToGum), 0)
            Next
        End If


        AdoRs.Close()
        GtDestroyRecordSet(AdoRs)

    End Sub

    ''' <summary>
    ''' Fills fpSpread3 for group fiBmnNo and hour fiBmnTime. GdsSel1Opt selects one row per receipt
    ''' line; otherwise there is one row per product with summed quantity and amount.
    ''' </summary>
    Private Sub fsDisplayDat2Sub()
        'Display data2_Sub

        Dim LsTmpTo As String
        Dim AdoRs As New ADODB.Recordset
        Dim LsSql As String
        Dim LlX As Long
        Dim LlRecordCount As Long
        Dim LsTime As String
        Dim LsPanTable As String

        LsPanTable = GsRight("00" & fiYear, 2) & GsRight("00" & fiMon, 2)

        ' Bounds of the hour window. For example, fiBmnTime 9 gives "090000" and "100000", which
        ' are pasted into the SQL without quotes. VB applies + before &, so fiBmnTime + 1 is added
        ' first, and 23 gives "240000". For -1 these strings are built but never used.
        LsTime = GsRight("00" & fiBmnTime, 2) & "0000"
        LsTmpTo = GsRight("00" & fiBmnTime + 1, 2) & "0000"

        ' In line mode the salesperson is joined with *=, so lines with no matching PsnCode row
        ' are still listed.
        If GdsSel1Opt.Checked Then                      ' 건별
            LsSql = " Select " & _
                " A.PctChtNo, B.PcgSeqNo, " & _
                "         C.GcdNo, C.GcdBarcode, C.GcdName, C.GcdKyg, " & _
                "         B.PcgSu, B.PcgDanga, B.PcgGum, " & _
                "         A.PctWrtTime, A.PctPosNo, " & _
                "         E.PcdNo, E.PcdName " & _
                "  From    PanChit" & LsPanTable & " A, PanGods" & LsPanTable & " B, GdsCode C, ExtCode D, PsnCode E " & _
                " Where   B.PcgYear=" & fiYear & _
                "    And   B.PcgMon=" & fiMon & _
                "    And   B.PcgDay=" & fiDay & _
                "    And   A.PctYear=B.PcgYear " & _
                "    And   A.PctMon=B.PcgMon " & _
                "    And   A.PctDay=B.PcgDay " & _
                "    And   A.PctChtNo=B.PcgChtNo " & _
                "    And   B.PcgGdsKey=C.GcdKey " & _
                "    And   A.PctPsnKey*=E.PcdKey " & _
                "    And   C.GcdBmn" & fiBmn & "Key=D.EcdKey And D.EcdIO=10" & fiBmn & " " & _
                "    And   Cast(D.EcdNo / 10000000 As BigInt)=" & fiBmnNo & " "
            ' The total row of fpSpread2 (fiBmnTime -1) skips the time filter and lists the whole day.
            If fiBmnTime >= 0 Then
                LsSql = LsSql & " And A.PctWrtTime>=" & LsTime & " And A.PctWrtTime<" & LsTmpTo & " "
            End If
            ' Line mode lists rows in order of receipt time.
            LsSql = LsSql & " Order by A.PctWrtTime "
        Else
            ' Summary mode returns the same column names with constant zeros and empty strings, so
            ' the fill loop below reads identical fields in both modes.
            LsSql = " Select " & _
                " 0 As PctChtNo, 0 As PcgSeqNo, " & _
                "         C.GcdNo, C.GcdBarcode, C.GcdName, C.GcdKyg, " & _
                "         Sum(B.PcgSu) As PcgSu, 0 As PcgDanga, Sum(B.PcgGum) As PcgGum, " & _
                "         '' As PctWrtTime, 0 As PctPosNo, " & _
                "         0 As PcdNo, '' As PcdName " & _
                "  From    PanChit" & LsPanTable & " A, PanGods" & LsPanTable & " B, GdsCode C, ExtCode D, PsnCode E " & _
                " Where   B.PcgYear=" & fiYear & _
                "    And   B.PcgMon=" & fiMon & _
                "    And   B.PcgDay=" & fiDay & _
                "    And   A.PctYear=B.PcgYear " & _
                "    And   A.PctMon=B.PcgMon " & _
                "    And   A.PctDay=B.PcgDay " & _
                "    And   A.PctChtNo=B.PcgChtNo " & _
                "    And   B.PcgGdsKey=C.GcdKey " & _
                "    And   A.PctPsnKey*=E.PcdKey " & _
                "    And   C.GcdBmn" & fiBmn & "Key=D.EcdKey And D.EcdIO=10" & fiBmn & " " & _
                "    And   Cast(D.EcdNo / 10000000 As BigInt)=" & fiBmnNo & " "
            If fiBmnTime >= 0 Then
                LsSql = LsSql & " And A.PctWrtTime>=" & LsTime & " And A.PctWrtTime<" & LsTmpTo & " "
            End If
            ' Groups by product and sorts by barcode.
            LsSql = LsSql & " Group by C.GcdNo, C.GcdBarcode, C.GcdName, C.GcdKyg " & _
                " Order by C.GcdBarcode "
        End If

        ' Keyset cursor, so RecordCount is the real row count.
        AdoRs.Open(LsSql, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        LlRecordCount = AdoRs.RecordCount

        fpSpread3.MaxRows = 0

        fpSpread3.MaxRows = LlRecordCount

        If LlRecordCount <> 0 Then
            For LlX = 1 To LlRecordCount
                fpSpread3.Row = LlX
                fpSpread3.Col = 1
                ' In summary mode columns 1, 2 and 10 receive the constant 0 and column 9 stays
                ' empty.
                fpSpread3.Value = GcGetValue(AdoRs.Fields("PctChtNo").Value.ToString())

                fpSpread3.Col = 2
                fpSpread3.Value = GcGetValue(AdoRs.Fields("PcgSeqNo").Value.ToString())

                fpSpread3.Col = 3
                fpSpread3.Value = GsGetStringTrim(AdoRs.Fields("GcdBarcode").Value.ToString(), 0)

                fpSpread3.Col = 4
                fpSpread3.Value = GsGetStringTrim(AdoRs.Fields("GcdName").Value.ToString(), 0)

                fpSpread3.Col = 5
                fpSpread3.Value = GsGetStringTrim(AdoRs.Fields("GcdKyg").Value.ToString(), 0)

                fpSpread3.Col = 6
                fpSpread3.Value = GcGetValue(AdoRs.Fields("PcgSu").Value.ToString())

                fpSpread3.Col = 7
                ' In line mode the unit price comes from PcgDanga. In summary mode it is the
                ' summed amount divided by the summed quantity through GcDiv.
                If GdsSel1Opt.Checked Then
                    fpSpread3.Value = GsCurToString140(GcGetValue(AdoRs.Fields("PcgDanga").Value.ToString()), 0)
                Else
                    fpSpread3.Value = GsCurToString140(GcDiv(GcGetValue(AdoRs.Fields("PcgGum").Value.ToString()), GcGetValue(AdoRs.Fields("PcgSu").Value.ToString()), 0), 0)
                End If

                fpSpread3.Col = 8
                fpSpread3.Value = GsCurToString140(GcGetValue(AdoRs.Fields("PcgGum").Value.ToString()), 0)

                fpSpread3.Col = 9
                fpSpread3.Value = GsGetStringTrim(AdoRs.Fields("PctWrtTime").Value.ToString(), 0)

                fpSpread3.Col = 10
                fpSpread3.Value = GcGetValue(AdoRs.Fields("PctPosNo").Value.ToString())

                fpSpread3.Col = 11
                ' Salesperson number and name joined by " : ". In summary mode this gives "0 : ".
                fpSpread3.Value = GcGetValue(AdoRs.Fields("PcdNo").Value.ToString()) & " : " & _
                    GsGetStringTrim(AdoRs.Fields("PcdName").Value.ToString(), 0)

                AdoRs.MoveNext()
            Next LlX
        End If

        ' The recordset is closed and released even when no rows were returned.
        AdoRs.Close()
        GtDestroyRecordSet(AdoRs)

    End Sub

End Class
