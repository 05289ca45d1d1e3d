' Settings form that imports Excel drug-price workbooks into the NHI table and keeps simple
' settings in a local Access database through ACE OLE DB. On load it reads the saved data folder,
' fills the pharmacy list, restores the saved pharmacy and file-format choice from BasePhData,
' then looks for up to four price files under FileLocation. BasePhData works as a key/value store
' keyed by DataFlag, where 'PhName', 'EXCEL' and 'NHI' each keep one row that is deleted and
' reinserted on change. A price load empties NHI, imports each found file row by row, records the
' newest file stamp, then copies names and flags into CrossCalc. Each database step opens and
' closes its own connection to the same database file.
Imports System.Data.OleDb

Public Class DataOption
    ''' <summary>
    ''' Order matters here: CorrectDataList must bind cbbPhName before BasePhLoad sets
    ''' SelectedValue, and when BasePhLoad checks a radio button its CheckedChanged handler fires
    ''' and rewrites the same EXCEL row. File_Check runs last so the file labels it fills are the
    ''' ones NHI loading reads.
    ''' </summary>
    Private Sub DataOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ClientSize = New Size(650, 400)
        ' Copied from StartPage, whose label NHI_Load_Process later updates together with this
        ' one.
        lblNhiDataDate.Text = StartPage.lblNhiDataDate.Text

        lblExplanation.Text = ""
        Call DataFolderCheck()
        Call CorrectDataList()
        Call BasePhLoad()

        ' With no saved 'EXCEL' row neither button is checked, so CSV becomes the default, and
        ' rbnCSV_CheckedChanged then stores 'CSV'.
        If rbnExcel.Checked = False And rbnCSV.Checked = False Then
            rbnCSV.Checked = True
        End If

        Call File_Check()
    End Sub

#Region " Main Button "

