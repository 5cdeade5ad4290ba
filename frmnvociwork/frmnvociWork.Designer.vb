Partial Class frmnvociWork
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmnvociWork))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ButClear = New System.Windows.Forms.Button()
        Me.ButSave = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.ButPrint = New System.Windows.Forms.Button()
        Me.ButDelete = New System.Windows.Forms.Button()
        Me.BtnUpdata = New System.Windows.Forms.Button()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.EdtWORKPAGE1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.EdtPRICE = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.EdtWORKPAGE = New System.Windows.Forms.TextBox()
        Me.CombCLSNATURE = New System.Windows.Forms.ComboBox()
        Me.EdtDESIGN_NAME = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.EdtSENDED = New System.Windows.Forms.ComboBox()
        Me.EdtLICENSE_DESC = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.EdtVALID_MONTH = New System.Windows.Forms.TextBox()
        Me.EdtCOMPLETE_DATE = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.edtsign_date = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.EdtPRICE1 = New System.Windows.Forms.TextBox()
        Me.EdtUSE_INDEX_KEY = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CombFINISHED = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.edtmoney_e = New System.Windows.Forms.TextBox()
        Me.edtmoney_d = New System.Windows.Forms.TextBox()
        Me.edtmoney_c = New System.Windows.Forms.TextBox()
        Me.edtmoney_b = New System.Windows.Forms.TextBox()
        Me.edtmoney_a = New System.Windows.Forms.TextBox()
        Me.edtpre_complete_date = New System.Windows.Forms.TextBox()
        Me.EdtP04_NAME = New System.Windows.Forms.TextBox()
        Me.edtcommence_date = New System.Windows.Forms.TextBox()
        Me.EdtP01_NAME = New System.Windows.Forms.TextBox()
        Me.EdtWORKAREA = New System.Windows.Forms.TextBox()
        Me.EdtWORKNAME = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CombFINISHEDc = New System.Windows.Forms.TextBox()
        Me.EdtSENDEDc = New System.Windows.Forms.TextBox()
        Me.EdtCLSUNI = New System.Windows.Forms.TextBox()
        Me.EdtSEQNO = New System.Windows.Forms.TextBox()
        Me.EdtCLSYY = New System.Windows.Forms.TextBox()
        Me.EdtCLSUNI_NAME = New System.Windows.Forms.TextBox()
        Me.EdtWorkUSERID = New System.Windows.Forms.TextBox()
        Me.CombCLSNATUREc = New System.Windows.Forms.TextBox()
        Me.EdtCASENO = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.ButClear)
        Me.Panel1.Controls.Add(Me.ButSave)
        Me.Panel1.Controls.Add(Me.BtnExit)
        Me.Panel1.Controls.Add(Me.ButPrint)
        Me.Panel1.Controls.Add(Me.ButDelete)
        Me.Panel1.Controls.Add(Me.BtnUpdata)
        Me.Panel1.Controls.Add(Me.BtnIns)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(919, 66)
        Me.Panel1.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(482, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(11, 44)
        Me.Panel4.TabIndex = 15
        '
        'Button12
        '
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.Location = New System.Drawing.Point(595, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(80, 50)
        Me.Button12.TabIndex = 14
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(495, 0)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(100, 50)
        Me.Button11.TabIndex = 13
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(0, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 50)
        Me.Button4.TabIndex = 12
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ButClear
        '
        Me.ButClear.Image = CType(resources.GetObject("ButClear.Image"), System.Drawing.Image)
        Me.ButClear.Location = New System.Drawing.Point(320, 0)
        Me.ButClear.Name = "ButClear"
        Me.ButClear.Size = New System.Drawing.Size(80, 50)
        Me.ButClear.TabIndex = 9
        Me.ButClear.UseVisualStyleBackColor = True
        '
        'ButSave
        '
        Me.ButSave.Image = CType(resources.GetObject("ButSave.Image"), System.Drawing.Image)
        Me.ButSave.Location = New System.Drawing.Point(400, 0)
        Me.ButSave.Name = "ButSave"
        Me.ButSave.Size = New System.Drawing.Size(80, 50)
        Me.ButSave.TabIndex = 7
        Me.ButSave.UseVisualStyleBackColor = True
        '
        'BtnExit
        '
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.Location = New System.Drawing.Point(835, 0)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(80, 50)
        Me.BtnExit.TabIndex = 6
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'ButPrint
        '
        Me.ButPrint.Image = CType(resources.GetObject("ButPrint.Image"), System.Drawing.Image)
        Me.ButPrint.Location = New System.Drawing.Point(755, 0)
        Me.ButPrint.Name = "ButPrint"
        Me.ButPrint.Size = New System.Drawing.Size(80, 50)
        Me.ButPrint.TabIndex = 3
        Me.ButPrint.UseVisualStyleBackColor = True
        '
        'ButDelete
        '
        Me.ButDelete.Image = CType(resources.GetObject("ButDelete.Image"), System.Drawing.Image)
        Me.ButDelete.Location = New System.Drawing.Point(240, 0)
        Me.ButDelete.Name = "ButDelete"
        Me.ButDelete.Size = New System.Drawing.Size(80, 50)
        Me.ButDelete.TabIndex = 2
        Me.ButDelete.UseVisualStyleBackColor = True
        '
        'BtnUpdata
        '
        Me.BtnUpdata.Image = CType(resources.GetObject("BtnUpdata.Image"), System.Drawing.Image)
        Me.BtnUpdata.Location = New System.Drawing.Point(160, 0)
        Me.BtnUpdata.Name = "BtnUpdata"
        Me.BtnUpdata.Size = New System.Drawing.Size(80, 50)
        Me.BtnUpdata.TabIndex = 1
        Me.BtnUpdata.UseVisualStyleBackColor = True
        '
        'BtnIns
        '
        Me.BtnIns.Image = CType(resources.GetObject("BtnIns.Image"), System.Drawing.Image)
        Me.BtnIns.Location = New System.Drawing.Point(80, 0)
        Me.BtnIns.Name = "BtnIns"
        Me.BtnIns.Size = New System.Drawing.Size(80, 50)
        Me.BtnIns.TabIndex = 0
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(675, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(80, 50)
        Me.Button5.TabIndex = 4
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(800, 157)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(100, 50)
        Me.Button10.TabIndex = 13
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(800, 313)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 50)
        Me.Button2.TabIndex = 10
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(800, 79)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 50)
        Me.Button9.TabIndex = 8
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(800, 1)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 50)
        Me.Button6.TabIndex = 5
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.LinkLabel2)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.PictureBox4)
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.Button13)
        Me.Panel3.Controls.Add(Me.Button10)
        Me.Panel3.Controls.Add(Me.LinkLabel1)
        Me.Panel3.Controls.Add(Me.Button9)
        Me.Panel3.Controls.Add(Me.EdtWORKPAGE1)
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.Button7)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Controls.Add(Me.Button8)
        Me.Panel3.Controls.Add(Me.EdtPRICE)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.EdtWORKPAGE)
        Me.Panel3.Controls.Add(Me.CombCLSNATURE)
        Me.Panel3.Controls.Add(Me.EdtDESIGN_NAME)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.EdtSENDED)
        Me.Panel3.Controls.Add(Me.EdtLICENSE_DESC)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.EdtVALID_MONTH)
        Me.Panel3.Controls.Add(Me.EdtCOMPLETE_DATE)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.edtsign_date)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.EdtPRICE1)
        Me.Panel3.Controls.Add(Me.EdtUSE_INDEX_KEY)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.CombFINISHED)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.edtmoney_e)
        Me.Panel3.Controls.Add(Me.edtmoney_d)
        Me.Panel3.Controls.Add(Me.edtmoney_c)
        Me.Panel3.Controls.Add(Me.edtmoney_b)
        Me.Panel3.Controls.Add(Me.edtmoney_a)
        Me.Panel3.Controls.Add(Me.edtpre_complete_date)
        Me.Panel3.Controls.Add(Me.EdtP04_NAME)
        Me.Panel3.Controls.Add(Me.edtcommence_date)
        Me.Panel3.Controls.Add(Me.EdtP01_NAME)
        Me.Panel3.Controls.Add(Me.EdtWORKAREA)
        Me.Panel3.Controls.Add(Me.EdtWORKNAME)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.CombFINISHEDc)
        Me.Panel3.Controls.Add(Me.EdtSENDEDc)
        Me.Panel3.Controls.Add(Me.EdtCLSUNI)
        Me.Panel3.Controls.Add(Me.EdtSEQNO)
        Me.Panel3.Controls.Add(Me.EdtCLSYY)
        Me.Panel3.Controls.Add(Me.EdtCLSUNI_NAME)
        Me.Panel3.Controls.Add(Me.EdtWorkUSERID)
        Me.Panel3.Controls.Add(Me.CombCLSNATUREc)
        Me.Panel3.Controls.Add(Me.EdtCASENO)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 66)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(919, 384)
        Me.Panel3.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 371)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(917, 11)
        Me.Panel5.TabIndex = 126
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(835, 50)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 125
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(835, 128)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 124
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(835, 206)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 123
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(835, 284)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 122
        Me.PictureBox1.TabStop = False
        '
        'Button13
        '
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.Location = New System.Drawing.Point(800, 235)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(100, 50)
        Me.Button13.TabIndex = 121
        Me.Button13.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(609, 310)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(136, 21)
        Me.LinkLabel1.TabIndex = 120
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "工程性質設定"
        '
        'EdtWORKPAGE1
        '
        Me.EdtWORKPAGE1.BackColor = System.Drawing.Color.Silver
        Me.BalloonTip1.SetBalloonCaption(Me.EdtWORKPAGE1, "提示訊息")
        Me.BalloonTip1.SetBalloonText(Me.EdtWORKPAGE1, "：正冊登打0；附冊第1冊登打1，附冊第2冊登打2，以此類推")
        Me.EdtWORKPAGE1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWORKPAGE1.Enabled = False
        Me.EdtWORKPAGE1.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWORKPAGE1.Location = New System.Drawing.Point(606, 188)
        Me.EdtWORKPAGE1.MaxLength = 7
        Me.EdtWORKPAGE1.Name = "EdtWORKPAGE1"
        Me.EdtWORKPAGE1.Size = New System.Drawing.Size(165, 23)
        Me.EdtWORKPAGE1.TabIndex = 83
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(524, 194)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(73, 17)
        Me.Label24.TabIndex = 118
        Me.Label24.Text = "表之附冊別"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(1049, 243)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 117
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"0-未送件", "1-送件中", "2-已鎖定(刪除)", "3-審查完畢", "4-合約完成"})
        Me.ComboBox1.Location = New System.Drawing.Point(871, 206)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(194, 20)
        Me.ComboBox1.TabIndex = 116
        Me.ComboBox1.Visible = False
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Location = New System.Drawing.Point(1008, 276)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 50)
        Me.Button8.TabIndex = 115
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'EdtPRICE
        '
        Me.EdtPRICE.BackColor = System.Drawing.Color.Silver
        Me.EdtPRICE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtPRICE.Enabled = False
        Me.EdtPRICE.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtPRICE.Location = New System.Drawing.Point(604, 278)
        Me.EdtPRICE.MaxLength = 25
        Me.EdtPRICE.Name = "EdtPRICE"
        Me.EdtPRICE.Size = New System.Drawing.Size(166, 23)
        Me.EdtPRICE.TabIndex = 113
        Me.EdtPRICE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.EdtPRICE, "輸入半形數字")
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(17, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(86, 17)
        Me.Label23.TabIndex = 112
        Me.Label23.Text = "營業登記證號"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("新細明體", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(929, 304)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(164, 48)
        Me.Label22.TabIndex = 111
        Me.Label22.Text = "測試版"
        Me.Label22.Visible = False
        '
        'EdtWORKPAGE
        '
        Me.EdtWORKPAGE.BackColor = System.Drawing.Color.Silver
        Me.EdtWORKPAGE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWORKPAGE.Enabled = False
        Me.EdtWORKPAGE.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWORKPAGE.Location = New System.Drawing.Point(606, 157)
        Me.EdtWORKPAGE.MaxLength = 7
        Me.EdtWORKPAGE.Name = "EdtWORKPAGE"
        Me.EdtWORKPAGE.Size = New System.Drawing.Size(165, 23)
        Me.EdtWORKPAGE.TabIndex = 75
        '
        'CombCLSNATURE
        '
        Me.CombCLSNATURE.BackColor = System.Drawing.Color.Silver
        Me.CombCLSNATURE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombCLSNATURE.Enabled = False
        Me.CombCLSNATURE.FormattingEnabled = True
        Me.CombCLSNATURE.Items.AddRange(New Object() {"0-建築工程", "1-土木工程"})
        Me.CombCLSNATURE.Location = New System.Drawing.Point(994, 167)
        Me.CombCLSNATURE.Name = "CombCLSNATURE"
        Me.CombCLSNATURE.Size = New System.Drawing.Size(166, 20)
        Me.CombCLSNATURE.TabIndex = 86
        Me.CombCLSNATURE.Visible = False
        '
        'EdtDESIGN_NAME
        '
        Me.EdtDESIGN_NAME.BackColor = System.Drawing.Color.Silver
        Me.EdtDESIGN_NAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtDESIGN_NAME.Enabled = False
        Me.EdtDESIGN_NAME.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtDESIGN_NAME.Location = New System.Drawing.Point(109, 98)
        Me.EdtDESIGN_NAME.MaxLength = 50
        Me.EdtDESIGN_NAME.Name = "EdtDESIGN_NAME"
        Me.EdtDESIGN_NAME.Size = New System.Drawing.Size(662, 23)
        Me.EdtDESIGN_NAME.TabIndex = 61
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.Location = New System.Drawing.Point(927, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 17)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "工程性質"
        Me.Label6.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(56, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 17)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "設計人"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 192)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 107
        Me.Button1.Text = "報表設計"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'EdtSENDED
        '
        Me.EdtSENDED.BackColor = System.Drawing.Color.Silver
        Me.EdtSENDED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EdtSENDED.Enabled = False
        Me.EdtSENDED.FormattingEnabled = True
        Me.EdtSENDED.Items.AddRange(New Object() {"0-未送件", "1-送件中", "2-已鎖定(刪除)", "3-審查完畢", "4-合約完成", "5-已移轉"})
        Me.EdtSENDED.Location = New System.Drawing.Point(604, 223)
        Me.EdtSENDED.Name = "EdtSENDED"
        Me.EdtSENDED.Size = New System.Drawing.Size(166, 20)
        Me.EdtSENDED.TabIndex = 70
        '
        'EdtLICENSE_DESC
        '
        Me.EdtLICENSE_DESC.BackColor = System.Drawing.Color.Silver
        Me.EdtLICENSE_DESC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtLICENSE_DESC.Enabled = False
        Me.EdtLICENSE_DESC.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtLICENSE_DESC.Location = New System.Drawing.Point(994, 109)
        Me.EdtLICENSE_DESC.MaxLength = 120
        Me.EdtLICENSE_DESC.Name = "EdtLICENSE_DESC"
        Me.EdtLICENSE_DESC.Size = New System.Drawing.Size(99, 23)
        Me.EdtLICENSE_DESC.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.EdtLICENSE_DESC, "欄位限制可登打120個字")
        Me.EdtLICENSE_DESC.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label21.Location = New System.Drawing.Point(902, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 17)
        Me.Label21.TabIndex = 101
        Me.Label21.Text = "建造執照中文"
        Me.Label21.Visible = False
        '
        'EdtVALID_MONTH
        '
        Me.EdtVALID_MONTH.BackColor = System.Drawing.Color.Silver
        Me.EdtVALID_MONTH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtVALID_MONTH.Enabled = False
        Me.EdtVALID_MONTH.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtVALID_MONTH.Location = New System.Drawing.Point(109, 191)
        Me.EdtVALID_MONTH.MaxLength = 7
        Me.EdtVALID_MONTH.Name = "EdtVALID_MONTH"
        Me.EdtVALID_MONTH.Size = New System.Drawing.Size(44, 23)
        Me.EdtVALID_MONTH.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.EdtVALID_MONTH, "輸入日期格式YYY/MM/DD")
        Me.EdtVALID_MONTH.Visible = False
        '
        'EdtCOMPLETE_DATE
        '
        Me.EdtCOMPLETE_DATE.BackColor = System.Drawing.Color.Silver
        Me.EdtCOMPLETE_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCOMPLETE_DATE.Enabled = False
        Me.EdtCOMPLETE_DATE.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtCOMPLETE_DATE.Location = New System.Drawing.Point(994, 80)
        Me.EdtCOMPLETE_DATE.MaxLength = 7
        Me.EdtCOMPLETE_DATE.Name = "EdtCOMPLETE_DATE"
        Me.EdtCOMPLETE_DATE.Size = New System.Drawing.Size(130, 23)
        Me.EdtCOMPLETE_DATE.TabIndex = 74
        Me.ToolTip1.SetToolTip(Me.EdtCOMPLETE_DATE, "輸入日期格式YYYMMDD")
        Me.EdtCOMPLETE_DATE.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(514, 160)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 17)
        Me.Label20.TabIndex = 100
        Me.Label20.Text = "承攬手冊頁數"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label19.Location = New System.Drawing.Point(903, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 17)
        Me.Label19.TabIndex = 99
        Me.Label19.Text = "實際竣工日期"
        Me.Label19.Visible = False
        '
        'edtsign_date
        '
        Me.edtsign_date.BackColor = System.Drawing.Color.Silver
        Me.edtsign_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtsign_date.Enabled = False
        Me.edtsign_date.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtsign_date.Location = New System.Drawing.Point(361, 157)
        Me.edtsign_date.MaxLength = 7
        Me.edtsign_date.Name = "edtsign_date"
        Me.edtsign_date.Size = New System.Drawing.Size(130, 23)
        Me.edtsign_date.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.edtsign_date, "輸入日期格式YYYMMDD")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(295, 160)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 17)
        Me.Label18.TabIndex = 98
        Me.Label18.Text = "簽約日期"
        '
        'EdtPRICE1
        '
        Me.EdtPRICE1.BackColor = System.Drawing.Color.Silver
        Me.EdtPRICE1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtPRICE1.Enabled = False
        Me.EdtPRICE1.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtPRICE1.Location = New System.Drawing.Point(315, 334)
        Me.EdtPRICE1.MaxLength = 25
        Me.EdtPRICE1.Name = "EdtPRICE1"
        Me.EdtPRICE1.Size = New System.Drawing.Size(40, 23)
        Me.EdtPRICE1.TabIndex = 89
        Me.EdtPRICE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.EdtPRICE1, "輸入半形數字")
        Me.EdtPRICE1.Visible = False
        '
        'EdtUSE_INDEX_KEY
        '
        Me.EdtUSE_INDEX_KEY.BackColor = System.Drawing.Color.Silver
        Me.EdtUSE_INDEX_KEY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtUSE_INDEX_KEY.Enabled = False
        Me.EdtUSE_INDEX_KEY.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtUSE_INDEX_KEY.Location = New System.Drawing.Point(994, 138)
        Me.EdtUSE_INDEX_KEY.MaxLength = 20
        Me.EdtUSE_INDEX_KEY.Name = "EdtUSE_INDEX_KEY"
        Me.EdtUSE_INDEX_KEY.Size = New System.Drawing.Size(166, 23)
        Me.EdtUSE_INDEX_KEY.TabIndex = 90
        Me.EdtUSE_INDEX_KEY.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(537, 226)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 17)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "案件狀態"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label16.Location = New System.Drawing.Point(928, 137)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 17)
        Me.Label16.TabIndex = 95
        Me.Label16.Text = "使用執照"
        Me.Label16.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label15.Location = New System.Drawing.Point(512, 280)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 17)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "工程完工總價"
        '
        'CombFINISHED
        '
        Me.CombFINISHED.BackColor = System.Drawing.Color.Silver
        Me.CombFINISHED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombFINISHED.Enabled = False
        Me.CombFINISHED.FormattingEnabled = True
        Me.CombFINISHED.Items.AddRange(New Object() {"0-施工中", "1-竣工(未註記)", "2-竣工(已註記)", "3-終止工程"})
        Me.CombFINISHED.Location = New System.Drawing.Point(604, 252)
        Me.CombFINISHED.Name = "CombFINISHED"
        Me.CombFINISHED.Size = New System.Drawing.Size(166, 20)
        Me.CombFINISHED.TabIndex = 87
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label14.Location = New System.Drawing.Point(538, 252)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 17)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "完工狀態"
        '
        'edtmoney_e
        '
        Me.edtmoney_e.BackColor = System.Drawing.Color.Silver
        Me.edtmoney_e.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtmoney_e.Enabled = False
        Me.edtmoney_e.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtmoney_e.Location = New System.Drawing.Point(316, 307)
        Me.edtmoney_e.MaxLength = 25
        Me.edtmoney_e.Name = "edtmoney_e"
        Me.edtmoney_e.Size = New System.Drawing.Size(175, 23)
        Me.edtmoney_e.TabIndex = 92
        Me.edtmoney_e.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'edtmoney_d
        '
        Me.edtmoney_d.BackColor = System.Drawing.Color.Silver
        Me.edtmoney_d.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtmoney_d.Enabled = False
        Me.edtmoney_d.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtmoney_d.Location = New System.Drawing.Point(316, 278)
        Me.edtmoney_d.MaxLength = 25
        Me.edtmoney_d.Name = "edtmoney_d"
        Me.edtmoney_d.Size = New System.Drawing.Size(175, 23)
        Me.edtmoney_d.TabIndex = 84
        Me.edtmoney_d.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'edtmoney_c
        '
        Me.edtmoney_c.BackColor = System.Drawing.Color.Silver
        Me.edtmoney_c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtmoney_c.Enabled = False
        Me.edtmoney_c.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtmoney_c.Location = New System.Drawing.Point(316, 249)
        Me.edtmoney_c.MaxLength = 25
        Me.edtmoney_c.Name = "edtmoney_c"
        Me.edtmoney_c.Size = New System.Drawing.Size(175, 23)
        Me.edtmoney_c.TabIndex = 82
        Me.edtmoney_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.edtmoney_c, "輸入半形數字")
        '
        'edtmoney_b
        '
        Me.edtmoney_b.BackColor = System.Drawing.Color.Silver
        Me.edtmoney_b.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtmoney_b.Enabled = False
        Me.edtmoney_b.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtmoney_b.Location = New System.Drawing.Point(316, 220)
        Me.edtmoney_b.MaxLength = 25
        Me.edtmoney_b.Name = "edtmoney_b"
        Me.edtmoney_b.Size = New System.Drawing.Size(175, 23)
        Me.edtmoney_b.TabIndex = 80
        Me.edtmoney_b.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.edtmoney_b, "輸入半形數字")
        '
        'edtmoney_a
        '
        Me.edtmoney_a.BackColor = System.Drawing.Color.Silver
        Me.edtmoney_a.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtmoney_a.Enabled = False
        Me.edtmoney_a.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtmoney_a.Location = New System.Drawing.Point(316, 192)
        Me.edtmoney_a.MaxLength = 25
        Me.edtmoney_a.Name = "edtmoney_a"
        Me.edtmoney_a.Size = New System.Drawing.Size(175, 23)
        Me.edtmoney_a.TabIndex = 78
        Me.edtmoney_a.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.edtmoney_a, "輸入半形數字")
        '
        'edtpre_complete_date
        '
        Me.edtpre_complete_date.BackColor = System.Drawing.Color.Silver
        Me.edtpre_complete_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtpre_complete_date.Enabled = False
        Me.edtpre_complete_date.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtpre_complete_date.Location = New System.Drawing.Point(994, 51)
        Me.edtpre_complete_date.MaxLength = 7
        Me.edtpre_complete_date.Name = "edtpre_complete_date"
        Me.edtpre_complete_date.Size = New System.Drawing.Size(154, 23)
        Me.edtpre_complete_date.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.edtpre_complete_date, "輸入日期格式YYYMMDD")
        Me.edtpre_complete_date.Visible = False
        '
        'EdtP04_NAME
        '
        Me.EdtP04_NAME.BackColor = System.Drawing.Color.Silver
        Me.EdtP04_NAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtP04_NAME.Enabled = False
        Me.EdtP04_NAME.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtP04_NAME.Location = New System.Drawing.Point(109, 156)
        Me.EdtP04_NAME.MaxLength = 50
        Me.EdtP04_NAME.Name = "EdtP04_NAME"
        Me.EdtP04_NAME.Size = New System.Drawing.Size(154, 23)
        Me.EdtP04_NAME.TabIndex = 63
        '
        'edtcommence_date
        '
        Me.edtcommence_date.BackColor = System.Drawing.Color.Silver
        Me.edtcommence_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.edtcommence_date.Enabled = False
        Me.edtcommence_date.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edtcommence_date.Location = New System.Drawing.Point(994, 22)
        Me.edtcommence_date.MaxLength = 7
        Me.edtcommence_date.Name = "edtcommence_date"
        Me.edtcommence_date.Size = New System.Drawing.Size(154, 23)
        Me.edtcommence_date.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.edtcommence_date, "輸入日期格式YYYMMDD")
        Me.edtcommence_date.Visible = False
        '
        'EdtP01_NAME
        '
        Me.EdtP01_NAME.BackColor = System.Drawing.Color.Silver
        Me.EdtP01_NAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtP01_NAME.Enabled = False
        Me.EdtP01_NAME.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtP01_NAME.Location = New System.Drawing.Point(109, 127)
        Me.EdtP01_NAME.MaxLength = 50
        Me.EdtP01_NAME.Name = "EdtP01_NAME"
        Me.EdtP01_NAME.Size = New System.Drawing.Size(662, 23)
        Me.EdtP01_NAME.TabIndex = 62
        '
        'EdtWORKAREA
        '
        Me.EdtWORKAREA.BackColor = System.Drawing.Color.Silver
        Me.EdtWORKAREA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWORKAREA.Enabled = False
        Me.EdtWORKAREA.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWORKAREA.Location = New System.Drawing.Point(109, 67)
        Me.EdtWORKAREA.MaxLength = 50
        Me.EdtWORKAREA.Name = "EdtWORKAREA"
        Me.EdtWORKAREA.Size = New System.Drawing.Size(662, 23)
        Me.EdtWORKAREA.TabIndex = 60
        '
        'EdtWORKNAME
        '
        Me.EdtWORKNAME.BackColor = System.Drawing.Color.Silver
        Me.EdtWORKNAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWORKNAME.Enabled = False
        Me.EdtWORKNAME.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtWORKNAME.Location = New System.Drawing.Point(109, 38)
        Me.EdtWORKNAME.MaxLength = 90
        Me.EdtWORKNAME.Name = "EdtWORKNAME"
        Me.EdtWORKNAME.Size = New System.Drawing.Size(662, 23)
        Me.EdtWORKNAME.TabIndex = 59
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label13.Location = New System.Drawing.Point(170, 307)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 17)
        Me.Label13.TabIndex = 85
        Me.Label13.Text = "結餘金額（A-B-C-D）"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.Location = New System.Drawing.Point(201, 278)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 17)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "已估驗金額（D）"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(215, 249)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 17)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "轉交金額（C）"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(86, 217)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(224, 17)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "非屬營造業營業範圍之承攬金額（B）"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(215, 192)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 17)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "契約金額（A）"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.Location = New System.Drawing.Point(902, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 17)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "預定竣工日期"
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(56, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 17)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "承造人"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(928, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "開工日期"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(56, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 17)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "定作人"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(43, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 17)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "工程地點"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(43, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "工程名稱"
        '
        'CombFINISHEDc
        '
        Me.CombFINISHEDc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CombFINISHEDc.Enabled = False
        Me.CombFINISHEDc.Location = New System.Drawing.Point(721, 128)
        Me.CombFINISHEDc.Name = "CombFINISHEDc"
        Me.CombFINISHEDc.Size = New System.Drawing.Size(44, 22)
        Me.CombFINISHEDc.TabIndex = 106
        '
        'EdtSENDEDc
        '
        Me.EdtSENDEDc.BackColor = System.Drawing.Color.Silver
        Me.EdtSENDEDc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtSENDEDc.Enabled = False
        Me.EdtSENDEDc.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtSENDEDc.Location = New System.Drawing.Point(726, 127)
        Me.EdtSENDEDc.Name = "EdtSENDEDc"
        Me.EdtSENDEDc.Size = New System.Drawing.Size(39, 23)
        Me.EdtSENDEDc.TabIndex = 97
        '
        'EdtCLSUNI
        '
        Me.EdtCLSUNI.BackColor = System.Drawing.Color.Silver
        Me.EdtCLSUNI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCLSUNI.Enabled = False
        Me.EdtCLSUNI.Location = New System.Drawing.Point(110, 10)
        Me.EdtCLSUNI.Name = "EdtCLSUNI"
        Me.EdtCLSUNI.Size = New System.Drawing.Size(71, 22)
        Me.EdtCLSUNI.TabIndex = 105
        '
        'EdtSEQNO
        '
        Me.EdtSEQNO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtSEQNO.Enabled = False
        Me.EdtSEQNO.Location = New System.Drawing.Point(494, 128)
        Me.EdtSEQNO.Name = "EdtSEQNO"
        Me.EdtSEQNO.Size = New System.Drawing.Size(51, 22)
        Me.EdtSEQNO.TabIndex = 104
        '
        'EdtCLSYY
        '
        Me.EdtCLSYY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCLSYY.Enabled = False
        Me.EdtCLSYY.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtCLSYY.Location = New System.Drawing.Point(555, 127)
        Me.EdtCLSYY.Name = "EdtCLSYY"
        Me.EdtCLSYY.Size = New System.Drawing.Size(60, 23)
        Me.EdtCLSYY.TabIndex = 91
        '
        'EdtCLSUNI_NAME
        '
        Me.EdtCLSUNI_NAME.BackColor = System.Drawing.Color.Silver
        Me.EdtCLSUNI_NAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCLSUNI_NAME.Enabled = False
        Me.EdtCLSUNI_NAME.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EdtCLSUNI_NAME.Location = New System.Drawing.Point(187, 9)
        Me.EdtCLSUNI_NAME.Name = "EdtCLSUNI_NAME"
        Me.EdtCLSUNI_NAME.Size = New System.Drawing.Size(584, 23)
        Me.EdtCLSUNI_NAME.TabIndex = 88
        '
        'EdtWorkUSERID
        '
        Me.EdtWorkUSERID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtWorkUSERID.Enabled = False
        Me.EdtWorkUSERID.Location = New System.Drawing.Point(605, 127)
        Me.EdtWorkUSERID.Name = "EdtWorkUSERID"
        Me.EdtWorkUSERID.Size = New System.Drawing.Size(100, 22)
        Me.EdtWorkUSERID.TabIndex = 103
        '
        'CombCLSNATUREc
        '
        Me.CombCLSNATUREc.BackColor = System.Drawing.Color.Silver
        Me.CombCLSNATUREc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CombCLSNATUREc.Enabled = False
        Me.CombCLSNATUREc.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CombCLSNATUREc.Location = New System.Drawing.Point(695, 98)
        Me.CombCLSNATUREc.MaxLength = 100
        Me.CombCLSNATUREc.Name = "CombCLSNATUREc"
        Me.CombCLSNATUREc.Size = New System.Drawing.Size(50, 23)
        Me.CombCLSNATUREc.TabIndex = 110
        '
        'EdtCASENO
        '
        Me.EdtCASENO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EdtCASENO.Enabled = False
        Me.EdtCASENO.Location = New System.Drawing.Point(285, 99)
        Me.EdtCASENO.Name = "EdtCASENO"
        Me.EdtCASENO.Size = New System.Drawing.Size(167, 22)
        Me.EdtCASENO.TabIndex = 102
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 10
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 450)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(919, 224)
        Me.Panel2.TabIndex = 59
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.ColumnHeadersHeight = 20
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(919, 224)
        Me.DataGridView1.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'BalloonTip1
        '
        Me.BalloonTip1.AutoCloseTimeOut = 60
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.White
        Me.LinkLabel2.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel2.Font = New System.Drawing.Font("新細明體", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Magenta
        Me.LinkLabel2.Location = New System.Drawing.Point(16, 334)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(187, 29)
        Me.LinkLabel2.TabIndex = 127
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "操作步驟說明"
        '
        'frmnvociWork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(919, 674)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmnvociWork"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "營造業承攬工程主畫面"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
