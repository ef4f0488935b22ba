<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogOnFrm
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
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LogIDTxt = New System.Windows.Forms.TextBox
        Me.LogPassTxt = New System.Windows.Forms.TextBox
        Me.LogEnterCmd = New System.Windows.Forms.Button
        Me.LogExitCmd = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LogIDTxt
        '
        Me.LogIDTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogIDTxt.Location = New System.Drawing.Point(146, 9)
        Me.LogIDTxt.Name = "LogIDTxt"
        Me.LogIDTxt.Size = New System.Drawing.Size(143, 29)
        Me.LogIDTxt.TabIndex = 0
        '
        'LogPassTxt
        '
        Me.LogPassTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogPassTxt.Location = New System.Drawing.Point(146, 43)
        Me.LogPassTxt.Name = "LogPassTxt"
        Me.LogPassTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.LogPassTxt.Size = New System.Drawing.Size(143, 29)
        Me.LogPassTxt.TabIndex = 1
        '
        'LogEnterCmd
        '
        Me.LogEnterCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LogEnterCmd.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogEnterCmd.Location = New System.Drawing.Point(46, 79)
        Me.LogEnterCmd.Name = "LogEnterCmd"
        Me.LogEnterCmd.Size = New System.Drawing.Size(120, 38)
        Me.LogEnterCmd.TabIndex = 4
        Me.LogEnterCmd.Text = "확인"
        Me.LogEnterCmd.UseVisualStyleBackColor = False
        '
        'LogExitCmd
        '
        Me.LogExitCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LogExitCmd.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogExitCmd.Location = New System.Drawing.Point(168, 79)
        Me.LogExitCmd.Name = "LogExitCmd"
        Me.LogExitCmd.Size = New System.Drawing.Size(120, 38)
        Me.LogExitCmd.TabIndex = 5
        Me.LogExitCmd.Text = "취소"
        Me.LogExitCmd.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button3.Location = New System.Drawing.Point(7, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(33, 136)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "유비무환"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 27)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "아 이 디"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 27)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "비밀번호"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(48, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(240, 17)
        Me.Label3.TabIndex = 9
        '
        'LogOnFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(297, 152)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.LogExitCmd)
        Me.Controls.Add(Me.LogEnterCmd)
        Me.Controls.Add(Me.LogPassTxt)
        Me.Controls.Add(Me.LogIDTxt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LogOnFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "로그온"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogIDTxt As System.Windows.Forms.TextBox
    Friend WithEvents LogPassTxt As System.Windows.Forms.TextBox
    Friend WithEvents LogEnterCmd As System.Windows.Forms.Button
    Friend WithEvents LogExitCmd As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
