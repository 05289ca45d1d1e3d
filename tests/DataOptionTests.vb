''' <summary>
''' Exercises the DataOption form through its buttons and radio buttons, then checks what lands in
''' the database tables and in the labels of this and other forms. Each test opens the form with
''' Show so its Load handler runs; message boxes take their answers from the MsgBoxes arguments in
''' order, and their texts are collected in msg.Texts. The cases cover loading drug-price files into
''' NHI and CrossCalc, the state with no price file, keeping the base pharmacy and the CSV or Excel
''' choice in BasePhData, and saving the data folder only after a Yes.
''' </summary>
Public Class DataOptionTests
    Inherits WorkFolder

    Private Function Open() As DataOption
        Dim form As New DataOption
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub DrugPriceLoadFillsNhiAndRefreshesCrossCalc()
        For Each name In {"tp20240401-01_1.xls", "tp20240415-01_3.xls"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", name), Path.Combine(NhiFolder, name))
        Next
        ' The old row is absent from the expected NHI rows afterwards, so a load replaces the
        ' table's contents rather than adding to them.
        Sql("INSERT INTO NHI (NHI_Code) VALUES ('old')")
        ' Only the CrossCalc row whose PrdYjCode matches an NHI code gets filled. Its JeFlag joins
        ' that NHI row's last three fields, 後発品, - and -, into "後発品--", while the row coded none
        ' keeps a null PrdCompound.
        Sql("INSERT INTO CrossCalc (PrdName, PhName, PrdYjCode) VALUES ('アムロジピン', 'A薬局', '2149044F1022'), ('他', 'A薬局', 'none')")
        Using form = Open(), msg As New MsgBoxes("Yes", "OK")
            Assert.Equal("tp20240401-01_1.xls", form.lblNHI_Nai.Text)
            Assert.Equal("「薬価ファイル」がありません", form.lblNHI_Inj.Text)
            Assert.True(form.btnNHIload.Enabled)
            form.btnNHIload.PerformClick()
            Assert.Equal({"薬価基準データを読み込んでよろしいですか？", "「薬価基準」読込完了"}, msg.Texts)
            Assert.Equal("2024/04/15版 読込済", form.lblNhiDataDate.Text)
            ' The main window's label is refreshed too, not only the option form's own.
            Assert.Equal("2024/04/15版 読込済", YosoZaiko.My.MyProject.Forms.StartPage.lblNhiDataDate.Text)
        End Using
        Dim nhi = Rows("SELECT * FROM NHI ORDER BY NHI_Code").Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
        Assert.Equal({"1149019F1560|ロキソプロフェンNa|ロキソニン錠６０ｍｇ|0|-|先発品|-",
                      "2149044F1022|アムロジピンベシル酸塩|アムロジピン錠５ｍｇ「サワイ」|10.1|後発品|-|-",
                      "2649735S1034|ロキソプロフェンナトリウム水和物|ロキソニンテープ１００ｍｇ|17.5|-|-|-",
                      "9999999X9999|-|－|0|-|-|-"}, nhi)
        ' The version stored is the date from the _3 file's name written with slashes, not the
        ' date of the _1 file shown in lblNHI_Nai.
        Assert.Equal("2024/04/15", Rows("SELECT PhData FROM BasePhData WHERE DataFlag = 'NHI'")(0)(0))
        Dim cross = Rows("SELECT PrdCompound, JeFlag FROM CrossCalc ORDER BY PrdYjCode")
        Assert.Equal({"アムロジピンベシル酸塩", "後発品--"}, cross(0).ItemArray)
        Assert.True(IsDBNull(cross(1)(0)))
    End Sub

    <Fact>
    Public Sub ARowWithoutACodeIsLoadedUnderADash()
        Using book As New ClosedXML.Excel.XLWorkbook, stream As New MemoryStream
            Dim sheet = book.Worksheets.Add("注射薬")
            For c = 1 To 15
                sheet.Cell(1, c).Value = "列" & c
            Next
            sheet.Cell(1, 13).Value = "薬価"
            sheet.Cell(2, 3).Value = "成分"
            sheet.Cell(2, 13).Value = "5.5"
            book.SaveAs(stream)
            File.WriteAllBytes(Path.Combine(NhiFolder, "tp20240501-01_2.xls"), stream.ToArray())
        End Using
        Using form = Open(), msg As New MsgBoxes("Yes", "OK")
            form.btnNHIload.PerformClick()
            Assert.Equal("「薬価基準」読込完了", msg.Texts.Last())
        End Using
        ' A sheet row with no code is stored under "-" with a full-width dash as its product name,
        ' keeping its component and price.
        Assert.Equal({"-", "成分", "－", "5.5"}, Rows("SELECT NHI_Code, CompName, ProductName, NHI FROM NHI")(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    <Fact>
    Public Sub WithoutDrugPriceFilesTheLoadStaysDisabled()
        Using form = Open()
            Assert.Equal("「薬価ファイル」がありません", form.lblNHI_Nai.Text)
            Assert.False(form.btnNHIload.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BasePharmacyIsSavedOnceAndPreselected()
        Sql("INSERT INTO PhNameList VALUES (' 全店舗'), ('A薬局'), ('B薬局')")
        Using form = Open(), msg As New MsgBoxes
            form.cbbPhName.SelectedValue = "B薬局"
            form.btnPhChange.PerformClick()
            ' The second click must update the PhName row rather than add one, as only one such
            ' row is counted afterwards.
            form.btnPhChange.PerformClick()
            Assert.Equal({"表示基準薬局を変更しました。", "表示基準薬局を変更しました。"}, msg.Texts)
        End Using
        Assert.Equal(1, Rows("SELECT * FROM BasePhData WHERE DataFlag = 'PhName'").Count)
        Using form = Open(), search As New InvSearch
            search.Show()
            Assert.Equal("B薬局", form.cbbPhName.SelectedValue)
            Assert.Equal("B薬局", search.cbbPhName.SelectedValue)
        End Using
    End Sub

    <Fact>
    Public Sub OutputChoiceDecidesTheExportButtons()
        Using form = Open()
            Assert.True(form.rbnCSV.Checked)
            Assert.Equal("CSV", Rows("SELECT PhData FROM BasePhData WHERE DataFlag = 'EXCEL'")(0)(0))
            form.rbnExcel.Checked = True
        End Using
        ' The output choice lives in one EXCEL row of BasePhData, which PrdSearch and InvSearch
        ' read for their export button text.
        Assert.Equal(1, Rows("SELECT * FROM BasePhData WHERE DataFlag = 'EXCEL'").Count)
        Using form = Open(), prd As New PrdSearch, inv As New InvSearch
            prd.Show()
            inv.Show()
            Assert.True(form.rbnExcel.Checked)
            Assert.Equal("画面 EXCEL出力", prd.btnExcelOut.Text)
            Assert.Equal("画面 EXCEL出力", inv.btnExcelOut.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataFolderIsSavedAfterTheQuestion()
        Using form = Open(), msg As New MsgBoxes("No", "Yes", "Yes")
            Assert.Equal("C:\EMSystems\Tres\temp\text", form.lblDataFolder.Text)
            form.lblDataFolder.Text = "/srv/netalpha"
            form.btnChangeSave.PerformClick()
            ' The first click is answered No and saves nothing. The two Yes answers that follow
            ' leave a single DataFolder row.
            Assert.Equal(0, Rows("SELECT * FROM DataFolder").Count)
            form.btnChangeSave.PerformClick()
            form.btnChangeSave.PerformClick()
            Assert.Equal({"設定を変更保存してよろしいですか？", "設定を変更保存してよろしいですか？", "設定を変更保存してよろしいですか？"}, msg.Texts)
        End Using
        Assert.Equal(1, Rows("SELECT * FROM DataFolder").Count)
        Using form = Open()
            Assert.Equal("/srv/netalpha", form.lblDataFolder.Text)
        End Using
    End Sub
End Class
