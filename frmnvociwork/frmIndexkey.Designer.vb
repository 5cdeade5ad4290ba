<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndexkey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIndexkey))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbPAS = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.edtLICENSE_DESC = New System.Windows.Forms.TextBox()
        Me.edtUSE_LICENSE_DESC = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.edtCOMPLETE_DATE = New System.Windows.Forms.TextBox()
        Me.edtpre_complete_date = New System.Windows.Forms.TextBox()
        Me.edtcommence_date = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.edtKIND = New System.Windows.Forms.ComboBox()
        Me.EdtNO1 = New System.Windows.Forms.TextBox()
        Me.EdtYYY = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.edtINDEX_KEY = New System.Windows.Forms.TextBox()
        Me.edtUSE_INDEX_KEY = New System.Windows.Forms.TextBox()
        Me.edtKINDc = New System.Windows.Forms.TextBox()
        Me.cmbPASc = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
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
        Me.Panel1.Size = New System.Drawing.Size(533, 51)
        Me.Panel1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(300, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 50)
        Me.Button1.TabIndex = 20
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(383, 28)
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
        Me.EdtSENDED.Size = New System.Drawing.Size(100, 22)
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
        Me.EdtSEQ.BackColor = System.Drawing.SystemColors.MenuText
        Me.EdtSEQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtSEQ.Enabled = False
        Me.EdtSEQ.Location = New System.Drawing.Point(387, 115)
        Me.EdtSEQ.Name = "EdtSEQ"
        Me.EdtSEQ.Size = New System.Drawing.Size(107, 22)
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
        Me.EdtCASENO.Location = New System.Drawing.Point(193, 105)
        Me.EdtCASENO.Name = "EdtCASENO"
        Me.EdtCASENO.Size = New System.Drawing.Size(100, 22)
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
        Me.Panel2.Location = New System.Drawing.Point(0, 287)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(533, 158)
        Me.Panel2.TabIndex = 2
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(533, 158)
        Me.DataGridView1.TabIndex = 16
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.cmbPAS)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.edtLICENSE_DESC)
        Me.Panel3.Controls.Add(Me.edtUSE_LICENSE_DESC)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.edtCOMPLETE_DATE)
        Me.Panel3.Controls.Add(Me.edtpre_complete_date)
        Me.Panel3.Controls.Add(Me.edtcommence_date)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.edtKIND)
        Me.Panel3.Controls.Add(Me.EdtNO1)
        Me.Panel3.Controls.Add(Me.EdtYYY)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.edtINDEX_KEY)
        Me.Panel3.Controls.Add(Me.edtUSE_INDEX_KEY)
        Me.Panel3.Controls.Add(Me.edtKINDc)
        Me.Panel3.Controls.Add(Me.cmbPASc)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 51)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(533, 236)
        Me.Panel3.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.Location = New System.Drawing.Point(115, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 17)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "*縣市"
        '
        'cmbPAS
        '
        Me.cmbPAS.BackColor = System.Drawing.Color.Silver
        Me.cmbPAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPAS.Enabled = False
        Me.cmbPAS.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmbPAS.FormattingEnabled = True
        Me.cmbPAS.Location = New System.Drawing.Point(12, 34)
        Me.cmbPAS.Name = "cmbPAS"
        Me.cmbPAS.Size = New System.Drawing.Size(177, 21)
        Me.cmbPAS.TabIndex = 82
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "完整執照字號"
        '
        'edtLICENSE_DESC
        '
        Me.edtLICENSE_DESC.BackColor = System.Drawing.Color.Silver
        Me.edtLICENSE_DESC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtLICENSE_DESC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtLICENSE_DESC.Enabled = False
        Me.edtLICENSE_DESC.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtLICENSE_DESC.Location = New System.Drawing.Point(118, 92)
        Me.edtLICENSE_DESC.MaxLength = 40
        Me.edtLICENSE_DESC.Name = "edtLICENSE_DESC"
        Me.edtLICENSE_DESC.Size = New System.Drawing.Size(369, 23)
        Me.edtLICENSE_DESC.TabIndex = 80
        '
        'edtUSE_LICENSE_DESC
        '
        Me.edtUSE_LICENSE_DESC.BackColor = System.Drawing.Color.Silver
        Me.edtUSE_LICENSE_DESC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtUSE_LICENSE_DESC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtUSE_LICENSE_DESC.Enabled = False
        Me.edtUSE_LICENSE_DESC.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtUSE_LICENSE_DESC.Location = New System.Drawing.Point(118, 188)
        Me.edtUSE_LICENSE_DESC.MaxLength = 40
        Me.edtUSE_LICENSE_DESC.Name = "edtUSE_LICENSE_DESC"
        Me.edtUSE_LICENSE_DESC.Size = New System.Drawing.Size(369, 23)
        Me.edtUSE_LICENSE_DESC.TabIndex = 77
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(55, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "使用執照"
        '
        'edtCOMPLETE_DATE
        '
        Me.edtCOMPLETE_DATE.BackColor = System.Drawing.Color.Silver
        Me.edtCOMPLETE_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtCOMPLETE_DATE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtCOMPLETE_DATE.Enabled = False
        Me.edtCOMPLETE_DATE.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtCOMPLETE_DATE.Location = New System.Drawing.Point(118, 159)
        Me.edtCOMPLETE_DATE.MaxLength = 7
        Me.edtCOMPLETE_DATE.Name = "edtCOMPLETE_DATE"
        Me.edtCOMPLETE_DATE.Size = New System.Drawing.Size(96, 23)
        Me.edtCOMPLETE_DATE.TabIndex = 6
        '
        'edtpre_complete_date
        '
        Me.edtpre_complete_date.BackColor = System.Drawing.Color.Silver
        Me.edtpre_complete_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtpre_complete_date.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtpre_complete_date.Enabled = False
        Me.edtpre_complete_date.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtpre_complete_date.Location = New System.Drawing.Point(303, 127)
        Me.edtpre_complete_date.MaxLength = 7
        Me.edtpre_complete_date.Name = "edtpre_complete_date"
        Me.edtpre_complete_date.Size = New System.Drawing.Size(96, 23)
        Me.edtpre_complete_date.TabIndex = 5
        '
        'edtcommence_date
        '
        Me.edtcommence_date.BackColor = System.Drawing.Color.Silver
        Me.edtcommence_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtcommence_date.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtcommence_date.Enabled = False
        Me.edtcommence_date.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtcommence_date.Location = New System.Drawing.Point(118, 127)
        Me.edtcommence_date.MaxLength = 7
        Me.edtcommence_date.Name = "edtcommence_date"
        Me.edtcommence_date.Size = New System.Drawing.Size(96, 23)
        Me.edtcommence_date.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "實際竣工日期"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "預定竣工日期"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "開工日期"
        '
        'edtKIND
        '
        Me.edtKIND.BackColor = System.Drawing.Color.Silver
        Me.edtKIND.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.edtKIND.Enabled = False
        Me.edtKIND.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtKIND.FormattingEnabled = True
        Me.edtKIND.Location = New System.Drawing.Point(257, 35)
        Me.edtKIND.Name = "edtKIND"
        Me.edtKIND.Size = New System.Drawing.Size(102, 21)
        Me.edtKIND.TabIndex = 2
        '
        'EdtNO1
        '
        Me.EdtNO1.BackColor = System.Drawing.Color.Silver
        Me.EdtNO1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtNO1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EdtNO1.Enabled = False
        Me.EdtNO1.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtNO1.Location = New System.Drawing.Point(365, 35)
        Me.EdtNO1.MaxLength = 5
        Me.EdtNO1.Name = "EdtNO1"
        Me.EdtNO1.Size = New System.Drawing.Size(122, 23)
        Me.EdtNO1.TabIndex = 3
        '
        'EdtYYY
        '
        Me.EdtYYY.BackColor = System.Drawing.Color.Silver
        Me.EdtYYY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtYYY.Enabled = False
        Me.EdtYYY.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtYYY.Location = New System.Drawing.Point(195, 35)
        Me.EdtYYY.MaxLength = 3
        Me.EdtYYY.Name = "EdtYYY"
        Me.EdtYYY.Size = New System.Drawing.Size(56, 23)
        Me.EdtYYY.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.Location = New System.Drawing.Point(377, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 17)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "*執照號碼"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(296, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 17)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "*類別"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(199, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 17)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "*年度"
        '
        'edtINDEX_KEY
        '
        Me.edtINDEX_KEY.BackColor = System.Drawing.Color.Silver
        Me.edtINDEX_KEY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtINDEX_KEY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtINDEX_KEY.Enabled = False
        Me.edtINDEX_KEY.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtINDEX_KEY.Location = New System.Drawing.Point(303, 188)
        Me.edtINDEX_KEY.MaxLength = 20
        Me.edtINDEX_KEY.Name = "edtINDEX_KEY"
        Me.edtINDEX_KEY.Size = New System.Drawing.Size(56, 23)
        Me.edtINDEX_KEY.TabIndex = 79
        '
        'edtUSE_INDEX_KEY
        '
        Me.edtUSE_INDEX_KEY.BackColor = System.Drawing.Color.Silver
        Me.edtUSE_INDEX_KEY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtUSE_INDEX_KEY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtUSE_INDEX_KEY.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtUSE_INDEX_KEY.Location = New System.Drawing.Point(209, 188)
        Me.edtUSE_INDEX_KEY.MaxLength = 20
        Me.edtUSE_INDEX_KEY.Name = "edtUSE_INDEX_KEY"
        Me.edtUSE_INDEX_KEY.Size = New System.Drawing.Size(40, 23)
        Me.edtUSE_INDEX_KEY.TabIndex = 78
        '
        'edtKINDc
        '
        Me.edtKINDc.BackColor = System.Drawing.Color.Silver
        Me.edtKINDc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtKINDc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edtKINDc.Enabled = False
        Me.edtKINDc.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtKINDc.Location = New System.Drawing.Point(257, 188)
        Me.edtKINDc.MaxLength = 5
        Me.edtKINDc.Name = "edtKINDc"
        Me.edtKINDc.Size = New System.Drawing.Size(40, 23)
        Me.edtKINDc.TabIndex = 75
        '
        'cmbPASc
        '
        Me.cmbPASc.BackColor = System.Drawing.Color.Silver
        Me.cmbPASc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmbPASc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbPASc.Enabled = False
        Me.cmbPASc.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmbPASc.Location = New System.Drawing.Point(365, 188)
        Me.cmbPASc.MaxLength = 5
        Me.cmbPASc.Name = "cmbPASc"
        Me.cmbPASc.Size = New System.Drawing.Size(40, 23)
        Me.cmbPASc.TabIndex = 84
        '
        'frmIndexkey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(533, 445)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmIndexkey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程建築執照號碼登打畫面"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents EdtSENDED As System.Windows.Forms.TextBox
    Friend WithEvents ButClear As System.Windows.Forms.Button
    Friend WithEvents ButSave As System.Windows.Forms.Button
    Friend WithEvents EdtSEQ As System.Windows.Forms.TextBox
    Friend WithEvents ButDelete As System.Windows.Forms.Button
    Friend WithEvents EdtCASENO As System.Windows.Forms.TextBox
    Friend WithEvents BtnUpdata As System.Windows.Forms.Button
    Friend WithEvents BtnIns As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents EdtNO1 As System.Windows.Forms.TextBox
    Friend WithEvents EdtYYY As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents edtKIND As System.Windows.Forms.ComboBox
    Friend WithEvents edtCOMPLETE_DATE As System.Windows.Forms.TextBox
    Friend WithEvents edtpre_complete_date As System.Windows.Forms.TextBox
    Friend WithEvents edtcommence_date As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edtKINDc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents edtUSE_LICENSE_DESC As System.Windows.Forms.TextBox
    Friend WithEvents edtUSE_INDEX_KEY As System.Windows.Forms.TextBox
    Friend WithEvents edtINDEX_KEY As System.Windows.Forms.TextBox
    Friend WithEvents edtLICENSE_DESC As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbPAS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPASc As System.Windows.Forms.TextBox
End Class
