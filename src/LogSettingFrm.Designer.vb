<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogSettingFrm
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LogExitCmd = New System.Windows.Forms.Button
        Me.LogEnterCmd = New System.Windows.Forms.Button
        Me.LogPassTxt = New System.Windows.Forms.TextBox
        Me.LogIDTxt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LogDbTxt = New System.Windows.Forms.TextBox
        Me.LogServerTxt = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 27)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "비밀번호"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 27)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "아 이 디"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LogExitCmd
        '
        Me.LogExitCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LogExitCmd.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogExitCmd.Location = New System.Drawing.Point(207, 142)
        Me.LogExitCmd.Name = "LogExitCmd"
        Me.LogExitCmd.Size = New System.Drawing.Size(120, 38)
        Me.LogExitCmd.TabIndex = 0
        Me.LogExitCmd.Text = "취소"
        Me.LogExitCmd.UseVisualStyleBackColor = False
        '
        'LogEnterCmd
        '
        Me.LogEnterCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LogEnterCmd.Font = New System.Drawing.Font("굴림", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogEnterCmd.Location = New System.Drawing.Point(7, 142)
        Me.LogEnterCmd.Name = "LogEnterCmd"
        Me.LogEnterCmd.Size = New System.Drawing.Size(120, 38)
        Me.LogEnterCmd.TabIndex = 0
        Me.LogEnterCmd.Text = "확인"
        Me.LogEnterCmd.UseVisualStyleBackColor = False
        '
        'LogPassTxt
        '
        Me.LogPassTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogPassTxt.Location = New System.Drawing.Point(107, 106)
        Me.LogPassTxt.Name = "LogPassTxt"
        Me.LogPassTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.LogPassTxt.Size = New System.Drawing.Size(220, 29)
        Me.LogPassTxt.TabIndex = 0
        '
        'LogIDTxt
        '
        Me.LogIDTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogIDTxt.Location = New System.Drawing.Point(107, 73)
        Me.LogIDTxt.Name = "LogIDTxt"
        Me.LogIDTxt.Size = New System.Drawing.Size(220, 29)
        Me.LogIDTxt.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 27)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "D B 명"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 27)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "서 버 명"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LogDbTxt
        '
        Me.LogDbTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogDbTxt.Location = New System.Drawing.Point(107, 40)
        Me.LogDbTxt.Name = "LogDbTxt"
        Me.LogDbTxt.Size = New System.Drawing.Size(220, 29)
        Me.LogDbTxt.TabIndex = 0
        '
        'LogServerTxt
        '
        Me.LogServerTxt.Font = New System.Drawing.Font("굴림", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LogServerTxt.Location = New System.Drawing.Point(107, 7)
        Me.LogServerTxt.Name = "LogServerTxt"
        Me.LogServerTxt.Size = New System.Drawing.Size(220, 29)
        Me.LogServerTxt.TabIndex = 0
        '
        'LogSettingFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(335, 188)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LogDbTxt)
        Me.Controls.Add(Me.LogServerTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LogExitCmd)
        Me.Controls.Add(Me.LogEnterCmd)
        Me.Controls.Add(Me.LogPassTxt)
        Me.Controls.Add(Me.LogIDTxt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LogSettingFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "서버 설정 작업"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LogExitCmd As System.Windows.Forms.Button
    Friend WithEvents LogEnterCmd As System.Windows.Forms.Button
    Friend WithEvents LogPassTxt As System.Windows.Forms.TextBox
    Friend WithEvents LogIDTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LogDbTxt As System.Windows.Forms.TextBox
    Friend WithEvents LogServerTxt As System.Windows.Forms.TextBox
End Class
