''' <summary>
''' Main window. On load it checks the licence values through PeriodUpdate's own RegLoad and
''' HostNameGet (an ID error ends in CodeReset), shows the usage period and the drug-price version,
''' and opens the other screens.
''' </summary>
Public Class StartPage

    ''' <summary>
    ''' The licence checks run before anything else. Each failure writes an error number to
    ''' lblErrNo, shows CodeReset modally, and then End stops the whole program, so no later step of
    ''' this handler runs after a failed check.
    ''' </summary>
    Private Sub StartPage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ClientSize = New Size(700, 450)
        lblExplanation.Text = ""

        '-----Security チェック（レジストリ(Setting)の読込みは PeriodUpdate の関数で行う）-----
        Dim Lic As New PeriodUpdate
        ' RegLoad fills NGPass, ProductID1 and LimDate1, which are read below. An empty ProductID1
        ' counts as a missing ID, just as NGPass "BADID" does.
        Lic.RegLoad()
        Dim Hnst As String = GetSetting("Magte", "Oin", "Hnst", "")
        If Lic.NGPass = "BADID" Or Lic.ProductID1 = "" Or Hnst = "" Then
            lblErrNo.Text = "1"         'IDが無い・不正
            CodeReset.ShowDialog()
            End
        End If
        ' Hnst: "X1"（試用）か "X0"、製品番号 "E"、ＰＣ名のコード
        If Mid(Hnst, 1, 2) = "X1" Then
            lblTryFlag.Text = "Yes"
        Else
            lblTryFlag.Text = "No"
        End If
        Lic.HostNameGet()
        ' Everything from the third character of Hnst must equal "E" followed by this PC's code.
        ' So a value of "X1E" plus another PC's code passes the trial test above but fails here
        ' with error 2.
        If Mid(Hnst, 3) <> "E" & Lic.Ret_HostName Then
            lblErrNo.Text = "2"         '別のＰＣ
            CodeReset.ShowDialog()
            End
        End If
        '利用期限（yyyyMMdd）の表示
        Lic.LimitDisplay(Mid(Lic.LimDate1, 9, 8))
        Lic.Dispose()
        ' Only these two exact caution texts, read after LimitDisplay has run, lock the search and
        ' load buttons. The options button stays enabled.
        If lblCaution.Text = "利用期間が終了しました。" Or lblCaution.Text = "試用期間が終了しました。" Then
            btnPrdSearch.Enabled = False
            btnNotRxPrd.Enabled = False
            btnDataLoad.Enabled = False
        End If

        Call NhiDataCheck()
    End Sub

    ''' <summary>
    ''' Shows the drug-price version from the BasePhData row whose DataFlag is NHI.
    ''' </summary>
    Private Sub NhiDataCheck()
        Dim DsData As DataSet = New DataSet
        Dim DaData As OleDb.OleDbDataAdapter
        Dim Com As OleDb.OleDbConnection
        Dim MyRow As DataRow

        Com = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ' Every row is read and filtered in the loop. The label stays red "未読込" when no row has
        ' DataFlag NHI, and if several rows do, the last one read wins.
        DaData = New OleDb.OleDbDataAdapter("SELECT PhData, DataFlag FROM(BasePhData);", Com)
        DaData.Fill(DsData, "NewTBL")

        lblNhiDataDate.ForeColor = Color.Red
        lblNhiDataDate.Text = "未読込"
        For Each MyRow In DsData.Tables(0).Rows
            If MyRow("DataFlag").ToString = "NHI" Then
                lblNhiDataDate.ForeColor = Color.Black
                lblNhiDataDate.Text = MyRow("PhData") & "版 読込済"
            End If
        Next

        DsData.Dispose()
        DaData.Dispose()
        Com.Close()
    End Sub

    Private Sub btnPrdSearch_Click(sender As Object, e As EventArgs) Handles btnPrdSearch.Click
        PrdSearch.ShowDialog()
    End Sub

    Private Sub btnNotRxPrd_Click(sender As Object, e As EventArgs) Handles btnNotRxPrd.Click
        InvSearch.ShowDialog()
    End Sub

    Private Sub btnDataOption_Click(sender As Object, e As EventArgs) Handles btnDataOption.Click
        DataOption.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves the four buttons. Any sender that is not one of the first three falls to
    ''' the Else text, which belongs to btnEnd.
    ''' </summary>
    Private Sub Button_MouseHover(sender As Object, e As EventArgs) Handles btnPrdSearch.MouseHover, btnNotRxPrd.MouseHover, btnDataOption.MouseHover, btnEnd.MouseHover
        If sender Is btnPrdSearch Then
            lblExplanation.Text = "在庫と処方量を検索します。"
        ElseIf sender Is btnNotRxPrd Then
            lblExplanation.Text = "不動在庫、マイナス在庫を検索します。"
        ElseIf sender Is btnDataOption Then
            lblExplanation.Text = "オプションを設定します。"
        Else
            lblExplanation.Text = "プログラムを終了します。"
        End If
    End Sub

    Private Sub Button_MouseLeave(sender As Object, e As EventArgs) Handles btnPrdSearch.MouseLeave, btnNotRxPrd.MouseLeave, btnDataOption.MouseLeave, btnEnd.MouseLeave
        lblExplanation.Text = ""
    End Sub
End Class
