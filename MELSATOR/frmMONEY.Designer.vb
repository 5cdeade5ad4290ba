<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMONEY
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMONEY))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CombMONEYTYPE = New System.Windows.Forms.ComboBox()
        Me.EdtMONEY = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CombMONEYTYPEc = New System.Windows.Forms.TextBox()
        Me.ButClear = New System.Windows.Forms.Button()
        Me.EdtSEQ = New System.Windows.Forms.TextBox()
        Me.EdtCASENO = New System.Windows.Forms.TextBox()
        Me.ButSave = New System.Windows.Forms.Button()
        Me.ButDelete = New System.Windows.Forms.Button()
        Me.BtnUpdata = New System.Windows.Forms.Button()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(49, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "增減情形"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(49, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "增減金額"
        '
        'CombMONEYTYPE
        '
        Me.CombMONEYTYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombMONEYTYPE.Enabled = False
        Me.CombMONEYTYPE.FormattingEnabled = True
        Me.CombMONEYTYPE.Items.AddRange(New Object() {"0-追加", "1-追減"})
        Me.CombMONEYTYPE.Location = New System.Drawing.Point(115, 79)
        Me.CombMONEYTYPE.Name = "CombMONEYTYPE"
        Me.CombMONEYTYPE.Size = New System.Drawing.Size(121, 25)
        Me.CombMONEYTYPE.TabIndex = 1
        '
        'EdtMONEY
        '
        Me.EdtMONEY.BackColor = System.Drawing.Color.Silver
        Me.EdtMONEY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtMONEY.Enabled = False
        Me.EdtMONEY.Location = New System.Drawing.Point(114, 119)
        Me.EdtMONEY.MaxLength = 16
        Me.EdtMONEY.Name = "EdtMONEY"
        Me.EdtMONEY.Size = New System.Drawing.Size(171, 25)
        Me.EdtMONEY.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CombMONEYTYPEc)
        Me.Panel1.Controls.Add(Me.ButClear)
        Me.Panel1.Controls.Add(Me.EdtSEQ)
        Me.Panel1.Controls.Add(Me.EdtCASENO)
        Me.Panel1.Controls.Add(Me.ButSave)
        Me.Panel1.Controls.Add(Me.ButDelete)
        Me.Panel1.Controls.Add(Me.BtnUpdata)
        Me.Panel1.Controls.Add(Me.BtnIns)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(351, 50)
        Me.Panel1.TabIndex = 4
        '
        'CombMONEYTYPEc
        '
        Me.CombMONEYTYPEc.Enabled = False
        Me.CombMONEYTYPEc.Location = New System.Drawing.Point(407, 66)
        Me.CombMONEYTYPEc.Name = "CombMONEYTYPEc"
        Me.CombMONEYTYPEc.Size = New System.Drawing.Size(100, 25)
        Me.CombMONEYTYPEc.TabIndex = 8
        '
        'ButClear
        '
        Me.ButClear.Image = CType(resources.GetObject("ButClear.Image"), System.Drawing.Image)
        Me.ButClear.Location = New System.Drawing.Point(180, 0)
        Me.ButClear.Margin = New System.Windows.Forms.Padding(4)
        Me.ButClear.Name = "ButClear"
        Me.ButClear.Size = New System.Drawing.Size(60, 50)
        Me.ButClear.TabIndex = 11
        Me.ButClear.UseVisualStyleBackColor = True
        '
        'EdtSEQ
        '
        Me.EdtSEQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtSEQ.Enabled = False
        Me.EdtSEQ.Location = New System.Drawing.Point(301, 66)
        Me.EdtSEQ.Name = "EdtSEQ"
        Me.EdtSEQ.Size = New System.Drawing.Size(100, 25)
        Me.EdtSEQ.TabIndex = 7
        '
        'EdtCASENO
        '
        Me.EdtCASENO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCASENO.Enabled = False
        Me.EdtCASENO.Location = New System.Drawing.Point(195, 66)
        Me.EdtCASENO.Name = "EdtCASENO"
        Me.EdtCASENO.Size = New System.Drawing.Size(100, 25)
        Me.EdtCASENO.TabIndex = 6
        '
        'ButSave
        '
        Me.ButSave.Image = CType(resources.GetObject("ButSave.Image"), System.Drawing.Image)
        Me.ButSave.Location = New System.Drawing.Point(240, 0)
        Me.ButSave.Margin = New System.Windows.Forms.Padding(4)
        Me.ButSave.Name = "ButSave"
        Me.ButSave.Size = New System.Drawing.Size(60, 50)
        Me.ButSave.TabIndex = 10
        Me.ButSave.UseVisualStyleBackColor = True
        '
        'ButDelete
        '
        Me.ButDelete.Image = CType(resources.GetObject("ButDelete.Image"), System.Drawing.Image)
        Me.ButDelete.Location = New System.Drawing.Point(120, 0)
        Me.ButDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.ButDelete.Name = "ButDelete"
        Me.ButDelete.Size = New System.Drawing.Size(60, 50)
        Me.ButDelete.TabIndex = 9
        Me.ButDelete.UseVisualStyleBackColor = True
        '
        'BtnUpdata
        '
        Me.BtnUpdata.Image = CType(resources.GetObject("BtnUpdata.Image"), System.Drawing.Image)
        Me.BtnUpdata.Location = New System.Drawing.Point(60, 0)
        Me.BtnUpdata.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnUpdata.Name = "BtnUpdata"
        Me.BtnUpdata.Size = New System.Drawing.Size(60, 50)
        Me.BtnUpdata.TabIndex = 8
        Me.BtnUpdata.UseVisualStyleBackColor = True
        '
        'BtnIns
        '
        Me.BtnIns.Image = CType(resources.GetObject("BtnIns.Image"), System.Drawing.Image)
        Me.BtnIns.Location = New System.Drawing.Point(0, 0)
        Me.BtnIns.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnIns.Name = "BtnIns"
        Me.BtnIns.Size = New System.Drawing.Size(60, 50)
        Me.BtnIns.TabIndex = 7
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(351, 161)
        Me.Panel2.TabIndex = 5
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(351, 161)
        Me.DataGridView1.TabIndex = 0
        '
        'frmMONEY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(351, 326)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.EdtMONEY)
        Me.Controls.Add(Me.CombMONEYTYPE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMONEY"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程預算金額增減畫面"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CombMONEYTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents EdtMONEY As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButSave As System.Windows.Forms.Button
    Friend WithEvents ButDelete As System.Windows.Forms.Button
    Friend WithEvents BtnUpdata As System.Windows.Forms.Button
    Friend WithEvents BtnIns As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ButClear As System.Windows.Forms.Button
    Friend WithEvents EdtCASENO As System.Windows.Forms.TextBox
    Friend WithEvents EdtSEQ As System.Windows.Forms.TextBox
    Friend WithEvents CombMONEYTYPEc As System.Windows.Forms.TextBox
End Class
