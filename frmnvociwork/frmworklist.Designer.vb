<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmworklist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmworklist))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButUpFile = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.EdtSENDED = New System.Windows.Forms.TextBox()
        Me.ButClear = New System.Windows.Forms.Button()
        Me.ButSave = New System.Windows.Forms.Button()
        Me.EdtSEQ = New System.Windows.Forms.TextBox()
        Me.ButDelete = New System.Windows.Forms.Button()
        Me.EdtCASENO = New System.Windows.Forms.TextBox()
        Me.BtnUpdata = New System.Windows.Forms.Button()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.EdtYYYMM = New System.Windows.Forms.TextBox()
        Me.EdtMONEY = New System.Windows.Forms.TextBox()
        Me.EdtTICKET = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.edtCLSYY = New System.Windows.Forms.TextBox()
        Me.edtCHECKUPFILE = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButUpFile)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.EdtSENDED)
        Me.Panel1.Controls.Add(Me.ButClear)
        Me.Panel1.Controls.Add(Me.ButSave)
        Me.Panel1.Controls.Add(Me.EdtSEQ)
        Me.Panel1.Controls.Add(Me.ButDelete)
        Me.Panel1.Controls.Add(Me.EdtCASENO)
        Me.Panel1.Controls.Add(Me.BtnUpdata)
        Me.Panel1.Controls.Add(Me.BtnIns)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(590, 51)
        Me.Panel1.TabIndex = 0
        '
        'ButUpFile
        '
        Me.ButUpFile.Image = CType(resources.GetObject("ButUpFile.Image"), System.Drawing.Image)
        Me.ButUpFile.Location = New System.Drawing.Point(299, 0)
        Me.ButUpFile.Margin = New System.Windows.Forms.Padding(4)
        Me.ButUpFile.Name = "ButUpFile"
        Me.ButUpFile.Size = New System.Drawing.Size(80, 50)
        Me.ButUpFile.TabIndex = 20
        Me.ButUpFile.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(377, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(138, 20)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "(*項目為必填欄位)"
        '
        'EdtSENDED
        '
        Me.EdtSENDED.Enabled = False
        Me.EdtSENDED.Location = New System.Drawing.Point(435, 105)
        Me.EdtSENDED.Name = "EdtSENDED"
        Me.EdtSENDED.Size = New System.Drawing.Size(100, 25)
        Me.EdtSENDED.TabIndex = 18
        '
        'ButClear
        '
        Me.ButClear.Image = CType(resources.GetObject("ButClear.Image"), System.Drawing.Image)
        Me.ButClear.Location = New System.Drawing.Point(180, 0)
        Me.ButClear.Name = "ButClear"
        Me.ButClear.Size = New System.Drawing.Size(60, 50)
        Me.ButClear.TabIndex = 10
        Me.ButClear.UseVisualStyleBackColor = True
        '
        'ButSave
        '
        Me.ButSave.Image = CType(resources.GetObject("ButSave.Image"), System.Drawing.Image)
        Me.ButSave.Location = New System.Drawing.Point(240, 0)
        Me.ButSave.Margin = New System.Windows.Forms.Padding(4)
        Me.ButSave.Name = "ButSave"
        Me.ButSave.Size = New System.Drawing.Size(60, 50)
        Me.ButSave.TabIndex = 6
        Me.ButSave.UseVisualStyleBackColor = True
        '
        'EdtSEQ
        '
        Me.EdtSEQ.Enabled = False
        Me.EdtSEQ.Location = New System.Drawing.Point(316, 105)
        Me.EdtSEQ.Name = "EdtSEQ"
        Me.EdtSEQ.Size = New System.Drawing.Size(100, 25)
        Me.EdtSEQ.TabIndex = 17
        '
        'ButDelete
        '
        Me.ButDelete.Image = CType(resources.GetObject("ButDelete.Image"), System.Drawing.Image)
        Me.ButDelete.Location = New System.Drawing.Point(120, 0)
        Me.ButDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.ButDelete.Name = "ButDelete"
        Me.ButDelete.Size = New System.Drawing.Size(60, 50)
        Me.ButDelete.TabIndex = 5
        Me.ButDelete.UseVisualStyleBackColor = True
        '
        'EdtCASENO
        '
        Me.EdtCASENO.Enabled = False
        Me.EdtCASENO.Location = New System.Drawing.Point(10, 80)
        Me.EdtCASENO.Name = "EdtCASENO"
        Me.EdtCASENO.Size = New System.Drawing.Size(100, 25)
        Me.EdtCASENO.TabIndex = 16
        '
        'BtnUpdata
        '
        Me.BtnUpdata.Image = CType(resources.GetObject("BtnUpdata.Image"), System.Drawing.Image)
        Me.BtnUpdata.Location = New System.Drawing.Point(60, 0)
        Me.BtnUpdata.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnUpdata.Name = "BtnUpdata"
        Me.BtnUpdata.Size = New System.Drawing.Size(60, 50)
        Me.BtnUpdata.TabIndex = 4
        Me.BtnUpdata.UseVisualStyleBackColor = True
        '
        'BtnIns
        '
        Me.BtnIns.Image = CType(resources.GetObject("BtnIns.Image"), System.Drawing.Image)
        Me.BtnIns.Location = New System.Drawing.Point(0, 0)
        Me.BtnIns.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnIns.Name = "BtnIns"
        Me.BtnIns.Size = New System.Drawing.Size(60, 50)
        Me.BtnIns.TabIndex = 3
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 322)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(590, 178)
        Me.Panel2.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(590, 178)
        Me.DataGridView1.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(45, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 17)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "*估驗日期 "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(279, 235)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 17)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "估驗金額"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.Location = New System.Drawing.Point(22, 272)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 17)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "*統一發票號碼"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 303)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 17)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "未估驗金額"
        Me.Label13.Visible = False
        '
        'EdtYYYMM
        '
        Me.EdtYYYMM.BackColor = System.Drawing.Color.Silver
        Me.EdtYYYMM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtYYYMM.Enabled = False
        Me.EdtYYYMM.Location = New System.Drawing.Point(120, 233)
        Me.EdtYYYMM.MaxLength = 5
        Me.EdtYYYMM.Name = "EdtYYYMM"
        Me.EdtYYYMM.Size = New System.Drawing.Size(122, 25)
        Me.EdtYYYMM.TabIndex = 1
        '
        'EdtMONEY
        '
        Me.EdtMONEY.BackColor = System.Drawing.Color.Silver
        Me.EdtMONEY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtMONEY.Enabled = False
        Me.EdtMONEY.Location = New System.Drawing.Point(345, 233)
        Me.EdtMONEY.MaxLength = 16
        Me.EdtMONEY.Name = "EdtMONEY"
        Me.EdtMONEY.Size = New System.Drawing.Size(122, 25)
        Me.EdtMONEY.TabIndex = 2
        Me.EdtMONEY.Text = "0"
        Me.EdtMONEY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EdtTICKET
        '
        Me.EdtTICKET.BackColor = System.Drawing.Color.Silver
        Me.EdtTICKET.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtTICKET.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtTICKET.Enabled = False
        Me.EdtTICKET.Location = New System.Drawing.Point(120, 270)
        Me.EdtTICKET.MaxLength = 10
        Me.EdtTICKET.Name = "EdtTICKET"
        Me.EdtTICKET.Size = New System.Drawing.Size(122, 25)
        Me.EdtTICKET.TabIndex = 3
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.Silver
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(102, 301)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(122, 25)
        Me.TextBox4.TabIndex = 15
        Me.TextBox4.Visible = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(60, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(234, 24)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "契約金額（A）"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(60, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(234, 26)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "非屬營造業營業範圍之承攬金額（B）"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(60, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(234, 24)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "轉交金額（C）"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(60, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(234, 23)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "（A） - （B） - （C）"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(294, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 25)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "10000"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(294, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(224, 26)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "10000"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Location = New System.Drawing.Point(294, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(224, 24)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "10000"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.Location = New System.Drawing.Point(294, 131)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(224, 23)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "10000"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label14.Location = New System.Drawing.Point(98, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 20)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "工程名稱:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label15.Location = New System.Drawing.Point(86, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(489, 20)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "一二三四五六七八九時一二三四五六七八九時一二三四五六七八九時"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 51)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(590, 159)
        Me.Panel3.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "工程名稱："
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Image Files(*.PNG;*.JPG)|*.PNG;*.JPG"
        Me.OpenFileDialog1.Title = "選取上傳檔案"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Green
        Me.Label17.Location = New System.Drawing.Point(291, 270)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(153, 45)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Label17"
        Me.Label17.Visible = False
        '
        'edtCLSYY
        '
        Me.edtCLSYY.BackColor = System.Drawing.Color.Silver
        Me.edtCLSYY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtCLSYY.Enabled = False
        Me.edtCLSYY.Location = New System.Drawing.Point(257, 264)
        Me.edtCLSYY.Name = "edtCLSYY"
        Me.edtCLSYY.Size = New System.Drawing.Size(82, 25)
        Me.edtCLSYY.TabIndex = 17
        Me.edtCLSYY.Visible = False
        '
        'edtCHECKUPFILE
        '
        Me.edtCHECKUPFILE.BackColor = System.Drawing.Color.Silver
        Me.edtCHECKUPFILE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtCHECKUPFILE.Enabled = False
        Me.edtCHECKUPFILE.Location = New System.Drawing.Point(362, 264)
        Me.edtCHECKUPFILE.Name = "edtCHECKUPFILE"
        Me.edtCHECKUPFILE.Size = New System.Drawing.Size(82, 25)
        Me.edtCHECKUPFILE.TabIndex = 18
        Me.edtCHECKUPFILE.Visible = False
        '
        'frmworklist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(590, 500)
        Me.Controls.Add(Me.edtCHECKUPFILE)
        Me.Controls.Add(Me.edtCLSYY)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.EdtTICKET)
        Me.Controls.Add(Me.EdtMONEY)
        Me.Controls.Add(Me.EdtYYYMM)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmworklist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程估驗紀錄畫面"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ButDelete As System.Windows.Forms.Button
    Friend WithEvents BtnUpdata As System.Windows.Forms.Button
    Friend WithEvents BtnIns As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents EdtYYYMM As System.Windows.Forms.TextBox
    Friend WithEvents EdtMONEY As System.Windows.Forms.TextBox
    Friend WithEvents EdtTICKET As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ButSave As System.Windows.Forms.Button
    Friend WithEvents ButClear As System.Windows.Forms.Button
    Friend WithEvents EdtCASENO As System.Windows.Forms.TextBox
    Friend WithEvents EdtSEQ As System.Windows.Forms.TextBox
    Friend WithEvents EdtSENDED As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButUpFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents edtCLSYY As System.Windows.Forms.TextBox
    Friend WithEvents edtCHECKUPFILE As System.Windows.Forms.TextBox
End Class
