Imports System.Text

''' <summary>
''' The rules the jobs rest on, in AlarmManager and MessageNotifier as the started program joins them.
''' </summary>
Public Class AlarmManagerTests

    ''' <summary>
    ''' Builds a date string offset from today in the current culture's short date format, the same
    ''' format the form passes to AlarmManager.
    ''' </summary>
    Private Shared Function Day(offset As Integer) As String
        Return Date.Today.AddDays(offset).ToShortDateString()
    End Function

    ''' <summary>
    ''' Joins the date and the status with a space, so one assertion checks both halves of the pair.
    ''' </summary>
    Private Shared Function Next_(service As AlarmManager, alarmDate As String, cycle As String, status As String) As String
        Dim result As AlarmManager.DateStatusPair = service.ComputeNextAlarmDate(alarmDate, cycle, status)
        Return result.Date & " " & result.Status
    End Function

    <Fact>
    Sub AnOpenRecurringAlarmStaysOnItsLatestDateWithinOneCycleOfToday()
        Using run As New Session()
            Dim service As AlarmManager = run.Start().DataService
            Assert.Equal(Day(-1) & " 未完了", Next_(service, Day(-3), "毎日", "未完了"))
            Assert.Equal(Day(-6) & " 未完了", Next_(service, Day(-20), "毎週", "未完了"))
            Assert.Equal(Date.Today.AddMonths(-1).ToShortDateString() & " 未完了", Next_(service, Date.Today.AddMonths(-3).ToShortDateString(), "毎月", "未完了"))
            Assert.Equal(Date.Today.AddYears(-1).ToShortDateString() & " 未完了", Next_(service, Date.Today.AddYears(-3).ToShortDateString(), "毎年", "未完了"))
            Assert.Equal(Day(4) & " 未完了", Next_(service, Day(4), "毎日", "未完了"))
        End Using
    End Sub

    <Fact>
    Sub ACompletedRecurringAlarmReopensOnItsNextDateAfterToday()
        Using run As New Session()
            Dim service As AlarmManager = run.Start().DataService
            Assert.Equal(Day(1) & " 未完了", Next_(service, Day(-3), "毎日", "完了"))
            Assert.Equal(Day(2) & " 未完了", Next_(service, Day(1), "毎日", "完了"))
            Assert.Equal(Day(5) & " 未完了", Next_(service, Day(-2), "毎週", "完了"))
            Assert.Equal(Date.Today.AddMonths(1).ToShortDateString() & " 未完了", Next_(service, Day(0), "毎月", "完了"))
            Assert.Equal(Date.Today.AddDays(-1).AddYears(1).ToShortDateString() & " 未完了", Next_(service, Day(-1), "毎年", "完了"))
        End Using
    End Sub

    <Fact>
    Sub OneTimeDisabledAndUnreadableAlarmsKeepTheirDateAndStatus()
        Using run As New Session()
            Dim service As AlarmManager = run.Start().DataService
            Assert.Equal(Day(-3) & " 完了", Next_(service, Day(-3), "一回限り", "完了"))
            Assert.Equal(Day(-3) & " 無効", Next_(service, Day(-3), "毎日", "無効"))
            Assert.Equal("not a date 未完了", Next_(service, "not a date", "毎日", "未完了"))
        End Using
    End Sub

    <Fact>
    Sub OpenAlarmsFromTheirSetDateOnAndCompletedRecurringOnesACycleLaterAreDue()
        Using run As New Session()
            Dim service As AlarmManager = run.Start().DataService
            Assert.True(service.IsAlarmDue(Day(0), "一回限り", "未完了"))
            Assert.True(service.IsAlarmDue(Day(-1), "毎週", "未完了"))
            Assert.False(service.IsAlarmDue(Day(1), "一回限り", "未完了"))
            For Each cycle As String In {"毎日", "毎週", "毎月", "毎年"}
                Assert.True(service.IsAlarmDue(Day(-400), cycle, "完了"))
            Next
            Assert.False(service.IsAlarmDue(Day(-6), "毎週", "完了"))
            Assert.False(service.IsAlarmDue(Day(0), "一回限り", "完了"))
            Assert.False(service.IsAlarmDue(Day(-1), "一回限り", "無効"))
            Assert.False(service.IsAlarmDue(Day(-1), "一回限り", "unknown"))
            Assert.False(service.IsAlarmDue("not a date", "一回限り", "未完了"))
        End Using
    End Sub

    <Fact>
    Sub TheDataFileIsReadInTheCrlfLayoutWithEncodedFieldsAndInTheOlderLayoutsWithTwoEmptyColumns()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            Dim grid As DataGridView = form.DataGridViewAlarm
            Dim state As AlarmManager.AppState = form.Searches
            form.DataService.FillGridFromText(grid, MainWindowTests.DataRow("a" & vbTab & "b", "d1", "d2", "毎日", "未完了", "3", "Ito", "d3") & "dropped", state)
            Assert.Equal({New String() {"a" & vbTab & "b", "d1", "d2", "毎日", "未完了", "3", "Ito", "d3"}}, Session.Rows(grid))
            Assert.False(state.IsMultiLine Or state.IsTwoColumn)

            grid.Rows.Clear()
            Dim name As String = Convert.ToBase64String(Encoding.UTF8.GetBytes("older"))
            form.DataService.FillGridFromText(grid, String.Join(vbTab, name, "d1", "d2", "毎週", "無効", "d3") & vbCrLf, state)
            Assert.Equal({New String() {"older", "d1", "d2", "毎週", "無効", "", "", "d3"}}, Session.Rows(grid))
            Assert.True(state.IsTwoColumn)
            Assert.False(state.IsMultiLine)

            grid.Rows.Clear()
            form.DataService.FillGridFromText(grid, String.Join(vbTab, "plain", "d1", "d2", "毎月", "完了", "d3") & vbLf, state)
            Assert.Equal({New String() {"plain", "d1", "d2", "毎月", "完了", "", "", "d3"}}, Session.Rows(grid))
            Assert.True(state.IsMultiLine And state.IsTwoColumn)
        End Using
    End Sub

    <Fact>
    Sub SettingsWrittenToTheFileReadBackUnchanged()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            Dim settings As AlarmManager.AppSettings = form.Options
            settings.FilterEnable = True
            settings.StartUpFlag = False
            settings.AlarmSoundId = 0
            settings.AlarmFrequency = 7
            settings.AlarmNameSearchText = "pump" & AlarmForm.QuotedTabSeparator & "red"
            settings.FormWidth = 1500
            settings.FormHeight = 900
            settings.ColumnAny1Name = "担 & <x>"
            settings.OutputCsvDelimiterComma = False
            settings.OutputCsvDelimiterTab = True
            settings.OutputCsvFilePath = "/tmp/a ""b"" & c.csv"
            settings.SerialId = "id"
            settings.SerialPs = "ps"
            Dim path As String = IO.Path.Combine(run.Folder, "deep", "settings.dat")
            Assert.True(form.Messages.writeFileSetting(path, form.DataService.BuildSettingsMap(settings)))
            Dim items As New Dictionary(Of String, String)
            Assert.True(form.Messages.loadCSV(path, items, True))
            Assert.Equal(settings, form.DataService.ParseSettings(items))

            Assert.False(form.Messages.loadCSV(IO.Path.Combine(run.Folder, "missing.dat"), items, True))
            Assert.Empty(items)
        End Using
    End Sub

    <Fact>
    Sub ReadingSettingsClampsTheNumbersAndFallsBackToTheDefaults()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            Dim defaults As AlarmManager.AppSettings = form.DataService.ParseSettings(New Dictionary(Of String, String))
            Dim map As Dictionary(Of String, String) = form.DataService.BuildSettingsMap(defaults)
            map("BL,FormWidth") = "100"
            map("BL,FormHeight") = "5000"
            map("IN,AlarmSe") = "-2"
            map("IN,AlarmFrequency") = "0"
            map("ST,colAny1") = form.Messages.EncodeText("123456789", True)
            Dim read As AlarmManager.AppSettings = form.DataService.ParseSettings(map)
            Assert.Equal({1280, 5000, 1, 1}, {read.FormWidth, read.FormHeight, read.AlarmSoundId, read.AlarmFrequency})
            Assert.Equal("12345678", read.ColumnAny1Name)

            map("BL,FormWidth") = "wide"
            map("IN,AlarmSe") = "0"
            read = form.DataService.ParseSettings(map)
            Assert.Equal({1280, 0}, {read.FormWidth, read.AlarmSoundId})

            map("IN,AlarmSe") = "99999999999"
            Assert.Equal(defaults, form.DataService.ParseSettings(map))
            map("IN,AlarmSe") = "2"
            map("ST,Software") = "another program"
            Assert.Equal(defaults, form.DataService.ParseSettings(map))
        End Using
    End Sub

End Class
