Imports System.IO
Imports System.Text

''' <summary>
''' The jobs of the main window, each driven through the window as the program makes it.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Short date in the current culture, the form the grids and data file use for dates in these
    ''' tests.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToShortDateString()

    ''' <summary>A row of the alarm data file as the program writes it.</summary>
    Friend Shared Function DataRow(name As String, alarmDate As String, setDate As String, cycle As String, status As String, Optional priority As String = "", Optional person As String = "", Optional completed As String = "") As String
        ' Name, priority and person are stored as Base64 of their UTF-8 bytes, while dates, cycle
        ' and status stay plain. For example, "ab" is written as "YWI=".
        Dim encode As Func(Of String, String) = Function(text) Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
        ' The order is name, alarm date, set date, cycle, status, priority, person, completion
        ' date; each row ends in CRLF.
        Return String.Join(vbTab, encode(name), alarmDate, setDate, cycle, status, encode(priority), encode(person), completed) & vbCrLf
    End Function

    <Fact>
    Sub StartReadsTheAlarmDataFillsTheCountsColoursRowsAndSaysHowManyRingToday()
        Using run As New Session()
            Directory.CreateDirectory(run.DataFolder)
            ' The settings file holds text the program cannot read, so the start falls back to
            ' defaults and reports message 301.
            File.WriteAllText(run.SettingsFile, "unreadable")
            ' One alarm is due today, one is five days ahead on a daily cycle, and one is disabled
            ' for today.
            File.WriteAllText(run.DataFile, DataRow("due", Today, Today, "一回限り", "未完了") &
                                            DataRow("later", Date.Today.AddDays(5).ToShortDateString(), Date.Today.AddDays(5).ToShortDateString(), "毎日", "未完了") &
                                            DataRow("off", Today, Today, "一回限り", "無効"), Encoding.UTF8)
            Dim form As AlarmForm = run.Start()

            ' Only "due" counts as ringing today; the disabled alarm set for today is left out,
            ' which gives the 1 in the message.
            Assert.Equal({run.Service.GetLocalizedMessage(301), "本日1件のアラームが鳴動します。"}, run.LoadMessages)
            Assert.Equal(Application.ProductName & " Ver" & Application.ProductVersion, form.Text)
            ' 1280 is the width in use when the settings could not be read.
            Assert.Equal(1280, form.Options.FormWidth)
            Assert.Equal({"due", "later", "off"}, Session.Names(form.DataGridViewAlarm))
            ' Session.Rows turns a grid into string arrays, so this shows the shown list and the
            ' full list hold the same rows after loading.
            Assert.Equal(Session.Rows(form.DataGridViewAlarm), Session.Rows(form.AlarmGrid))
            ' The all, shown and ringing counts are three, three and one.
            Assert.Equal({"3件", "3件", "1件"}, {form.LabelAlarmAllCntValue.Text, form.LabelDisplayAlarmCntValue.Text, form.LabelRingingAlarmCntValue.Text})
            ' Cell 1 is the alarm date: green for the alarm due today, white for the later one.
            ' Every cell of the disabled row is gray.
            Assert.Equal(Color.YellowGreen, form.DataGridViewAlarm.Rows(0).Cells(1).Style.BackColor)
            Assert.Equal(Color.White, form.DataGridViewAlarm.Rows(1).Cells(1).Style.BackColor)
            Assert.All(form.DataGridViewAlarm.Rows(2).Cells.Cast(Of DataGridViewCell)(), Sub(cell) Assert.Equal(Color.LightGray, cell.Style.BackColor))
            Assert.False(form.ButtonAlarmUpdate.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AddPutsTheEditorsAlarmInBothListsAndRefusesASameNameAndAFullList()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            Dim setDate As Date = Date.Today.AddDays(2)
            ' The positional arguments are name, date, cycle, status, priority and person. The
            ' date fills both alarm date and set date, and the completion date stays empty.
            run.AddAlarm("pump", setDate, "毎週", "未完了", "3", "Sato")
            Dim expected As String() = {"pump", setDate.ToShortDateString(), setDate.ToShortDateString(), "毎週", "未完了", "3", "Sato", ""}
            Assert.Equal({expected}, Session.Rows(form.DataGridViewAlarm))
            Assert.Equal({expected}, Session.Rows(form.AlarmGrid))
            Assert.True(form.ButtonAlarmUpdate.Enabled)

            ' A second alarm with the same name is refused with message 202, and the full list
            ' keeps its single row.
            run.AddAlarm("pump", setDate)
            Assert.Equal(run.Texts(202), run.Messages)
            Assert.Equal(1, form.AlarmGrid.RowCount)

            ' An empty name is accepted and given a generated name beginning with 無題 and a space.
            ' In these tests the expected order always puts the newest alarm in row 0.
            run.AddAlarm("", setDate)
            Assert.StartsWith("無題 ", form.DataGridViewAlarm.Rows(0).Cells(0).Value.ToString())

            ' These rows go straight into the full list, bypassing the editor, and bring it to
            ' exactly MaxAlarmCount, so the next add is the first over the limit.
            form.AlarmGrid.Rows.AddRange(Enumerable.Range(0, AlarmForm.MaxAlarmCount - form.AlarmGrid.RowCount).Select(
                Function(index)
                    Dim row As New DataGridViewRow()
                    row.CreateCells(form.AlarmGrid, "x" & index, Today, Today, "一回限り", "未完了", "", "", "")
                    Return row
                End Function).ToArray())
            run.Messages.Clear()
            ' At the limit the add is refused with 203 and the count does not move.
            run.AddAlarm("one too many", setDate)
            Assert.Equal(run.Texts(203), run.Messages)
            Assert.Equal(AlarmForm.MaxAlarmCount, form.AlarmGrid.RowCount)
        End Using
    End Sub

    <Fact>
    Sub SelectingARowShowsTheAlarmInTheEditor()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("first", Date.Today.AddDays(-1), "毎月", "無効", "1", "Ito")
            run.AddAlarm("second", Date.Today)
            ' Resetting first means the values checked below can only have come from selecting the
            ' row.
            form.ButtonInputReset.PerformClick()
            Assert.False(form.ButtonAlarmDelete.Enabled)

            ' The indexer takes column, then row. Row 1 holds "first", because "second" was added
            ' later and sits on top.
            form.DataGridViewAlarm.CurrentCell = form.DataGridViewAlarm(0, 1)

            Assert.Equal("first", form.TextBoxAlarmName.Text)
            Assert.Equal(Date.Today.AddDays(-1), form.DateTimePickerAlarm.Value.Date)
            Assert.True(form.RadioButtonAlarmCycleMonth.Checked)
            Assert.True(form.RadioButtonAlarmStatusDisable.Checked)
            Assert.Equal("1", form.TextBoxAlarmPriority.Text)
            Assert.Equal("Ito", form.TextBoxAlarmAny1.Text)
            ' Input.Name holds the selected alarm's name apart from the text box; update and
            ' delete go by it, as the next tests show.
            Assert.Equal("first", form.Input.Name)
            Assert.True(form.ButtonAlarmUpdate.Enabled)
            Assert.True(form.ButtonAlarmDelete.Enabled)
        End Using
    End Sub

    <Fact>
    Sub UpdateChangesTheSelectedAlarmInBothListsButNotToAnExistingNameOrOneNotShown()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("a", Date.Today)
            run.AddAlarm("b", Date.Today)
            form.DataGridViewAlarm.CurrentCell = form.DataGridViewAlarm(0, 1)

            ' Renaming "a", in row 1, to "c" with a new cycle changes that row in place in both
            ' lists and gives no message.
            form.TextBoxAlarmName.Text = "c"
            Session.Choose(form.GroupBoxAlarmCycle, "毎年")
            form.ButtonAlarmUpdate.PerformClick()
            Assert.Equal({"b", "c"}, Session.Names(form.DataGridViewAlarm))
            Assert.Equal({"b", "c"}, Session.Names(form.AlarmGrid))
            Assert.Equal("毎年", form.AlarmGrid.Rows(1).Cells(3).Value)
            Assert.Empty(run.Messages)

            ' Renaming to "b", a name already in the list, is refused with 204 and nothing
            ' changes.
            form.TextBoxAlarmName.Text = "b"
            form.ButtonAlarmUpdate.PerformClick()
            Assert.Equal(run.Texts(204), run.Messages)
            Assert.Equal({"b", "c"}, Session.Names(form.AlarmGrid))

            ' Selecting sets Input.Name again, so it is overwritten afterwards with a name absent
            ' from the list; the update then fails with 205.
            form.DataGridViewAlarm.CurrentCell = form.DataGridViewAlarm(0, 1)
            form.Input.Name = "not shown"
            run.Messages.Clear()
            form.ButtonAlarmUpdate.PerformClick()
            Assert.Equal(run.Texts(205), run.Messages)
            Assert.Equal({"b", "c"}, Session.Names(form.AlarmGrid))
        End Using
    End Sub

    <Fact>
    Sub DeleteRemovesTheTypedAlarmWarningWhenItIsNotTheSelectedOne()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("a", Date.Today)
            run.AddAlarm("b", Date.Today)
            ' Row 1 ("a") is selected but "b" is typed. The typed name decides what is removed,
            ' with warning 207 because it differs from the selection.
            form.DataGridViewAlarm.CurrentCell = form.DataGridViewAlarm(0, 1)
            form.TextBoxAlarmName.Text = "b"
            form.ButtonAlarmDelete.PerformClick()
            Assert.Equal(run.Texts(207), run.Messages)
            Assert.Equal({"a"}, Session.Names(form.DataGridViewAlarm))
            Assert.Equal({"a"}, Session.Names(form.AlarmGrid))
            Assert.Equal("1件", form.LabelAlarmAllCntValue.Text)

            form.DataGridViewAlarm.CurrentCell = form.DataGridViewAlarm(0, 0)
            ' A typed name in neither list gives the same warning, then 205, and nothing is
            ' removed.
            form.TextBoxAlarmName.Text = "missing"
            run.Messages.Clear()
            form.ButtonAlarmDelete.PerformClick()
            Assert.Equal(run.Texts(207, 205), run.Messages)
            Assert.Equal({"a"}, Session.Names(form.AlarmGrid))
        End Using
    End Sub

    <Fact>
    Sub ResetClearsTheEditor()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("a", Date.Today.AddDays(4), "毎日", "無効", "2", "Ito")
            ' Reset clears only the editor; the alarm just added stays in the full list.
            form.ButtonInputReset.PerformClick()
            Assert.Equal("", form.TextBoxAlarmName.Text)
            Assert.Equal(Date.Today, form.DateTimePickerAlarm.Value.Date)
            Assert.True(form.RadioButtonAlarmCycleOnce.Checked)
            Assert.True(form.RadioButtonAlarmStatusEnable.Checked)
            Assert.Equal("", form.TextBoxAlarmPriority.Text & form.TextBoxAlarmAny1.Text)
            Assert.False(form.ButtonAlarmUpdate.Enabled Or form.ButtonAlarmDelete.Enabled)
            Assert.Equal(1, form.AlarmGrid.RowCount)
        End Using
    End Sub

    <Fact>
    Sub TheNameDialogCopiesBackOnOkKeepsTheNameOnCancelAndCountsCharacters()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            form.TextBoxAlarmName.Text = "old"
            Dim counted As String = ""
            run.OnDialog(Of AlarmNameEditForm)(Sub(dialog)
                                                   Assert.Equal("old", dialog.TextBoxAlarmName.Text)
                                                   ' The length label counts 6 + 2 + 6 = 14, so the
                                                   ' CRLF counts as two characters.
                                                   dialog.TextBoxAlarmName.Text = "line 1" & vbCrLf & "line 2"
                                                   counted = dialog.LabelAlarmNameLength.Text
                                                   dialog.ButtonOK.PerformClick()
                                               End Sub)
            form.ButtonAlarmNameEdit.PerformClick()
            Assert.Equal("14 文字", counted)
            Assert.Equal("line 1" & vbCrLf & "line 2", form.TextBoxAlarmName.Text)

            run.OnDialog(Of AlarmNameEditForm)(Sub(dialog)
                                                   dialog.TextBoxAlarmName.Text = "other"
                                                   dialog.ButtonCancel.PerformClick()
                                               End Sub)
            form.ButtonAlarmNameEdit.PerformClick()
            Assert.Equal("line 1" & vbCrLf & "line 2", form.TextBoxAlarmName.Text)

            ' Closed by the window manager and not by OK: the name is kept too.
            run.OnDialog(Of AlarmNameEditForm)(Sub(dialog)
                                                   dialog.TextBoxAlarmName.Text = "other"
                                                   dialog.Close()
                                               End Sub)
            form.ButtonAlarmNameEdit.PerformClick()
            Assert.Equal("line 1" & vbCrLf & "line 2", form.TextBoxAlarmName.Text)
        End Using
    End Sub

    <Fact>
    Sub SortingByAColumnSortsTheFullListTheSameWay()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("b", Date.Today.AddDays(1))
            run.AddAlarm("a", Date.Today.AddDays(3))
            run.AddAlarm("c", Date.Today.AddDays(2))
            ' Sorting the shown grid reorders the full list the same way.
            form.DataGridViewAlarm.Sort(form.DataGridViewAlarm.Columns(0), ComponentModel.ListSortDirection.Ascending)
            Assert.Equal({"a", "b", "c"}, Session.Names(form.DataGridViewAlarm))
            Assert.Equal({"a", "b", "c"}, Session.Names(form.AlarmGrid))
            ' Column 2 is the set date. Ordering +3, +2 and +1 days descending gives a, c, b.
            form.DataGridViewAlarm.Sort(form.DataGridViewAlarm.Columns(2), ComponentModel.ListSortDirection.Descending)
            Assert.Equal({"a", "c", "b"}, Session.Names(form.AlarmGrid))
        End Using
    End Sub

    <Fact>
    Sub TheReminderPagesThroughDueAlarmsAndCloseWritesTheEditsBackAndSaves()
        ' Registered mode shows the priority and person fields in the reminder as well.
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            ' "due 1" (two days ago) and "due 2" (today) are due; "not due" is three days ahead.
            ' With the newest on top, they end up in rows 2, 0 and 1.
            run.AddAlarm("due 1", Date.Today.AddDays(-2), "毎週", priority:="1", person:="Ken")
            run.AddAlarm("not due", Date.Today.AddDays(3))
            run.AddAlarm("due 2", Date.Today, person:="Aiko")
            Dim pages As New List(Of String)
            Dim boxesShown As Boolean = False
            ' The first page shows "due 2" and Next leads to "due 1", the reverse of the order in
            ' which they were added.
            run.OnDialog(Of AlarmForm2)(Sub(dialog)
                                            boxesShown = dialog.TextBoxAlarmPriority.Visible AndAlso dialog.TextBoxAlarmAny1.Visible
                                            pages.Add(dialog.LabelPage.Text & " " & dialog.TextBoxAlarmName.Text & " " & dialog.TextBoxAlarmAny1.Text)
                                            ' The name of an alarm that is not due keeps the dialog open with every alarm.
                                            dialog.TextBoxAlarmName.Text = "not due"
                                            dialog.ButtonClose.PerformClick()
                                            dialog.TextBoxAlarmName.Text = "due 2"
                                            dialog.ButtonNext.PerformClick()
                                            pages.Add(dialog.LabelPage.Text & " " & dialog.TextBoxAlarmName.Text & " " & dialog.TextBoxAlarmAny1.Text)
                                            dialog.TextBoxAlarmName.Text = "due 2"
                                            ' After Preview with "due 2" typed on the second page,
                                            ' the label still reads 2 / 2, and the edits that
                                            ' follow land on the row of "due 1".
                                            dialog.ButtonPreview.PerformClick()
                                            pages.Add(dialog.LabelPage.Text)
                                            dialog.TextBoxAlarmName.Text = "renamed"
                                            dialog.DateTimePickerAlarm.Value = Date.Today.AddDays(-3)
                                            dialog.TextBoxAlarmPriority.Text = "9"
                                            dialog.TextBoxAlarmAny1.Text = "Kato"
                                            Session.Choose(dialog.GroupBoxAlarmCycle, "毎日")
                                            Session.Choose(dialog.GroupBoxAlarmStatus, "完了")
                                            dialog.ButtonClose.PerformClick()
                                        End Sub)
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' With the system page shown, this button opens the reminder dialog for the due
            ' alarms.
            form.ButtonStartUpBoot.PerformClick()

            Assert.True(boxesShown)
            Assert.Equal({"1 / 2 due 2 Aiko", "2 / 2 due 1 Ken", "2 / 2"}, pages)
            ' The row of "due 2" keeps its empty priority and its person, so nothing typed on its
            ' page was written back.
            Assert.Equal({"due 2", "", "Aiko"}, Session.Rows(form.AlarmGrid)(0).Where(Function(cell, index) index = 0 OrElse index = 5 OrElse index = 6))
            ' A daily cycle chosen with done status does not leave the alarm done. The alarm date
            ' moves to tomorrow, the status goes back to 未完了 and today becomes the completion
            ' date, alongside the typed set date, priority and person.
            Dim expected As String() = {"renamed", Date.Today.AddDays(1).ToShortDateString(), Date.Today.AddDays(-3).ToShortDateString(), "毎日", "未完了", "9", "Kato", Today}
            Assert.Equal(expected, Session.Rows(form.AlarmGrid)(2))
            Assert.Equal(expected, Session.Rows(form.DataGridViewAlarm)(2))
            ' The same row after restart shows that Close saved the list.
            form = run.Restart()
            Assert.Equal(expected, Session.Rows(form.AlarmGrid)(2))
        End Using
    End Sub

    <Fact>
    Sub StartedWithAnArgumentTheMainWindowClosesAndTheProgramEnds()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            form.Messages.writeFileSetting(Path.Combine(run.Folder, "AppAlarms", "AppAlarmsEnv.dat"), New Dictionary(Of String, String))
            ' The built program runs as its own process under mono with the check-mode argument.
            ' Redirecting standard error so it can be checked requires UseShellExecute to be off.
            Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppAlarms.exe") & """ " & AlarmManager.CheckModeArg) With {.UseShellExecute = False, .RedirectStandardError = True}
            Using program As Process = Process.Start(start)
                ' Reading standard error asynchronously before waiting keeps a full pipe from
                ' blocking the child while the test waits for it to exit.
                Dim errors As Threading.Tasks.Task(Of String) = program.StandardError.ReadToEndAsync()
                ' Waits up to 60000 ms. A process still running is killed so it does not outlive
                ' the test, and the assertion then fails.
                Dim ended As Boolean = program.WaitForExit(60000)
                If Not ended Then program.Kill()
                Assert.True(ended)
                Assert.Equal(0, program.ExitCode)
                ' Mono's X11 driver now and then fails to set up the X input method and says so;
                ' that line is not the program's.
                Assert.Equal("", errors.Result.Replace("Could not set X locale modifiers" & vbLf, ""))
            End Using
        End Using
    End Sub

    <Fact>
    Sub TheChosenSoundIsKeptForTheNextStart()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' The sound choice goes into Options at once and is restored after restart.
            form.RadioButtonSound3.PerformClick()
            Assert.Equal(3, form.Options.AlarmSoundId)
            form = run.Restart()
            Assert.True(form.RadioButtonSound3.Checked)
            Assert.Equal(3, form.Options.AlarmSoundId)
        End Using
    End Sub

    <Fact>
    Sub StartUpRegistrationIsSavedMissingShortcutSays200AndUncheckedDeletesTheShortcut()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            ' Closing right after a start, with no startup shortcut present, reports 200.
            form.ButtonClose.PerformClick()
            Assert.Equal(run.Texts(200), run.Messages)

            form = run.Start()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' With registration unchecked, the close inside Restart deletes a shortcut file placed
            ' where registration would put it, and gives no message.
            form.CheckBoxStartUpReg.Checked = False
            Dim shortcut As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup) & Path.DirectorySeparatorChar & Application.ProductName & ".lnk"
            File.WriteAllText(shortcut, "")
            run.Messages.Clear()
            form = run.Restart()
            Assert.Empty(run.Messages)
            Assert.False(File.Exists(shortcut))
            Assert.False(form.CheckBoxStartUpReg.Checked)
        End Using
    End Sub

    <Fact>
    Sub CloseSavesTheListAndWindowSizeForTheNextStart()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("kept", Date.Today.AddDays(1), "毎週", "無効", "5", "Abe")
            run.AddAlarm("also kept", Date.Today)
            ' The 1400 x 900 size is saved on close and restored on the next start.
            form.Size = New Size(1400, 900)
            Dim saved As String()() = Session.Rows(form.AlarmGrid)
            form = run.Restart()
            ' There is no 301 here, because the settings written on close can be read. The one
            ' message counts "also kept", the only enabled alarm set for today.
            Assert.Equal({"本日1件のアラームが鳴動します。"}, run.LoadMessages)
            Assert.Equal(saved, Session.Rows(form.AlarmGrid))
            Assert.Equal(saved, Session.Rows(form.DataGridViewAlarm))
            Assert.Equal(New Size(1400, 900), form.Size)
        End Using
    End Sub

    <Fact>
    Sub CloseReportsWhatCannotBeSavedAndAsksWhetherToQuit()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            run.AddAlarm("a", Date.Today)
            ' A directory at the data file's path makes saving the list fail. 303 is reported and
            ' 400 asks whether to quit; answering No keeps the window open.
            Directory.CreateDirectory(run.DataFile)
            run.Answer(DialogResult.No)
            form.ButtonClose.PerformClick()
            Assert.Equal(run.Texts(303, 400), run.Messages)
            Assert.False(form.IsDisposed)

            Directory.Delete(run.DataFile)
            ' Now the settings file's path is a directory. 300 is reported, then 200 for the
            ' missing startup shortcut, and the window closes without message 400.
            Directory.CreateDirectory(run.SettingsFile)
            run.Messages.Clear()
            form.ButtonClose.PerformClick()
            Assert.Equal(run.Texts(300, 200), run.Messages)
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Sub ResizingMovesTheListAndControlsWithTheWindow()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            ' The width is 200 more than the 1280 default and, going by the expected sizes, the
            ' height is 100 more. The list and tab control grow by 200 x 100, and the close button
            ' moves by the same amount.
            form.Size = New Size(1480, 868)
            Assert.Equal(New Size(1212 + 200, 422 + 100), form.DataGridViewAlarm.Size)
            Assert.Equal(New Size(1238 + 200, 659 + 100), form.TabControlSetting.Size)
            Assert.Equal(New Point(1097 + 200, 680 + 100), form.ButtonClose.Location)
        End Using
    End Sub

    <Fact>
    Sub TooltipsAreInEnglishForANonJapaneseInputLanguage()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            ' This test only holds when the input language is not Japanese. The tooltips are then
            ' in English, and the close button's tooltip is taken from localized message 180.
            Assert.NotEqual("ja", Application.CurrentInputLanguage.Culture.TwoLetterISOLanguageName)
            Assert.Equal("Enter a label (task name) for the alarm.", form.ToolTipHelp.GetToolTip(form.TextBoxAlarmName))
            Assert.Equal(run.Service.GetLocalizedMessage(180), form.ToolTipHelp.GetToolTip(form.ButtonClose))
        End Using
    End Sub

    <Fact>
    Sub RegistrationWithAKeyThatIsNotValidSays302AndStaysUnregistered()
        Using run As New Session()
            Dim form As AlarmForm = run.Start()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' A malformed key and an empty one are each refused with 302. The registration button
            ' stays, the registered label and CSV export button stay hidden, and no serial is
            ' stored.
            For Each key As String In {"abc", ""}
                form.TextBoxRegist.Text = key
                form.ButtonRegist.PerformClick()
            Next
            Assert.Equal(run.Texts(302, 302), run.Messages)
            Assert.True(form.ButtonRegist.Visible)
            Assert.False(form.LabelRegisted.Visible Or form.ButtonOutPutCSV.Visible)
            Assert.Equal("", form.Options.SerialId)
        End Using
    End Sub

End Class