#Region " rbn Excel, CSV "


    ''' <summary>
    ''' Fires on both check and uncheck; only the newly checked button writes, so each switch stores
    ''' exactly one value. The row flagged 'EXCEL' in BasePhData is replaced with PhData 'EXCEL',
    ''' the value BasePhLoad looks for to restore this choice.
    ''' </summary>
    Private Sub rbnExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnExcel.CheckedChanged
        If rbnExcel.Checked = False Then Exit Sub

        Dim ComData As OleDbCommand
        Dim Com As OleDbConnection

        'EXCEL Insert
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ComData = Com.CreateCommand

        ComData.CommandText = "Delete from BasePhdata Where DataFlag = 'EXCEL';"
        ComData.ExecuteNonQuery()

        ComData.CommandText = "INSERT INTO BasePhData ( PhData, DataFlag ) Values('EXCEL', 'EXCEL');"
        ComData.ExecuteNonQuery()

        ComData.Dispose()
        Com.Close()
    End Sub

    ''' <summary>
    ''' Counterpart of rbnExcel_CheckedChanged: stores 'CSV' under the same 'EXCEL' flag, and
    ''' BasePhLoad treats any value other than 'EXCEL' as CSV.
    ''' </summary>
    Private Sub rbnCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnCSV.CheckedChanged
        If rbnCSV.Checked = False Then Exit Sub

        Dim ComData As OleDbCommand
        Dim Com As OleDbConnection

        'EXCEL Insert
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ComData = Com.CreateCommand

        ComData.CommandText = "Delete from BasePhdata Where DataFlag = 'EXCEL';"
        ComData.ExecuteNonQuery()

        ComData.CommandText = "INSERT INTO BasePhData ( PhData, DataFlag ) Values('CSV', 'EXCEL');"
        ComData.ExecuteNonQuery()

        ComData.Dispose()
        Com.Close()
    End Sub

#End Region

#Region " btnNHIload  薬価データロードボタン "

    ' 薬価データ読込
    Private Sub btnNHIload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNHIload.Click
        Dim Msg As String = "薬価基準データを読み込んでよろしいですか？"
        If MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        ' The load runs synchronously in this handler, so the buttons that write settings or leave
        ' the form are disabled until it ends; btnHelp stays enabled.
        btnNHIload.Enabled = False
        btnBack.Enabled = False
        btnPhChange.Enabled = False
        btnChangeSave.Enabled = False
        btnChangeFolder.Enabled = False
        btnPeriodUpdate.Enabled = False

        Call NHI_Load_Process()

        Msg = "「薬価基準」読込完了"
        MsgBox(Msg)

        ' The bar is reset only after the user closes the completion message, so it stays full
        ' until then.
        pgbBar.Value = 0

        btnNHIload.Enabled = True
        btnPhChange.Enabled = True
        btnChangeSave.Enabled = True
        btnChangeFolder.Enabled = True
        btnBack.Enabled = True
        btnPeriodUpdate.Enabled = True
    End Sub
    '---- MouseHover ----
    Private Sub btnNHIload_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNHIload.MouseHover
        lblExplanation.Text = "薬価基準データを読み込みます。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnNHIload_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNHIload.MouseLeave
        lblExplanation.Text = ""
    End Sub

    '---- NHI Load Sub ----
    Private Sub NHI_Load_Process()
        ' NHI is emptied before any file is read, so afterwards the table holds only rows from the
        ' files found now.
        pgbBar.Value = 0
        Call NHI_Delete()

        ' The progress maximum is the total size in bytes of the found files; a label holding the
        ' not-found text is skipped, so a missing file adds nothing.
        Dim bytLength As Long = 0
        Dim FinfoNai As IO.FileInfo
        Dim FinfoInj As IO.FileInfo
        Dim FinfoGai As IO.FileInfo
        Dim FinfoShi As IO.FileInfo

        If Not lblNHI_Nai.Text = "「薬価ファイル」がありません" Then
            FinfoNai = New IO.FileInfo(Replace(FileLocation & "\" & lblNHI_Nai.Text, "\", "/"))
            bytLength = bytLength + FinfoNai.Length
        End If
        If Not lblNHI_Inj.Text = "「薬価ファイル」がありません" Then
            FinfoInj = New IO.FileInfo(Replace(FileLocation & "\" & lblNHI_Inj.Text, "\", "/"))
            bytLength = bytLength + FinfoInj.Length
        End If
        If Not lblNHI_Gai.Text = "「薬価ファイル」がありません" Then
            FinfoGai = New IO.FileInfo(Replace(FileLocation & "\" & lblNHI_Gai.Text, "\", "/"))
            bytLength = bytLength + FinfoGai.Length
        End If
        If Not lblNHI_Shi.Text = "「薬価ファイル」がありません" Then
            FinfoShi = New IO.FileInfo(Replace(FileLocation & "\" & lblNHI_Shi.Text, "\", "/"))
            bytLength = bytLength + FinfoShi.Length
        End If

        pgbBar.Maximum = bytLength
        pgbBar.Minimum = 0

        ' After each file loads, characters 3 to 10 of its name (the eight characters after 'tp'
        ' in File_Check's pattern) are compared as strings and the greatest is kept; for
        ' tpABCDEFGH-01_1.xls and tpABCDEFGJ-01_2.xls the result is ABCDEFGJ, since J sorts after
        ' H.
        Dim MaxDateStr As String = ""
        If Not lblNHI_Nai.Text = "「薬価ファイル」がありません" Then
            ' LoadRatio 2 doubles each row's byte count when advancing the bar; NHI_Load caps the
            ' bar at Maximum.
            NHI_Load(lblNHI_Nai.Text, 2)
            If MaxDateStr < Mid(lblNHI_Nai.Text, 3, 8) Then MaxDateStr = Mid(lblNHI_Nai.Text, 3, 8)
        End If
        If Not lblNHI_Inj.Text = "「薬価ファイル」がありません" Then
            NHI_Load(lblNHI_Inj.Text, 2)
            If MaxDateStr < Mid(lblNHI_Inj.Text, 3, 8) Then MaxDateStr = Mid(lblNHI_Inj.Text, 3, 8)
        End If
        If Not lblNHI_Gai.Text = "「薬価ファイル」がありません" Then
            NHI_Load(lblNHI_Gai.Text, 2)
            If MaxDateStr < Mid(lblNHI_Gai.Text, 3, 8) Then MaxDateStr = Mid(lblNHI_Gai.Text, 3, 8)
        End If
        If Not lblNHI_Shi.Text = "「薬価ファイル」がありません" Then
            NHI_Load(lblNHI_Shi.Text, 2)
            If MaxDateStr < Mid(lblNHI_Shi.Text, 3, 8) Then MaxDateStr = Mid(lblNHI_Shi.Text, 3, 8)
        End If

        Dim ComData As OleDbCommand
        Dim Com As OleDbConnection

        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ComData = Com.CreateCommand

        ' The 'NHI' row is replaced with MaxDateStr split 4-2-2 with slashes, so ABCDEFGH is
        ' stored as ABCD/EF/GH.
        ComData.CommandText = "DELETE FROM BasePhData Where DataFlag = 'NHI';"
        ComData.ExecuteNonQuery()
        ComData.CommandText = "INSERT INTO BasePhData ( PhData, DataFlag ) SELECT '" & _
                                Mid(MaxDateStr, 1, 4) & "/" & Mid(MaxDateStr, 5, 2) & "/" & Mid(MaxDateStr, 7, 2) & _
                                "', 'NHI' ;"
        ComData.ExecuteNonQuery()

        '剤形フラグ更新
        ComData.CommandText = "UPDATE CrossCalc INNER JOIN NHI ON CrossCalc.PrdYjCode = NHI.NHI_Code" & _
                                " SET CrossCalc.PrdCompound = [NHI]![CompName], CrossCalc.JeFlag = [NHI]![GE_Flag] & [NHI]![NP_Flag] & [NHI]![RetCalc_Flag];"
        ComData.ExecuteNonQuery()

        Com.Close()

        ' Forces the bar full, since the summed row byte counts need not reach the file sizes.
        pgbBar.Value = pgbBar.Maximum

        'StartPage の表示も更新
        StartPage.lblNhiDataDate.ForeColor = Color.Black
        StartPage.lblNhiDataDate.Text = Mid(MaxDateStr, 1, 4) & "/" & Mid(MaxDateStr, 5, 2) & "/" & Mid(MaxDateStr, 7, 2) & "版 読込済"
        lblNhiDataDate.Text = Mid(MaxDateStr, 1, 4) & "/" & Mid(MaxDateStr, 5, 2) & "/" & Mid(MaxDateStr, 7, 2) & "版 読込済"

    End Sub

    ''' <summary>
    ''' Empties the NHI table; NHI_Load_Process calls it first so each load replaces the table
    ''' instead of appending to it.
    ''' </summary>
    Private Sub NHI_Delete()
        Dim CMNm As OleDbCommand
        Dim CONm As OleDbConnection

        CONm = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        CONm.Open()
        CMNm = CONm.CreateCommand

        CMNm.CommandText = "Delete from NHI"
        CMNm.ExecuteNonQuery()

        CMNm.Dispose()
        CONm.Close()
    End Sub

    ' 　各種エクセルデータ毎処理
    Private Sub NHI_Load(ByVal FileName As String, ByVal LoadRatio As Double)

        ' Imports one price workbook: each row of its first worksheet becomes one NHI row, with
        ' '-' or 0 for missing values, and LoadRatio scales the row's Shift_JIS byte count when
        ' advancing pgbBar.
        Dim ExcelCount As Integer = 0
        Dim ComCount As Integer = 0
        Dim byteLength As Long = 0

        Dim tmpHCode As String = ""
        Dim tmpCompName As String = ""
        Dim tmpPrdName As String = ""
        Dim tmpNHI As String = "0"
        Dim tmpGE_Flag As String = ""
        Dim tmpNP_Flag As String = ""
        Dim tmpRetCalc_Flag As String = ""

        Dim tmpData As String = ""

        ' データセットの宣言
        Dim ExcelDs As DataSet = New DataSet
        Dim ExcelDa As OleDbDataAdapter = New OleDbDataAdapter

        ' 1行目の項目位置の確認

        Dim Com As OleDbConnection
        Dim ComData As OleDbCommand

        ' adoDBへの接続
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ComData = Com.CreateCommand

        Dim excelConnect As OleDbConnection
        ' HDR=YES turns the first sheet row into column names, which the price-column search below
        ' relies on; IMEX=1 reads mixed-type columns as text. Fill opens and closes this
        ' connection on its own.
        excelConnect = New OleDbConnection("provider=Microsoft.ACE.OLEDB.12.0;Data source=" & FileLocation & "\" & FileName & _
                               ";Extended properties=""Excel 12.0;HDR=YES;IMEX=1""")

        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim sheetName As String

        ' Excel is started through COM only to learn the first worksheet's name, which the OLE DB
        ' query needs in the form [name$]. Dir returns the bare file name, the key Workbooks.Item
        ' accepts for the open workbook.
        xlApp = CreateObject("Excel.Application")
        xlApp.Workbooks.Open(FileLocation & "\" & FileName, 0)

        xlBook = xlApp.Workbooks.Item(Dir(FileLocation & "\" & FileName))
        xlSheet = xlBook.Worksheets.Item(1)

        sheetName = xlSheet.Name

        ' The workbook and Excel are closed and the COM reference released once the sheet name is
        ' known, before the OLE DB read.
        xlBook.Close()
        xlApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
        xlApp = Nothing

        ExcelDa = New OleDbDataAdapter("Select * From [" & sheetName & "$]", excelConnect)
        ExcelDa.Fill(ExcelDs)

        Dim Col12Nm As String
        Dim Col13Nm As String
        Dim Col14Nm As String
        Dim NHIcolNum As Integer = 0

        ' Columns 12, 13 and 14 are read by position, so the sheet must have at least 15
        ' columns or this throws.
        If IsDBNull(ExcelDs.Tables(0).Columns(12).ColumnName) Then
            Col12Nm = ""
        Else
            Col12Nm = ExcelDs.Tables(0).Columns(12).ColumnName
        End If
        If IsDBNull(ExcelDs.Tables(0).Columns(13).ColumnName) Then
            Col13Nm = ""
        Else
            Col13Nm = ExcelDs.Tables(0).Columns(13).ColumnName
        End If
        If IsDBNull(ExcelDs.Tables(0).Columns(14).ColumnName) Then
            Col14Nm = ""
        Else
            Col14Nm = ExcelDs.Tables(0).Columns(14).ColumnName
        End If

        ' The price column is the first of columns 12, 13 and 14 whose header contains 薬価. If none
        ' does, NHIcolNum stays 0 and column 0 is read as the price whenever its value is numeric.
        If InStr(Col12Nm, "薬価") Then
            NHIcolNum = 12
        ElseIf InStr(Col13Nm, "薬価") Then
            NHIcolNum = 13
        ElseIf InStr(Col14Nm, "薬価") Then
            NHIcolNum = 14
        End If

        ' EXCELファイルの読込
        'エクセルデータ１行と行数確認
        For ExcelCount = 0 To ExcelDs.Tables(0).Rows.Count - 1
            byteLength = 0

            ' Defaults are reset for every row, so an empty cell stores '-' (or 0 for the price)
            ' instead of the previous row's value.
            tmpHCode = "-"
            tmpPrdName = "-"
            tmpCompName = "-"
            tmpNHI = "0"
            tmpGE_Flag = "-"
            tmpNP_Flag = "-"
            tmpRetCalc_Flag = "-"

            'データの文字列定義
            For ComCount = 0 To ExcelDs.Tables(0).Columns.Count - 1
                tmpData = ""
                ' Null cells are skipped and add nothing to byteLength. Quotes are stripped from
                ' the text used for columns 2 to 14, while the code in column 1 is taken from the
                ' raw cell.
                If Not IsDBNull(ExcelDs.Tables(0).Rows(ExcelCount).Item(ComCount)) Then
                    tmpData = ExcelDs.Tables(0).Rows(ExcelCount).Item(ComCount)
                    byteLength = byteLength + System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ExcelDs.Tables(0).Rows(ExcelCount).Item(ComCount))
                    tmpData = Replace(tmpData, """", "")
                    tmpData = Replace(tmpData, "'", "")

                    'コード番号　KEY
                    If ComCount = 1 AndAlso ExcelDs.Tables(0).Rows(ExcelCount).Item(1) <> "" Then
                        tmpHCode = ExcelDs.Tables(0).Rows(ExcelCount).Item(1)
                    End If
                    '成分名
                    If ComCount = 2 And Not tmpData = "" Then
                        tmpCompName = tmpData
                    End If
                    '品名
                    If ComCount = 7 And Not tmpData = "" Then
                        tmpPrdName = tmpData
                    End If

                    '保険薬価
                    If ComCount = NHIcolNum Then
                        ' A non-numeric price becomes '0', so the CDbl below only ever gets
                        ' numeric text.
                        If IsNumeric(tmpData) Then
                            tmpNHI = tmpData
                        Else
                            tmpNHI = "0"
                        End If
                    End If
                    '後発品・先発品フラグ
                    If ComCount = 9 And Not Len(tmpData) = 0 Then
                        tmpGE_Flag = tmpData
                    End If
                    '後不・後不外合フラグ
                    If ComCount = 10 And Not Len(tmpData) = 0 Then
                        tmpNP_Flag = tmpData
                    End If
                    '返品可否計算フラグ
                    If ComCount = 11 And Not Len(tmpData) = 0 Then
                        tmpRetCalc_Flag = tmpData
                    End If

                End If
            Next

            'NHIデータ　各列
            ComData.CommandText = "INSERT INTO NHI (NHI_Code, CompName, ProductName, NHI, GE_Flag, NP_Flag, RetCalc_Flag) Values(?, ?, ?, ?, ?, ?, ?);"
            ComData.Parameters.Clear()
            ComData.Parameters.AddWithValue("@NHI_Code", tmpHCode)
            ComData.Parameters.AddWithValue("@CompName", tmpCompName)
            ComData.Parameters.AddWithValue("@ProductName", tmpPrdName)
            ComData.Parameters.AddWithValue("@NHI", CDbl(tmpNHI))
            ComData.Parameters.AddWithValue("@GE_Flag", tmpGE_Flag)
            ComData.Parameters.AddWithValue("@NP_Flag", tmpNP_Flag)
            ComData.Parameters.AddWithValue("@RetCalc_Flag", tmpRetCalc_Flag)
            ComData.ExecuteNonQuery()

            ' Progress grows by the row's byte count times LoadRatio and is capped at Maximum,
            ' since a ProgressBar Value above Maximum throws.
            If pgbBar.Value + byteLength * LoadRatio >= pgbBar.Maximum Then
                pgbBar.Value = pgbBar.Maximum
            Else
                pgbBar.Value = pgbBar.Value + byteLength * LoadRatio
            End If

        Next ' 行数毎

        ' Removes the last row's parameters before the two set-based updates reuse the command.
        ComData.Parameters.Clear()
        ' These run over the whole NHI table after each file, so earlier rows are processed again;
        ' the result does not change on repeats. The replace must come first: it yields full-width
        ' ｍｇ, which StrConv mode 4 (wide) keeps, while it turns the rest of the name full-width.
        ComData.CommandText = "UPDATE NHI SET NHI.ProductName = Replace([NHI]![ProductName],'㎎','ｍｇ');"
        ComData.ExecuteNonQuery()
        ComData.CommandText = "UPDATE NHI SET NHI.ProductName = StrConv([NHI]![ProductName],4);"
        ComData.ExecuteNonQuery()

        excelConnect.Close()

        ComData.Dispose()
        ExcelDs.Dispose()
        ExcelDa.Dispose()
        Com.Close()

    End Sub

    '　薬価データの読込可否（ファイルの有無）確認
    Private Sub File_Check()

        ' Each of the four patterns, suffixes _1 to _4, fills one label; Dir returns the first
        ' matching name or an empty string. The red text set when nothing matches is a sentinel
        ' that NHI_Load_Process compares against, so the strings must stay identical.
        If Dir(FileLocation & "\tp????????-01_1.xls") <> "" Then
            lblNHI_Nai.ForeColor = Color.Black
            lblNHI_Nai.Text = Dir(FileLocation & "\tp????????-01_1.xls")
            lblLoad_Nai.Visible = True
        Else
            lblNHI_Nai.ForeColor = Color.Red
            lblNHI_Nai.Text = "「薬価ファイル」がありません"
            lblLoad_Nai.Visible = False
        End If

        If Dir(FileLocation & "\tp????????-01_2.xls") <> "" Then
            lblNHI_Inj.ForeColor = Color.Black
            lblNHI_Inj.Text = Dir(FileLocation & "\tp????????-01_2.xls")
            lblLoad_Inj.Visible = True
        Else
            lblNHI_Inj.ForeColor = Color.Red
            lblNHI_Inj.Text = "「薬価ファイル」がありません"
            lblLoad_Inj.Visible = False
        End If

        If Dir(FileLocation & "\tp????????-01_3.xls") <> "" Then
            lblNHI_Gai.ForeColor = Color.Black
            lblNHI_Gai.Text = Dir(FileLocation & "\tp????????-01_3.xls")
            lblLoad_Gai.Visible = True
        Else
            lblNHI_Gai.ForeColor = Color.Red
            lblNHI_Gai.Text = "「薬価ファイル」がありません"
            lblLoad_Gai.Visible = False
        End If

        If Dir(FileLocation & "\tp????????-01_4.xls") <> "" Then
            lblNHI_Shi.ForeColor = Color.Black
            lblNHI_Shi.Text = Dir(FileLocation & "\tp????????-01_4.xls")
            lblLoad_Shi.Visible = True
        Else
            lblNHI_Shi.ForeColor = Color.Red
            lblNHI_Shi.Text = "「薬価ファイル」がありません"
            lblLoad_Shi.Visible = False
        End If

        ' Loading is enabled only when at least one file exists and StartPage's caution label
        ' shows neither of the two period-ended messages; with no files the button is disabled
        ' whatever the caution says.
        If lblNHI_Nai.Text = "「薬価ファイル」がありません" And lblNHI_Inj.Text = "「薬価ファイル」がありません" And _
            lblNHI_Gai.Text = "「薬価ファイル」がありません" And lblNHI_Shi.Text = "「薬価ファイル」がありません" Then

            btnNHIload.Enabled = False

        Else

            If StartPage.lblCaution.Text = "利用期間が終了しました。" Or StartPage.lblCaution.Text = "試用期間が終了しました。" Then

            Else

                btnNHIload.Enabled = True

            End If

        End If

    End Sub

#End Region

#Region " Base Phname Change "
    ' BasePhData 読込
    Private Sub BasePhLoad()

        ' Reads every BasePhData row: a 'PhName' row selects that pharmacy in cbbPhName, which
        ' works only after CorrectDataList has bound the list; an 'EXCEL' row checks rbnExcel when
        ' its value is 'EXCEL' and rbnCSV for anything else. Rows with other flags, such as 'NHI',
        ' are ignored, and if a flag repeats the last row wins.
        Dim DsData As DataSet = New DataSet
        Dim DaData As OleDbDataAdapter = New OleDbDataAdapter
        Dim Com As OleDbConnection
        Dim SQLstr As String = ""
        Dim MyRow As DataRow

        ' adoDBへの接続
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()

        SQLstr = "SELECT PhData, DataFlag FROM(BasePhData);"

        DaData = New OleDbDataAdapter(SQLstr, Com)
        DaData.Fill(DsData, "NewTBL")

        If DsData.Tables(0).Rows.Count > 0 Then
            For Each MyRow In DsData.Tables(0).Rows
                If MyRow("DataFlag").ToString = "PhName" Then
                    cbbPhName.SelectedValue = MyRow("PhData")
                End If
                If MyRow("DataFlag").ToString = "EXCEL" Then
                    If MyRow("PhData").ToString = "EXCEL" Then
                        Me.rbnExcel.Checked = True
                    Else
                        Me.rbnCSV.Checked = True
                    End If
                End If
            Next
        End If

        DsData.Dispose()
        DaData.Dispose()
        Com.Close()
    End Sub

    ' データリスト修正 (BasePhData)
    Private Sub CorrectDataList()

        ' Binds cbbPhName to the pharmacy names sorted by name; display text and value are both
        ' the name, so btnPhChange_Click saves the name itself.
        Dim DsData As DataSet = New DataSet
        Dim DaData As OleDbDataAdapter = New OleDbDataAdapter
        Dim Com As OleDbConnection
        Dim SQLstr As String = ""

        ' adoDBへの接続
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()

        SQLstr = "SELECT PhNameList.PhName FROM(PhNameList) ORDER BY PhNameList.PhName;"

        DaData = New OleDbDataAdapter(SQLstr, Com)
        DaData.Fill(DsData, "NewTBL")

        cbbPhName.DataSource = DsData.Tables("NewTBL")
        cbbPhName.DisplayMember = "PhName"
        cbbPhName.ValueMember = "Phname"

        DsData.Dispose()
        DaData.Dispose()
        Com.Close()
    End Sub

    ' 薬局名変更保存ボタン
    Private Sub btnPhChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhChange.Click
        ' With no selection nothing happens and no message is shown; otherwise the single 'PhName'
        ' row is replaced with the selected name.
        If cbbPhName.SelectedValue Is Nothing Then
        Else

            Dim ComData As OleDbCommand
            Dim Com As OleDbConnection

            ' adoDBへの接続
            Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
            Com.Open()
            ComData = Com.CreateCommand

            ComData.CommandText = "Delete from BasePhdata Where DataFlag = 'PhName';"
            ComData.ExecuteNonQuery()

            ComData.CommandText = "INSERT INTO BasePhData ( PhData, DataFlag ) Values(?, 'PhName');"
            ComData.Parameters.AddWithValue("@PhData", cbbPhName.SelectedValue.ToString)
            ComData.ExecuteNonQuery()

            ComData.Dispose()
            Com.Close()
            MsgBox("表示基準薬局を変更しました。")
        End If
    End Sub
    '---- MouseHover ----
    Private Sub btnPhChange_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhChange.MouseHover
        lblExplanation.Text = "基準薬局を変更保存します。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnPhChange_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhChange.MouseLeave
        lblExplanation.Text = ""
    End Sub

#End Region

#Region " Folder Change "

    ' データフォルダチェック (DataFolder)
    Private Sub DataFolderCheck()

        ' Shows the saved data folder in lblDataFolder; with no row a fixed default path is shown,
        ' and with several rows the last one read stays in the label.
        Dim DsData As DataSet = New DataSet
        Dim DaData As OleDbDataAdapter = New OleDbDataAdapter
        Dim Com As OleDbConnection
        Dim SQLstr As String = ""
        Dim MyRow As DataRow

        ' adoDBへの接続
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()

        SQLstr = "SELECT DataFolder.DataFolderName FROM DataFolder;"

        DaData = New OleDbDataAdapter(SQLstr, Com)
        DaData.Fill(DsData, "NewTBL")

        If DsData.Tables(0).Rows.Count = 0 Then
            lblDataFolder.Text = "C:\EMSystems\Tres\temp\text"
        Else
            For Each MyRow In DsData.Tables(0).Rows
                lblDataFolder.Text = MyRow("DataFolderName")
            Next
        End If

        DsData.Dispose()
        DaData.Dispose()
        Com.Close()
    End Sub

    Private Sub btnChangeFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFolder.Click
        ' Only the label changes here; the choice reaches the database through btnChangeSave_Click
        ' and is lost if the form closes first.
        If fbdFileLocationSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblDataFolder.Text = fbdFileLocationSelect.SelectedPath
        End If
    End Sub
    '---- MouseHover ----
    Private Sub btnChangeFolder_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFolder.MouseHover
        lblExplanation.Text = "データフォルダを選択します。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnChangeFolder_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFolder.MouseLeave
        lblExplanation.Text = ""
    End Sub

    Private Sub btnChangeSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeSave.Click
        Dim Msg As String = "設定を変更保存してよろしいですか？"
        If MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        Dim ComData As OleDbCommand
        Dim Com As OleDbConnection

        ' adoDBへの接続
        Com = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\YosoZaiko\DB\YosoZaiko.accdb")
        Com.Open()
        ComData = Com.CreateCommand

        ' The table is emptied before the insert so it keeps a single row, which DataFolderCheck
        ' reads back on the next load.
        ComData.CommandText = "DELETE FROM(DataFolder);"
        ComData.ExecuteNonQuery()

        ComData.CommandText = "INSERT INTO DataFolder ( DataFolderName ) Values(?);"
        ComData.Parameters.AddWithValue("@DataFolderName", lblDataFolder.Text)
        ComData.ExecuteNonQuery()

        ComData.Dispose()
        Com.Close()

    End Sub
    '---- MouseHover ----
    Private Sub btnChangeSave_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeSave.MouseHover
        lblExplanation.Text = "フォルダ変更を保存します。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnChangeSave_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeSave.MouseLeave
        lblExplanation.Text = ""
    End Sub

#End Region

    '戻るボタン
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub
    '---- MouseHover ----
    Private Sub btnBack_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.MouseHover
        lblExplanation.Text = "前のページに戻ります。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnBack_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.MouseLeave
        lblExplanation.Text = ""
    End Sub

    'ヘルプボタン
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        'ヘルプを開く
        System.Diagnostics.Process.Start(".\Help\H05.pdf")
    End Sub
    '---- MouseHover ----
    Private Sub btnHelp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.MouseHover
        lblExplanation.Text = "ヘルプを表示します。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.MouseLeave
        lblExplanation.Text = ""
    End Sub

    '利用期限変更　button
    Private Sub btnPeriodUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriodUpdate.Click
        ' Opens the period-update form modally, so this form waits until it is closed.
        PeriodUpdate.ShowDialog()

    End Sub
    '---- MouseHover ----
    Private Sub btnPeriodUpdate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriodUpdate.MouseHover
        lblExplanation.Text = "利用期限更新のページに移行します。"
    End Sub
    '---- MouseLeave ----
    Private Sub btnPeriodUpdate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriodUpdate.MouseLeave
        lblExplanation.Text = ""
    End Sub

#End Region

#Region " Local Value "

    '------------------------------------------------------------------
    ' ローカル変数宣言
    '------------------------------------------------------------------
    ' ファイル場所（初期化）
    Dim FileLocation As String = "C:\YosoZaiko\薬価基準"

#End Region

End Class
