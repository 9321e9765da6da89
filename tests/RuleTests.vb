Imports System.IO
Imports System.Text

Public Class RuleTests

    <Fact>
    Public Sub Ini_gives_the_default_for_a_missing_key_and_a_write_keeps_the_other_keys()
        ' A unique temp file keeps this test away from the program's own ini.
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".ini")
        Dim buf As New StringBuilder
        Try
            ' The file does not exist yet, so the read returns the given default.
            GetPrivateProfileString("Option", "API_PORT", "8000", buf, 256, ini)
            Assert.Equal("8000", buf.ToString)

            ' Rewriting API_HOST replaces its value in place, while a new key joins its own
            ' section, as the asserted lines show.
            WritePrivateProfileString("Option", "API_HOST", "orca1", ini)
            WritePrivateProfileString("ORCA", "Port", "5432", ini)
            WritePrivateProfileString("Option", "API_PORT", "8001", ini)
            WritePrivateProfileString("Option", "API_HOST", "orca2", ini)
            Assert.Equal({"[Option]", "API_HOST=orca2", "API_PORT=8001", "[ORCA]", "Port=5432"}, File.ReadAllLines(ini))

            ' A key that exists only in another section is not found.
            GetPrivateProfileString("ORCA", "API_HOST", "none", buf, 256, ini)
            Assert.Equal("none", buf.ToString)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub Birthdays_turn_into_the_era_of_that_day()
        ' Each pair sits on an era changeover, the last day of one era and the first of the next.
        ' An empty input gives an empty string.
        Assert.Equal({"T15.12.24", "S01.12.25", "S64.01.07", "H01.01.08", "H31.04.30", "R01.05.01", ""},
                     {"19261224", "19261225", "19890107", "19890108", "20190430", "20190501", ""}.Select(AddressOf Convert_ORCADate_Wareki2))
    End Sub

    <Fact>
    Public Sub The_day_log_is_started_afresh_when_last_written_in_an_earlier_month()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim file As String = Path.Combine(dir, "16.csv")
        Try
            ' Two writes within one month append, giving two lines.
            Put_LogData_MonthInDay(dir, "16.csv", "一行目", "")
            Put_LogData_MonthInDay(dir, "16.csv", "二行目", "")
            Assert.Equal(2, IO.File.ReadAllLines(file).Length)

            ' Back-dating the last write by a month makes the next call start the file over with
            ' one line, read as code page 932.
            IO.File.SetLastWriteTime(file, Date.Today.AddMonths(-1))
            Put_LogData_MonthInDay(dir, "16.csv", "三行目", "結果")
            Assert.EndsWith(",三行目,結果", IO.File.ReadAllLines(file, Encoding.GetEncoding(932)).Single)
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
