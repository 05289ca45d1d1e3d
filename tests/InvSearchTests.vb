''' <summary>
''' Drives the InvSearch form over fixed CrossCalc rows for two stores plus the all-stores entry. It
''' checks the listed rows, their colouring, the status texts and the exported files. Each test
''' picks a store with Open, presses the search or negative-stock button, and reads grid columns 0
''' and 2 as product/store. Exports write CSV unless BasePhData holds PhData EXCEL under DataFlag
''' EXCEL.
''' </summary>
Public Class InvSearchTests
    Inherits WorkFolder

    Public Sub New()
        Sql("INSERT INTO DataDate VALUES ('2024/01', '2024/01/31')")
        ' The all-stores entry begins with a space, and the tests select it by that exact value.
        Sql("INSERT INTO PhNameList VALUES (' 全店舗'), ('A薬局'), ('B薬局')")
        Cross("不動薬", "A薬局", 10)
        Cross("不動薬", "B薬局", 3, 2.0)
        Cross("処方薬", "A薬局", 5, Nothing, Nothing, Nothing, 7.0)
        Cross("在庫0薬", "A薬局", 0)
        Cross("マイナス薬", "B薬局", -4, 1.0)
        Cross("マイナス薬2", "A薬局", -1)
    End Sub

    Private Function Open(store As String) As InvSearch
        Dim form As New InvSearch
        form.Show()
        form.cbbPhName.SelectedValue = store
        Return form
    End Function

    Private Shared Function Listed(form As InvSearch) As String()
        Return form.dgvData.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value & "/" & r.Cells(2).Value)).ToArray()
    End Function

    ''' <summary>The cells of a row that CellFormatting colours, asked for as painting would.</summary>
    Private Shared Function Coloured(form As InvSearch, row As Integer) As Integer()
        ' Reading FormattedValue raises CellFormatting for the store cell, which sets colours the
        ' way painting would. Cells 0 to 16 are then checked for LightBlue.
        Dim unused = form.dgvData.Rows(row).Cells(2).FormattedValue
        Return Enumerable.Range(0, 17).Where(Function(c) form.dgvData.Item(c, row).Style.BackColor = Color.LightBlue).ToArray()
    End Function

    <Fact>
    Public Sub IdleStockOfOneStoreListsEveryStoresRowsAndColoursThatStore()
        Using form = Open("A薬局")
            Assert.True(form.rbn06M.Checked)
            form.btnSearch.PerformClick()
            ' Choosing A薬局 still lists B薬局's row of 不動薬, but only A薬局's own row, row 1, is
            ' coloured.
            Assert.Equal({"マイナス薬2/A薬局", "不動薬/A薬局", "不動薬/B薬局"}, Listed(form))
            ' the store cell itself is coloured while it is formatted; its row's other cells keep the colour
            Assert.Equal({0, 1, 5, 6, 7, 8, 9, 10}, Coloured(form, 1))
            Assert.Empty(Coloured(form, 2))
            ' Column 6 is headed with the month before the DataDate month, in yyyy_MM form.
            Assert.Equal("2023_12", form.dgvData.Columns(6).HeaderText)
            Assert.True(form.btnExcelOut.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub IdleStockOfAllStoresListsOnlyIdleRowsAndEmptiesTheScratchTables()
        Using form = Open(" 全店舗")
            form.rbn03M.Checked = True
            form.btnSearch.PerformClick()
            form.btnSearch.PerformClick()
            Assert.Equal({"マイナス薬2/A薬局", "不動薬/A薬局", "処方薬/A薬局"}, Listed(form))
            ' Two searches in a row leave three rows, not six, so the scratch table is emptied
            ' before each fill.
            Assert.Equal(3, Rows("SELECT * FROM SelectedPrd_1").Count)
            Assert.Equal({5, 6, 7}, Coloured(form, 2))
            form.cbbPhName.SelectedValue = "B薬局"
            form.btnSearch.PerformClick()
            Assert.Empty(Listed(form))
            ' B薬局 has no row for three months, so the grid is empty, the caution reports no hit,
            ' and export is disabled.
            Assert.Equal("Hitしませんでした。", form.lblCaution.Text)
            Assert.False(form.btnExcelOut.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NegativeStockForAllStoresAndForOne()
        Using form = Open(" 全店舗")
            form.btnMainasuInv.PerformClick()
            Assert.Equal({"マイナス薬/B薬局", "マイナス薬2/A薬局"}, Listed(form).OrderBy(Function(s) s).ToArray())
            form.cbbPhName.SelectedValue = "B薬局"
            form.btnMainasuInv.PerformClick()
            ' For one store the negative list narrows to that store's rows.
            Assert.Equal({"マイナス薬/B薬局"}, Listed(form))
        End Using
    End Sub

    <Fact>
    Public Sub ChangingStoreOrPeriodClearsTheResult()
        Using form = Open("A薬局")
            form.btnSearch.PerformClick()
            form.rbn12M.Checked = True
            ' Changing the period, and below the store, empties the grid and disables export until
            ' the next search.
            Assert.Empty(Listed(form))
            Assert.False(form.btnExcelOut.Enabled)
            form.btnSearch.PerformClick()
            Assert.True(form.btnExcelOut.Enabled)
            form.cbbPhName.SelectedValue = "B薬局"
            Assert.Empty(Listed(form))
            Assert.False(form.btnExcelOut.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CsvExportNamesTheFileAfterModePeriodAndStore()
        Using form = Open("A薬局"), msg As New MsgBoxes
            Assert.Equal("画面 CSV出力", form.btnExcelOut.Text)
            Sql("INSERT INTO BasePhData VALUES ('CSV', 'EXCEL')")
        End Using
        Using form = Open("A薬局"), msg As New MsgBoxes
            form.btnSearch.PerformClick()
            form.btnExcelOut.PerformClick()
            form.cbbPhName.SelectedValue = " 全店舗"
            form.btnMainasuInv.PerformClick()
            form.btnExcelOut.PerformClick()
            Assert.Equal({"ファイルの書出し終了", "ファイルの書出し終了"}, msg.Texts)
        End Using
        Dim sjis = Text.Encoding.GetEncoding("shift_jis")
        Dim idle = File.ReadAllLines(Path.Combine(Output, "不動在庫_6か月_A薬局.csv"), sjis)
        Assert.Equal({"""A薬局 不動在庫_6か月""", """不動薬"",""錠"",""B薬局"",""3"",""1"",2,,,,,,,,,,,"}, {idle(0), idle(4)})
        Assert.Equal(5, idle.Length)
        Dim minus = File.ReadAllLines(Path.Combine(Output, "マイナス在庫_全店舗.csv"), sjis)
        Assert.Equal(""" 全店舗 マイナス在庫""", minus(0))
        Assert.Equal(4, minus.Length)
        ' With the Output folder deleted the write fails. The message starts with the failure
        ' text, and all three buttons are enabled again.
        Directory.Delete(Output, True)
        Using form = Open("A薬局"), msg As New MsgBoxes
            form.btnSearch.PerformClick()
            form.btnExcelOut.PerformClick()
            Assert.StartsWith("ファイルの書出しに失敗しました。", msg.Texts.Single())
            Assert.True(form.btnExcelOut.Enabled And form.btnSearch.Enabled And form.btnMainasuInv.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SearchAfterTheMonthDataArrivesShowsRows()
        Sql("DELETE FROM DataDate")
        Using form = Open("A薬局"), msg As New MsgBoxes
            form.btnSearch.PerformClick()
            ' Without a DataDate row the search stops at this message. Adding the row is enough
            ' for the next search to list three rows.
            Assert.Equal({"Net-αデータが読み込まれていません。"}, msg.Texts)
            Sql("INSERT INTO DataDate VALUES ('2024/01', '2024/01/31')")
            form.btnSearch.PerformClick()
            Assert.Equal(3, Listed(form).Length)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportColoursTheChosenStoresRows()
        Sql("INSERT INTO BasePhData VALUES ('EXCEL', 'EXCEL')")
        Using form = Open("A薬局"), msg As New MsgBoxes
            form.btnSearch.PerformClick()
            form.btnExcelOut.PerformClick()
            Assert.Equal({"ファイルの書出し終了"}, msg.Texts)
        End Using
        Using book As New ClosedXML.Excel.XLWorkbook(Path.Combine(Output, "不動在庫_6か月_A薬局.xlsx"))
            Dim sheet = book.Worksheet(1)
            Assert.Equal("A薬局 不動在庫_6か月", sheet.Cell("A1").GetString())
            Assert.Equal("不動薬", sheet.Cell("A4").GetString())
            Dim blue = Function(address As String) sheet.Cell(address).Style.Fill.BackgroundColor.Color.ToArgb() = Color.LightBlue.ToArgb()
            ' Row 4 holds 不動薬 and is blue at C and J but not at L, while row 5 has no fill at A or
            ' F.
            Assert.True(blue("C4") And blue("J4") And Not blue("L4"))
            Assert.False(blue("A5") Or blue("F5"))
        End Using
    End Sub
End Class
