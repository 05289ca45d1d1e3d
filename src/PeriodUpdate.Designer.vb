<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PeriodUpdate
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
        Me.btnPeriodUpdate = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtUpdateCode_D = New System.Windows.Forms.TextBox()
        Me.txtUpdateCode_C = New System.Windows.Forms.TextBox()
        Me.txtUpdateCode_B = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtUpdateCode_A = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblAcc05 = New System.Windows.Forms.Label()
        Me.lblAcc04 = New System.Windows.Forms.Label()
        Me.lblAcc03 = New System.Windows.Forms.Label()
        Me.lblAcc02 = New System.Windows.Forms.Label()
        Me.lblAcc01 = New System.Windows.Forms.Label()
        Me.lblKeikoku = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBack.Location = New System.Drawing.Point(1015, 29)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(243, 70)
        Me.btnBack.TabIndex = 71
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'lblExplanation
        '
        Me.lblExplanation.AutoSize = True
        Me.lblExplanation.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation.Location = New System.Drawing.Point(278, 120)
        Me.lblExplanation.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(247, 38)
        Me.lblExplanation.TabIndex = 74
        Me.lblExplanation.Text = "lblExplanation"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHelp.Location = New System.Drawing.Point(744, 31)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(241, 68)
        Me.btnHelp.TabIndex = 73
        Me.btnHelp.Text = "ヘルプ"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo_LLL
        Me.PictureBox1.Location = New System.Drawing.Point(3, -7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(235, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 72
        Me.PictureBox1.TabStop = False
        '
        'btnPeriodUpdate
        '
        Me.btnPeriodUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPeriodUpdate.Location = New System.Drawing.Point(1022, 584)
        Me.btnPeriodUpdate.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.btnPeriodUpdate.Name = "btnPeriodUpdate"
        Me.btnPeriodUpdate.Size = New System.Drawing.Size(390, 107)
        Me.btnPeriodUpdate.TabIndex = 75
        Me.btnPeriodUpdate.Text = "利用期限 更新"
        Me.btnPeriodUpdate.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(532, 436)
        Me.Label15.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 24)
        Me.Label15.TabIndex = 103
        Me.Label15.Text = "コード B"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(879, 436)
        Me.Label16.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 24)
        Me.Label16.TabIndex = 102
        Me.Label16.Text = "コード D"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(708, 436)
        Me.Label17.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 24)
        Me.Label17.TabIndex = 101
        Me.Label17.Text = "コード C"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(359, 436)
        Me.Label18.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 24)
        Me.Label18.TabIndex = 100
        Me.Label18.Text = "コード A"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(823, 476)
        Me.Label14.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 24)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "－"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(649, 476)
        Me.Label13.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 24)
        Me.Label13.TabIndex = 98
        Me.Label13.Text = "－"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(474, 476)
        Me.Label12.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 24)
        Me.Label12.TabIndex = 97
        Me.Label12.Text = "－"
        '
        'txtUpdateCode_D
        '
        Me.txtUpdateCode_D.Location = New System.Drawing.Point(872, 470)
        Me.txtUpdateCode_D.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtUpdateCode_D.Name = "txtUpdateCode_D"
        Me.txtUpdateCode_D.Size = New System.Drawing.Size(104, 31)
        Me.txtUpdateCode_D.TabIndex = 96
        Me.txtUpdateCode_D.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtUpdateCode_C
        '
        Me.txtUpdateCode_C.Location = New System.Drawing.Point(699, 470)
        Me.txtUpdateCode_C.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtUpdateCode_C.Name = "txtUpdateCode_C"
        Me.txtUpdateCode_C.Size = New System.Drawing.Size(104, 31)
        Me.txtUpdateCode_C.TabIndex = 95
        Me.txtUpdateCode_C.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtUpdateCode_B
        '
        Me.txtUpdateCode_B.Location = New System.Drawing.Point(526, 470)
        Me.txtUpdateCode_B.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtUpdateCode_B.Name = "txtUpdateCode_B"
        Me.txtUpdateCode_B.Size = New System.Drawing.Size(104, 31)
        Me.txtUpdateCode_B.TabIndex = 94
        Me.txtUpdateCode_B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(181, 484)
        Me.Label11.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 24)
        Me.Label11.TabIndex = 93
        Me.Label11.Text = "更新 コード"
        '
        'txtUpdateCode_A
        '
        Me.txtUpdateCode_A.Location = New System.Drawing.Point(352, 470)
        Me.txtUpdateCode_A.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtUpdateCode_A.Name = "txtUpdateCode_A"
        Me.txtUpdateCode_A.Size = New System.Drawing.Size(104, 31)
        Me.txtUpdateCode_A.TabIndex = 92
        Me.txtUpdateCode_A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(567, 274)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 24)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "B"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(1104, 274)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 24)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "E"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(931, 274)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 24)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "D"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(760, 274)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 24)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "C"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(389, 274)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 24)
        Me.Label1.TabIndex = 87
        Me.Label1.Text = "A"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(203, 324)
        Me.Label10.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 24)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "アクセスID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(1018, 324)
        Me.Label9.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 24)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "－"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(844, 324)
        Me.Label8.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 24)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "－"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(669, 324)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 24)
        Me.Label7.TabIndex = 83
        Me.Label7.Text = "－"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(487, 324)
        Me.Label6.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 24)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "－"
        '
        'lblAcc05
        '
        Me.lblAcc05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcc05.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc05.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcc05.Location = New System.Drawing.Point(1067, 308)
        Me.lblAcc05.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblAcc05.Name = "lblAcc05"
        Me.lblAcc05.Size = New System.Drawing.Size(106, 48)
        Me.lblAcc05.TabIndex = 81
        Me.lblAcc05.Text = "1"
        Me.lblAcc05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAcc04
        '
        Me.lblAcc04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcc04.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc04.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcc04.Location = New System.Drawing.Point(894, 308)
        Me.lblAcc04.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblAcc04.Name = "lblAcc04"
        Me.lblAcc04.Size = New System.Drawing.Size(106, 48)
        Me.lblAcc04.TabIndex = 80
        Me.lblAcc04.Text = "1"
        Me.lblAcc04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAcc03
        '
        Me.lblAcc03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcc03.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc03.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcc03.Location = New System.Drawing.Point(721, 308)
        Me.lblAcc03.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblAcc03.Name = "lblAcc03"
        Me.lblAcc03.Size = New System.Drawing.Size(106, 48)
        Me.lblAcc03.TabIndex = 79
        Me.lblAcc03.Text = "1"
        Me.lblAcc03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAcc02
        '
        Me.lblAcc02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcc02.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc02.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcc02.Location = New System.Drawing.Point(537, 308)
        Me.lblAcc02.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblAcc02.Name = "lblAcc02"
        Me.lblAcc02.Size = New System.Drawing.Size(117, 48)
        Me.lblAcc02.TabIndex = 78
        Me.lblAcc02.Text = "1"
        Me.lblAcc02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAcc01
        '
        Me.lblAcc01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcc01.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc01.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcc01.Location = New System.Drawing.Point(352, 308)
        Me.lblAcc01.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblAcc01.Name = "lblAcc01"
        Me.lblAcc01.Size = New System.Drawing.Size(117, 48)
        Me.lblAcc01.TabIndex = 77
        Me.lblAcc01.Text = "1"
        Me.lblAcc01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeikoku
        '
        Me.lblKeikoku.AutoSize = True
        Me.lblKeikoku.Font = New System.Drawing.Font("MS UI Gothic", 20.0!)
        Me.lblKeikoku.ForeColor = System.Drawing.Color.Red
        Me.lblKeikoku.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblKeikoku.Location = New System.Drawing.Point(279, 184)
        Me.lblKeikoku.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.lblKeikoku.Name = "lblKeikoku"
        Me.lblKeikoku.Size = New System.Drawing.Size(246, 54)
        Me.lblKeikoku.TabIndex = 104
        Me.lblKeikoku.Text = "lblKeikoku"
        Me.lblKeikoku.Visible = False
        '
        'PeriodUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1577, 883)
        Me.Controls.Add(Me.lblKeikoku)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtUpdateCode_D)
        Me.Controls.Add(Me.txtUpdateCode_C)
        Me.Controls.Add(Me.txtUpdateCode_B)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtUpdateCode_A)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblAcc05)
        Me.Controls.Add(Me.lblAcc04)
        Me.Controls.Add(Me.lblAcc03)
        Me.Controls.Add(Me.lblAcc02)
        Me.Controls.Add(Me.lblAcc01)
        Me.Controls.Add(Me.btnPeriodUpdate)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "PeriodUpdate"
        Me.Text = "利用期限更新"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnPeriodUpdate As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUpdateCode_D As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdateCode_C As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdateCode_B As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtUpdateCode_A As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAcc05 As System.Windows.Forms.Label
    Friend WithEvents lblAcc04 As System.Windows.Forms.Label
    Friend WithEvents lblAcc03 As System.Windows.Forms.Label
    Friend WithEvents lblAcc02 As System.Windows.Forms.Label
    Friend WithEvents lblAcc01 As System.Windows.Forms.Label
    Friend WithEvents lblKeikoku As System.Windows.Forms.Label
End Class
