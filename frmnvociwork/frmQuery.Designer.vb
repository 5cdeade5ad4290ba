<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuery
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.EdtCASENO = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CombCLSUNI = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.EdtWORKNAME = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EdtP01_NAME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CombFINISHED = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CombSENDED = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.EdtOP_USER = New System.Windows.Forms.TextBox()
        Me.ButQuery = New System.Windows.Forms.Button()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "案件編號"
        '
        'EdtCASENO
        '
        Me.EdtCASENO.Location = New System.Drawing.Point(110, 20)
        Me.EdtCASENO.Name = "EdtCASENO"
        Me.EdtCASENO.Size = New System.Drawing.Size(300, 20)
        Me.EdtCASENO.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "營造廠"
        '
        'CombCLSUNI
        '
        Me.CombCLSUNI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombCLSUNI.Location = New System.Drawing.Point(110, 52)
        Me.CombCLSUNI.Name = "CombCLSUNI"
        Me.CombCLSUNI.Size = New System.Drawing.Size(300, 20)
        Me.CombCLSUNI.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "工程名稱"
        '
        'EdtWORKNAME
        '
        Me.EdtWORKNAME.Location = New System.Drawing.Point(110, 84)
        Me.EdtWORKNAME.Name = "EdtWORKNAME"
        Me.EdtWORKNAME.Size = New System.Drawing.Size(300, 20)
        Me.EdtWORKNAME.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "定作人"
        '
        'EdtP01_NAME
        '
        Me.EdtP01_NAME.Location = New System.Drawing.Point(110, 116)
        Me.EdtP01_NAME.Name = "EdtP01_NAME"
        Me.EdtP01_NAME.Size = New System.Drawing.Size(300, 20)
        Me.EdtP01_NAME.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "完工狀態"
        '
        'CombFINISHED
        '
        Me.CombFINISHED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombFINISHED.Items.AddRange(New Object() {"", "0-施工中", "1-竣工(未註記)", "2-竣工(已註記)", "3-終止工程"})
        Me.CombFINISHED.Location = New System.Drawing.Point(110, 148)
        Me.CombFINISHED.Name = "CombFINISHED"
        Me.CombFINISHED.Size = New System.Drawing.Size(300, 20)
        Me.CombFINISHED.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "案件狀態"
        '
        'CombSENDED
        '
        Me.CombSENDED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombSENDED.Items.AddRange(New Object() {"", "0-未送件", "1-送件中", "2-已鎖定(刪除)", "3-審查完畢", "4-合約完成", "5-已移轉"})
        Me.CombSENDED.Location = New System.Drawing.Point(110, 180)
        Me.CombSENDED.Name = "CombSENDED"
        Me.CombSENDED.Size = New System.Drawing.Size(300, 20)
        Me.CombSENDED.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "報告人員"
        '
        'EdtOP_USER
        '
        Me.EdtOP_USER.Location = New System.Drawing.Point(110, 212)
        Me.EdtOP_USER.Name = "EdtOP_USER"
        Me.EdtOP_USER.Size = New System.Drawing.Size(300, 20)
        Me.EdtOP_USER.TabIndex = 13
        '
        'ButQuery
        '
        Me.ButQuery.Location = New System.Drawing.Point(110, 252)
        Me.ButQuery.Name = "ButQuery"
        Me.ButQuery.Size = New System.Drawing.Size(100, 30)
        Me.ButQuery.TabIndex = 14
        Me.ButQuery.Text = "查詢"
        Me.ButQuery.UseVisualStyleBackColor = True
        '
        'ButCancel
        '
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButCancel.Location = New System.Drawing.Point(230, 252)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButCancel.TabIndex = 15
        Me.ButCancel.Text = "取消"
        Me.ButCancel.UseVisualStyleBackColor = True
        '
        'frmQuery
        '
        Me.AcceptButton = Me.ButQuery
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButCancel
        Me.ClientSize = New System.Drawing.Size(440, 302)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.ButQuery)
        Me.Controls.Add(Me.EdtCASENO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CombCLSUNI)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.EdtWORKNAME)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.EdtP01_NAME)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CombFINISHED)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CombSENDED)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.EdtOP_USER)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "營造業承攬工程查詢"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EdtCASENO As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CombCLSUNI As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents EdtWORKNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents EdtP01_NAME As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CombFINISHED As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CombSENDED As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents EdtOP_USER As System.Windows.Forms.TextBox
    Friend WithEvents ButQuery As System.Windows.Forms.Button
    Friend WithEvents ButCancel As System.Windows.Forms.Button
End Class
