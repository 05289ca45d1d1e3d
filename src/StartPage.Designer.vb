<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartPage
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
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lblUsingPeriod = New System.Windows.Forms.Label()
        Me.lblCaution = New System.Windows.Forms.Label()
        Me.btnPrdSearch = New System.Windows.Forms.Button()
        Me.btnNotRxPrd = New System.Windows.Forms.Button()
        Me.btnDataLoad = New System.Windows.Forms.Button()
        Me.btnDataOption = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNhiDataDate = New System.Windows.Forms.Label()
        Me.lblErrNo = New System.Windows.Forms.Label()
        Me.lblTryFlag = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo_LLL
        Me.PictureBox1.Location = New System.Drawing.Point(1, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(235, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblExplanation
        '
        Me.lblExplanation.AutoSize = True
        Me.lblExplanation.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation.Location = New System.Drawing.Point(560, 146)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(247, 38)
        Me.lblExplanation.TabIndex = 1
        Me.lblExplanation.Text = "lblExplanation"
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnEnd.Location = New System.Drawing.Point(1000, 34)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(243, 70)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'lblUsingPeriod
        '
        Me.lblUsingPeriod.AutoSize = True
        Me.lblUsingPeriod.Location = New System.Drawing.Point(62, 120)
        Me.lblUsingPeriod.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblUsingPeriod.Name = "lblUsingPeriod"
        Me.lblUsingPeriod.Size = New System.Drawing.Size(120, 24)
        Me.lblUsingPeriod.TabIndex = 3
        Me.lblUsingPeriod.Text = "利用期限："
        '
        'lblCaution
        '
        Me.lblCaution.AutoSize = True
        Me.lblCaution.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaution.ForeColor = System.Drawing.Color.Red
        Me.lblCaution.Location = New System.Drawing.Point(62, 170)
        Me.lblCaution.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblCaution.Name = "lblCaution"
        Me.lblCaution.Size = New System.Drawing.Size(108, 33)
        Me.lblCaution.TabIndex = 4
        Me.lblCaution.Text = "lblCaution"
        Me.lblCaution.Visible = False
        '
        'btnPrdSearch
        '
        Me.btnPrdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPrdSearch.Location = New System.Drawing.Point(62, 240)
        Me.btnPrdSearch.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnPrdSearch.Name = "btnPrdSearch"
        Me.btnPrdSearch.Size = New System.Drawing.Size(520, 90)
        Me.btnPrdSearch.TabIndex = 5
        Me.btnPrdSearch.Text = "在庫、処方量 検索"
        Me.btnPrdSearch.UseVisualStyleBackColor = False
        '
        'btnNotRxPrd
        '
        Me.btnNotRxPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNotRxPrd.Location = New System.Drawing.Point(62, 360)
        Me.btnNotRxPrd.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnNotRxPrd.Name = "btnNotRxPrd"
        Me.btnNotRxPrd.Size = New System.Drawing.Size(520, 90)
        Me.btnNotRxPrd.TabIndex = 6
        Me.btnNotRxPrd.Text = "不動在庫、マイナス在庫検索"
        Me.btnNotRxPrd.UseVisualStyleBackColor = False
        '
        'btnDataLoad
        '
        Me.btnDataLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDataLoad.Location = New System.Drawing.Point(62, 480)
        Me.btnDataLoad.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnDataLoad.Name = "btnDataLoad"
        Me.btnDataLoad.Size = New System.Drawing.Size(520, 90)
        Me.btnDataLoad.TabIndex = 7
        Me.btnDataLoad.Text = "Net-α データ読込"
        Me.btnDataLoad.UseVisualStyleBackColor = False
        '
        'btnDataOption
        '
        Me.btnDataOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDataOption.Location = New System.Drawing.Point(62, 600)
        Me.btnDataOption.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnDataOption.Name = "btnDataOption"
        Me.btnDataOption.Size = New System.Drawing.Size(520, 90)
        Me.btnDataOption.TabIndex = 8
        Me.btnDataOption.Text = "オプション設定"
        Me.btnDataOption.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(640, 630)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 24)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "薬価基準"
        '
        'lblNhiDataDate
        '
        Me.lblNhiDataDate.AutoSize = True
        Me.lblNhiDataDate.Location = New System.Drawing.Point(760, 630)
        Me.lblNhiDataDate.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblNhiDataDate.Name = "lblNhiDataDate"
        Me.lblNhiDataDate.Size = New System.Drawing.Size(160, 24)
        Me.lblNhiDataDate.TabIndex = 10
        Me.lblNhiDataDate.Text = "lblNhiDataDate"
        '
        'lblErrNo
        '
        Me.lblErrNo.AutoSize = True
        Me.lblErrNo.Location = New System.Drawing.Point(1100, 780)
        Me.lblErrNo.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblErrNo.Name = "lblErrNo"
        Me.lblErrNo.Size = New System.Drawing.Size(22, 24)
        Me.lblErrNo.TabIndex = 11
        Me.lblErrNo.Text = "0"
        Me.lblErrNo.Visible = False
        '
        'lblTryFlag
        '
        Me.lblTryFlag.AutoSize = True
        Me.lblTryFlag.Location = New System.Drawing.Point(1160, 780)
        Me.lblTryFlag.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblTryFlag.Name = "lblTryFlag"
        Me.lblTryFlag.Size = New System.Drawing.Size(34, 24)
        Me.lblTryFlag.TabIndex = 12
        Me.lblTryFlag.Text = "No"
        Me.lblTryFlag.Visible = False
        '
        'StartPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1400, 900)
        Me.Controls.Add(Me.lblTryFlag)
        Me.Controls.Add(Me.lblErrNo)
        Me.Controls.Add(Me.lblNhiDataDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDataOption)
        Me.Controls.Add(Me.btnDataLoad)
        Me.Controls.Add(Me.btnNotRxPrd)
        Me.Controls.Add(Me.btnPrdSearch)
        Me.Controls.Add(Me.lblCaution)
        Me.Controls.Add(Me.lblUsingPeriod)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "StartPage"
        Me.Text = "YosoZaiko"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents lblUsingPeriod As System.Windows.Forms.Label
    Friend WithEvents lblCaution As System.Windows.Forms.Label
    Friend WithEvents btnPrdSearch As System.Windows.Forms.Button
    Friend WithEvents btnNotRxPrd As System.Windows.Forms.Button
    Friend WithEvents btnDataLoad As System.Windows.Forms.Button
    Friend WithEvents btnDataOption As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNhiDataDate As System.Windows.Forms.Label
    Friend WithEvents lblErrNo As System.Windows.Forms.Label
    Friend WithEvents lblTryFlag As System.Windows.Forms.Label
End Class
