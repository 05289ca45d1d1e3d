<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvSearch
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドして、コンポーネントのリストをクリーンアップします。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblCaution = New System.Windows.Forms.Label()
        Me.lblDataTerm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbn03M = New System.Windows.Forms.RadioButton()
        Me.rbn12M = New System.Windows.Forms.RadioButton()
        Me.rbn09M = New System.Windows.Forms.RadioButton()
        Me.rbn06M = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbPhName = New System.Windows.Forms.ComboBox()
        Me.btnExcelOut = New System.Windows.Forms.Button()
        Me.btnMainasuInv = New System.Windows.Forms.Button()
        Me.lblButtonStatus = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo_LLL
        Me.PictureBox1.Location = New System.Drawing.Point(0, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(235, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 64
        Me.PictureBox1.TabStop = False
        '
        'lblExplanation
        '
        Me.lblExplanation.AutoSize = True
        Me.lblExplanation.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation.Location = New System.Drawing.Point(1564, 124)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(247, 38)
        Me.lblExplanation.TabIndex = 66
        Me.lblExplanation.Text = "lblExplanation"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHelp.Location = New System.Drawing.Point(1678, 25)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(241, 68)
        Me.btnHelp.TabIndex = 65
        Me.btnHelp.Text = "ヘルプ"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBack.Location = New System.Drawing.Point(1985, 25)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(243, 70)
        Me.btnBack.TabIndex = 67
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'lblCaution
        '
        Me.lblCaution.AutoSize = True
        Me.lblCaution.ForeColor = System.Drawing.Color.Red
        Me.lblCaution.Location = New System.Drawing.Point(99, 187)
        Me.lblCaution.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblCaution.Name = "lblCaution"
        Me.lblCaution.Size = New System.Drawing.Size(108, 24)
        Me.lblCaution.TabIndex = 83
        Me.lblCaution.Text = "lblCaution"
        Me.lblCaution.Visible = False
        '
        'lblDataTerm
        '
        Me.lblDataTerm.AutoSize = True
        Me.lblDataTerm.Location = New System.Drawing.Point(2023, 180)
        Me.lblDataTerm.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblDataTerm.Name = "lblDataTerm"
        Me.lblDataTerm.Size = New System.Drawing.Size(130, 24)
        Me.lblDataTerm.TabIndex = 82
        Me.lblDataTerm.Text = "lblDataTerm"
        Me.lblDataTerm.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1904, 178)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 24)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "在庫状況 : "
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvData.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvData.Location = New System.Drawing.Point(37, 217)
        Me.dgvData.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.dgvData.Name = "dgvData"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvData.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.Size = New System.Drawing.Size(2296, 1114)
        Me.dgvData.TabIndex = 80
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSearch.Location = New System.Drawing.Point(1033, 75)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(258, 58)
        Me.btnSearch.TabIndex = 78
        Me.btnSearch.Text = "処方なし 検索/表示"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(797, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(161, 24)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "検索店舗 選択"
        '
        'rbn03M
        '
        Me.rbn03M.AutoSize = True
        Me.rbn03M.Location = New System.Drawing.Point(11, 18)
        Me.rbn03M.Name = "rbn03M"
        Me.rbn03M.Size = New System.Drawing.Size(97, 28)
        Me.rbn03M.TabIndex = 85
        Me.rbn03M.Text = "3か月"
        Me.rbn03M.UseVisualStyleBackColor = True
        '
        'rbn12M
        '
        Me.rbn12M.AutoSize = True
        Me.rbn12M.Location = New System.Drawing.Point(341, 18)
        Me.rbn12M.Name = "rbn12M"
        Me.rbn12M.Size = New System.Drawing.Size(109, 28)
        Me.rbn12M.TabIndex = 86
        Me.rbn12M.Text = "12か月"
        Me.rbn12M.UseVisualStyleBackColor = True
        '
        'rbn09M
        '
        Me.rbn09M.AutoSize = True
        Me.rbn09M.Location = New System.Drawing.Point(238, 18)
        Me.rbn09M.Name = "rbn09M"
        Me.rbn09M.Size = New System.Drawing.Size(97, 28)
        Me.rbn09M.TabIndex = 87
        Me.rbn09M.Text = "9か月"
        Me.rbn09M.UseVisualStyleBackColor = True
        '
        'rbn06M
        '
        Me.rbn06M.AutoSize = True
        Me.rbn06M.Checked = True
        Me.rbn06M.Location = New System.Drawing.Point(125, 19)
        Me.rbn06M.Name = "rbn06M"
        Me.rbn06M.Size = New System.Drawing.Size(97, 28)
        Me.rbn06M.TabIndex = 88
        Me.rbn06M.TabStop = True
        Me.rbn06M.Text = "6か月"
        Me.rbn06M.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbn03M)
        Me.GroupBox1.Controls.Add(Me.rbn12M)
        Me.GroupBox1.Controls.Add(Me.rbn09M)
        Me.GroupBox1.Controls.Add(Me.rbn06M)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(554, 86)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(469, 58)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(389, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 24)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "処方なし 期間"
        '
        'cbbPhName
        '
        Me.cbbPhName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPhName.FormattingEnabled = True
        Me.cbbPhName.Location = New System.Drawing.Point(987, 27)
        Me.cbbPhName.Name = "cbbPhName"
        Me.cbbPhName.Size = New System.Drawing.Size(302, 32)
        Me.cbbPhName.TabIndex = 91
        '
        'btnExcelOut
        '
        Me.btnExcelOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnExcelOut.Enabled = False
        Me.btnExcelOut.Location = New System.Drawing.Point(1305, 107)
        Me.btnExcelOut.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnExcelOut.Name = "btnExcelOut"
        Me.btnExcelOut.Size = New System.Drawing.Size(245, 55)
        Me.btnExcelOut.TabIndex = 92
        Me.btnExcelOut.Text = "btnExcelOut"
        Me.btnExcelOut.UseVisualStyleBackColor = False
        '
        'btnMainasuInv
        '
        Me.btnMainasuInv.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnMainasuInv.Location = New System.Drawing.Point(1033, 145)
        Me.btnMainasuInv.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnMainasuInv.Name = "btnMainasuInv"
        Me.btnMainasuInv.Size = New System.Drawing.Size(258, 58)
        Me.btnMainasuInv.TabIndex = 93
        Me.btnMainasuInv.Text = "マイナス在庫 検索"
        Me.btnMainasuInv.UseVisualStyleBackColor = False
        '
        'lblButtonStatus
        '
        Me.lblButtonStatus.AutoSize = True
        Me.lblButtonStatus.Location = New System.Drawing.Point(2236, 140)
        Me.lblButtonStatus.Name = "lblButtonStatus"
        Me.lblButtonStatus.Size = New System.Drawing.Size(163, 24)
        Me.lblButtonStatus.TabIndex = 94
        Me.lblButtonStatus.Text = "lblButtonStatus"
        Me.lblButtonStatus.Visible = False
        '
        'InvSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(2394, 1323)
        Me.Controls.Add(Me.lblButtonStatus)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnMainasuInv)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbbPhName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnExcelOut)
        Me.Controls.Add(Me.lblCaution)
        Me.Controls.Add(Me.lblDataTerm)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgvData)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "InvSearch"
        Me.Text = "不動在庫、マイナス在庫検索"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblCaution As System.Windows.Forms.Label
    Friend WithEvents lblDataTerm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbn03M As System.Windows.Forms.RadioButton
    Friend WithEvents rbn12M As System.Windows.Forms.RadioButton
    Friend WithEvents rbn09M As System.Windows.Forms.RadioButton
    Friend WithEvents rbn06M As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbPhName As System.Windows.Forms.ComboBox
    Friend WithEvents btnExcelOut As System.Windows.Forms.Button
    Friend WithEvents btnMainasuInv As System.Windows.Forms.Button
    Friend WithEvents lblButtonStatus As System.Windows.Forms.Label
End Class
