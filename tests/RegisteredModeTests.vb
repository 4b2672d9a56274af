Imports System.IO

''' <summary>
''' The jobs shown only in registered mode (Session.StartRegistered).
''' </summary>
Public Class RegisteredModeTests

    ''' <summary>
    ''' Types the text into the search box and clicks the search button, as a user runs one search;
    ''' each call adds a term to the history checked in the first test.
    ''' </summary>
    Private Shared Sub Search(form As AlarmForm, text As String)
        form.TextBoxAlarmNameSearch.Text = text
        form.ButtonAlarmNameSearch.PerformClick()
    End Sub

    <Fact>
    Sub SearchNestsTermsKeepsTheHistoryShowsItWithF2AndResetShowsTheFullList()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            ' The alarms are added in this order, and the lists asserted below show them newest
            ' first: blue pump, red valve, red pump.
            run.AddAlarm("red pump", Date.Today.AddDays(1))
            run.AddAlarm("red valve", Date.Today.AddDays(1))
            run.AddAlarm("blue pump", Date.Today.AddDays(1))
            Search(form, "pump")
            ' Searching "pump" keeps the two names that contain it and drops "red valve".
            Assert.Equal({"blue pump", "red pump"}, Session.Names(form.DataGridViewAlarm))
            form.TextBoxAlarmNameSearch.Text = "red"
            ' Enter in the box searches again inside the current result, so "red" narrows the two
            ' pump rows to "red pump" and does not bring back "red valve".
            Session.Press(form.TextBoxAlarmNameSearch, Keys.Enter)
            Assert.Equal({"red pump"}, Session.Names(form.DataGridViewAlarm))
            ' The history keeps each term in the order searched, followed by a Nothing entry.
            Assert.Equal({"pump", "red", Nothing}, form.Searches.SearchTerms)

            ' F2 is sent as separate down and up events so the state between them can be checked:
            ' while F2 is held, the box shows every term joined by spaces.
            Session.Invoke(form.TextBoxAlarmNameSearch, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Assert.Equal("pump red", form.TextBoxAlarmNameSearch.Text)
            ' Releasing F2 puts back the term that was in the box.
            Session.Invoke(form.TextBoxAlarmNameSearch, "OnKeyUp", New KeyEventArgs(Keys.F2))
            Assert.Equal("red", form.TextBoxAlarmNameSearch.Text)
            Session.Press(form.TextBoxAlarmNameSearch, Keys.Escape)
            Assert.Equal("", form.TextBoxAlarmNameSearch.Text)

            ' The window is closed and started again, and the history must still be there
            ' afterwards.
            run.Form.ButtonClose.PerformClick()
            form = run.StartRegistered()
            Assert.Equal({"pump", "red", Nothing}, form.Searches.SearchTerms)
            ' Reset brings back the unfiltered list and leaves the history with one empty term.
            form.ButtonAlarmNameSearchReset.PerformClick()
            Assert.Equal({"blue pump", "red valve", "red pump"}, Session.Names(form.DataGridViewAlarm))
            Assert.Equal({""}, form.Searches.SearchTerms)

            ' Messages is cleared so that only the boxes brought up by the 21 searches are
            ' compared; no answers are queued, so the Session clock answers each with OK.
            run.Messages.Clear()
            For term As Integer = 1 To 21
                Search(form, "term " & term)
            Next
            ' Exactly one message 212 appears over the 21 searches, and the history ends at 21
            ' entries.
            Assert.Equal(run.Texts(212), run.Messages)
            Assert.Equal(21, form.Searches.SearchTerms.Length)
        End Using
    End Sub

    <Fact>
    Sub RingingSearchShowsOnlyTheDueAlarms()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            ' All three alarms are set against today: "due" is due today, "later" is three days
            ' out, and "disabled" is due today but has status 無効, so only the first is expected.
            run.AddAlarm("due", Date.Today)
            run.AddAlarm("later", Date.Today.AddDays(3))
            run.AddAlarm("disabled", Date.Today, status:="無効")
            form.ButtonRumblingAlarmSearch.PerformClick()
            Assert.Equal({"due"}, Session.Names(form.DataGridViewAlarm))
            ' The ringing search narrows only the shown grid; AlarmGrid still holds all three
            ' alarms, and the count label gives the shown rows as "1件".
            Assert.Equal(3, form.AlarmGrid.RowCount)
            Assert.Equal("1件", form.LabelDisplayAlarmCntValue.Text)
        End Using
    End Sub

    <Fact>
    Sub TheListFilterShowsOnlyOpenAlarmsTurningItOffRestoresTheListAndReplaysTheSearchAndItIsKept()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            run.AddAlarm("open 1", Date.Today.AddDays(1))
            run.AddAlarm("closed 2", Date.Today.AddDays(1), status:="無効")
            run.AddAlarm("open 2", Date.Today.AddDays(1))
            ' OnClick is called through reflection as a user click would be, and it toggles
            ' Checked; with the filter on, the 無効 alarm is hidden and the rest show newest first.
            Session.Invoke(form.CheckBoxListFilterEnable, "OnClick", EventArgs.Empty)
            Assert.True(form.CheckBoxListFilterEnable.Checked)
            Assert.Equal({"open 2", "open 1"}, Session.Names(form.DataGridViewAlarm))

            ' A search while the filter is on works inside the filtered list, giving "open 2"
            ' only.
            Search(form, "2")
            Assert.Equal({"open 2"}, Session.Names(form.DataGridViewAlarm))

            ' Turning the filter off restores every alarm and runs the last search "2" again, so
            ' "closed 2" now matches too; the history is unchanged.
            Session.Invoke(form.CheckBoxListFilterEnable, "OnClick", EventArgs.Empty)
            Assert.False(form.Options.FilterEnable)
            Assert.Equal({"open 2", "closed 2"}, Session.Names(form.DataGridViewAlarm))
            Assert.Equal({"2", Nothing}, form.Searches.SearchTerms)

            ' The filter is turned back on before Restart closes and reopens the window, to check
            ' that the choice is saved and applied at load.
            Session.Invoke(form.CheckBoxListFilterEnable, "OnClick", EventArgs.Empty)
            form = run.Restart()
            Assert.True(form.CheckBoxListFilterEnable.Checked)
            Assert.Equal({"open 2", "open 1"}, Session.Names(form.DataGridViewAlarm))
        End Using
    End Sub

    <Fact>
    Sub BulkDeletesRemoveAStatusOnlyWhenTheQuestionIsAnsweredYes()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            run.AddAlarm("open", Date.Today)
            run.AddAlarm("done", Date.Today, status:="完了")
            run.AddAlarm("off", Date.Today, status:="無効")
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' The message boxes take these answers in order: the first No refuses the first
            ' done-delete, and each later Yes confirms one delete.
            run.Answer(DialogResult.No, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
            form.ButtonDoneDelete.PerformClick()
            ' After the No, all three rows remain and adding is still enabled.
            Assert.Equal(3, form.AlarmGrid.RowCount)
            Assert.True(form.ButtonAlarmAdd.Enabled)
            ' This time the queued Yes lets the delete go ahead, and only the 完了 alarm is removed.
            form.ButtonDoneDelete.PerformClick()
            Assert.Equal({"off", "open"}, Session.Names(form.AlarmGrid))
            form.ButtonDisableDelete.PerformClick()
            Assert.Equal({"open"}, Session.Names(form.AlarmGrid))
            form.ButtonEnableDelete.PerformClick()
            Assert.Empty(Session.Names(form.AlarmGrid))
            Assert.Empty(Session.Names(form.DataGridViewAlarm))
            ' Four boxes were shown in all, one per delete button press, and the Session clock
            ' recorded their texts in this order.
            Assert.Equal(run.Texts(208, 208, 210, 213), run.Messages)
            Assert.Equal("0件", form.LabelAlarmAllCntValue.Text)
        End Using
    End Sub

    <Fact>
    Sub ThePersonColumnNameIsSavedAndUsedAsTheColumnCaption()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' Typing into the box saves the name at once, with no further button press.
            form.TextBoxColumnAny1.Text = "Owner"
            Assert.Equal("Owner", form.Options.ColumnAny1Name)
            form = run.Restart()
            ' After Restart the saved name is the caption of grid column 6, the editor's label and
            ' the text box's text.
            Assert.Equal("Owner", form.DataGridViewAlarm.Columns(6).HeaderText)
            Assert.Equal("Owner", form.LabelAlarmAny1.Text)
            Assert.Equal("Owner", form.TextBoxColumnAny1.Text)
        End Using
    End Sub

    <Fact>
    Sub TheMultiUserChoiceIsSaved()
        Using run As New Session()
            Dim form As AlarmForm = run.StartRegistered()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' Setting Checked alone updates the option, and Restart then shows that it was saved.
            form.CheckBoxMultiProc.Checked = True
            Assert.True(form.Options.MultiProcFlag)
            form = run.Restart()
            Assert.True(form.CheckBoxMultiProc.Checked)
            Assert.True(form.Options.MultiProcFlag)
        End Using
    End Sub

    <Fact>
    Sub TheRegistrationLinkIsMarkedVisitedWhenClicked()
        Using run As New Session()
            ' This test uses the window as Start leaves it, without SetRegistMode.
            Dim form As AlarmForm = run.Start()
            form.TabControlSetting.SelectedTab = form.TabPageSystem
            ' OnLinkClicked is called through reflection with the label's first link, standing in
            ' for a mouse click on it.
            Session.Invoke(form.LinkLabelRegistURL, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(form.LinkLabelRegistURL.Links(0)))
            Assert.True(form.LinkLabelRegistURL.LinkVisited)
        End Using
    End Sub

End Class
