''' <summary>
''' Checks how a licence reset by CodeReset reads back and how the screens react to a licence whose
''' period ended yesterday. Every test starts from the values the constructor writes. The tests read
''' those values with PeriodUpdate.RegLoad, open StartPage and DataOption against that state, and
''' feed PeriodUpdate wrong update codes.
''' </summary>
Public Class LicenceTests
    Inherits WorkFolder

    ''' <summary>
    ''' A limit one day back makes the period already over whenever the tests run.
    ''' </summary>
    Private ReadOnly Yesterday As String = DateTime.Today.AddDays(-1).ToString("yyyyMMdd")

    ''' <summary>CodeReset's reset up to its End: its own RegWrite with the values btnReset_Click passes.</summary>
    Public Sub New()
        Dim now = DateTime.Now
        Using reset As New CodeReset
            ' RegWrite is looked up by name as a non-public instance method and given four
            ' strings. Renaming it or changing its parameters breaks every test here.
            GetType(CodeReset).GetMethod("RegWrite", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(reset, {CStr(now), now.ToString("yyyyMMdd"), Yesterday, "0"})
        End Using
    End Sub

    <Fact>
    Public Sub ResetValuesReadBackAsAnExpiredLicence()
        Assert.Matches("^Z1.{6}X2.{8}$", GetSetting("Magte", "Oin", "Iste"))
        Assert.StartsWith("X0E", GetSetting("Magte", "Oin", "Hnst"))
        Using lic As New PeriodUpdate
            lic.RegLoad()
            Assert.Equal("", lic.NGPass)
            ' LimDate1 is today's date followed by the limit, the 16 characters that StartPage
            ' splits at position 9.
            Assert.Equal(DateTime.Today.ToString("yyyyMMdd") & Yesterday, lic.LimDate1)
        End Using
    End Sub

    <Fact>
    Public Sub StartPageShowsTheEndedPeriodAndTheDrugPriceVersion()
        Sql("INSERT INTO BasePhData VALUES ('2024/04/15', 'NHI')")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "tp20240401-01_1.xls"), Path.Combine(NhiFolder, "tp20240401-01_1.xls"))
        Dim start = YosoZaiko.My.MyProject.Forms.StartPage
        start.Show()
        Try
            Assert.Equal("利用期間が終了しました。", start.lblCaution.Text)
            Assert.Equal("利用期限：" & DateTime.Today.AddDays(-1).ToString("yyyy/MM/dd"), start.lblUsingPeriod.Text)
            Assert.False(start.btnPrdSearch.Enabled Or start.btnNotRxPrd.Enabled Or start.btnDataLoad.Enabled)
            Assert.True(start.btnDataOption.Enabled)
            Assert.Equal("2024/04/15版 読込済", start.lblNhiDataDate.Text)
            Using options As New DataOption
                options.Show()
                Assert.Equal("tp20240401-01_1.xls", options.lblNHI_Nai.Text)
                ' With the period over, the load button stays disabled although a price file is
                ' present, while period update stays available.
                Assert.False(options.btnNHIload.Enabled)
                Assert.True(options.btnPeriodUpdate.Enabled)
            End Using
        Finally
            ' StartPage is the shared default instance, so it is closed in Finally even when an
            ' assertion fails.
            start.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PeriodUpdateShowsTheAccessIdAndRejectsWrongCodes()
        Dim limit = GetSetting("Magte", "Oin", "Wklt")
        Using form As New PeriodUpdate, msg As New MsgBoxes
            form.Show()
            Assert.All({form.lblAcc01, form.lblAcc02, form.lblAcc03, form.lblAcc04, form.lblAcc05}, Sub(l) Assert.NotEqual("", l.Text))
            For Each code In {"ABC", "ZZZZ"}
                form.txtUpdateCode_A.Text = code
                form.txtUpdateCode_B.Text = code
                form.txtUpdateCode_C.Text = code
                form.txtUpdateCode_D.Text = code
                form.btnPeriodUpdate.PerformClick()
                Assert.Equal("", form.txtUpdateCode_A.Text & form.txtUpdateCode_D.Text)
            Next
            Assert.Equal({"更新コードが不正です。", "更新コードが不正です。"}, msg.Texts)
        End Using
        ' Rejected codes empty the boxes and leave the Wklt setting as it was.
        Assert.Equal(limit, GetSetting("Magte", "Oin", "Wklt"))
    End Sub
End Class
