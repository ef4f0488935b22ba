<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '다음 프로시저는 Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MyStatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.파일ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.연결설정ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.종료ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.fpSpread1 = New AxFPSpreadADO.AxfpSpread
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChtViewCmd = New System.Windows.Forms.Button
        Me.ChtSeltCmd = New System.Windows.Forms.Button
        Me.ChtSetCmd = New System.Windows.Forms.Button
        Me.ChtSeekCmd = New System.Windows.Forms.Button
        Me.ChtHelpCmd = New System.Windows.Forms.Button
        Me.ChtExitCmd = New System.Windows.Forms.Button
        Me.ChtPrintCmd = New System.Windows.Forms.Button
        Me.ChtListCmd = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GdsSel2Opt = New System.Windows.Forms.RadioButton
        Me.GdsSel1Opt = New System.Windows.Forms.RadioButton
        Me.GotoEndCmd = New System.Windows.Forms.Button
        Me.GotoPgDnCmd = New System.Windows.Forms.Button
        Me.GotoDownCmd = New System.Windows.Forms.Button
        Me.GotoUpCmd = New System.Windows.Forms.Button
        Me.GotoPgUpCmd = New System.Windows.Forms.Button
        Me.GotoHomeCmd = New System.Windows.Forms.Button
        Me.BmnTimeLbl = New System.Windows.Forms.Label
        Me.BmnNameLbl = New System.Windows.Forms.Label
        Me.BmnView2Cmd = New System.Windows.Forms.Button
        Me.BmnView1Cmd = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.BmnSel3Opt = New System.Windows.Forms.RadioButton
        Me.BmnSel2Opt = New System.Windows.Forms.RadioButton
        Me.BmnSel1Opt = New System.Windows.Forms.RadioButton
        Me.dtPicker1 = New System.Windows.Forms.DateTimePicker
        Me.fpSpread3 = New AxFPSpreadADO.AxfpSpread
        Me.fpSpread2 = New AxFPSpreadADO.AxfpSpread
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MyStatusStrip.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.fpSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.fpSpread3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpSpread2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MyStatusStrip
        '
        Me.MyStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4})
        Me.MyStatusStrip.Location = New System.Drawing.Point(0, 692)
        Me.MyStatusStrip.Name = "MyStatusStrip"
        Me.MyStatusStrip.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MyStatusStrip.Size = New System.Drawing.Size(1022, 22)
        Me.MyStatusStrip.TabIndex = 0
        Me.MyStatusStrip.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 0)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 0)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 0)
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(0, 17)
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Thistle
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.파일ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1022, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '파일ToolStripMenuItem
        '
        Me.파일ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.연결설정ToolStripMenuItem, Me.ToolStripMenuItem1, Me.종료ToolStripMenuItem})
        Me.파일ToolStripMenuItem.Name = "파일ToolStripMenuItem"
        Me.파일ToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.파일ToolStripMenuItem.Text = "기본메뉴"
        '
        '연결설정ToolStripMenuItem
        '
        Me.연결설정ToolStripMenuItem.Name = "연결설정ToolStripMenuItem"
        Me.연결설정ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.연결설정ToolStripMenuItem.Text = "연결설정"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(119, 6)
        '
        '종료ToolStripMenuItem
        '
        Me.종료ToolStripMenuItem.Name = "종료ToolStripMenuItem"
        Me.종료ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.종료ToolStripMenuItem.Text = "종료"
        '
        'fpSpread1
        '
        Me.fpSpread1.DataSource = Nothing
        Me.fpSpread1.Location = New System.Drawing.Point(8, 99)
        Me.fpSpread1.Name = "fpSpread1"
        Me.fpSpread1.OcxState = CType(resources.GetObject("fpSpread1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fpSpread1.Size = New System.Drawing.Size(530, 586)
        Me.fpSpread1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ChtViewCmd)
        Me.Panel1.Controls.Add(Me.ChtSeltCmd)
        Me.Panel1.Controls.Add(Me.ChtSetCmd)
        Me.Panel1.Controls.Add(Me.ChtSeekCmd)
        Me.Panel1.Controls.Add(Me.ChtHelpCmd)
        Me.Panel1.Controls.Add(Me.ChtExitCmd)
        Me.Panel1.Controls.Add(Me.ChtPrintCmd)
        Me.Panel1.Controls.Add(Me.ChtListCmd)
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1023, 34)
        Me.Panel1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(170, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ver. 2013.02.10"
        '
        'ChtViewCmd
        '
        Me.ChtViewCmd.BackColor = System.Drawing.Color.PeachPuff
        Me.ChtViewCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtViewCmd.Location = New System.Drawing.Point(540, 4)
        Me.ChtViewCmd.Name = "ChtViewCmd"
        Me.ChtViewCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtViewCmd.TabIndex = 0
        Me.ChtViewCmd.Text = "조회"
        Me.ChtViewCmd.UseVisualStyleBackColor = False
        '
        'ChtSeltCmd
        '
        Me.ChtSeltCmd.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.ChtSeltCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtSeltCmd.Location = New System.Drawing.Point(620, 4)
        Me.ChtSeltCmd.Name = "ChtSeltCmd"
        Me.ChtSeltCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtSeltCmd.TabIndex = 0
        Me.ChtSeltCmd.Text = "조건"
        Me.ChtSeltCmd.UseVisualStyleBackColor = False
        '
        'ChtSetCmd
        '
        Me.ChtSetCmd.BackColor = System.Drawing.Color.BurlyWood
        Me.ChtSetCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtSetCmd.Location = New System.Drawing.Point(700, 4)
        Me.ChtSetCmd.Name = "ChtSetCmd"
        Me.ChtSetCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtSetCmd.TabIndex = 0
        Me.ChtSetCmd.Text = "설정"
        Me.ChtSetCmd.UseVisualStyleBackColor = False
        '
        'ChtSeekCmd
        '
        Me.ChtSeekCmd.BackColor = System.Drawing.Color.LightBlue
        Me.ChtSeekCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtSeekCmd.Location = New System.Drawing.Point(6, 4)
        Me.ChtSeekCmd.Name = "ChtSeekCmd"
        Me.ChtSeekCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtSeekCmd.TabIndex = 0
        Me.ChtSeekCmd.Text = "찾기"
        Me.ChtSeekCmd.UseVisualStyleBackColor = False
        '
        'ChtHelpCmd
        '
        Me.ChtHelpCmd.BackColor = System.Drawing.Color.PaleTurquoise
        Me.ChtHelpCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtHelpCmd.Location = New System.Drawing.Point(940, 4)
        Me.ChtHelpCmd.Name = "ChtHelpCmd"
        Me.ChtHelpCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtHelpCmd.TabIndex = 0
        Me.ChtHelpCmd.Text = "도움말"
        Me.ChtHelpCmd.UseVisualStyleBackColor = False
        '
        'ChtExitCmd
        '
        Me.ChtExitCmd.BackColor = System.Drawing.Color.Silver
        Me.ChtExitCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtExitCmd.Location = New System.Drawing.Point(860, 4)
        Me.ChtExitCmd.Name = "ChtExitCmd"
        Me.ChtExitCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtExitCmd.TabIndex = 0
        Me.ChtExitCmd.Text = "종료"
        Me.ChtExitCmd.UseVisualStyleBackColor = False
        '
        'ChtPrintCmd
        '
        Me.ChtPrintCmd.BackColor = System.Drawing.Color.Plum
        Me.ChtPrintCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtPrintCmd.Location = New System.Drawing.Point(780, 4)
        Me.ChtPrintCmd.Name = "ChtPrintCmd"
        Me.ChtPrintCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtPrintCmd.TabIndex = 0
        Me.ChtPrintCmd.Text = "출력"
        Me.ChtPrintCmd.UseVisualStyleBackColor = False
        '
        'ChtListCmd
        '
        Me.ChtListCmd.BackColor = System.Drawing.Color.Pink
        Me.ChtListCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.ChtListCmd.Location = New System.Drawing.Point(86, 4)
        Me.ChtListCmd.Name = "ChtListCmd"
        Me.ChtListCmd.Size = New System.Drawing.Size(78, 26)
        Me.ChtListCmd.TabIndex = 0
        Me.ChtListCmd.Text = "등록현황"
        Me.ChtListCmd.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.GotoEndCmd)
        Me.Panel2.Controls.Add(Me.GotoPgDnCmd)
        Me.Panel2.Controls.Add(Me.GotoDownCmd)
        Me.Panel2.Controls.Add(Me.GotoUpCmd)
        Me.Panel2.Controls.Add(Me.GotoPgUpCmd)
        Me.Panel2.Controls.Add(Me.GotoHomeCmd)
        Me.Panel2.Controls.Add(Me.BmnTimeLbl)
        Me.Panel2.Controls.Add(Me.BmnNameLbl)
        Me.Panel2.Controls.Add(Me.BmnView2Cmd)
        Me.Panel2.Controls.Add(Me.BmnView1Cmd)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.dtPicker1)
        Me.Panel2.Location = New System.Drawing.Point(0, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1023, 34)
        Me.Panel2.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Silver
        Me.Panel4.Controls.Add(Me.GdsSel2Opt)
        Me.Panel4.Controls.Add(Me.GdsSel1Opt)
        Me.Panel4.Location = New System.Drawing.Point(232, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(110, 25)
        Me.Panel4.TabIndex = 15
        '
        'GdsSel2Opt
        '
        Me.GdsSel2Opt.AutoSize = True
        Me.GdsSel2Opt.Location = New System.Drawing.Point(57, 5)
        Me.GdsSel2Opt.Name = "GdsSel2Opt"
        Me.GdsSel2Opt.Size = New System.Drawing.Size(47, 16)
        Me.GdsSel2Opt.TabIndex = 1
        Me.GdsSel2Opt.Text = "합계"
        Me.GdsSel2Opt.UseVisualStyleBackColor = True
        '
        'GdsSel1Opt
        '
        Me.GdsSel1Opt.AutoSize = True
        Me.GdsSel1Opt.Checked = True
        Me.GdsSel1Opt.Location = New System.Drawing.Point(8, 5)
        Me.GdsSel1Opt.Name = "GdsSel1Opt"
        Me.GdsSel1Opt.Size = New System.Drawing.Size(47, 16)
        Me.GdsSel1Opt.TabIndex = 0
        Me.GdsSel1Opt.TabStop = True
        Me.GdsSel1Opt.Text = "건별"
        Me.GdsSel1Opt.UseVisualStyleBackColor = True
        '
        'GotoEndCmd
        '
        Me.GotoEndCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoEndCmd.Location = New System.Drawing.Point(518, 10)
        Me.GotoEndCmd.Name = "GotoEndCmd"
        Me.GotoEndCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoEndCmd.TabIndex = 14
        Me.GotoEndCmd.Text = "끝"
        Me.GotoEndCmd.UseVisualStyleBackColor = True
        '
        'GotoPgDnCmd
        '
        Me.GotoPgDnCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoPgDnCmd.Location = New System.Drawing.Point(498, 10)
        Me.GotoPgDnCmd.Name = "GotoPgDnCmd"
        Me.GotoPgDnCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoPgDnCmd.TabIndex = 13
        Me.GotoPgDnCmd.Text = "▶"
        Me.GotoPgDnCmd.UseVisualStyleBackColor = True
        '
        'GotoDownCmd
        '
        Me.GotoDownCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoDownCmd.Location = New System.Drawing.Point(478, 10)
        Me.GotoDownCmd.Name = "GotoDownCmd"
        Me.GotoDownCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoDownCmd.TabIndex = 12
        Me.GotoDownCmd.Text = "▷"
        Me.GotoDownCmd.UseVisualStyleBackColor = True
        '
        'GotoUpCmd
        '
        Me.GotoUpCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoUpCmd.Location = New System.Drawing.Point(458, 10)
        Me.GotoUpCmd.Name = "GotoUpCmd"
        Me.GotoUpCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoUpCmd.TabIndex = 11
        Me.GotoUpCmd.Text = "◁"
        Me.GotoUpCmd.UseVisualStyleBackColor = True
        '
        'GotoPgUpCmd
        '
        Me.GotoPgUpCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoPgUpCmd.Location = New System.Drawing.Point(438, 10)
        Me.GotoPgUpCmd.Name = "GotoPgUpCmd"
        Me.GotoPgUpCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoPgUpCmd.TabIndex = 10
        Me.GotoPgUpCmd.Text = "◀"
        Me.GotoPgUpCmd.UseVisualStyleBackColor = True
        '
        'GotoHomeCmd
        '
        Me.GotoHomeCmd.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.GotoHomeCmd.Location = New System.Drawing.Point(418, 10)
        Me.GotoHomeCmd.Name = "GotoHomeCmd"
        Me.GotoHomeCmd.Size = New System.Drawing.Size(20, 19)
        Me.GotoHomeCmd.TabIndex = 9
        Me.GotoHomeCmd.Text = "첨"
        Me.GotoHomeCmd.UseVisualStyleBackColor = True
        '
        'BmnTimeLbl
        '
        Me.BmnTimeLbl.BackColor = System.Drawing.Color.Silver
        Me.BmnTimeLbl.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.BmnTimeLbl.Location = New System.Drawing.Point(831, 7)
        Me.BmnTimeLbl.Name = "BmnTimeLbl"
        Me.BmnTimeLbl.Size = New System.Drawing.Size(25, 20)
        Me.BmnTimeLbl.TabIndex = 8
        Me.BmnTimeLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BmnNameLbl
        '
        Me.BmnNameLbl.BackColor = System.Drawing.Color.Silver
        Me.BmnNameLbl.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.BmnNameLbl.Location = New System.Drawing.Point(587, 7)
        Me.BmnNameLbl.Name = "BmnNameLbl"
        Me.BmnNameLbl.Size = New System.Drawing.Size(240, 20)
        Me.BmnNameLbl.TabIndex = 7
        Me.BmnNameLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BmnView2Cmd
        '
        Me.BmnView2Cmd.BackColor = System.Drawing.Color.Aquamarine
        Me.BmnView2Cmd.Location = New System.Drawing.Point(543, 4)
        Me.BmnView2Cmd.Name = "BmnView2Cmd"
        Me.BmnView2Cmd.Size = New System.Drawing.Size(37, 27)
        Me.BmnView2Cmd.TabIndex = 6
        Me.BmnView2Cmd.Text = "건별"
        Me.BmnView2Cmd.UseVisualStyleBackColor = False
        '
        'BmnView1Cmd
        '
        Me.BmnView1Cmd.BackColor = System.Drawing.Color.Aquamarine
        Me.BmnView1Cmd.Location = New System.Drawing.Point(6, 3)
        Me.BmnView1Cmd.Name = "BmnView1Cmd"
        Me.BmnView1Cmd.Size = New System.Drawing.Size(37, 27)
        Me.BmnView1Cmd.TabIndex = 5
        Me.BmnView1Cmd.Text = "시간"
        Me.BmnView1Cmd.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Controls.Add(Me.BmnSel3Opt)
        Me.Panel3.Controls.Add(Me.BmnSel2Opt)
        Me.Panel3.Controls.Add(Me.BmnSel1Opt)
        Me.Panel3.Location = New System.Drawing.Point(49, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(180, 25)
        Me.Panel3.TabIndex = 4
        '
        'BmnSel3Opt
        '
        Me.BmnSel3Opt.AutoSize = True
        Me.BmnSel3Opt.Location = New System.Drawing.Point(121, 5)
        Me.BmnSel3Opt.Name = "BmnSel3Opt"
        Me.BmnSel3Opt.Size = New System.Drawing.Size(53, 16)
        Me.BmnSel3Opt.TabIndex = 2
        Me.BmnSel3Opt.Text = "부문3"
        Me.BmnSel3Opt.UseVisualStyleBackColor = True
        '
        'BmnSel2Opt
        '
        Me.BmnSel2Opt.AutoSize = True
        Me.BmnSel2Opt.Location = New System.Drawing.Point(64, 5)
        Me.BmnSel2Opt.Name = "BmnSel2Opt"
        Me.BmnSel2Opt.Size = New System.Drawing.Size(53, 16)
        Me.BmnSel2Opt.TabIndex = 1
        Me.BmnSel2Opt.Text = "부문2"
        Me.BmnSel2Opt.UseVisualStyleBackColor = True
        '
        'BmnSel1Opt
        '
        Me.BmnSel1Opt.AutoSize = True
        Me.BmnSel1Opt.Checked = True
        Me.BmnSel1Opt.Location = New System.Drawing.Point(8, 5)
        Me.BmnSel1Opt.Name = "BmnSel1Opt"
        Me.BmnSel1Opt.Size = New System.Drawing.Size(53, 16)
        Me.BmnSel1Opt.TabIndex = 0
        Me.BmnSel1Opt.TabStop = True
        Me.BmnSel1Opt.Text = "부문1"
        Me.BmnSel1Opt.UseVisualStyleBackColor = True
        '
        'dtPicker1
        '
        Me.dtPicker1.Font = New System.Drawing.Font("굴림", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.dtPicker1.Location = New System.Drawing.Point(874, 6)
        Me.dtPicker1.Name = "dtPicker1"
        Me.dtPicker1.Size = New System.Drawing.Size(143, 22)
        Me.dtPicker1.TabIndex = 3
        '
        'fpSpread3
        '
        Me.fpSpread3.DataSource = Nothing
        Me.fpSpread3.Location = New System.Drawing.Point(544, 394)
        Me.fpSpread3.Name = "fpSpread3"
        Me.fpSpread3.OcxState = CType(resources.GetObject("fpSpread3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fpSpread3.Size = New System.Drawing.Size(472, 291)
        Me.fpSpread3.TabIndex = 0
        '
        'fpSpread2
        '
        Me.fpSpread2.DataSource = Nothing
        Me.fpSpread2.Location = New System.Drawing.Point(544, 99)
        Me.fpSpread2.Name = "fpSpread2"
        Me.fpSpread2.OcxState = CType(resources.GetObject("fpSpread2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fpSpread2.Size = New System.Drawing.Size(472, 290)
        Me.fpSpread2.TabIndex = 0
        '
        'Timer2
        '
        Me.Timer2.Interval = 180000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 714)
        Me.Controls.Add(Me.fpSpread2)
        Me.Controls.Add(Me.fpSpread3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.fpSpread1)
        Me.Controls.Add(Me.MyStatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "유비무환 (부문별 판매 현황)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MyStatusStrip.ResumeLayout(False)
        Me.MyStatusStrip.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.fpSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.fpSpread3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpSpread2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MyStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents fpSpread1 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChtSetCmd As System.Windows.Forms.Button
    Friend WithEvents ChtSeekCmd As System.Windows.Forms.Button
    Friend WithEvents ChtHelpCmd As System.Windows.Forms.Button
    Friend WithEvents ChtExitCmd As System.Windows.Forms.Button
    Friend WithEvents ChtPrintCmd As System.Windows.Forms.Button
    Friend WithEvents ChtListCmd As System.Windows.Forms.Button
    Friend WithEvents ChtSeltCmd As System.Windows.Forms.Button
    Friend WithEvents ChtViewCmd As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dtPicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BmnSel3Opt As System.Windows.Forms.RadioButton
    Friend WithEvents BmnSel2Opt As System.Windows.Forms.RadioButton
    Friend WithEvents BmnSel1Opt As System.Windows.Forms.RadioButton
    Friend WithEvents BmnView1Cmd As System.Windows.Forms.Button
    Friend WithEvents fpSpread3 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents fpSpread2 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents BmnView2Cmd As System.Windows.Forms.Button
    Friend WithEvents BmnNameLbl As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents BmnTimeLbl As System.Windows.Forms.Label
    Friend WithEvents 파일ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 연결설정ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 종료ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GotoEndCmd As System.Windows.Forms.Button
    Friend WithEvents GotoPgDnCmd As System.Windows.Forms.Button
    Friend WithEvents GotoDownCmd As System.Windows.Forms.Button
    Friend WithEvents GotoUpCmd As System.Windows.Forms.Button
    Friend WithEvents GotoPgUpCmd As System.Windows.Forms.Button
    Friend WithEvents GotoHomeCmd As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GdsSel2Opt As System.Windows.Forms.RadioButton
    Friend WithEvents GdsSel1Opt As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
