''' <summary>
''' Presses the two registration test buttons, which work on a fixed account and file location, and
''' checks the events added and the error log written beside the CSV.
''' </summary>
Public Class TestButtonTests

    <Fact>
    Public Sub RegistrationTestAddsTheFixedEvent()
        Dim main = Ui.ShowMain()
        main.ckUseProxy.Checked = False
        main.Button4.PerformClick()
        Assert.Contains("2012/03/18 15:30-16:30 テスト/ないよう/ばしょ", Ui.Events("quanoro.edmx"))
        main.Close()
    End Sub

    <Fact>
    Public Sub CsvRegistrationAddsTheGoodLinesAndLogsTheShortOne()
        ' Makes the folder the CSV button reads schedule.csv from, so the file can be written
        ' there.
        Directory.CreateDirectory("D:")
        File.WriteAllLines(Path.Combine("D:", "schedule.csv"), {
            Ui.CsvLine("全件1", "2013/01/07", "09:00:00", "10:00:00", "内容1", "場所1"),
            "短い行,2013/01/08",
            Ui.CsvLine("全件2", "2013/01/09", "13:00:00", "15:00:00", "内容2", "場所2", "東京")})
        Dim main = Ui.ShowMain()
        main.ckUseProxy.Checked = False

        Dim messages = Ui.Answering(AddressOf main.Button3.PerformClick)

        Dim events = Ui.Events("quanoro.edmx")
        Assert.Contains("2013/01/07 09:00-10:00 全件1/内容1/場所1", events)
        Assert.Contains("2013/01/09 13:00-15:00 全件2/内容2/場所2[東京]", events)
        ' The short line is logged with its line number and text, while the lines around it still
        ' register.
        Assert.Equal({"[2行]項目数が異なります。→短い行,2013/01/08"}, File.ReadAllLines(Path.Combine("D:", "IM_Error.txt")))
        Assert.Contains("IM_Error.txt", messages.Single())
        main.Close()
    End Sub
End Class
