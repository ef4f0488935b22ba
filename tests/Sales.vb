' The shop whose grids the main window tests work out by hand. Scheme 1 departments: 0 부문없음,
' 120000000 식품 (with 125000000 식품가공 in the same group), 130000000 생활용품 (타사), 140000000 잡화
' (not shown to tester). Goods 5 has no department and goods 6 a department key without an ExtCode
' row: both count in row 000. Goods 3's scheme-2 key is a scheme-1 code, so under 부문2 it counts in 000.
Friend Module Sales
    Public ReadOnly OtherDay As New Date(2025, 3, 7)
    Public ReadOnly ManyDay As New Date(2025, 3, 9)
    Private Prepared As Boolean

    Sub Prepare()
        Exec("Delete From LogOn; Delete From PsnCode; Delete From LogOns; Delete From Manage")
        Exec("Insert Into PsnCode Values (1, 101, '김판매'), (2, 102, '이계산')")
        AddUser("tester", 3, "박관리", "Secret")
        AddUser("plain", 4, "최일반", "plain")
        Exec("Insert Into Manage (MngPsnKey, MngMnuID, MngMnuAll) Values (3, 'mnu09902', 1)")
        If Prepared Then Return
        Prepared = True
        Exec("Delete From ExtCode; Delete From GdsCode; Delete From BmnView; Delete From MdoRegistry")
        Exec("Drop Table If Exists PanChit2503, PanGods2503, PanChit" & Today.ToString("yyMM") & ", PanGods" & Today.ToString("yyMM"))
        Exec("Insert Into ExtCode Values (10, 101, 0, '부문없음', false), (11, 101, 120000000, '식품', false),
              (14, 101, 125000000, '식품가공', false), (12, 101, 130000000, '생활용품', true), (13, 101, 140000000, '잡화', false),
              (20, 102, 0, '미지정', false), (21, 102, 210000000, '본점매장', false), (22, 102, 220000000, '온라인', true)")
        Exec("Insert Into BmnView Values ('tester', 1, 0, 1), ('tester', 1, 120000000, 1), ('tester', 1, 130000000, 1),
              ('tester', 1, 140000000, 0), ('tester', 2, 0, 1), ('tester', 2, 210000000, 1), ('tester', 2, 220000000, 1)")
        Exec("Insert Into GdsCode Values (1, 1001, 'B001', '라면', '120g', 11, 21, 0), (2, 1002, 'B002', '우유', '1L', 14, 22, 0),
              (3, 1003, 'B003', '치약', '150g', 12, 11, 0), (4, 1004, 'B004', '건전지', 'AA', 13, 21, 0),
              (5, 1005, 'B005', '봉투', '대', 0, 0, 0), (6, 1006, 'B006', '샘플', '', 99, 22, 0)")
        AddReceipt(Today, 1, "091500", 1, 1, 2, 1000, 2, 1, 2500, 5, 1, 100)
        AddReceipt(Today, 2, "094500", 2, 1, 1, 1000, 3, 3, 3000)
        AddReceipt(Today, 3, "103000", Nothing, 2, 2, 2500, 4, 1, 4000, 6, 1, 500)
        AddReceipt(Today, 4, "141000", 1, 1, 5, 900)
        AddReceipt(OtherDay, 1, "111111", 1, 1, 1, 1000)
        AddReceipt(OtherDay.AddDays(1), 1, "111111", 1, 3, 1, 3000)
        ' ManyDay: 40 departments 300..339 with a sale each at noon, and department 300 a sale in
        ' each of the hours 00 to 19 as well.
        Exec("Insert Into ExtCode Select 300 + i, 101, (300 + i) * 10000000::bigint, 'D' || i, false From generate_series(0, 39) i")
        Exec("Insert Into BmnView Select 'tester', 1, (300 + i) * 10000000::bigint, 1 From generate_series(0, 39) i")
        Exec("Insert Into GdsCode Select 300 + i, 300 + i, 'M' || i, 'G' || i, '', 300 + i, 0, 0 From generate_series(0, 39) i")
        Exec("Insert Into PanChit2503 Select 2025, 3, 9, 100 + i, '120000', 1, 1 From generate_series(0, 39) i
              Union All Select 2025, 3, 9, 200 + h, lpad(h::text, 2, '0') || '0000', 1, 1 From generate_series(0, 19) h")
        Exec("Insert Into PanGods2503 Select 2025, 3, 9, 100 + i, 1, 300 + i, 1, 10, 10 From generate_series(0, 39) i
              Union All Select 2025, 3, 9, 200 + h, 1, 300, 1, 10, 10 From generate_series(0, 19) h")
    End Sub

    ''' <summary>Every row of a grid, each as its cells' text joined by "|".</summary>
    Function Rows(ByVal Grid As AxFPSpreadADO.AxfpSpread) As String()
        Dim Result As New List(Of String)
        For R As Integer = 1 To Grid.MaxRows
            Dim Cells As New List(Of String)
            Grid.Row = R
            For C As Integer = 1 To Grid.MaxCols
                Grid.Col = C
                Cells.Add(Grid.Value)
            Next
            Result.Add(String.Join("|", Cells))
        Next
        Return Result.ToArray()
    End Function

    Sub Activate(ByVal Grid As AxFPSpreadADO.AxfpSpread, ByVal Row As Integer)
        Grid.Row = Row
        Grid.Col = 1
        Grid.Action = FPSpreadADO.ActionConstants.ActionActiveCell
    End Sub

    ''' <summary>A double click on the row's first cell as the window system delivers it: the pointer there, then button down, up, double click, up.</summary>
    Sub DoubleClick(ByVal Grid As AxFPSpreadADO.AxfpSpread, ByVal Row As Integer)
        Dim Cell As Drawing.Rectangle = Grid.GetCellDisplayRectangle(0, Row - 1, False)
        Dim Spot As New Drawing.Point(Cell.X + 5, Cell.Y + 5)
        Cursor.Position = Grid.PointToScreen(Spot)
        For Each Msg As Integer In {&H201, &H202, &H203, &H202}
            Grid.WindowTarget.OnMessage(Message.Create(Grid.Handle, Msg, New IntPtr(If(Msg = &H202, 0, 1)), New IntPtr(Spot.Y * 65536 + Spot.X)))
        Next
        Pump()
    End Sub

    ''' <summary>Enter on the row, as the message loop delivers a key press to the focused grid.</summary>
    Sub PressEnter(ByVal Grid As AxFPSpreadADO.AxfpSpread, ByVal Row As Integer)
        Activate(Grid, Row)
        Grid.Focus()
        Pump(50)
        Dim Key As Message = Message.Create(Grid.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        If Not Grid.PreProcessMessage(Key) Then Grid.WindowTarget.OnMessage(Key)
        Pump()
    End Sub
End Module
