<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDataFolder = New System.Windows.Forms.Label()
        Me.btnChangeFolder = New System.Windows.Forms.Button()
        Me.fbdFileLocationSelect = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnChangeSave = New System.Windows.Forms.Button()
        Me.cbbPhName = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPhChange = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLoad_Shi = New System.Windows.Forms.Label()
        Me.lblLoad_Gai = New System.Windows.Forms.Label()
        Me.lblLoad_Inj = New System.Windows.Forms.Label()
        Me.lblLoad_Nai = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblNHI_Gai = New System.Windows.Forms.Label()
        Me.lblNHI_Shi = New System.Windows.Forms.Label()
        Me.lblNHI_Nai = New System.Windows.Forms.Label()
        Me.lblNHI_Inj = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblNhiDataDate = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pgbBar = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnNHIload = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPeriodUpdate = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rbnCSV = New System.Windows.Forms.RadioButton()
        Me.rbnExcel = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBack.Location = New System.Drawing.Point(1011, 36)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(243, 70)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'lblExplanation
        '
        Me.lblExplanation.AutoSize = True
        Me.lblExplanation.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation.Location = New System.Drawing.Point(274, 127)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(247, 38)
        Me.lblExplanation.TabIndex = 70
        Me.lblExplanation.Text = "lblExplanation"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHelp.Location = New System.Drawing.Point(740, 38)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(241, 68)
        Me.btnHelp.TabIndex = 69
        Me.btnHelp.Text = "ヘルプ"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo_LLL
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(235, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 27)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "現在のデータフォルダ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(31, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 27)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "表示基準薬局"
        '
        'lblDataFolder
        '
        Me.lblDataFolder.AutoSize = True
        Me.lblDataFolder.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataFolder.Location = New System.Drawing.Point(297, 24)
        Me.lblDataFolder.Name = "lblDataFolder"
        Me.lblDataFolder.Size = New System.Drawing.Size(161, 27)
        Me.lblDataFolder.TabIndex = 76
        Me.lblDataFolder.Text = "lblDataFolder"
        '
        'btnChangeFolder
        '
        Me.btnChangeFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnChangeFolder.Location = New System.Drawing.Point(584, 73)
        Me.btnChangeFolder.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnChangeFolder.Name = "btnChangeFolder"
        Me.btnChangeFolder.Size = New System.Drawing.Size(243, 59)
        Me.btnChangeFolder.TabIndex = 77
        Me.btnChangeFolder.Text = "データフォルダ 選択"
        Me.btnChangeFolder.UseVisualStyleBackColor = False
        '
        'btnChangeSave
        '
        Me.btnChangeSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnChangeSave.Location = New System.Drawing.Point(846, 73)
        Me.btnChangeSave.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnChangeSave.Name = "btnChangeSave"
        Me.btnChangeSave.Size = New System.Drawing.Size(243, 59)
        Me.btnChangeSave.TabIndex = 78
        Me.btnChangeSave.Text = "変更 保存"
        Me.btnChangeSave.UseVisualStyleBackColor = False
        '
        'cbbPhName
        '
        Me.cbbPhName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPhName.FormattingEnabled = True
        Me.cbbPhName.Location = New System.Drawing.Point(313, 24)
        Me.cbbPhName.Name = "cbbPhName"
        Me.cbbPhName.Size = New System.Drawing.Size(302, 32)
        Me.cbbPhName.TabIndex = 79
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnChangeSave)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblDataFolder)
        Me.Panel1.Controls.Add(Me.btnChangeFolder)
        Me.Panel1.Location = New System.Drawing.Point(79, 220)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1140, 167)
        Me.Panel1.TabIndex = 80
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnPhChange)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cbbPhName)
        Me.Panel2.Location = New System.Drawing.Point(79, 440)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1140, 88)
        Me.Panel2.TabIndex = 81
        '
        'btnPhChange
        '
        Me.btnPhChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPhChange.Location = New System.Drawing.Point(846, 14)
        Me.btnPhChange.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnPhChange.Name = "btnPhChange"
        Me.btnPhChange.Size = New System.Drawing.Size(243, 59)
        Me.btnPhChange.TabIndex = 80
        Me.btnPhChange.Text = "変更 保存"
        Me.btnPhChange.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(76, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(325, 24)
        Me.Label5.TabIndex = 82
        Me.Label5.Text = "Net α データ読込フォルダの変更"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(76, 413)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(284, 24)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "表示基準薬局(自局)の変更"
        '
        'lblLoad_Shi
        '
        Me.lblLoad_Shi.AutoSize = True
        Me.lblLoad_Shi.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad_Shi.ForeColor = System.Drawing.Color.Blue
        Me.lblLoad_Shi.Location = New System.Drawing.Point(524, 216)
        Me.lblLoad_Shi.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblLoad_Shi.Name = "lblLoad_Shi"
        Me.lblLoad_Shi.Size = New System.Drawing.Size(85, 24)
        Me.lblLoad_Shi.TabIndex = 96
        Me.lblLoad_Shi.Text = "読込可"
        Me.lblLoad_Shi.Visible = False
        '
        'lblLoad_Gai
        '
        Me.lblLoad_Gai.AutoSize = True
        Me.lblLoad_Gai.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad_Gai.ForeColor = System.Drawing.Color.Blue
        Me.lblLoad_Gai.Location = New System.Drawing.Point(524, 176)
        Me.lblLoad_Gai.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblLoad_Gai.Name = "lblLoad_Gai"
        Me.lblLoad_Gai.Size = New System.Drawing.Size(85, 24)
        Me.lblLoad_Gai.TabIndex = 95
        Me.lblLoad_Gai.Text = "読込可"
        Me.lblLoad_Gai.Visible = False
        '
        'lblLoad_Inj
        '
        Me.lblLoad_Inj.AutoSize = True
        Me.lblLoad_Inj.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad_Inj.ForeColor = System.Drawing.Color.Blue
        Me.lblLoad_Inj.Location = New System.Drawing.Point(524, 136)
        Me.lblLoad_Inj.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblLoad_Inj.Name = "lblLoad_Inj"
        Me.lblLoad_Inj.Size = New System.Drawing.Size(85, 24)
        Me.lblLoad_Inj.TabIndex = 94
        Me.lblLoad_Inj.Text = "読込可"
        Me.lblLoad_Inj.Visible = False
        '
        'lblLoad_Nai
        '
        Me.lblLoad_Nai.AutoSize = True
        Me.lblLoad_Nai.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad_Nai.ForeColor = System.Drawing.Color.Blue
        Me.lblLoad_Nai.Location = New System.Drawing.Point(524, 96)
        Me.lblLoad_Nai.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblLoad_Nai.Name = "lblLoad_Nai"
        Me.lblLoad_Nai.Size = New System.Drawing.Size(85, 24)
        Me.lblLoad_Nai.TabIndex = 93
        Me.lblLoad_Nai.Text = "読込可"
        Me.lblLoad_Nai.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(31, 58)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 27)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "薬価基準"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(69, 216)
        Me.Label12.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 24)
        Me.Label12.TabIndex = 91
        Me.Label12.Text = "歯科用薬剤"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(69, 96)
        Me.Label11.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 24)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "内用薬"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(69, 136)
        Me.Label10.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 24)
        Me.Label10.TabIndex = 89
        Me.Label10.Text = "注射薬"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(69, 176)
        Me.Label9.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 24)
        Me.Label9.TabIndex = 88
        Me.Label9.Text = "外用薬"
        '
        'lblNHI_Gai
        '
        Me.lblNHI_Gai.AutoSize = True
        Me.lblNHI_Gai.ForeColor = System.Drawing.Color.Red
        Me.lblNHI_Gai.Location = New System.Drawing.Point(232, 176)
        Me.lblNHI_Gai.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblNHI_Gai.Name = "lblNHI_Gai"
        Me.lblNHI_Gai.Size = New System.Drawing.Size(262, 24)
        Me.lblNHI_Gai.TabIndex = 87
        Me.lblNHI_Gai.Text = "「薬価ファイル」がありません"
        '
        'lblNHI_Shi
        '
        Me.lblNHI_Shi.AutoSize = True
        Me.lblNHI_Shi.ForeColor = System.Drawing.Color.Red
        Me.lblNHI_Shi.Location = New System.Drawing.Point(232, 216)
        Me.lblNHI_Shi.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblNHI_Shi.Name = "lblNHI_Shi"
        Me.lblNHI_Shi.Size = New System.Drawing.Size(262, 24)
        Me.lblNHI_Shi.TabIndex = 86
        Me.lblNHI_Shi.Text = "「薬価ファイル」がありません"
        '
        'lblNHI_Nai
        '
        Me.lblNHI_Nai.AutoSize = True
        Me.lblNHI_Nai.ForeColor = System.Drawing.Color.Red
        Me.lblNHI_Nai.Location = New System.Drawing.Point(232, 96)
        Me.lblNHI_Nai.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblNHI_Nai.Name = "lblNHI_Nai"
        Me.lblNHI_Nai.Size = New System.Drawing.Size(262, 24)
        Me.lblNHI_Nai.TabIndex = 85
        Me.lblNHI_Nai.Text = "「薬価ファイル」がありません"
        '
        'lblNHI_Inj
        '
        Me.lblNHI_Inj.AutoSize = True
        Me.lblNHI_Inj.ForeColor = System.Drawing.Color.Red
        Me.lblNHI_Inj.Location = New System.Drawing.Point(232, 136)
        Me.lblNHI_Inj.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblNHI_Inj.Name = "lblNHI_Inj"
        Me.lblNHI_Inj.Size = New System.Drawing.Size(262, 24)
        Me.lblNHI_Inj.TabIndex = 84
        Me.lblNHI_Inj.Text = "「薬価ファイル」がありません"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lblNhiDataDate)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.pgbBar)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.btnNHIload)
        Me.Panel3.Controls.Add(Me.lblNHI_Gai)
        Me.Panel3.Controls.Add(Me.lblLoad_Shi)
        Me.Panel3.Controls.Add(Me.lblNHI_Inj)
        Me.Panel3.Controls.Add(Me.lblLoad_Gai)
        Me.Panel3.Controls.Add(Me.lblNHI_Nai)
        Me.Panel3.Controls.Add(Me.lblLoad_Inj)
        Me.Panel3.Controls.Add(Me.lblNHI_Shi)
        Me.Panel3.Controls.Add(Me.lblLoad_Nai)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Location = New System.Drawing.Point(80, 809)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1139, 342)
        Me.Panel3.TabIndex = 97
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(720, 91)
        Me.Label13.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 24)
        Me.Label13.TabIndex = 103
        Me.Label13.Text = "薬価基準"
        '
        'lblNhiDataDate
        '
        Me.lblNhiDataDate.AutoSize = True
        Me.lblNhiDataDate.Location = New System.Drawing.Point(765, 115)
        Me.lblNhiDataDate.Name = "lblNhiDataDate"
        Me.lblNhiDataDate.Size = New System.Drawing.Size(157, 24)
        Me.lblNhiDataDate.TabIndex = 102
        Me.lblNhiDataDate.Text = "lblNhiDataDate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(163, 282)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(209, 24)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "薬価基準 読込進行"
        '
        'pgbBar
        '
        Me.pgbBar.Location = New System.Drawing.Point(404, 273)
        Me.pgbBar.Name = "pgbBar"
        Me.pgbBar.Size = New System.Drawing.Size(615, 43)
        Me.pgbBar.TabIndex = 100
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(232, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(809, 24)
        Me.Label8.TabIndex = 99
        Me.Label8.Text = "薬価基準データは、ドライブCの「YosoZaiko」内「薬価基準」フォルダに保管してください。"
        '
        'btnNHIload
        '
        Me.btnNHIload.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNHIload.Enabled = False
        Me.btnNHIload.Location = New System.Drawing.Point(845, 159)
        Me.btnNHIload.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnNHIload.Name = "btnNHIload"
        Me.btnNHIload.Size = New System.Drawing.Size(243, 59)
        Me.btnNHIload.TabIndex = 97
        Me.btnNHIload.Text = "薬価データ 読込"
        Me.btnNHIload.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(76, 782)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 24)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "薬価基準データの読込"
        '
        'btnPeriodUpdate
        '
        Me.btnPeriodUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPeriodUpdate.Location = New System.Drawing.Point(976, 694)
        Me.btnPeriodUpdate.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnPeriodUpdate.Name = "btnPeriodUpdate"
        Me.btnPeriodUpdate.Size = New System.Drawing.Size(243, 59)
        Me.btnPeriodUpdate.TabIndex = 99
        Me.btnPeriodUpdate.Text = "利用期限更新"
        Me.btnPeriodUpdate.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbnCSV)
        Me.Panel4.Controls.Add(Me.rbnExcel)
        Me.Panel4.Location = New System.Drawing.Point(79, 585)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1140, 83)
        Me.Panel4.TabIndex = 100
        '
        'rbnCSV
        '
        Me.rbnCSV.AutoSize = True
        Me.rbnCSV.Location = New System.Drawing.Point(338, 23)
        Me.rbnCSV.Name = "rbnCSV"
        Me.rbnCSV.Size = New System.Drawing.Size(157, 28)
        Me.rbnCSV.TabIndex = 102
        Me.rbnCSV.Text = "EXCEL なし"
        Me.rbnCSV.UseVisualStyleBackColor = True
        '
        'rbnExcel
        '
        Me.rbnExcel.AutoSize = True
        Me.rbnExcel.Location = New System.Drawing.Point(52, 23)
        Me.rbnExcel.Name = "rbnExcel"
        Me.rbnExcel.Size = New System.Drawing.Size(246, 28)
        Me.rbnExcel.TabIndex = 103
        Me.rbnExcel.Text = "EXCELインストール済"
        Me.rbnExcel.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(75, 558)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(149, 24)
        Me.Label15.TabIndex = 101
        Me.Label15.Text = "EXCELの確認"
        '
        'DataOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1348, 1201)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.btnPeriodUpdate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "DataOption"
        Me.Text = "オプション設定"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDataFolder As System.Windows.Forms.Label
    Friend WithEvents btnChangeFolder As System.Windows.Forms.Button
    Friend WithEvents fbdFileLocationSelect As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnChangeSave As System.Windows.Forms.Button
    Friend WithEvents cbbPhName As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLoad_Shi As System.Windows.Forms.Label
    Friend WithEvents lblLoad_Gai As System.Windows.Forms.Label
    Friend WithEvents lblLoad_Inj As System.Windows.Forms.Label
    Friend WithEvents lblLoad_Nai As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblNHI_Gai As System.Windows.Forms.Label
    Friend WithEvents lblNHI_Shi As System.Windows.Forms.Label
    Friend WithEvents lblNHI_Nai As System.Windows.Forms.Label
    Friend WithEvents lblNHI_Inj As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnNHIload As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPhChange As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pgbBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblNhiDataDate As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnPeriodUpdate As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbnCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rbnExcel As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
