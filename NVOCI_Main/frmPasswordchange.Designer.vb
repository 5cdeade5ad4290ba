<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswordchange
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPasswordchange))
        Me.EdtPassWord = New System.Windows.Forms.TextBox()
        Me.EdtWorkUSERID = New System.Windows.Forms.TextBox()
        Me.EdtWorkCLSUNI = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EdtPassWord1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.EdtOldPassWord = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'EdtPassWord
        '
        Me.EdtPassWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtPassWord.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtPassWord.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtPassWord.Location = New System.Drawing.Point(376, 71)
        Me.EdtPassWord.MaxLength = 10
        Me.EdtPassWord.Name = "EdtPassWord"
        Me.EdtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.EdtPassWord.Size = New System.Drawing.Size(102, 29)
        Me.EdtPassWord.TabIndex = 4
        '
        'EdtWorkUSERID
        '
        Me.EdtWorkUSERID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWorkUSERID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtWorkUSERID.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWorkUSERID.Location = New System.Drawing.Point(162, 69)
        Me.EdtWorkUSERID.MaxLength = 10
        Me.EdtWorkUSERID.Name = "EdtWorkUSERID"
        Me.EdtWorkUSERID.Size = New System.Drawing.Size(102, 29)
        Me.EdtWorkUSERID.TabIndex = 2
        '
        'EdtWorkCLSUNI
        '
        Me.EdtWorkCLSUNI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWorkCLSUNI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtWorkCLSUNI.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWorkCLSUNI.Location = New System.Drawing.Point(162, 34)
        Me.EdtWorkCLSUNI.MaxLength = 6
        Me.EdtWorkCLSUNI.Name = "EdtWorkCLSUNI"
        Me.EdtWorkCLSUNI.Size = New System.Drawing.Size(102, 29)
        Me.EdtWorkCLSUNI.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(353, 164)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 40)
        Me.Button2.TabIndex = 14
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(138, 164)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 40)
        Me.Button1.TabIndex = 13
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(282, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "*新  密  碼"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(52, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "*使用者帳號"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "*營照業登記證號"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(266, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "*新密碼核對"
        '
        'EdtPassWord1
        '
        Me.EdtPassWord1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtPassWord1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtPassWord1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtPassWord1.Location = New System.Drawing.Point(376, 107)
        Me.EdtPassWord1.MaxLength = 10
        Me.EdtPassWord1.Name = "EdtPassWord1"
        Me.EdtPassWord1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.EdtPassWord1.Size = New System.Drawing.Size(102, 29)
        Me.EdtPassWord1.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(282, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "*舊  密  碼"
        '
        'EdtOldPassWord
        '
        Me.EdtOldPassWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtOldPassWord.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtOldPassWord.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtOldPassWord.Location = New System.Drawing.Point(376, 34)
        Me.EdtOldPassWord.MaxLength = 10
        Me.EdtOldPassWord.Name = "EdtOldPassWord"
        Me.EdtOldPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.EdtOldPassWord.Size = New System.Drawing.Size(102, 29)
        Me.EdtOldPassWord.TabIndex = 3
        '
        'frmPasswordchange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(515, 221)
        Me.Controls.Add(Me.EdtOldPassWord)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.EdtPassWord1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.EdtPassWord)
        Me.Controls.Add(Me.EdtWorkUSERID)
        Me.Controls.Add(Me.EdtWorkCLSUNI)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmPasswordchange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程變更密碼"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EdtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents EdtWorkUSERID As System.Windows.Forms.TextBox
    Friend WithEvents EdtWorkCLSUNI As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents EdtPassWord1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents EdtOldPassWord As System.Windows.Forms.TextBox
End Class
