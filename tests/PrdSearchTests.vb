''' <summary>
''' Runs the product search form against a fresh database for each test. The constructor seeds two
''' months into DataDate and three CrossCalc rows. Search types the query and clicks the search
''' button, and each test then checks the grid, labels and export button, or the file written to the
''' inherited Output folder. Adding a BasePhData row ('EXCEL', 'EXCEL') switches the export from CSV
''' to Excel.
''' </summary>
Public Class PrdSearchTests
    Inherits WorkFolder

    Public Sub New()
        Sql("INSERT INTO DataDate VALUES ('2023/12', '2023/12/31'), ('2024/01', '2024/01/31')")
        ' Cross fills RxNo_01 onwards from the trailing values: 30.5 goes to RxNo_01, Nothing
        ' becomes NULL in RxNo_02, and 10 goes to RxNo_03, with the rest NULL.
        Cross("アムロジピン錠5mg", "A薬局", 120, 30.5, Nothing, 10)
        ' Zero stock; the Excel test expects this row's stock cell D4 filled yellow-green.
        Cross("アムロジピン錠10mg", "B薬局", 0)
        Cross("ロキソニン錠", "A薬局", 50, 5)
    End Sub

    ''' <summary>
    ''' The form is shown before typing so its load handlers run; the caller disposes it through
    ''' Using.
    ''' </summary>
    Private Function Search(text As String) As PrdSearch
        Dim form As New PrdSearch
        form.Show()
        form.txtSearch.Text = text
        form.btnSearch.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub SearchListsMatchesUnderTheNewestMonthsLabels()
        Using form = Search("アムロ")
            Assert.Equal(2, form.dgvData.Rows.Count)
            Assert.Equal("アムロジピン錠5mg", form.dgvData.Rows(0).Cells(0).Value)
            ' Column 5 is the first month column and holds RxNo_01.
            Assert.Equal(30.5, form.dgvData.Rows(0).Cells(5).Value)
            ' newest month from DataDate (top 1), then back across January
            Dim headers = Enumerable.Range(5, 12).Select(Function(i) form.dgvData.Columns(i).HeaderText).ToArray()
            ' Only the first header takes the slash form from DataDate; the other eleven are
            ' underscore labels counting back from 2023_12 across the year boundary.
            Assert.Equal({"2024/01", "2023_12", "2023_11", "2023_10", "2023_09", "2023_08", "2023_07", "2023_06", "2023_05", "2023_04", "2023_03", "2023_02"}, headers)
            Assert.Equal("2024/01/31 現在", form.lblDataTerm.Text)
            Assert.True(form.btnExcelOut.Enabled)
            Assert.Equal("画面 CSV出力", form.btnExcelOut.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoHitAndNoMonthDataAreReported()
        Using form = Search("存在しない薬")
            Assert.Equal(0, form.dgvData.Rows.Count)
            Assert.Equal("Hitしませんでした。", form.lblCaution.Text)
            Assert.False(form.btnExcelOut.Enabled)
        End Using
        ' With DataDate empty, opening the form must report that no data has been loaded.
        Sql("DELETE FROM DataDate")
        ' MsgBoxes is created before Search shows the form, so its timer is already running to
        ' answer the box.
        Using msg As New MsgBoxes, form = Search("")
            Assert.Equal({"Net-αデータが読み込まれていません。"}, msg.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSearchInShiftJis()
        Using msg As New MsgBoxes, form = Search("アムロ")
            form.btnExcelOut.PerformClick()
            Assert.Equal({"ファイルの書出し終了"}, msg.Texts)
        End Using
        Dim lines = File.ReadAllLines(Path.Combine(Output, "品目検索.csv"), Text.Encoding.GetEncoding("shift_jis"))
        Assert.Equal(4, lines.Length)
        Assert.Equal(""" 品目検索""", lines(0))
        Assert.StartsWith("""薬剤名"",""単位"",""薬局名"",""現在在庫"",""当月納品"",""2024/01"",""2023_12""", lines(1))
        ' 17 fields: five fixed columns plus twelve months.
        Assert.Equal(17, lines(1).Split(","c).Length)
        ' Text fields are quoted and month values are not, and NULL months stay empty: 30.5,
        ' blank, 10, then nine blanks.
        Assert.Equal("""アムロジピン錠5mg"",""錠"",""A薬局"",""120"",""1"",30.5,,10,,,,,,,,,", lines(2))
        ' Removing the output folder makes the next write fail, after which both buttons must be
        ' usable again.
        Directory.Delete(Output, True)
        Using msg As New MsgBoxes, form = Search("アムロ")
            form.btnExcelOut.PerformClick()
            Assert.StartsWith("ファイルの書出しに失敗しました。", msg.Texts.Single())
            Assert.True(form.btnExcelOut.Enabled And form.btnSearch.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsWithoutAnExcelRowChooseCsvAndNullsAreSkipped()
        Sql("INSERT INTO BasePhData VALUES ('A薬局', 'PhName')")
        Using form = Search("")
            Assert.Equal("画面 CSV出力", form.btnExcelOut.Text)
        End Using
        ' The NULL row must not stop the 'EXCEL' row from being found.
        Sql("INSERT INTO BasePhData VALUES (NULL, NULL), ('EXCEL', 'EXCEL')")
        Using form As New PrdSearch, inv As New InvSearch, options As New DataOption
            form.Show()
            inv.Show()
            options.Show()
            Assert.Equal("画面 EXCEL出力", form.btnExcelOut.Text)
            Assert.Equal("画面 EXCEL出力", inv.btnExcelOut.Text)
            Assert.True(options.rbnExcel.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportWritesAFormattedWorkbook()
        Sql("INSERT INTO BasePhData VALUES ('EXCEL', 'EXCEL')")
        Using msg As New MsgBoxes, form = Search("アムロ")
            Assert.Equal("画面 EXCEL出力", form.btnExcelOut.Text)
            form.btnExcelOut.PerformClick()
            Assert.Equal({"ファイルの書出し終了"}, msg.Texts)
        End Using
        Using book As New ClosedXML.Excel.XLWorkbook(Path.Combine(Output, "品目検索.xlsx"))
            Dim sheet = book.Worksheet("Sheet1")
            Assert.Equal(" 品目検索", sheet.Cell("A1").GetString())
            ' Q is the seventeenth column, the oldest month.
            Assert.Equal("2023_02", sheet.Cell("Q2").GetString())
            Assert.Equal("アムロジピン錠10mg", sheet.Cell("A4").GetString())
            Assert.Equal(30.5, sheet.Cell("F3").GetDouble())
            Assert.True(sheet.Cell("G3").IsEmpty())
            Assert.Equal(30.0, sheet.Column("A").Width)
            Assert.Equal("#,##.0 ", sheet.Cell("D3").Style.NumberFormat.Format)
            Assert.Equal(Color.YellowGreen.ToArgb(), sheet.Cell("D4").Style.Fill.BackgroundColor.Color.ToArgb())
            Assert.Equal(Color.LightCyan.ToArgb(), sheet.Cell("Q3").Style.Fill.BackgroundColor.Color.ToArgb())
            Assert.Equal(ClosedXML.Excel.XLBorderStyleValues.Thin, sheet.Cell("Q4").Style.Border.BottomBorder)
        End Using
    End Sub
End Class
