' Searches product rows in a local Access database by partial product name, shows them in a grid
' with twelve monthly quantity columns, and exports the same query to Excel or CSV. On load,
' CorrectDataList reads the BasePhData flags and sets the export button caption, and
' btnExcelOut_Click later chooses the exporter by comparing against that exact caption. The search
' button runs RecentSearch first, which fills the shared RecentDataTerm array with month labels.
' DoSearch then names grid columns 5 to 16 from that array, and ExcelOut and CSVOut write the same
' labels as their header rows. Each query method opens and closes its own connection and re-runs
' the LIKE query with the current txtSearch text, so an export reflects the textbox at click time
' rather than the rows already in the grid.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop 'excel
Imports System.IO 'csv
Public Class PrdSearch
    ''' <summary>
    ''' The Excel COM objects are fields, but only ExcelOut assigns and uses them, and it releases
    ''' them at the end of a successful run.
    ''' </summary>
    Dim xlsApp As Excel.Application 'Excelアプリケーション
    Dim xlsBook As Excel.Workbook 'Excelブック
    Dim xlsSheet As Excel.Worksheet 'Excelシート
    ''' <summary>
    ''' ExcelOut appends a file name with no extension to this folder, and CSVOut appends a .csv
    ''' name, so both exports land in the same folder.
    ''' </summary>
    Dim FilePathEX As String = "c:\YosoZaiko\出力" 'EXCEL用保存パス
    ''' <summary>
    ''' Holds 13 slots, indexed 0 to 12, and slot 0 is never used. Slot 1 holds the latest
    ''' DataYearMonth exactly as stored, and slots 2 to 12 hold each earlier month as "yyyy_MM".
    ''' These labels are the headers for RxNo_01 to RxNo_12 in the grid and in both exports.
    ''' </summary>
    Dim RecentDataTerm(12) As String

    ''' <summary>
    ''' Resets every label and the grid, then calls CorrectDataList so the export caption is already
    ''' decided before any search.
    ''' </summary>
    Private Sub PrdSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ClientSize = New Size(1100, 700)
        lblExplanation.Text = ""
        lblCaution.Text = ""
        lblCaution.Visible = False
        txtSearch.Text = ""
        ' Because the grid is unbound here, the column styling in DoSearch can only take effect
        ' after a search has bound a table.
        dgvData.DataSource = Nothing
        '直近在庫データの取込 or CSV出力確認
        CorrectDataList()
    End Sub

#Region "右上ボタン"
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The path is relative, so it resolves against the process working directory, and
        ' Process.Start opens the file with whatever application is associated with it.
        Process.Start(".\Help\H03.pdf")
    End Sub

    Private Sub btnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        lblExplanation.Text = "ヘルプを表示します。"
    End Sub

    Private Sub btnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        lblExplanation.Text = ""
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub

    Private Sub btnBack_MouseHover(sender As Object, e As EventArgs) Handles btnBack.MouseHover
        lblExplanation.Text = "前のページに戻ります。"
    End Sub

    Private Sub btnBack_MouseLeave(sender As Object, e As EventArgs) Handles btnBack.MouseLeave
        lblExplanation.Text = ""
    End Sub

    ''' <summary>
    ''' The order matters here. RecentSearch must fill RecentDataTerm before DoSearch copies those
    ''' values into the headers of columns 5 to 16. If RecentSearch exits early because DataDate has
    ''' no rows, DoSearch still runs and uses whatever labels the array already holds.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '直近データタームの特定
        RecentSearch()
        '検索実行
        DoSearch()
    End Sub

    Private Sub btnSearch_MouseHover(sender As Object, e As EventArgs) Handles btnSearch.MouseHover
        lblExplanation.Text = "検索を実行します。"
    End Sub

    Private Sub btnSearch_MouseLeave(sender As Object, e As EventArgs) Handles btnSearch.MouseLeave
        lblExplanation.Text = ""
    End Sub
#End Region

    ''' <summary>
    ''' Chooses between the Excel and CSV export modes by setting the button caption.
    ''' btnExcelOut_Click later compares against these exact strings.
    ''' </summary>
    Private Sub CorrectDataList()
        'DB接続
        Dim objds1 As New DataSet()
        Dim objda1 As New OleDb.OleDbDataAdapter()
        Dim objcon1 As OleDbConnection
        Dim sSQL As String = "" 'ＳＱL文

        '  データベースに接続
        objcon1 = New OleDbConnection(
            "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        objcon1.Open()

        'データ出力種別に関する入力がされているかチェック
        '「出力種別」現場入力でセットしているフラグとその内容
        'ＳＱＬ文
        sSQL = "SELECT PhData, DataFlag FROM(BasePhData);"

        'データアダプタを作成してデータセットに抽出データを取得する（処理対象データ）
        objda1 = New OleDb.OleDbDataAdapter(sSQL, objcon1)
        'データセットにデータ取り込み
        objda1.Fill(objds1, "NewTBL")

        Dim objdr As DataRow
        ' CSV is the default. It stays in place when the table is empty or when no row has
        ' DataFlag "EXCEL".
        btnExcelOut.Text = "画面 CSV出力"
        ' Only rows whose DataFlag is "EXCEL" affect the caption, and each such row overwrites it,
        ' so the last matching row decides. Example: rows (PhData "EXCEL", DataFlag "EXCEL") then
        ' (PhData "CSV", DataFlag "EXCEL") end with the CSV caption.
        If objds1.Tables(0).Rows.Count > 0 Then
            For Each objdr In objds1.Tables(0).Rows
                If objdr("DataFlag").ToString = "EXCEL" Then
                    If objdr("PhData").ToString = "EXCEL" Then
                        btnExcelOut.Text = "画面 EXCEL出力"
                    Else
                        btnExcelOut.Text = "画面 CSV出力"
                    End If
                End If
            Next
        Else
            btnExcelOut.Text = "画面 CSV出力"
        End If

        '   後始末
        objds1.Dispose() '処理対象データセットの解放
        objda1.Dispose() '処理対象データアダプタの解放
        objcon1.Close()

    End Sub

    ''' <summary>
    ''' Reads the newest DataYearMonth and builds the twelve month labels, counting backwards one
    ''' month at a time from it.
    ''' </summary>
    Private Sub RecentSearch()
        'DB接続
        Dim objcon1 As New OleDbConnection
        Dim iYear As Integer, iMonth As Integer
        Dim objds1 As New DataSet()
        Dim objda1 As New OleDb.OleDbDataAdapter()
        Dim objrow As DataRow
        Dim sSQL As String = ""

        objcon1 = New OleDbConnection(
            "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        objcon1.Open()

        ' Sorting descending and taking the top row picks the greatest DataYearMonth. CreatedDate
        ' is selected here but not read in this method.
        sSQL = "SELECT top 1 DataDate.DataYearMonth, DataDate.CreatedDate FROM(DataDate) ORDER BY DataDate.DataYearMonth DESC;"

        objda1 = New OleDb.OleDbDataAdapter(sSQL, objcon1)
        'データセットにデータ取り込み
        objda1.Fill(objds1, "NewTBL")
        If objds1.Tables(0).Rows.Count > 0 Then
            ' If more than one row comes back, the loop keeps whichever row is last. The value is
            ' converted implicitly to a string when it is stored.
            For Each objrow In objds1.Tables(0).Rows
                RecentDataTerm(1) = objrow("DataYearMonth")
            Next
        Else
            ' When there are no rows, RecentDataTerm keeps its previous contents, or stays Nothing
            ' on the first search, and the caller goes on to DoSearch anyway.
            MsgBox("Net-αデータが読み込まれていません。")
            objcon1.Close()
            Exit Sub
        End If
        '後始末
        objds1.Dispose()
        objda1.Dispose()
        objcon1.Close()

        'タイトル用データタームへの変換　処方量データタイトル年月作成
        iYear = 0 '年初期化
        iMonth = 0
        '2014/9の時、13ヶ月目なので、必要な年月は、iYear = 2013 iMonth = 9
        iYear = Mid(RecentDataTerm(1), 1, 4)
        iMonth = Mid(RecentDataTerm(1), 6, 2)

        ' Steps back one month, wrapping from month 0 to December of the previous year. Example:
        ' from "2014/02", slot 2 becomes 2014_01 and slot 3 becomes 2013_12.
        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        ' Pads single-digit months with a zero, so month 9 becomes "_09" and month 11 becomes
        ' "_11". This keeps every label at seven characters.
        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(2) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(2) = iYear & "_" & iMonth
        End If

        ' Each following block repeats the same step-back-and-format pattern for the next slot.
        ' After eleven steps, slot 12 is 11 months before slot 1.
        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(3) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(3) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(4) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(4) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(5) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(5) = iYear & "_" & iMonth
        End If
        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(6) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(6) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(7) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(7) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(8) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(8) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(9) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(9) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(10) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(10) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(11) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(11) = iYear & "_" & iMonth
        End If

        iMonth = iMonth - 1
        If iMonth = 0 Then
            iMonth = 12
            iYear = iYear - 1
        End If

        If Len(CStr(iMonth)) = 1 Then
            RecentDataTerm(12) = iYear & "_0" & iMonth
        Else
            RecentDataTerm(12) = iYear & "_" & iMonth
        End If

        '後始末
        objds1.Dispose()
        objda1.Dispose()
        objcon1.Close()
    End Sub

    ''' <summary>
    ''' Runs the partial-name query, binds the result to the grid, and then styles each column by
    ''' its fixed position.
    ''' </summary>
    Private Sub DoSearch()
        Dim objcon1 As New OleDbConnection
        Dim objds1 As New DataSet()
        Dim objda1 As New OleDb.OleDbDataAdapter()
        Dim objrow As DataRow
        Dim sSQL As String = ""

        objcon1 = New OleDbConnection(
            "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        objcon1.Open()

        ' The SELECT returns 18 columns, indexed 0 to 17. All the column index code below assumes
        ' this order, so adding or reordering a field in the SELECT shifts every header, width,
        ' color and format that follows.
        sSQL = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, " &
               "CrossCalc.InvNo, CrossCalc.PurchaseNo, " &
               "CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, " &
               "CreatedDate FROM(CrossCalc) " &
               "WHERE (((CrossCalc.PrdName) Like ?));"

        objda1 = New OleDb.OleDbDataAdapter(sSQL, objcon1)
        ' OleDb binds "?" placeholders by position, so the parameter name is not used. Wrapping
        ' the text in % turns it into a substring match. Empty text gives "%%", which matches
        ' every non-null PrdName, and any % or _ the user types also acts as a wildcard.
        objda1.SelectCommand.Parameters.AddWithValue("@PrdName", "%" & txtSearch.Text & "%")
        'データセットにデータ取り込み
        objda1.Fill(objds1, "NewTBL")

        If objds1.Tables(0).Rows.Count > 0 Then
            lblCaution.Text = ""
            lblCaution.Visible = False
            ' Every row overwrites the date label, so the last row's CreatedDate is the one shown.
            ' The export button is enabled only when there is at least one hit.
            For Each objrow In objds1.Tables(0).Rows
                lblDataTerm.Visible = True
                lblDataTerm.Text = objrow("CreatedDate") & " 現在"
                btnExcelOut.Enabled = True
            Next
        Else
            ' On no hits, the grid is still bound below to the empty table. Its schema still has
            ' all 18 columns, so the column indexes below remain valid.
            lblCaution.Visible = True
            lblCaution.ForeColor = Color.Red
            lblCaution.Text = "Hitしませんでした。"
            lblDataTerm.Visible = False

            btnExcelOut.Enabled = False
        End If

        '出力
        dgvData.DataSource = objds1.Tables("NewTBL") 'データソースを指定
        dgvData.RowHeadersVisible = False 'データグリッドビュー左端の矢印を非表示に
        '項目見出し列
        '項目値の中央寄せ
        dgvData.Columns(0).HeaderText = "薬剤名"
        dgvData.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(0).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)

        dgvData.Columns(1).HeaderText = "単位"
        dgvData.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(1).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)

        dgvData.Columns(2).HeaderText = "薬局名"
        dgvData.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(2).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)

        dgvData.Columns(3).HeaderText = "現在在庫"
        dgvData.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(3).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 6, FontStyle.Regular)

        dgvData.Columns(4).HeaderText = "当月納品"
        dgvData.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(4).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 6, FontStyle.Regular)

        ' RxNo_01 in column 5 gets the latest label, RecentDataTerm(1). Each later column gets the
        ' next earlier month.
        dgvData.Columns(5).HeaderText = RecentDataTerm(1)
        dgvData.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(5).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(6).HeaderText = RecentDataTerm(2)
        dgvData.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(6).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(7).HeaderText = RecentDataTerm(3)
        dgvData.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(7).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(8).HeaderText = RecentDataTerm(4)
        dgvData.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(8).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(9).HeaderText = RecentDataTerm(5)
        dgvData.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(9).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(10).HeaderText = RecentDataTerm(6)
        dgvData.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(10).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(11).HeaderText = RecentDataTerm(7)
        dgvData.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(11).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(12).HeaderText = RecentDataTerm(8)
        dgvData.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(12).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(13).HeaderText = RecentDataTerm(9)
        dgvData.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(13).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(14).HeaderText = RecentDataTerm(10)
        dgvData.Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(14).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(15).HeaderText = RecentDataTerm(11)
        dgvData.Columns(15).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(15).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(16).HeaderText = RecentDataTerm(12)
        dgvData.Columns(16).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(16).HeaderCell.Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 7, FontStyle.Regular)

        dgvData.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        dgvData.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dgvData.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        dgvData.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvData.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dgvData.Columns(0).Width = 250

        '単位
        dgvData.Columns(1).Width = 30

        dgvData.Columns(2).Width = 130

        dgvData.Columns(3).Width = 45
        dgvData.Columns(4).Width = 45
        dgvData.Columns(5).Width = 45
        dgvData.Columns(6).Width = 45
        dgvData.Columns(7).Width = 45
        dgvData.Columns(8).Width = 45
        dgvData.Columns(9).Width = 45
        dgvData.Columns(10).Width = 45
        dgvData.Columns(11).Width = 45
        dgvData.Columns(12).Width = 45
        dgvData.Columns(13).Width = 45
        dgvData.Columns(14).Width = 45
        dgvData.Columns(15).Width = 45
        dgvData.Columns(16).Width = 45

        ' CreatedDate is hidden, but it is still used above for the date label.
        dgvData.Columns(17).Visible = False

        dgvData.Columns(3).DefaultCellStyle.BackColor = Color.YellowGreen
        dgvData.Columns(4).DefaultCellStyle.BackColor = Color.LightPink

        ' Columns 6, 8 and onward through 16 hold the 2nd, 4th and later even-numbered months.
        ' Shading them gives alternating bands, and ExcelOut repeats the same banding on columns
        ' G, I, K, M, O and Q.
        dgvData.Columns(6).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(8).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(10).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(12).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(14).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(16).DefaultCellStyle.BackColor = Color.LightCyan

        ' This format applies only to numeric cell values. Example: 1234.5 displays as "1,234.5",
        ' and 0 displays as an empty cell because every digit placeholder is optional.
        dgvData.Columns(3).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(4).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(5).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(6).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(7).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(8).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(9).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(10).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(11).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(12).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(13).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(14).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(15).DefaultCellStyle.Format = "###,###.##"
        dgvData.Columns(16).DefaultCellStyle.Format = "###,###.##"


        dgvData.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("MS ゴシック", 8, FontStyle.Regular)

        '後始末
        objds1.Dispose()
        objda1.Dispose()
        objcon1.Close()
    End Sub

    ''' <summary>
    ''' The dispatch relies on the exact button text set in CorrectDataList.
    ''' </summary>
    Private Sub btnExcelOut_Click(sender As Object, e As EventArgs) Handles btnExcelOut.Click
        ' The three buttons are locked while an export runs, so it cannot be started twice or the
        ' form closed mid-write. If the caption matches neither string, nothing is exported and
        ' the buttons are simply unlocked again.
        btnSearch.Enabled = False
        btnExcelOut.Enabled = False
        btnBack.Enabled = False
        If btnExcelOut.Text = "画面 EXCEL出力" Then
            ExcelOut()
        ElseIf btnExcelOut.Text = "画面 CSV出力" Then
            CSVOut()
        End If
        btnSearch.Enabled = True
        btnExcelOut.Enabled = True
        btnBack.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds a workbook in a hidden Excel instance from a fresh run of the search query, then
    ''' saves it and shuts Excel down.
    ''' </summary>
    Private Sub ExcelOut()
        'DB接続
        Dim objds1 As New DataSet()
        Dim objda1 As New OleDb.OleDbDataAdapter()
        Dim objcon1 As OleDbConnection
        Dim sSQL As String = ""

        '  データベースに接続
        objcon1 = New OleDbConnection(
            "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        objcon1.Open()

        sSQL = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, " &
               "CrossCalc.InvNo, CrossCalc.PurchaseNo, " &
               "CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, " &
               "CreatedDate FROM(CrossCalc) " &
               "WHERE (((CrossCalc.PrdName) Like ?));"

        'データアダプタを作成してデータセットに抽出データを取得する（処理対象データ）
        objda1 = New OleDb.OleDbDataAdapter(sSQL, objcon1)
        objda1.SelectCommand.Parameters.AddWithValue("@PrdName", "%" & txtSearch.Text & "%")
        'データセットにデータ取り込み
        objda1.Fill(objds1, "NewTBL")

        ' keystr serves only as the saved file name. The title in cell A1 is a separate literal.
        Dim keystr = "品目検索"
        Try
            ' The late-bound CreateObject call starts a new Excel process. If Excel is
            ' unavailable, the exception goes to the Catch below and the user is told to switch to
            ' CSV.
            xlsApp = CreateObject("Excel.Application") 'アプリケーションを生成
            xlsBook = xlsApp.Workbooks.Add() 'ブックを生成

            ' Looks up the new workbook's first sheet by name. If Excel names the default sheet
            ' differently, this line throws into the same Catch.
            xlsSheet = xlsBook.Sheets("Sheet1") 'シートを生成
            xlsBook.Application.Visible = False 'Excelを非表示に

            ' Row 1 holds the title, row 2 the headers, and data starts at row 3. After the loop,
            ' iRowExcel is the last written row, and it stays 2 when there are no hits.
            Dim iRowExcel As Integer = 0
            With xlsSheet
                .Cells(1, 1) = " 品目検索"

                iRowExcel = 2
                .Cells(iRowExcel, 1) = "薬剤名"
                .Cells(iRowExcel, 2) = "単位"
                .Cells(iRowExcel, 3) = "薬局名"
                .Cells(iRowExcel, 4) = "現在在庫"
                .Cells(iRowExcel, 5) = "当月納品"

                ' The month headers come from the same RecentDataTerm labels as the grid, so an
                ' export before any search writes empty headers.
                .Cells(iRowExcel, 6) = RecentDataTerm(1)
                .Cells(iRowExcel, 7) = RecentDataTerm(2)
                .Cells(iRowExcel, 8) = RecentDataTerm(3)
                .Cells(iRowExcel, 9) = RecentDataTerm(4)
                .Cells(iRowExcel, 10) = RecentDataTerm(5)
                .Cells(iRowExcel, 11) = RecentDataTerm(6)
                .Cells(iRowExcel, 12) = RecentDataTerm(7)
                .Cells(iRowExcel, 13) = RecentDataTerm(8)
                .Cells(iRowExcel, 14) = RecentDataTerm(9)
                .Cells(iRowExcel, 15) = RecentDataTerm(10)
                .Cells(iRowExcel, 16) = RecentDataTerm(11)
                .Cells(iRowExcel, 17) = RecentDataTerm(12)
            End With

            Dim objrow As DataRow '行
            If objds1.Tables(0).Rows.Count > 0 Then
                ' Each DataRow fills columns 1 to 17, which are A to Q. These match the grid's
                ' columns 0 to 16, and the hidden CreatedDate is left out.
                For Each objrow In objds1.Tables(0).Rows
                    iRowExcel = iRowExcel + 1
                    With xlsSheet
                        .Cells(iRowExcel, 1) = objrow("PrdName")
                        .Cells(iRowExcel, 2) = objrow("PrdUnit")
                        .Cells(iRowExcel, 3) = objrow("PhName")
                        .Cells(iRowExcel, 4) = objrow("InvNo")
                        .Cells(iRowExcel, 5) = objrow("PurchaseNo")
                        .Cells(iRowExcel, 6) = objrow("RxNo_01")
                        .Cells(iRowExcel, 7) = objrow("RxNo_02")
                        .Cells(iRowExcel, 8) = objrow("RxNo_03")
                        .Cells(iRowExcel, 9) = objrow("RxNo_04")
                        .Cells(iRowExcel, 10) = objrow("RxNo_05")
                        .Cells(iRowExcel, 11) = objrow("RxNo_06")
                        .Cells(iRowExcel, 12) = objrow("RxNo_07")
                        .Cells(iRowExcel, 13) = objrow("RxNo_08")
                        .Cells(iRowExcel, 14) = objrow("RxNo_09")
                        .Cells(iRowExcel, 15) = objrow("RxNo_10")
                        .Cells(iRowExcel, 16) = objrow("RxNo_11")
                        .Cells(iRowExcel, 17) = objrow("RxNo_12")

                    End With
                Next
            End If

            '列幅固定設定コード
            '列幅固定設定 列幅自動調整による幅指定時分岐の必要なし
            '幅の数値は、頻出項目などにあわせて仮設定した実験結果（小数点以下２位、半角換算文字数24(12文字)相当がほぼ全セル収まる）
            xlsSheet.Columns("A").ColumnWidth = 30
            xlsSheet.Columns("B").ColumnWidth = 5
            xlsSheet.Columns("C").ColumnWidth = 12
            xlsSheet.Columns("D").ColumnWidth = 8
            xlsSheet.Columns("E").ColumnWidth = 8
            xlsSheet.Columns("F").ColumnWidth = 8
            xlsSheet.Columns("G").ColumnWidth = 8
            xlsSheet.Columns("H").ColumnWidth = 8
            xlsSheet.Columns("I").ColumnWidth = 8
            xlsSheet.Columns("J").ColumnWidth = 8
            xlsSheet.Columns("K").ColumnWidth = 8
            xlsSheet.Columns("L").ColumnWidth = 8
            xlsSheet.Columns("M").ColumnWidth = 8
            xlsSheet.Columns("N").ColumnWidth = 8
            xlsSheet.Columns("O").ColumnWidth = 8
            xlsSheet.Columns("P").ColumnWidth = 8
            xlsSheet.Columns("Q").ColumnWidth = 8

            '数量項目の表示形式
            xlsSheet.Range("D2" & ":" & "Q" & iRowExcel.ToString).NumberFormatLocal = "#,##.0 "

            Dim objRange As Excel.Range

            '全体罫線
            objRange = xlsSheet.Range("A2" & ":" & "Q" & iRowExcel.ToString)
            Dim objBorders As Excel.Borders = objRange.Borders
            objBorders.LineStyle = Excel.XlLineStyle.xlContinuous

            '背景色
            objRange = xlsSheet.Range("D3" & ":" & "D" & iRowExcel.ToString)
            objRange.Interior.Color = Color.YellowGreen
            objRange = xlsSheet.Range("E3" & ":" & "E" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightPink

            objRange = xlsSheet.Range("G3" & ":" & "G" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan
            objRange = xlsSheet.Range("I3" & ":" & "I" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan
            objRange = xlsSheet.Range("K3" & ":" & "K" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan
            objRange = xlsSheet.Range("M3" & ":" & "M" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan
            objRange = xlsSheet.Range("O3" & ":" & "O" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan
            objRange = xlsSheet.Range("Q3" & ":" & "Q" & iRowExcel.ToString)
            objRange.Interior.Color = Color.LightCyan

            '後始末
            objds1.Dispose()
            objda1.Dispose()
            objcon1.Close()

            Dim xlFormat As Excel.XlFileFormat
            xlFormat = Excel.XlFileFormat.xlOpenXMLWorkbook

            ' Turning alerts off lets SaveAs overwrite an existing file of the same name without a
            ' prompt.
            xlsApp.DisplayAlerts = False
            xlsBook.SaveAs(FilePathEX & "\" & keystr, xlFormat)
            ' Releases the sheet, then the book, then the application, so no COM reference is left
            ' holding the Excel process open after Quit.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsSheet)
            xlsBook.Close()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsBook)
            xlsApp.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsApp)
            MsgBox("ファイルの書出し終了")
        Catch ex As Exception
            objcon1.Close()
            MsgBox("Excelのエラーです。CSV出力に変更してください。")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the search result as a Shift_JIS CSV file, with the same title and header rows as the
    ''' Excel export.
    ''' </summary>
    Private Sub CSVOut()
        'DB接続
        Dim objds1 As New DataSet()
        Dim objda1 As New OleDb.OleDbDataAdapter()
        Dim objcon1 As OleDbConnection
        Dim sSQL As String = ""
        objcon1 = New OleDbConnection(
            "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        objcon1.Open()

        sSQL = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, " &
               "CrossCalc.InvNo, CrossCalc.PurchaseNo, " &
               "CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, " &
               "CreatedDate FROM(CrossCalc) " &
               "WHERE (((CrossCalc.PrdName) Like ?));"

        'データアダプタを作成してデータセットに抽出データを取得する
        objda1 = New OleDb.OleDbDataAdapter(sSQL, objcon1)
        objda1.SelectCommand.Parameters.AddWithValue("@PrdName", "%" & txtSearch.Text & "%")
        'データセットにデータ取り込み
        objda1.Fill(objds1, "NewTBL")

        Dim strCSVFile As String = FilePathEX & "\品目検索.csv"
        Dim sw As StreamWriter
        Try
            ' The false argument overwrites any existing file. If the file cannot be opened, for
            ' example because it is open elsewhere, the connection is closed and the method
            ' returns before writing anything.
            sw = New StreamWriter(strCSVFile, False, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            objcon1.Close()
            MsgBox("ファイルの書出しに失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        Dim OutLine As String = ""
        ' The title and every header field are wrapped in double quotes.
        OutLine = """" & " 品目検索" & """"
        sw.WriteLine(OutLine)

        OutLine = """" & "薬剤名" & """" & "," & """" & "単位" & """" & "," & """" & "薬局名" & """" & "," & """" & "現在在庫" & """" & "," & """" & "当月納品" & """" & "," & """" & RecentDataTerm(1) & """" & "," & """" &
        RecentDataTerm(2) & """" & "," & """" & RecentDataTerm(3) & """" & "," & """" & RecentDataTerm(4) & """" & "," & """" & RecentDataTerm(5) & """" & "," & """" & RecentDataTerm(6) & """" & "," & """" & RecentDataTerm(7) & """" & "," & """" & RecentDataTerm(8) & """" & "," & """" & RecentDataTerm(9) & """" & "," & """" &
        RecentDataTerm(10) & """" & "," & """" & RecentDataTerm(11) & """" & "," & """" & RecentDataTerm(12) & """"

        sw.WriteLine(OutLine)

        ' These holders are reassigned for every row, so no value from a previous row carries over
        ' into the next one.
        Dim CrPrdName As String = ""
        Dim CrPrdUnit As String = ""
        Dim CrPhName As String = ""
        Dim CrInvNo As String = ""
        Dim CrPurchaseNo As String = ""
        Dim CrRxNo_01 As String = ""
        Dim CrRxNo_02 As String = ""
        Dim CrRxNo_03 As String = ""
        Dim CrRxNo_04 As String = ""
        Dim CrRxNo_05 As String = ""
        Dim CrRxNo_06 As String = ""
        Dim CrRxNo_07 As String = ""
        Dim CrRxNo_08 As String = ""
        Dim CrRxNo_09 As String = ""
        Dim CrRxNo_10 As String = ""
        Dim CrRxNo_11 As String = ""
        Dim CrRxNo_12 As String = ""

        '計算結果の書き込み
        Dim objrow As DataRow '行
        If objds1.Tables(0).Rows.Count > 0 Then
            For Each objrow In objds1.Tables(0).Rows
                ' A DBNull cannot be converted to String, so each field is checked first and
                ' replaced with an empty string.
                If Not IsDBNull(objrow("PrdName")) Then
                    CrPrdName = objrow("PrdName")
                Else
                    CrPrdName = ""
                End If

                If Not IsDBNull(objrow("PrdUnit")) Then
                    CrPrdUnit = objrow("PrdUnit")
                Else
                    CrPrdUnit = ""
                End If

                If Not IsDBNull(objrow("PhName")) Then
                    CrPhName = objrow("PhName")
                Else
                    CrPhName = ""
                End If

                If Not IsDBNull(objrow("InvNo")) Then
                    CrInvNo = objrow("InvNo")
                Else
                    CrInvNo = ""
                End If

                If Not IsDBNull(objrow("PurchaseNo")) Then
                    CrPurchaseNo = objrow("PurchaseNo")
                Else
                    CrPurchaseNo = ""
                End If

                If Not IsDBNull(objrow("RxNo_01")) Then
                    CrRxNo_01 = objrow("RxNo_01")
                Else
                    CrRxNo_01 = ""
                End If

                If Not IsDBNull(objrow("RxNo_02")) Then
                    CrRxNo_02 = objrow("RxNo_02")
                Else
                    CrRxNo_02 = ""
                End If

                If Not IsDBNull(objrow("RxNo_03")) Then
                    CrRxNo_03 = objrow("RxNo_03")
                Else
                    CrRxNo_03 = ""
                End If

                If Not IsDBNull(objrow("RxNo_04")) Then
                    CrRxNo_04 = objrow("RxNo_04")
                Else
                    CrRxNo_04 = ""
                End If

                If Not IsDBNull(objrow("RxNo_05")) Then
                    CrRxNo_05 = objrow("RxNo_05")
                Else
                    CrRxNo_05 = ""
                End If

                If Not IsDBNull(objrow("RxNo_06")) Then
                    CrRxNo_06 = objrow("RxNo_06")
                Else
                    CrRxNo_06 = ""
                End If

                If Not IsDBNull(objrow("RxNo_07")) Then
                    CrRxNo_07 = objrow("RxNo_07")
                Else
                    CrRxNo_07 = ""
                End If

                If Not IsDBNull(objrow("RxNo_08")) Then
                    CrRxNo_08 = objrow("RxNo_08")
                Else
                    CrRxNo_08 = ""
                End If

                If Not IsDBNull(objrow("RxNo_09")) Then
                    CrRxNo_09 = objrow("RxNo_09")
                Else
                    CrRxNo_09 = ""
                End If

                If Not IsDBNull(objrow("RxNo_10")) Then
                    CrRxNo_10 = objrow("RxNo_10")
                Else
                    CrRxNo_10 = ""
                End If

                If Not IsDBNull(objrow("RxNo_11")) Then
                    CrRxNo_11 = objrow("RxNo_11")
                Else
                    CrRxNo_11 = ""
                End If

                If Not IsDBNull(objrow("RxNo_12")) Then
                    CrRxNo_12 = objrow("RxNo_12")
                Else
                    CrRxNo_12 = ""
                End If

                ' Text fields are quoted, while quantity fields are written unquoted and use the
                ' default number-to-string conversion. Example: a null RxNo_02 produces an empty
                ' field between two commas, as in ,3,,1.
                OutLine = """" & CrPrdName & """" & "," & """" & CrPrdUnit & """" & "," & """" & CrPhName & """" & "," & """" & CrInvNo & """" & "," & """" & CrPurchaseNo & """" & "," & CrRxNo_01 & "," & CrRxNo_02 & "," & CrRxNo_03 & "," & CrRxNo_04 & "," & CrRxNo_05 & "," & CrRxNo_06 & "," & CrRxNo_07 & "," & CrRxNo_08 & "," & CrRxNo_09 & "," & CrRxNo_10 & "," & CrRxNo_11 & "," & CrRxNo_12

                sw.WriteLine(OutLine)
            Next
        End If


        '後始末
        objds1.Dispose()
        objda1.Dispose()
        objcon1.Close()

        ' Closing the writer flushes any buffered lines to the file. This happens after the
        ' database is released, and it runs only on the successful path.
        sw.Close()
        MsgBox("ファイルの書出し終了")
    End Sub
End Class
