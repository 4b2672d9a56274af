Imports System.IO

''' <summary>
''' The CSV export dialog (AlarmCsvExportForm), opened from the registered main window.
''' </summary>
Public Class CsvExportTests

    ''' <summary>
    ''' Short date in the current culture. It is the form the export uses for unquoted dates, and
    ''' the expected rows below are built from it.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToShortDateString()
    ''' <summary>
    ''' Name the dialog proposes: the executable's name without extension, then the eight digits of
    ''' the current year, month and day, then ".csv". The folder in front of it changes between
    ''' openings, as the first test shows.
    ''' </summary>
    Private Shared ReadOnly DefaultFileName As String = Path.GetFileNameWithoutExtension(Application.ExecutablePath) & Now.ToString("yyyyMMdd") & ".csv"

    ''' <summary>Opens the dialog, lets the test choose, runs the export to a new file, closes it with
    ''' キャンセル and gives the file's text.</summary>
    Private Shared Function Export(run As Session, choose As Action(Of AlarmCsvExportForm)) As String
        ' A fresh GUID in "N" form (32 hex digits, no hyphens) gives each call its own file under
        ' the export folder. A second export in the same test therefore never meets an existing
        ' file, and the overwrite question does not come up.
        Dim target As String = Path.Combine(run.Folder, "export", Guid.NewGuid().ToString("N") & ".csv")
        ' The handler is set up before the click that opens the dialog. It fills the path first,
        ' so the test's callback can still change it, then exports and closes.
        run.OnDialog(Of AlarmCsvExportForm)(Sub(dialog)
                                                dialog.TextBoxOutPutCSVFilePath.Text = target
                                                choose(dialog)
                                                dialog.ButtonOutPutCSVExec.PerformClick()
                                                dialog.ButtonOutPutCSVCancel.PerformClick()
                                            End Sub)
        ' PerformClick does nothing on a control that cannot be selected, and controls on a tab
        ' page that is not shown are not visible. So the system page is brought up before the
        ' export button is clicked.
        run.Form.TabControlSetting.SelectedTab = run.Form.TabPageSystem
        run.Form.ButtonOutPutCSV.PerformClick()
        Return File.ReadAllText(target)
    End Function

    <Fact>
    Sub TheDialogWritesTheChosenAlarmsReportsTheCountAsksBeforeOverwritingAndKeepsTheChoices()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            ' There is one alarm per status. With the done choice cleared below, only "open" and
            ' "off" are expected in the file, so the count message says 2.
            run.AddAlarm("open", Date.Today.AddDays(1), priority:="1", person:="Abe")
            run.AddAlarm("done", Date.Today, status:="完了")
            run.AddAlarm("off", Date.Today, status:="無効")
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            Dim target As String = Path.Combine(run.Folder, "export", "alarms.csv")
            Dim shown As New List(Of String)
            run.OnDialog(Of AlarmCsvExportForm)(Sub(dialog)
                                                    ' Records the path the dialog proposes on opening,
                                                    ' before the test overwrites it.
                                                    shown.Add(dialog.TextBoxOutPutCSVFilePath.Text)
                                                    dialog.TextBoxOutPutCSVFilePath.Text = target
                                                    dialog.CheckBoxOutPutCSVTargetEnable.Checked = True
                                                    dialog.CheckBoxOutPutCSVTargetDone.Checked = False
                                                    dialog.RadioButtonOutPutCSVDelimiterTab.PerformClick()
                                                    dialog.ButtonOutPutCSVExec.PerformClick()
                                                    dialog.ButtonOutPutCSVCancel.PerformClick()
                                                End Sub)
            form.ButtonOutPutCSV.PerformClick()
            ' On the first opening the proposed path is the default name in the user's Personal
            ' folder.
            Assert.Equal(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), DefaultFileName), shown(0))
            Assert.Equal({"2 records were output to the file."}, run.Messages)
            ' Each header and text field is quoted and dates are left bare. An empty priority or
            ' person is written as a pair of quotes, and the empty completion date as nothing at
            ' all. "off" is expected ahead of "open" although it was added after it.
            Assert.Equal(String.Join(vbTab, """アラーム名""", """アラーム日付""", """設定日付""", """繰り返し""", """ステータス""", """優先度""", """" & form.Options.ColumnAny1Name & """", """完了日付""") & vbCrLf &
                         String.Join(vbTab, """off""", Today, Today, """一回限り""", """無効""", """""", """""", "") & vbCrLf &
                         String.Join(vbTab, """open""", Date.Today.AddDays(1).ToShortDateString(), Date.Today.AddDays(1).ToShortDateString(), """一回限り""", """未完了""", """1""", """Abe""", "") & vbCrLf,
                         File.ReadAllText(target))

            ' Other text in the target means the second export meets an existing file.
            File.WriteAllText(target, "kept")
            Dim picked As String = Path.Combine(run.Folder, "picked.csv")
            run.OnDialog(Of AlarmCsvExportForm)(Sub(dialog)
                                                    shown.Add(dialog.TextBoxOutPutCSVFilePath.Text)
                                                    ' Shows whether the enable, done and tab choices of
                                                    ' the first opening came back; "True False True" is
                                                    ' expected.
                                                    shown.Add(dialog.CheckBoxOutPutCSVTargetEnable.Checked & " " & dialog.CheckBoxOutPutCSVTargetDone.Checked & " " & dialog.RadioButtonOutPutCSVDelimiterTab.Checked)
                                                    ' The picked path is queued for the file dialog that
                                                    ' the path button opens next.
                                                    run.OnFileDialog(picked)
                                                    dialog.ButtonOutPutCSVFilePath.PerformClick()
                                                    shown.Add(dialog.TextBoxOutPutCSVFilePath.Text)
                                                    dialog.TextBoxOutPutCSVFilePath.Text = target
                                                    ' Answers No to the overwrite question, so the
                                                    ' existing file must be left as it is.
                                                    run.Answer(DialogResult.No)
                                                    run.Messages.Clear()
                                                    dialog.ButtonOutPutCSVExec.PerformClick()
                                                    dialog.ButtonOutPutCSVCancel.PerformClick()
                                                End Sub)
            form.ButtonOutPutCSV.PerformClick()
            ' shown(0) is the first opening's path, so it is skipped. On reopening, the folder of
            ' the last target is kept but the file name goes back to the default.
            Assert.Equal({Path.Combine(Path.GetDirectoryName(target), DefaultFileName), "True False True", picked}, shown.Skip(1))
            Assert.Equal(run.Texts(211), run.Messages)
            Assert.Equal("kept", File.ReadAllText(target))

            ' After restart the options hold the choices and the last path typed, which is target
            ' rather than picked.
            form = run.Restart()
            Assert.True(form.Options.OutputCsvTargetEnable And form.Options.OutputCsvDelimiterTab)
            Assert.False(form.Options.OutputCsvTargetDone Or form.Options.OutputCsvDelimiterComma)
            Assert.Equal(target, form.Options.OutputCsvFilePath)
        End Using
    End Sub

    <Fact>
    Sub CommaRowsQuoteTheTextDoubleQuotesInNamesAndConvertTheirLineBreaksWhenAsked()
        Using run As New Session()
            run.StartRegistered()
            ' The name holds double quotes, a CRLF and a tab, so it exercises both quoting and the
            ' line-break conversion.
            run.AddAlarm("say ""hi""" & vbCrLf & "a" & vbTab & "b", Date.Today, priority:="2", person:="Ito")
            Dim header As String = """アラーム名"",""アラーム日付"",""設定日付"",""繰り返し"",""ステータス"",""優先度"",""" & run.Form.Options.ColumnAny1Name & """,""完了日付""" & vbCrLf
            ' With the conversion box at its default, the CRLF becomes the four characters \r\n
            ' and the tab becomes \t. Each inner quote is doubled, so the name is written as "say
            ' ""hi""\r\na\tb".
            Dim converted As String = Export(run, Sub(dialog) dialog.CheckBoxOutPutCSVTargetEnable.Checked = True)
            Assert.Equal(header & """say """"hi""""\r\na\tb""," & Today & "," & Today & ",""一回限り"",""未完了"",""2"",""Ito""," & vbCrLf, converted)
            ' This export starts from the choices kept by the first one and only clears the
            ' conversion box, so the raw CRLF and tab stay inside the quoted name.
            Dim kept As String = Export(run, Sub(dialog) dialog.CheckBoxOutPutCSVConvCode.Checked = False)
            ' The line ends in a comma followed by nothing, because the empty completion date is
            ' the last field.
            Assert.Equal(header & """say """"hi""""" & vbCrLf & "a" & vbTab & "b""," & Today & "," & Today & ",""一回限り"",""未完了"",""2"",""Ito""," & vbCrLf, kept)
        End Using
    End Sub

    <Fact>
    Sub TheNameCanGoLastWithTabsAndQuotedDatesUnderThePersonColumnsName()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            run.AddAlarm("done", Date.Today.AddDays(-1), status:="完了", person:="Abe")
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' The text of this box becomes the header of the person column, quoted like the other
            ' headers.
            form.TextBoxColumnAny1.Text = "Owner"
            Dim text As String = Export(run, Sub(dialog)
                                                 dialog.RadioButtonOutPutCSVDelimiterTab.PerformClick()
                                                 dialog.CheckBoxOutPutCSVDateToText.Checked = True
                                                 dialog.CheckBoxOutPutCSVLastColumn.Checked = True
                                             End Sub)
            ' With the date-to-text choice each date is quoted. The completion date, which is the
            ' day of adding for this done alarm, is quoted the same way.
            Dim yesterday As String = """" & Date.Today.AddDays(-1).ToShortDateString() & """"
            ' With the name-last choice, the name column moves from first to last in both header
            ' and row, and the other columns keep their order.
            Assert.Equal(String.Join(vbTab, """アラーム日付""", """設定日付""", """繰り返し""", """ステータス""", """優先度""", """Owner""", """完了日付""", """アラーム名""") & vbCrLf &
                         String.Join(vbTab, yesterday, yesterday, """一回限り""", """完了""", """""", """Abe""", """" & Today & """", """done""") & vbCrLf, text)
        End Using
    End Sub

    <Fact>
    Sub TheStatusChoicesAndTheSetDateLimitPickTheRows()
        Using run As New Session()
            run.StartRegistered()
            ' Three alarms are set five days back, one with each status, and one open alarm is set
            ' five days ahead.
            run.AddAlarm("open early", Date.Today.AddDays(-5))
            run.AddAlarm("open late", Date.Today.AddDays(5))
            run.AddAlarm("done early", Date.Today.AddDays(-5), status:="完了")
            run.AddAlarm("off early", Date.Today.AddDays(-5), status:="無効")
            Dim text As String = Export(run, Sub(dialog)
                                                 dialog.CheckBoxOutPutCSVTargetEnable.Checked = True
                                                 dialog.CheckBoxOutPutCSVTargetDisable.Checked = False
                                                 ' Limiting the set date to today drops "open late",
                                                 ' and clearing the disabled choice drops "off
                                                 ' early". "done early" stays through the done choice
                                                 ' left at its default.
                                                 dialog.CheckBoxOutPutCSVTargetDate.Checked = True
                                                 dialog.DateTimePickerOutPutCSVTargetDate.Value = Date.Today
                                             End Sub)
            ' Skips the header and takes the first comma field, the quoted name, of each remaining
            ' line.
            Assert.Equal({"""done early""", """open early"""}, text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Select(Function(line) line.Split(","c)(0)))
            Assert.Equal({"2 records were output to the file."}, run.Messages)
        End Using
    End Sub

End Class
