<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmnvociFirstSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmnvociFirstSetup))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.EdtCLSUNI = New System.Windows.Forms.TextBox()
        Me.EdtEMAIL = New System.Windows.Forms.TextBox()
        Me.EdtUSERID = New System.Windows.Forms.TextBox()
        Me.EdtPWD = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.edtProxyServer = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.edtport = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPAS = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(294, 261)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "*營造業登記證號"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(320, 290)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "*使用者帳號"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(320, 323)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "*使用者密碼"
        Me.Label3.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 359)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "電子郵件"
        Me.Label5.Visible = False
        '
        'EdtCLSUNI
        '
        Me.EdtCLSUNI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCLSUNI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtCLSUNI.Location = New System.Drawing.Point(405, 259)
        Me.EdtCLSUNI.MaxLength = 6
        Me.EdtCLSUNI.Name = "EdtCLSUNI"
        Me.EdtCLSUNI.Size = New System.Drawing.Size(59, 25)
        Me.EdtCLSUNI.TabIndex = 5
        Me.EdtCLSUNI.Visible = False
        '
        'EdtEMAIL
        '
        Me.EdtEMAIL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtEMAIL.Location = New System.Drawing.Point(105, 357)
        Me.EdtEMAIL.MaxLength = 30
        Me.EdtEMAIL.Name = "EdtEMAIL"
        Me.EdtEMAIL.Size = New System.Drawing.Size(295, 25)
        Me.EdtEMAIL.TabIndex = 7
        Me.EdtEMAIL.Visible = False
        '
        'EdtUSERID
        '
        Me.EdtUSERID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtUSERID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtUSERID.Location = New System.Drawing.Point(405, 290)
        Me.EdtUSERID.MaxLength = 10
        Me.EdtUSERID.Name = "EdtUSERID"
        Me.EdtUSERID.Size = New System.Drawing.Size(172, 25)
        Me.EdtUSERID.TabIndex = 8
        Me.EdtUSERID.Visible = False
        '
        'EdtPWD
        '
        Me.EdtPWD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtPWD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtPWD.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtPWD.Location = New System.Drawing.Point(405, 321)
        Me.EdtPWD.MaxLength = 10
        Me.EdtPWD.Name = "EdtPWD"
        Me.EdtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.EdtPWD.Size = New System.Drawing.Size(172, 27)
        Me.EdtPWD.TabIndex = 9
        Me.EdtPWD.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(470, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(328, 17)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "0123456789012345678901234567890123456789"
        Me.Label4.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(625, 292)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(125, 21)
        Me.RadioButton1.TabIndex = 12
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "最高權限(增刪修)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(626, 323)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(78, 21)
        Me.RadioButton2.TabIndex = 13
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "查詢權限"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Visible = False
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(450, 118)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 40)
        Me.Button2.TabIndex = 16
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(349, 118)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 40)
        Me.Button3.TabIndex = 15
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(48, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Proxy Server"
        '
        'edtProxyServer
        '
        Me.edtProxyServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtProxyServer.Enabled = False
        Me.edtProxyServer.Location = New System.Drawing.Point(137, 99)
        Me.edtProxyServer.Name = "edtProxyServer"
        Me.edtProxyServer.Size = New System.Drawing.Size(191, 25)
        Me.edtProxyServer.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(94, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 17)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "port"
        '
        'edtport
        '
        Me.edtport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtport.Enabled = False
        Me.edtport.Location = New System.Drawing.Point(137, 133)
        Me.edtport.Name = "edtport"
        Me.edtport.Size = New System.Drawing.Size(191, 25)
        Me.edtport.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(46, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(445, 27)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "若貴公司有使用Proxy服務，請設定以下資訊。"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(79, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(390, 27)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "若否請直接點選確定跳至下一步，謝謝。"
        '
        'cmbPAS
        '
        Me.cmbPAS.BackColor = System.Drawing.Color.Silver
        Me.cmbPAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPAS.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmbPAS.FormattingEnabled = True
        Me.cmbPAS.Location = New System.Drawing.Point(137, 213)
        Me.cmbPAS.Name = "cmbPAS"
        Me.cmbPAS.Size = New System.Drawing.Size(191, 24)
        Me.cmbPAS.TabIndex = 83
        Me.cmbPAS.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(42, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 20)
        Me.Label10.TabIndex = 84
        Me.Label10.Text = "申報縣市別"
        Me.Label10.Visible = False
        '
        'CheckBoxX1
        '
        '
        '
        '
        Me.CheckBoxX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX1.Checked = True
        Me.CheckBoxX1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxX1.CheckValue = "Y"
        Me.CheckBoxX1.Location = New System.Drawing.Point(116, 68)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(162, 23)
        Me.CheckBoxX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckBoxX1.TabIndex = 85
        Me.CheckBoxX1.Text = "未使用Proxy Server"
        '
        'frmnvociFirstSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(558, 183)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbPAS)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.edtport)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.edtProxyServer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.EdtPWD)
        Me.Controls.Add(Me.EdtUSERID)
        Me.Controls.Add(Me.EdtEMAIL)
        Me.Controls.Add(Me.EdtCLSUNI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmnvociFirstSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程 - 第一次設定畫面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents EdtCLSUNI As System.Windows.Forms.TextBox
    Friend WithEvents EdtEMAIL As System.Windows.Forms.TextBox
    Friend WithEvents EdtUSERID As System.Windows.Forms.TextBox
    Friend WithEvents EdtPWD As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents edtProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents edtport As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPAS As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
