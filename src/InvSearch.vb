Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

''' <summary>
''' Windows Forms screen over the CrossCalc table of a local Access database. It lists either idle
''' products for a 3, 6, 9 or 12 month period or rows with negative stock, for one store or for all
''' stores. State is shared through controls and fields rather than parameters: lblButtonStatus
''' holds the mode, RecentDataTerm the month labels, and the caption of btnExcelOut the export kind.
''' A search runs RecentSearch and then SearchDisp. An export runs the same queries again and writes
''' a file.
''' </summary>
Public Class InvSearch
    ''' <summary>
    ''' Excel instance of the current Excel export. ExcelOut creates it and sets it back to Nothing
    ''' after its own Quit. The FormClosed and Disposed handlers send Quit only while it is still
    ''' set.
    ''' </summary>
    Private xlsApp As Excel.Application
    ''' <summary>
    ''' Workbook that ExcelOut adds to xlsApp, fills and saves. The close handlers only drop this
    ''' reference.
    ''' </summary>
    Private xlsBook As Excel.Workbook
    ''' <summary>
    ''' The sheet named Sheet1 in xlsBook. Every cell value, width, colour and border that ExcelOut
    ''' writes goes through this object.
    ''' </summary>
    Private xlsSheet As Excel.Worksheet
    ''' <summary>
    ''' Output folder for both exports. File names are built from mode, period and store.
    ''' </summary>
    Private FilePathEX As String = "c:\YosoZaiko\出力"
    ''' <summary>
    ''' Set to "Err" by RecentSearch when DataDate has no rows, and cleared by its next run. The
    ''' search handlers then return before SearchDisp.
    ''' </summary>
    Private ErrFlag As String = ""
    ''' <summary>
    ''' Indexes 1 to 12 hold the month labels for RxNo_01 to RxNo_12, filled by RecentSearch. Index
    ''' 0 is not used.
    ''' </summary>
    Private RecentDataTerm(12) As String
    ''' <summary>
    ''' Starts with both labels empty and export disabled, so nothing can be exported before a
    ''' search has put a result on screen. It then loads the store list and the stored settings.
    ''' </summary>
    Private Sub InvSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The runtime size replaces the larger client size set in the designer.
        Me.ClientSize = New Size(1100, 700) 'フォーム表示サイズ定義
        ' lblExplanation carries the hover hints of the buttons, and lblDataTerm the data date of
        ' the last result. Both start empty.
        lblExplanation.Text = ""
        lblDataTerm.Text = ""
        btnExcelOut.Enabled = False
        ' Binding the store list and preselecting a store can raise
        ' cbbPhName_SelectedIndexChanged. That runs StatusChange against a grid that is still
        ' empty, so it has no visible effect at this point.
        CorrectDataList()
    End Sub

    ''' <summary>
    ''' Second cleanup point, with the same steps as InvSearch_FormClosed. Quit is sent only while
    ''' xlsApp is set, and after a completed export it is not, because ExcelOut clears it.
    ''' </summary>
    Private Sub InvSearch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If xlsApp IsNot Nothing Then
            '　APPの終了処理
            xlsApp.Quit()
        End If
        ' Only the references are dropped here. The workbook is neither saved nor closed at this
        ' step.
        xlsBook = Nothing
        xlsSheet = Nothing
    End Sub

    ''' <summary>
    ''' If an export stops before its own Quit, xlsApp still holds that Excel instance, and it is
    ''' ended here when the form closes.
    ''' </summary>
    Private Sub InvSearch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If xlsApp IsNot Nothing Then
            '　APPの終了処理
            xlsApp.Quit()
        End If
        ' Setting these fields to Nothing does not release the COM objects.
        ' Marshal.ReleaseComObject is called only inside ExcelOut.
        xlsBook = Nothing
        xlsSheet = Nothing
    End Sub

    ''' <summary>
    ''' Process.Start hands the file to whatever program the system associates with .pdf files, so
    ''' no viewer is chosen in this form.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The relative path resolves against the current working directory.
        System.Diagnostics.Process.Start(".\Help\H04.pdf")
    End Sub
    ''' <summary>
    ''' The same hover-and-leave pair is repeated for btnBack, btnSearch and btnMainasuInv. Hover
    ''' writes a one-line hint into lblExplanation and leave clears it again.
    ''' </summary>
    Private Sub btnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        lblExplanation.Text = "ヘルプを表示します。"
    End Sub
    Private Sub btnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        lblExplanation.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the grid, the data date and the export button, then closes the form. Closing raises
    ''' FormClosed, which quits any Excel instance still held in xlsApp.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        dgvData.DataSource = Nothing '空を返す
        lblDataTerm.Text = ""
        btnExcelOut.Enabled = False
        Me.Close()
    End Sub
    Private Sub btnBack_MouseHover(sender As Object, e As EventArgs) Handles btnBack.MouseHover
        lblExplanation.Text = "前のページに戻ります。"
    End Sub
    Private Sub btnBack_MouseLeave(sender As Object, e As EventArgs) Handles btnBack.MouseLeave
        lblExplanation.Text = ""
    End Sub

    ''' <summary>
    ''' Idle-stock search. The order of the steps matters: the mode label must hold its value before
    ''' SearchDisp reads it, and RecentSearch must set or clear ErrFlag before the check that
    ''' follows.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The mode is stored in the hidden label before searching. SearchDisp, the cell colouring
        ' and both exports read it from there.
        lblButtonStatus.Text = "Furyou"
        ' Unbinding first means the grid is empty if RecentSearch stops the search for lack of
        ' month data.
        dgvData.DataSource = Nothing '空を返す
        ' Must run before SearchDisp, because the grid headers come from RecentDataTerm.
        RecentSearch()
        ' ErrFlag is written only by RecentSearch, which clears it at its start, so this check
        ' reflects only the run just made.
        If ErrFlag = "Err" Then Return
        SearchDisp()
        ' lblDataTerm is non-empty only when SearchDisp found rows, so export is offered only for
        ' a non-empty result.
        If lblDataTerm.Text = "" Then
            btnExcelOut.Enabled = False
        Else
            btnExcelOut.Enabled = True
        End If
    End Sub
    Private Sub btnSearch_MouseHover(sender As Object, e As EventArgs) Handles btnSearch.MouseHover
        lblExplanation.Text = "検索表示します。"
    End Sub
    Private Sub btnSearch_MouseLeave(sender As Object, e As EventArgs) Handles btnSearch.MouseLeave
        lblExplanation.Text = ""
    End Sub

    Private Sub btnMainasuInv_Click(sender As Object, e As EventArgs) Handles btnMainasuInv.Click
        ' Same flow as btnSearch_Click, with the negative-stock mode stored instead.
        lblButtonStatus.Text = "Mainasu"
        dgvData.DataSource = Nothing '空を返す
        RecentSearch()
        ' The month labels are needed in negative-stock mode as well. SearchDisp and both exports
        ' title the twelve RxNo columns with them whichever mode is active.
        If ErrFlag = "Err" Then Return
        SearchDisp()
        If lblDataTerm.Text = "" Then
            btnExcelOut.Enabled = False
        Else
            btnExcelOut.Enabled = True
        End If
    End Sub
    Private Sub btnMainasuInv_MouseHover(sender As Object, e As EventArgs) Handles btnMainasuInv.MouseHover
        lblExplanation.Text = "在庫数がマイナスの品目を検索します。"
    End Sub
    Private Sub btnMainasuInv_MouseLeave(sender As Object, e As EventArgs) Handles btnMainasuInv.MouseLeave
        lblExplanation.Text = ""
    End Sub
    ''' <summary>
    ''' A new store invalidates the result on screen. StatusChange clears it and blocks export until
    ''' the next search is run.
    ''' </summary>
    Private Sub cbbPhName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPhName.SelectedIndexChanged
        StatusChange()
    End Sub

    '以下、期間が選択された場合：初期化(前回表示していたデータを削除し、書出ボタン無効とする)
    Private Sub rbn03M_CheckedChanged(sender As Object, e As EventArgs) Handles rbn03M.CheckedChanged
        ' CheckedChanged fires for the button being unchecked as well as for the one being
        ' checked, so one period switch runs StatusChange twice. Repeating it gives the same end
        ' state, because it only clears and disables.
        StatusChange()
    End Sub
    Private Sub rbn06M_CheckedChanged(sender As Object, e As EventArgs) Handles rbn06M.CheckedChanged
        StatusChange()
    End Sub
    Private Sub rbn09M_CheckedChanged(sender As Object, e As EventArgs) Handles rbn09M.CheckedChanged
        StatusChange()
    End Sub
    Private Sub rbn12M_CheckedChanged(sender As Object, e As EventArgs) Handles rbn12M.CheckedChanged
        StatusChange()
    End Sub
    ''' <summary>
    ''' Any change of store or period clears the grid and disables export, so an export always uses
    ''' the store and period of the result on screen. The mode label is left as it was.
    ''' </summary>
    Private Sub StatusChange()
        ' Unbinding removes the generated columns as well as the rows. SearchDisp therefore sets
        ' the header texts, widths, colours and formats again every time it binds a new table.
        dgvData.DataSource = Nothing '空を返す
        lblDataTerm.Text = ""
        btnExcelOut.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on load. Fills the store list from PhNameList, then applies BasePhData settings: a
    ''' "PhName" row preselects that store, and an "EXCEL" row sets the export kind.
    ''' </summary>
    Private Sub CorrectDataList()
        '　フォームロード時に実行
        Dim cn As System.Data.OleDb.OleDbConnection
        ' Two tables are read over one connection: PhNameList for the store list and BasePhData
        ' for the stored settings.
        Dim sql As String = ""
        Dim dsPhName As New DataSet()
        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim ds As DataSet
        Dim dr As DataRow
        Dim itemSQL As String
        ds = New DataSet()
        itemSQL = ""
        Dim daExcel As New System.Data.OleDb.OleDbDataAdapter
        ' The database path is fixed. Each method of this form opens its own connection with this
        ' same string and closes it again on its normal path.
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        cn.Open()

        ' Each PhName row becomes one list entry. The same column serves as display text and as
        ' SelectedValue, which every search and export compares against store names as plain text.
        sql = "SELECT PhNameList.PhName FROM(PhNameList) ORDER BY PhNameList.PhName;"
        da = New System.Data.OleDb.OleDbDataAdapter(sql, cn)
        ' Fill reads every store name into NewTBL. The combo box below is bound to this table and
        ' keeps a reference to it, so the later dsPhName.Dispose does not empty the list.
        da.Fill(dsPhName, "NewTBL")

        'コンボボックス成分名表示
        cbbPhName.DataSource = dsPhName.Tables("NewTBL")
        cbbPhName.DisplayMember = "PhName"
        cbbPhName.ValueMember = "PhName"

        ' BasePhData is read as key and value rows: DataFlag names the setting and PhData holds
        ' its value. Rows with any other DataFlag are skipped by the loop below.
        itemSQL = "SELECT PhData, DataFlag FROM(BasePhData);"
        daExcel = New System.Data.OleDb.OleDbDataAdapter(itemSQL, cn)
        daExcel.Fill(ds, "NewTBL")
        ' The caption also serves as the export switch that btnExcelOut_Click reads. This default
        ' stands unless a row below replaces it.
        btnExcelOut.Text = "画面 CSV出力"
        If ds.Tables(0).Rows.Count > 0 Then
            ' If several rows share the same DataFlag, the last one read wins, because each match
            ' overwrites the value set by the one before.
            For Each dr In ds.Tables(0).Rows
                ' DataFlag is compared as text against the exact values "PhName" and "EXCEL". A
                ' value spelled any other way is not recognised.
                If dr("DataFlag").ToString = "PhName" Then
                    ' The stored value must match a PhName in the list exactly for the
                    ' preselection to take.
                    cbbPhName.SelectedValue = dr("PhData")
                End If
                If dr("DataFlag").ToString = "EXCEL" Then
                    ' Only a PhData of "EXCEL" selects Excel output; any other value selects CSV.
                    If dr("PhData").ToString = "EXCEL" Then
                        btnExcelOut.Text = "画面 EXCEL出力"
                    Else
                        btnExcelOut.Text = "画面 CSV出力"
                    End If
                End If
            Next
        End If

        ds.Dispose()
        daExcel.Dispose()
        dsPhName.Dispose()
        da.Dispose()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Builds and runs the query for the current mode, store and period, binds the result to
    ''' dgvData and styles its eighteen columns. In idle-stock mode it first rewrites the scratch
    ''' tables SelectedPrd_1 and SelectedPrd_2 in the database, so every such search changes stored
    ''' data. It expects RecentSearch to have filled RecentDataTerm and lblButtonStatus to hold one
    ''' of the two mode values.
    ''' </summary>
    Private Sub SearchDisp()
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim ds As New DataSet()
        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim sql As String = ""
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        cn.Open()
        ' One command object runs the DELETEs and both INSERTs in turn. Its parameter collection
        ' therefore has to be cleared between statements that differ in placeholders.
        cmd = cn.CreateCommand
        If lblButtonStatus.Text = "Furyou" Then
            ' Both scratch tables are emptied first because the INSERTs below append. Without
            ' this, rows from earlier searches would join into the new result.
            cmd.CommandText = "DELETE FROM SelectedPrd_1;" 'IF文が作動したときの用意(不要かも？)
            cmd.ExecuteNonQuery()
            ' SelectedPrd_2 is emptied as well, because it is refilled entirely from SelectedPrd_1
            ' further down.
            cmd.CommandText = "DELETE FROM SelectedPrd_2;"
            cmd.ExecuteNonQuery()
            If rbn03M.Checked = True Then
                ' " 全店舗", with its leading space, is the all-stores entry of the store list. Every
                ' mode check in this class compares against this exact string, so the list value
                ' and these literals must stay identical, space included.
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    ' A product counts as idle when each of the newest N monthly columns is Null,
                    ' with RxNo_01 the newest month. N is 3 here and 6, 9 and 12 in the branches
                    ' below. Zero stock is left out; negative stock still qualifies.
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    ' Per-store mode needs no store name in SelectedPrd_1, because only name and
                    ' unit feed SelectedPrd_2, so "-" fills that column.
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0)); "
                    ' OLE DB binds "?" placeholders by position, not by name, so this one value
                    ' goes to the only placeholder in the statement.
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn06M.Checked = True Then
                ' Six months adds RxNo_04 to RxNo_06 to the three-month conditions. Example: a row
                ' with RxNo_05 = 2, all other months Null and InvNo 4 qualifies for three months
                ' but not for six, nine or twelve.
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn09M.Checked = True Then
                ' Nine months requires RxNo_01 to RxNo_09 to be Null. Example: a product last
                ' prescribed in the RxNo_10 month, with stock 5, qualifies here and for three and
                ' six months, but not for twelve.
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn12M.Checked = True Then
                ' Twelve months covers every RxNo column. A qualifying row therefore has no
                ' prescription recorded in any month the grid shows, and only its stock column is
                ' non-zero.
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            End If
            ' Runs whichever INSERT the branches above chose. In per-store mode the single store
            ' parameter added there is used up by this call.
            cmd.ExecuteNonQuery()
            ' Cleared so the next statement, which has no placeholder, does not run with the store
            ' value still attached.
            cmd.Parameters.Clear()
            ' SelectedPrd_2 keeps one row per name and unit. The per-store display join below then
            ' returns each product's CrossCalc rows once, however many rows matched in
            ' SelectedPrd_1.
            cmd.CommandText = "INSERT INTO SelectedPrd_2 ( PrdName, PrdUnit ) SELECT SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit FROM(SelectedPrd_1) GROUP BY SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit;"
            ' Reads only the rows that were just inserted, so SelectedPrd_2 reflects this search
            ' alone. Example: if the chosen store has the same name and unit on two CrossCalc
            ' rows, SelectedPrd_1 gets two rows and SelectedPrd_2 gets one.
            cmd.ExecuteNonQuery()
            'btnSearchのイベントで実行(初期化ボタンは除く)
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                ' All-stores mode also joins on PhName, so only the idle store-and-product rows
                ' themselves are listed. The InvNo filter repeats the one used when SelectedPrd_1
                ' was filled.
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                            "FROM CrossCalc INNER JOIN SelectedPrd_1 ON (CrossCalc.PrdUnit = SelectedPrd_1.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_1.PrdName) " &
                            " AND (CrossCalc.PhName = SelectedPrd_1.PhName) " &
                            " WHERE ((CrossCalc.InvNo <> 0)) Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            Else
                ' Per-store mode joins on name and unit only. The grid therefore shows every
                ' store's row for each product that is idle at the chosen store, including stores
                ' where it is still prescribed. This query has no stock filter, so zero-stock rows
                ' from other stores appear too. The chosen store's rows are marked by colour in
                ' dgvData_CellFormatting.
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                     "FROM CrossCalc INNER JOIN SelectedPrd_2 ON (CrossCalc.PrdUnit = SelectedPrd_2.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_2.PrdName) " &
                     "Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            End If
        ElseIf lblButtonStatus.Text = "Mainasu" Then
            ' The negative-stock search ignores the period buttons and the scratch tables. It
            ' reads CrossCalc directly with no ORDER BY.
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                ' Negative stock for all stores: every CrossCalc row whose InvNo is below zero,
                ' whatever its month values.
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                "FROM CrossCalc WHERE (((CrossCalc.InvNo)<0));"
            Else
                ' The same filter restricted to one store. Its "?" is bound on the data adapter's
                ' SelectCommand below, not on cmd.
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                "FROM(CrossCalc) WHERE (((CrossCalc.PhName)=?) AND ((CrossCalc.InvNo)<0));"
            End If
        End If
        ' A new adapter replaces the empty one from the declaration. Its SelectCommand uses the
        ' connection cn, which is already open.
        da = New System.Data.OleDb.OleDbDataAdapter(sql, cn)
        ' Only the per-store negative-stock query has a placeholder. The all-stores query and the
        ' idle-stock SELECTs built above take none.
        If lblButtonStatus.Text = "Mainasu" AndAlso cbbPhName.SelectedValue.ToString <> " 全店舗" Then
            ' The parameter goes to the adapter's own SelectCommand, which is a separate command
            ' from cmd, so the earlier cmd.Parameters.Clear does not affect it.
            da.SelectCommand.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
        End If
        ' Because cn is already open, Fill leaves it open afterwards. It is closed at the end of
        ' this method.
        da.Fill(ds, "NewTBL")
        ' lblDataTerm is filled only when rows come back. The search handlers read an empty
        ' lblDataTerm as "no result" and keep export disabled.
        If ds.Tables(0).Rows.Count > 0 Then
            ' Hides any no-hit notice left over from a previous search.
            lblCaution.Text = ""
            lblCaution.Visible = False
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Visible is switched back on because a no-hit result of an earlier search hid
                ' this label.
                lblDataTerm.Visible = True
                ' Each row overwrites the label, so it ends showing the last row's CreatedDate.
                lblDataTerm.Text = dr("CreatedDate") & " 現在"
                '以下、データグリッド作成はbtnSearchのイベント(初期化ボタンを除く)
            Next
        Else
            '抽出がHitしませんでした。
            lblCaution.Visible = True
            ' Hiding lblDataTerm in this branch also removes the date of a previous result from
            ' view.
            lblCaution.ForeColor = Color.Red
            lblCaution.Text = "Hitしませんでした。"
            lblDataTerm.Visible = False
            lblDataTerm.Text = ""
        End If
        ' The table is bound even when it has no rows. Its columns come from the query schema, so
        ' the column indexes below exist either way.
        dgvData.DataSource = ds.Tables("NewTBL")
        ' The column indexes below follow the SELECT list: 0 PrdName, 1 PrdUnit, 2 PhName, 3
        ' InvNo, 4 PurchaseNo, 5 to 16 RxNo_01 to RxNo_12, and 17 CreatedDate. Reordering the
        ' SELECT shifts every index here and every offset in dgvData_CellFormatting.
        dgvData.RowHeadersVisible = False
        '列名の変更
        dgvData.Columns(0).HeaderText = "薬剤名"
        ' Each header is centred and set in a small MS Gothic font. Columns 3 and 4 use size 6 and
        ' all the others size 7.
        dgvData.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(0).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(1).HeaderText = "単位"
        dgvData.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(1).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(2).HeaderText = "薬局名"
        dgvData.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(2).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(3).HeaderText = "現在在庫"
        dgvData.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(3).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 6, FontStyle.Regular)
        dgvData.Columns(4).HeaderText = "当月納品"
        dgvData.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(4).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 6, FontStyle.Regular)
        ' Month headers come from RecentDataTerm, so RecentSearch must have run first.
        ' RecentDataTerm(1) heads RxNo_01, the newest month.
        dgvData.Columns(5).HeaderText = RecentDataTerm(1)
        dgvData.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(5).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(6).HeaderText = RecentDataTerm(2)
        dgvData.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(6).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(7).HeaderText = RecentDataTerm(3)
        dgvData.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(7).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(8).HeaderText = RecentDataTerm(4)
        dgvData.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(8).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(9).HeaderText = RecentDataTerm(5)
        dgvData.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(9).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(10).HeaderText = RecentDataTerm(6)
        dgvData.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(10).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(11).HeaderText = RecentDataTerm(7)
        dgvData.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(11).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(12).HeaderText = RecentDataTerm(8)
        dgvData.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(12).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(13).HeaderText = RecentDataTerm(9)
        dgvData.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(13).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(14).HeaderText = RecentDataTerm(10)
        dgvData.Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(14).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(15).HeaderText = RecentDataTerm(11)
        dgvData.Columns(15).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(15).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        dgvData.Columns(16).HeaderText = RecentDataTerm(12)
        dgvData.Columns(16).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvData.Columns(16).HeaderCell.Style.Font = New Font("ＭＳ ゴシック", 7, FontStyle.Regular)
        '文字 セル内左詰め
        dgvData.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' The product and store text columns are left-aligned, the short unit column is centred,
        ' and every numeric column is right-aligned.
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
        '文字幅
        dgvData.Columns(0).Width = 250
        ' With column 0 at 250, the visible widths total 250 + 30 + 130 + 14 × 45 = 1040 pixels,
        ' which fits inside the 1100-pixel client width set in InvSearch_Load.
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
        ' CreatedDate is fetched only for the data-date label, so its column is hidden.
        dgvData.Columns(17).Visible = False
        '色設定
        dgvData.Columns(3).DefaultCellStyle.BackColor = Color.YellowGreen
        ' InvNo is green and PurchaseNo pink, the same colours the Excel export gives to columns D
        ' and E.
        dgvData.Columns(4).DefaultCellStyle.BackColor = Color.LightPink
        ' LightCyan marks every second month column (RxNo_02, 04 … 12), matching the G, I … Q
        ' shading in the Excel export.
        dgvData.Columns(6).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(8).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(10).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(12).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(14).DefaultCellStyle.BackColor = Color.LightCyan
        dgvData.Columns(16).DefaultCellStyle.BackColor = Color.LightCyan
        '小数点定義
        dgvData.Columns(3).DefaultCellStyle.Format = "###,###.##"
        ' For numeric values the format "###,###.##" groups thousands and shows up to two decimals
        ' without trailing zeros. For example, 1234.5 shows as 1,234.5, 12 as 12 and -3.25 as
        ' -3.25. A zero value has no required digit, so it is displayed as an empty cell, the same
        ' way Null is.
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
        ' Only the product name column gets an explicit 8-point font. The other cells keep the
        ' grid's default font.
        dgvData.Columns(0).DefaultCellStyle.Font = New Font("MS ゴシック", 8, FontStyle.Regular)

        ' The DataSet is disposed while its table is still bound. The grid keeps its own reference
        ' to that DataTable, so the rows stay on screen.
        cmd.Dispose()
        ds.Dispose()
        da.Dispose()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Reads the newest DataYearMonth and fills RecentDataTerm(1) to (12) with it and the eleven
    ''' months before it, newest first. These label the twelve RxNo columns in the grid and in both
    ''' exports.
    ''' </summary>
    Private Sub RecentSearch()
        Dim cn As New System.Data.OleDb.OleDbConnection
        Dim yearData As Integer
        Dim mnthData As Integer
        Dim ds As New DataSet()
        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim dr As DataRow
        Dim sql As String = ""
        ErrFlag = ""
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        cn.Open()
        ' TOP 1 on the descending order takes the newest month.
        sql = "SELECT top 1 DataDate.DataYearMonth, DataDate.CreatedDate FROM(DataDate) ORDER BY DataDate.DataYearMonth DESC;"
        da = New System.Data.OleDb.OleDbDataAdapter(sql, cn)
        da.Fill(ds, "NewTBL")
        ' Access's TOP also returns rows that tie on the sort value. Every such row carries the
        ' same DataYearMonth, so RecentDataTerm(1) gets the same value whichever row is read last.
        If ds.Tables(0).Rows.Count > 0 Then
            For Each dr In ds.Tables(0).Rows
                ' Stored as the text read from the database. Grid column 5 and Excel column F
                ' therefore show this label exactly as it is stored, while labels 2 to 12 are
                ' rebuilt below.
                RecentDataTerm(1) = dr("DataYearMonth")
            Next
        Else
            ' Without imported month data the labels cannot be built, so the search is flagged
            ' here and stopped.
            MsgBox("Net-αデータが読み込まれていません。")
            ' Both search handlers test this flag immediately after this method returns and stop
            ' before SearchDisp.
            ErrFlag = "Err"
            cn.Close()
            Return
        End If
        ds.Dispose()
        da.Dispose()
        cn.Close()
        '年月日を納品期間に変換する
        yearData = 0
        mnthData = 0
        ' DataYearMonth is read as four year digits, one separator character, then two month
        ' digits. Both slices must be numeric for the conversion to Integer. The derived labels
        ' below use "_" as the separator and a two-digit month.
        yearData = Mid(RecentDataTerm(1), 1, 4)
        ' Mid counts from 1, so it takes characters 6 and 7 as the month and characters 1 to 4 as
        ' the year. The implicit conversion to Integer turns "03" into 3.
        mnthData = Mid(RecentDataTerm(1), 6, 2)
        '変数 -1
        mnthData = mnthData - 1
        ' Each block first steps one month back. When the month reaches 0, it wraps to 12 and the
        ' year drops by one. Starting from month 03 of year Y: label 2 is Y_02, label 3 is Y_01,
        ' label 4 wraps to (Y-1)_12, and label 12 ends at (Y-1)_04.
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            ' Months 1 to 9 print with one digit, so "_0" is inserted to keep two digits. Month 7
            ' of year Y becomes "Y_07", while month 11 goes to the other branch as "Y_11".
            RecentDataTerm(2) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(2) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        ' The same step repeats for labels 3 to 12. mnthData and yearData carry over from each
        ' block to the next, so every wrap is counted exactly once.
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(3) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(3) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(4) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(4) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(5) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(5) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(6) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(6) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(7) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(7) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(8) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(8) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(9) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(9) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(10) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(10) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(11) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(11) = yearData & "_" & mnthData
        End If
        '変数 -1
        mnthData = mnthData - 1
        If mnthData = 0 Then
            mnthData = 12
            yearData = yearData - 1
        End If
        '変数条件
        If Len(CStr(mnthData)) = 1 Then
            RecentDataTerm(12) = yearData & "_0" & mnthData
        Else
            RecentDataTerm(12) = yearData & "_" & mnthData
        End If
        ' ds and da were already disposed after the query. Dispose may be called again on these
        ' objects, and Close has no effect on a connection that is already closed.
        ds.Dispose()
        da.Dispose()
        cn.Close()
    End Sub
    ''' <summary>
    ''' The grid raises this event whenever a cell's contents need formatting for display, so the
    ''' colouring is applied again on every repaint while a result is shown. Besides formatting its
    ''' own cell through e.CellStyle, it sets the Style of neighbouring cells directly.
    ''' </summary>
    Private Sub dgvData_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvData.CellFormatting
        Dim cellValue As String 'PhName格納用
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' Acts only in idle-stock mode, and only on the PhName cell of each row; the other cells
        ' of that row are coloured from here by offset. PhName is column 2, so -1 and -2 reach
        ' PrdUnit and PrdName, and +3 reaches RxNo_01 at column 5.
        If dgv.Columns(e.ColumnIndex).Name = "PhName" And lblButtonStatus.Text = "Furyou" Then
            If Not IsDBNull(e.Value) Then
                ' The PhName value is cast to String and compared below as an exact text match
                ' with the selected store entry.
                cellValue = CType(e.Value, String)
                ' In per-store mode, rows of the chosen store get their name, unit and store cells
                ' coloured, plus the months of the period.
                If cellValue = cbbPhName.SelectedValue.ToString Then
                    ' e.CellStyle colours only this cell for the current formatting pass. The
                    ' neighbouring cells get a Style object that stays on them until the grid is
                    ' rebound.
                    e.CellStyle.BackColor = Color.LightBlue '検索後に抽出フォーム"薬局名"に色をつける
                    dgv.Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor = Color.LightBlue '検索後に抽出フォーム"包装単位"隣"PrdUnit"に色をつける
                    dgv.Item(e.ColumnIndex - 2, e.RowIndex).Style.BackColor = Color.LightBlue  '検索後に抽出フォーム処方はある"当月納品"隣"PrdName"に色をつける
                    ' +3 to +5 cover RxNo_01 to RxNo_03. The longer periods extend to +8, +11 and
                    ' +14, the last being RxNo_12 in column 16.
                    If rbn03M.Checked = True Then
                        ' Three months: offsets +3 to +5 from column 2 colour columns 5, 6 and 7,
                        ' which hold RxNo_01 to RxNo_03.
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn06M.Checked = True Then
                        ' Six months: offsets +3 to +8 colour columns 5 to 10, which hold RxNo_01
                        ' to RxNo_06.
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn09M.Checked = True Then
                        ' Nine months reach column 2 + 11 = 13, which holds RxNo_09.
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 9, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 10, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 11, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn12M.Checked = True Then
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 9, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 10, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 11, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 12, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 13, e.RowIndex).Style.BackColor = Color.LightBlue
                        ' +14 from column 2 is column 16, the last month column. The hidden
                        ' CreatedDate at column 17 is never coloured.
                        dgv.Item(e.ColumnIndex + 14, e.RowIndex).Style.BackColor = Color.LightBlue
                    End If
                End If
                ' In all-stores mode every listed row is itself idle, so each row gets its period
                ' months coloured.
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    ' In this block only the period months are coloured, on every row. The name,
                    ' unit and store cells are left to the first block.
                    If rbn03M.Checked = True Then
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn06M.Checked = True Then
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn09M.Checked = True Then
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 9, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 10, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 11, e.RowIndex).Style.BackColor = Color.LightBlue
                    ElseIf rbn12M.Checked = True Then
                        dgv.Item(e.ColumnIndex + 3, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 4, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 5, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 6, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 7, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 8, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 9, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 10, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 11, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 12, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 13, e.RowIndex).Style.BackColor = Color.LightBlue
                        dgv.Item(e.ColumnIndex + 14, e.RowIndex).Style.BackColor = Color.LightBlue
                    End If
                End If
            End If
        End If
    End Sub '検索後に抽出フォームで割り当てられた処方に色をつける

    ''' <summary>
    ''' Chooses the export by the button caption. If the caption matches neither literal, nothing is
    ''' written, but the buttons below are still re-enabled.
    ''' </summary>
    Private Sub btnExcelOut_Click(sender As Object, e As EventArgs) Handles btnExcelOut.Click
        ' All four buttons stay disabled while the export runs and are re-enabled afterwards. A
        ' result is still on screen then, so export is turned back on too.
        btnSearch.Enabled = False
        btnMainasuInv.Enabled = False
        btnExcelOut.Enabled = False
        btnBack.Enabled = False
        ' The export kind is chosen by the caption that CorrectDataList sets. If BasePhData has no
        ' EXCEL row, the caption is the CSV one.
        If btnExcelOut.Text = "画面 EXCEL出力" Then
            'EXCEL書出
            ExcelOut()
        ElseIf btnExcelOut.Text = "画面 CSV出力" Then
            'CSV書出
            CSVOut()
        End If
        ' The buttons come back on after either export returns. The errors that ExcelOut and
        ' CSVOut catch are reported in a message box and do not propagate up to here.
        btnSearch.Enabled = True
        btnMainasuInv.Enabled = True
        btnExcelOut.Enabled = True
        btnBack.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the result from the database with the same queries as SearchDisp instead of reading
    ''' the grid, then writes a new workbook: title in row 1, headers in row 2, data from row 3.
    ''' Store and period come from the current controls. StatusChange disables export whenever they
    ''' change, so they match the result on screen.
    ''' </summary>
    Private Sub ExcelOut()
        'CSVの内容と同じ
        Dim cn As System.Data.OleDb.OleDbConnection
        ' The query section repeats SearchDisp branch for branch, including the rewrite of
        ' SelectedPrd_1 and SelectedPrd_2. A change to the selection rules therefore has to be
        ' made in SearchDisp, ExcelOut and CSVOut alike.
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim ds As New DataSet()
        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim sql As String = ""
        Dim fileFormat As Excel.XlFileFormat
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        cn.Open()
        cmd = cn.CreateCommand
        ' The mode is the one stored by the last search button pressed.
        If lblButtonStatus.Text = "Furyou" Then
            ' Rebuilding the scratch tables here means the export does not depend on what the last
            ' SearchDisp left in them.
            cmd.CommandText = "DELETE FROM SelectedPrd_1;" 'IF文が作動したときの用意(不要かも？)
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM SelectedPrd_2;"
            cmd.ExecuteNonQuery()
            If rbn03M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn06M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn09M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn12M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            End If
            ' Same order as in SearchDisp: run the INSERT, clear its parameter, then fill
            ' SelectedPrd_2 from SelectedPrd_1.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            cmd.CommandText = "INSERT INTO SelectedPrd_2 ( PrdName, PrdUnit ) SELECT SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit FROM(SelectedPrd_1) GROUP BY SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit;"
            cmd.ExecuteNonQuery()
            'btnSearchのイベントで実行(初期化ボタンは除く)
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                    "FROM CrossCalc INNER JOIN SelectedPrd_1 ON (CrossCalc.PrdUnit = SelectedPrd_1.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_1.PrdName) " &
                    " AND (CrossCalc.PhName = SelectedPrd_1.PhName) " &
                    " WHERE ((CrossCalc.InvNo <> 0)) Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            Else
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                     "FROM CrossCalc INNER JOIN SelectedPrd_2 ON (CrossCalc.PrdUnit = SelectedPrd_2.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_2.PrdName) " &
                     "Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            End If
        ElseIf lblButtonStatus.Text = "Mainasu" Then
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                        "FROM CrossCalc WHERE (((CrossCalc.InvNo)<0));"
            Else
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                        "FROM(CrossCalc) WHERE (((CrossCalc.PhName)=?) AND ((CrossCalc.InvNo)<0));"
            End If
        End If
        da = New System.Data.OleDb.OleDbDataAdapter(sql, cn)
        If lblButtonStatus.Text = "Mainasu" AndAlso cbbPhName.SelectedValue.ToString <> " 全店舗" Then
            da.SelectCommand.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
        End If
        ' Fill leaves cn open. It is closed inside the Try once the sheet is written, or in the
        ' Catch if a step fails before that.
        da.Fill(ds, "NewTBL")
        Try
            ' If Excel cannot be started or any workbook step fails, control passes to the Catch
            ' below, which points the user to CSV output.
            xlsApp = CreateObject("Excel.Application")
            ' Workbooks.Add creates a new workbook. The sheet is then looked up by the name
            ' "Sheet1", so a workbook without a sheet of that name fails here and goes to the
            ' Catch.
            xlsBook = xlsApp.Workbooks.Add()
            xlsSheet = xlsBook.Sheets("Sheet1")
            '　APPの表示非表示設定
            xlsBook.Application.Visible = False
            ' Excel stays hidden for the whole export. The user sees only the message box at the
            ' end.
            Dim i As Integer
            i = 0
            ' Periodterm is used in the title cell and in the file name. It stays empty if no
            ' period button is checked.
            Dim Periodterm As String = ""
            If rbn03M.Checked = True Then
                Periodterm = "3か月"
            ElseIf rbn06M.Checked = True Then
                Periodterm = "6か月"
            ElseIf rbn09M.Checked = True Then
                Periodterm = "9か月"
            ElseIf rbn12M.Checked = True Then
                Periodterm = "12か月"
            End If
            ' A1 holds store and mode. The period appears only for idle stock, because the
            ' negative-stock search does not use it.
            If lblButtonStatus.Text = "Furyou" Then
                ' Example: the all-stores entry with six months gives " 全店舗 不動在庫_6か月" in A1, with
                ' the leading space kept. Only the file name is trimmed.
                xlsSheet.Cells(1, 1) = cbbPhName.SelectedValue.ToString & " 不動在庫_" & Periodterm
            ElseIf lblButtonStatus.Text = "Mainasu" Then
                xlsSheet.Cells(1, 1) = cbbPhName.SelectedValue.ToString & " マイナス在庫"
            End If
            ' i tracks the last written row. With no data rows it stays 2, and the ranges below
            ' then cover the header row only.
            i = 2
            ' Row 2 repeats the grid headers, with the RecentDataTerm labels over columns F to Q.
            xlsSheet.Cells(i, 1) = "薬剤名"
            xlsSheet.Cells(i, 2) = "単位"
            xlsSheet.Cells(i, 3) = "薬局名"
            xlsSheet.Cells(i, 4) = "現在在庫"
            xlsSheet.Cells(i, 5) = "当月納品"
            xlsSheet.Cells(i, 6) = RecentDataTerm(1)
            xlsSheet.Cells(i, 7) = RecentDataTerm(2)
            xlsSheet.Cells(i, 8) = RecentDataTerm(3)
            xlsSheet.Cells(i, 9) = RecentDataTerm(4)
            xlsSheet.Cells(i, 10) = RecentDataTerm(5)
            xlsSheet.Cells(i, 11) = RecentDataTerm(6)
            xlsSheet.Cells(i, 12) = RecentDataTerm(7)
            xlsSheet.Cells(i, 13) = RecentDataTerm(8)
            xlsSheet.Cells(i, 14) = RecentDataTerm(9)
            xlsSheet.Cells(i, 15) = RecentDataTerm(10)
            xlsSheet.Cells(i, 16) = RecentDataTerm(11)
            xlsSheet.Cells(i, 17) = RecentDataTerm(12)
            Dim onerow As Object
            Dim xlsRange As Excel.Range
            ' Data rows start at row 3, so after n rows i equals n + 2. Example: 5 rows leave i at
            ' 7, and every range below runs to row 7. With no rows, the title and headers are
            ' still written and the file is still saved.
            If ds.Tables(0).Rows.Count > 0 Then
                For Each onerow In ds.Tables(0).Rows
                    i = i + 1
                    ' Each assignment is a separate COM call into Excel, so export time grows with
                    ' the number of rows times seventeen cells.
                    xlsSheet.Cells(i, 1) = onerow("PrdName")
                    xlsSheet.Cells(i, 2) = onerow("PrdUnit")
                    xlsSheet.Cells(i, 3) = onerow("PhName")
                    xlsSheet.Cells(i, 4) = onerow("InvNo")
                    xlsSheet.Cells(i, 5) = onerow("PurchaseNo")
                    xlsSheet.Cells(i, 6) = onerow("RxNo_01")
                    xlsSheet.Cells(i, 7) = onerow("RxNo_02")
                    xlsSheet.Cells(i, 8) = onerow("RxNo_03")
                    xlsSheet.Cells(i, 9) = onerow("RxNo_04")
                    xlsSheet.Cells(i, 10) = onerow("RxNo_05")
                    xlsSheet.Cells(i, 11) = onerow("RxNo_06")
                    xlsSheet.Cells(i, 12) = onerow("RxNo_07")
                    xlsSheet.Cells(i, 13) = onerow("RxNo_08")
                    xlsSheet.Cells(i, 14) = onerow("RxNo_09")
                    xlsSheet.Cells(i, 15) = onerow("RxNo_10")
                    xlsSheet.Cells(i, 16) = onerow("RxNo_11")
                    xlsSheet.Cells(i, 17) = onerow("RxNo_12")
                    ' Same colouring rule as the grid. A to C hold name, unit and store. F is
                    ' RxNo_01, so F:H, F:K, F:N and F:Q cover 3, 6, 9 and 12 months.
                    If cbbPhName.SelectedValue.ToString = onerow("PhName") And lblButtonStatus.Text = "Furyou" Then
                        ' Columns A to C of a matching row are coloured whatever the period. The
                        ' period only decides how far the month range reaches.
                        xlsRange = xlsSheet.Range("A" & i.ToString & ":C" & i.ToString)
                        xlsRange.Interior.Color = Color.LightBlue
                        If rbn03M.Checked = True Then
                            xlsRange = xlsSheet.Range("F" & i.ToString & ":H" & i.ToString)
                            xlsRange.Interior.Color = Color.LightBlue
                        ElseIf rbn06M.Checked = True Then
                            xlsRange = xlsSheet.Range("F" & i.ToString & ":K" & i.ToString)
                            xlsRange.Interior.Color = Color.LightBlue
                        ElseIf rbn09M.Checked = True Then
                            xlsRange = xlsSheet.Range("F" & i.ToString & ":N" & i.ToString)
                            xlsRange.Interior.Color = Color.LightBlue
                        ElseIf rbn12M.Checked = True Then
                            xlsRange = xlsSheet.Range("F" & i.ToString & ":Q" & i.ToString)
                            xlsRange.Interior.Color = Color.LightBlue
                        End If
                    End If
                Next
            End If
            ' ColumnWidth is measured in Excel character units, not pixels, so these numbers do
            ' not match the grid widths.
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
            ' NumberFormatLocal takes the format in the notation of Excel's user language. "#,##.0
            ' " groups thousands and always shows one decimal, with no forced integer digit. For
            ' example, 1234.5 shows as 1,234.5 and 0.4 as .4, followed by the trailing space.
            xlsSheet.Range("D2:" & "Q" & i.ToString).NumberFormatLocal = "#,##.0 "
            ' Thin continuous borders cover every cell from the header row to the last data row,
            ' across columns A to Q.
            xlsRange = xlsSheet.Range("A2:" & "Q" & i.ToString)
            Dim xlsBorder As Excel.Borders
            xlsBorder = xlsRange.Borders
            xlsBorder.LineStyle = Excel.XlLineStyle.xlContinuous
            xlsRange = xlsSheet.Range("D2:D" & i.ToString)
            xlsRange.Interior.Color = Color.YellowGreen
            xlsRange = xlsSheet.Range("E2:E" & i.ToString)
            xlsRange.Interior.Color = Color.LightPink
            ' Month shading starts at row 3 so the header row keeps no fill. The stock and
            ' delivery columns D and E are shaded from the header down.
            xlsRange = xlsSheet.Range("G3:G" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan
            xlsRange = xlsSheet.Range("I3:I" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan
            xlsRange = xlsSheet.Range("K3:K" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan
            xlsRange = xlsSheet.Range("M3:M" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan
            xlsRange = xlsSheet.Range("O3:O" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan
            xlsRange = xlsSheet.Range("Q3:Q" & i.ToString)
            xlsRange.Interior.Color = Color.LightCyan

            ' The database work is finished once the sheet is filled, so the connection is closed
            ' before the save.
            ds.Dispose()
            da.Dispose()
            cn.Close()

            ' xlOpenXMLWorkbook selects the .xlsx workbook format for SaveAs.
            fileFormat = Excel.XlFileFormat.xlOpenXMLWorkbook
            ' With alerts off, SaveAs replaces an existing file of the same name without asking.
            ' Each export therefore overwrites the previous one for that mode, store and period.
            xlsApp.DisplayAlerts = False
            ' If FilePathEX does not exist, SaveAs throws and the Catch below shows its message
            ' instead of the completion message.
            If lblButtonStatus.Text = "Furyou" Then
                ' Trim drops the leading space of the all-stores entry from the file name. No
                ' extension is passed; the format argument selects the workbook type.
                ' Negative-stock file names carry no period, so there is one such file per store.
                xlsBook.SaveAs(FilePathEX & "\不動在庫_" & Periodterm & "_" & Trim(cbbPhName.SelectedValue.ToString), fileFormat)
            ElseIf lblButtonStatus.Text = "Mainasu" Then
                xlsBook.SaveAs(FilePathEX & "\マイナス在庫_" & Trim(cbbPhName.SelectedValue.ToString), fileFormat)
            End If
            '　APPの終了処理
            Marshal.ReleaseComObject(xlsSheet)
            ' The sheet has already been released. The workbook is now closed and released, then
            ' Excel quits and is released, and each ReleaseComObject drops this form's reference
            ' to that COM object.
            xlsBook.Close()
            Marshal.ReleaseComObject(xlsBook)
            xlsApp.Quit()
            Marshal.ReleaseComObject(xlsApp)
            ' A cleared xlsApp tells the close handlers that no Excel instance remains to quit.
            xlsApp = Nothing
            MsgBox("ファイルの書出し終了")
        Catch ex As Exception
            ' Handles any failure inside the Try, from CreateObject to SaveAs. Closing the
            ' connection here matters when the failure happened before the Close inside the Try.
            cn.Close()
            MsgBox("Excelのエラーです。CSV出力に変更してください。")
        End Try
    End Sub

    ''' <summary>
    ''' Same data as ExcelOut, written as a Shift-JIS text file. Layout: one quoted title line, one
    ''' quoted header line, then one line per row.
    ''' </summary>
    Private Sub CSVOut()
        'CSVの内容と同じ
        Dim cn As System.Data.OleDb.OleDbConnection
        ' The selection steps are identical to those of ExcelOut and end with the same DataSet
        ' layout. Only the output format differs.
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim ds As New DataSet()
        Dim da As New System.Data.OleDb.OleDbDataAdapter
        Dim sql As String = ""
        cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        cn.Open()
        cmd = cn.CreateCommand
        If lblButtonStatus.Text = "Furyou" Then
            cmd.CommandText = "DELETE FROM SelectedPrd_1;" 'IF文が作動したときの用意(不要かも？)
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM SelectedPrd_2;"
            cmd.ExecuteNonQuery()
            If rbn03M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn06M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn09M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            ElseIf rbn12M.Checked = True Then
                If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName FROM CrossCalc " &
                    "WHERE (((CrossCalc.RxNo_01) Is Null) AND ((CrossCalc.RxNo_02) Is Null) AND " &
                    "((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0));"
                Else
                    cmd.CommandText = "INSERT INTO SelectedPrd_1 ( PrdName, PrdUnit, PhName ) SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, '-' as Ph FROM CrossCalc " &
                    "WHERE (((CrossCalc.PhName)= ?) AND ((CrossCalc.RxNo_01) Is Null) AND " &
                    "((CrossCalc.RxNo_02) Is Null) AND ((CrossCalc.RxNo_03) Is Null) AND ((CrossCalc.RxNo_04) Is Null) AND ((CrossCalc.RxNo_05) Is Null) AND ((CrossCalc.RxNo_06) Is Null) AND ((CrossCalc.RxNo_07) Is Null) AND ((CrossCalc.RxNo_08) Is Null) AND ((CrossCalc.RxNo_09) Is Null) AND ((CrossCalc.RxNo_10) Is Null) AND ((CrossCalc.RxNo_11) Is Null) AND ((CrossCalc.RxNo_12) Is Null) and (CrossCalc.InvNo <> 0)); "
                    cmd.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
                End If
            End If
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            cmd.CommandText = "INSERT INTO SelectedPrd_2 ( PrdName, PrdUnit ) SELECT SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit FROM(SelectedPrd_1) GROUP BY SelectedPrd_1.PrdName, SelectedPrd_1.PrdUnit;"
            cmd.ExecuteNonQuery()
            'btnSearchのイベントで実行(初期化ボタンは除く)
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                    "FROM CrossCalc INNER JOIN SelectedPrd_1 ON (CrossCalc.PrdUnit = SelectedPrd_1.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_1.PrdName) " &
                    " AND (CrossCalc.PhName = SelectedPrd_1.PhName) " &
                    " WHERE ((CrossCalc.InvNo <> 0)) Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            Else
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                     "FROM CrossCalc INNER JOIN SelectedPrd_2 ON (CrossCalc.PrdUnit = SelectedPrd_2.PrdUnit) AND (CrossCalc.PrdName = SelectedPrd_2.PrdName) " &
                     "Order By CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.InvNo DESC;"
            End If
        ElseIf lblButtonStatus.Text = "Mainasu" Then
            If cbbPhName.SelectedValue.ToString = " 全店舗" Then
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                        "FROM CrossCalc WHERE (((CrossCalc.InvNo)<0));"
            Else
                sql = "SELECT CrossCalc.PrdName, CrossCalc.PrdUnit, CrossCalc.PhName, CrossCalc.InvNo, CrossCalc.PurchaseNo, CrossCalc.RxNo_01, CrossCalc.RxNo_02, CrossCalc.RxNo_03, CrossCalc.RxNo_04, CrossCalc.RxNo_05, CrossCalc.RxNo_06, CrossCalc.RxNo_07, CrossCalc.RxNo_08, CrossCalc.RxNo_09, CrossCalc.RxNo_10, CrossCalc.RxNo_11, CrossCalc.RxNo_12, CrossCalc.CreatedDate " &
                        "FROM(CrossCalc) WHERE (((CrossCalc.PhName)=?) AND ((CrossCalc.InvNo)<0));"
            End If
        End If
        da = New System.Data.OleDb.OleDbDataAdapter(sql, cn)
        If lblButtonStatus.Text = "Mainasu" AndAlso cbbPhName.SelectedValue.ToString <> " 全店舗" Then
            da.SelectCommand.Parameters.AddWithValue("?", cbbPhName.SelectedValue.ToString)
        End If
        da.Fill(ds, "NewTBL")
        '----------------------------------------
        'CSVファイル作成
        '----------------------------------------
        Dim Periodterm As String = ""
        ' Same period text as in ExcelOut, used in the title line and in the file name.
        If rbn03M.Checked = True Then
            Periodterm = "3か月"
        ElseIf rbn06M.Checked = True Then
            Periodterm = "6か月"
        ElseIf rbn09M.Checked = True Then
            Periodterm = "9か月"
        ElseIf rbn12M.Checked = True Then
            Periodterm = "12か月"
        End If
        Dim FilePathCSV As String = ""
        ' Example: all stores with nine months writes 不動在庫_9か月_全店舗.csv inside FilePathEX. Trim
        ' removes spaces only at the ends of the store name.
        If lblButtonStatus.Text = "Furyou" Then
            ' Named like the Excel file plus ".csv". Trim removes the leading space of the
            ' all-stores entry.
            FilePathCSV = FilePathEX & "\不動在庫_" & Periodterm & "_" & Trim(cbbPhName.SelectedValue.ToString) & ".csv"
        ElseIf lblButtonStatus.Text = "Mainasu" Then
            FilePathCSV = FilePathEX & "\マイナス在庫_" & Trim(cbbPhName.SelectedValue.ToString) & ".csv"
        End If
        '書出ファイル宣言
        'Encoding.GetEncoding("")でOSごとに文字コードを指定する 
        Dim objWriter As System.IO.StreamWriter
        Try
            ' False truncates an existing file instead of appending to it. A missing folder or a
            ' file locked by another program makes the constructor throw, which the Catch below
            ' handles.
            objWriter = New System.IO.StreamWriter(FilePathCSV, False, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            cn.Close()
            ' The exception message is added on a second line so the user sees the cause, for
            ' example a path that cannot be found.
            MsgBox("ファイルの書出しに失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        Dim csvLine As String = ""
        If lblButtonStatus.Text = "Furyou" Then
            ' Title line: a single quoted field made of the untrimmed store entry, the mode and
            ' the period, matching cell A1 of the Excel export.
            csvLine = """" & cbbPhName.SelectedValue.ToString & " 不動在庫_" & Periodterm & """"
        ElseIf lblButtonStatus.Text = "Mainasu" Then
            csvLine = """" & cbbPhName.SelectedValue.ToString & " マイナス在庫" & """"
        End If
        objWriter.WriteLine(csvLine)
        ' Header line: seventeen quoted fields, with the twelve month labels in the same order as
        ' the RxNo columns of each data line.
        csvLine = """" & "薬剤名" & """," & """" & "単位" & """," & """" & "薬局名" & """," & """" & "現在在庫" & """," & """" & "当月納品" & """," & """" & RecentDataTerm(1) & """," & """" & RecentDataTerm(2) & """," & """" & RecentDataTerm(3) & """," & """" & RecentDataTerm(4) & """," & """" & RecentDataTerm(5) & """," & """" & RecentDataTerm(6) & """," & """" & RecentDataTerm(7) & """," & """" & RecentDataTerm(8) & """," & """" & RecentDataTerm(9) & """," & """" & RecentDataTerm(10) & """," & """" & RecentDataTerm(11) & """," & """" & RecentDataTerm(12) & """"
        objWriter.WriteLine(csvLine)
        Dim onerow As DataRow
        ' The field strings are declared once outside the loop but reassigned for every row in
        ' both branches, so a Null never carries over a value from the row before.
        Dim prdName As String
        prdName = ""
        Dim prdUnit As String
        prdUnit = ""
        Dim phName As String
        phName = ""
        Dim invNo As String
        invNo = ""
        Dim purchaseNo As String
        purchaseNo = ""
        Dim rxNo01 As String
        rxNo01 = ""
        Dim rxNo02 As String
        rxNo02 = ""
        Dim rxNo03 As String
        rxNo03 = ""
        Dim rxNo04 As String
        rxNo04 = ""
        Dim rxNo05 As String
        rxNo05 = ""
        Dim rxNo06 As String
        rxNo06 = ""
        Dim rxNo07 As String
        rxNo07 = ""
        Dim rxNo08 As String
        rxNo08 = ""
        Dim rxNo09 As String
        rxNo09 = ""
        Dim rxNo10 As String
        rxNo10 = ""
        Dim rxNo11 As String
        rxNo11 = ""
        Dim rxNo12 As String
        rxNo12 = ""
        ' With no rows, only the title and header lines are written. The file is still created and
        ' the completion message is still shown.
        If ds.Tables(0).Rows.Count > 0 Then
            For Each onerow In ds.Tables(0).Rows
                If Not (IsDBNull(onerow("PrdName"))) Then
                    ' CStr converts using the current culture, so numbers and their decimal
                    ' separators follow the system settings.
                    prdName = CStr(onerow("PrdName"))
                Else
                    prdName = ""
                End If
                If Not (IsDBNull(onerow("PrdUnit"))) Then
                    prdUnit = CStr(onerow("PrdUnit"))
                Else
                    prdUnit = ""
                End If
                If Not (IsDBNull(onerow("PhName"))) Then
                    phName = CStr(onerow("PhName"))
                Else
                    phName = ""
                End If
                ' Example: InvNo -3 and PurchaseNo Null give the fields "-3" and "" in the output
                ' line.
                If Not (IsDBNull(onerow("InvNo"))) Then
                    invNo = CStr(onerow("InvNo"))
                Else
                    invNo = ""
                End If
                If Not (IsDBNull(onerow("PurchaseNo"))) Then
                    purchaseNo = CStr(onerow("PurchaseNo"))
                Else
                    purchaseNo = ""
                End If
                ' Month values are converted the same way. For example, RxNo_01 = 12.5 is written
                ' as 12.5 on a system that uses "." as its decimal separator, and a Null month
                ' leaves an empty field.
                If Not (IsDBNull(onerow("RxNo_01"))) Then
                    rxNo01 = CStr(onerow("RxNo_01"))
                Else
                    rxNo01 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_02"))) Then
                    rxNo02 = CStr(onerow("RxNo_02"))
                Else
                    rxNo02 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_03"))) Then
                    rxNo03 = CStr(onerow("RxNo_03"))
                Else
                    rxNo03 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_04"))) Then
                    rxNo04 = CStr(onerow("RxNo_04"))
                Else
                    rxNo04 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_05"))) Then
                    rxNo05 = CStr(onerow("RxNo_05"))
                Else
                    rxNo05 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_06"))) Then
                    rxNo06 = CStr(onerow("RxNo_06"))
                Else
                    rxNo06 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_07"))) Then
                    rxNo07 = CStr(onerow("RxNo_07"))
                Else
                    rxNo07 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_08"))) Then
                    rxNo08 = CStr(onerow("RxNo_08"))
                Else
                    rxNo08 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_09"))) Then
                    rxNo09 = CStr(onerow("RxNo_09"))
                Else
                    rxNo09 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_10"))) Then
                    rxNo10 = CStr(onerow("RxNo_10"))
                Else
                    rxNo10 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_11"))) Then
                    rxNo11 = CStr(onerow("RxNo_11"))
                Else
                    rxNo11 = ""
                End If
                If Not (IsDBNull(onerow("RxNo_12"))) Then
                    rxNo12 = CStr(onerow("RxNo_12"))
                Else
                    rxNo12 = ""
                End If
                ' Name, unit, store, stock and delivery are quoted; the twelve month values are
                ' not. Null fields become empty, so an empty month shows as two adjacent commas.
                csvLine = """" & prdName & """" & "," & """" & prdUnit & """" & "," & """" & phName & """" & "," & """" & invNo & """" & "," & """" & purchaseNo & """" & "," & rxNo01 & "," & rxNo02 & "," & rxNo03 & "," & rxNo04 & "," & rxNo05 & "," & rxNo06 & "," & rxNo07 & "," & rxNo08 & "," & rxNo09 & "," & rxNo10 & "," & rxNo11 & "," & rxNo12
                ' Each line ends with the writer's line terminator, which by default is
                ' Environment.NewLine, CR LF on Windows.
                objWriter.WriteLine(csvLine)
            Next
        End If
        ds.Dispose()
        da.Dispose()
        cn.Close()
        ' Close flushes the buffered lines to disk. Until this call, the file on disk may be
        ' incomplete.
        objWriter.Close()
        MsgBox("ファイルの書出し終了")
    End Sub 'CSVファイル出力（EXCEL不具合）
End Class
