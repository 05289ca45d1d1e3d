<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrdSearch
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.lblDataTerm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCaution = New System.Windows.Forms.Label()
        Me.btnExcelOut = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo_LLL
        Me.PictureBox1.Location = New System.Drawing.Point(1, -2)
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
        Me.lblExplanation.Location = New System.Drawing.Point(1119, 146)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(247, 38)
        Me.lblExplanation.TabIndex = 66
        Me.lblExplanation.Text = "lblExplanation"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHelp.Location = New System.Drawing.Point(1467, 34)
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
        Me.btnBack.Location = New System.Drawing.Point(1760, 34)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(243, 70)
        Me.btnBack.TabIndex = 67
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(62, 146)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 24)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "品目検索"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSearch.Location = New System.Drawing.Point(678, 72)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(258, 67)
        Me.btnSearch.TabIndex = 69
        Me.btnSearch.Text = "検索/表示 実行"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtSearch
        '
        Me.txtSearch.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txtSearch.Location = New System.Drawing.Point(182, 140)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(326, 31)
        Me.txtSearch.TabIndex = 68
        '
        'lblDataTerm
        '
        Me.lblDataTerm.AutoSize = True
        Me.lblDataTerm.Location = New System.Drawing.Point(2103, 186)
        Me.lblDataTerm.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblDataTerm.Name = "lblDataTerm"
        Me.lblDataTerm.Size = New System.Drawing.Size(130, 24)
        Me.lblDataTerm.TabIndex = 73
        Me.lblDataTerm.Text = "lblDataTerm"
        Me.lblDataTerm.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1984, 184)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 24)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "在庫状況 : "
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Location = New System.Drawing.Point(36, 221)
        Me.dgvData.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.Size = New System.Drawing.Size(2296, 1149)
        Me.dgvData.TabIndex = 71
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1095, 614)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 24)
        Me.Label3.TabIndex = 74
        '
        'lblCaution
        '
        Me.lblCaution.AutoSize = True
        Me.lblCaution.ForeColor = System.Drawing.Color.Red
        Me.lblCaution.Location = New System.Drawing.Point(162, 186)
        Me.lblCaution.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblCaution.Name = "lblCaution"
        Me.lblCaution.Size = New System.Drawing.Size(108, 24)
        Me.lblCaution.TabIndex = 75
        Me.lblCaution.Text = "lblCaution"
        Me.lblCaution.Visible = False
        '
        'btnExcelOut
        '
        Me.btnExcelOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnExcelOut.Enabled = False
        Me.btnExcelOut.Location = New System.Drawing.Point(678, 152)
        Me.btnExcelOut.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnExcelOut.Name = "btnExcelOut"
        Me.btnExcelOut.Size = New System.Drawing.Size(258, 58)
        Me.btnExcelOut.TabIndex = 93
        Me.btnExcelOut.Text = "btnExcelOut"
        Me.btnExcelOut.UseVisualStyleBackColor = False
        '
        'PrdSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(2500, 1385)
        Me.Controls.Add(Me.btnExcelOut)
        Me.Controls.Add(Me.lblCaution)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDataTerm)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgvData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "PrdSearch"
        Me.Text = "在庫、処方量 検索"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents lblDataTerm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCaution As System.Windows.Forms.Label
    Friend WithEvents btnExcelOut As System.Windows.Forms.Button
End Class
