' Edits, deletes and searches alarms on a form that keeps two grids: AlarmGrid holds every alarm,
' and DataGridViewAlarm holds the rows currently shown. The shown list is rebuilt from AlarmGrid
' by a reset, a text search or a due-alarm ("rumbling") search. Each click handler first checks
' Searches.IsProcessing, shows message 209 and leaves if another operation is running, then sets
' the flag, disables competing controls and restores both in a Finally block. Searches.SearchTerms
' holds past search texts with an open slot at the end; the F2 key shows them as history, and the
' search button uses them to skip repeats. After a rebuild, the row matching the editor's alarm
' name is reselected, the counts are refreshed and the rows are recolored.
Partial Public Class AlarmForm
    Inherits Form

    ''' <summary>
    ''' Edits the alarm selected in Input.Name. The full list (AlarmGrid) and the shown
    ''' list (DataGridViewAlarm) are updated in separate passes, so both need the same new values.
    ''' </summary>
    Private Sub ButtonAlarmUpdate_Click(sender As Object, e As EventArgs) Handles ButtonAlarmUpdate.Click

        '03.10.2019 Alarm update

        If Searches.IsProcessing Then
            ' Another handler holds Searches.IsProcessing. The exit happens before the Try, so the
            ' Finally below does not clear a flag that the other handler owns.
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True

        ' Locks out every control that could start another edit, delete or selection change while
        ' the grids are being rewritten.
        ButtonAlarmAdd.Enabled = False
        ButtonAlarmUpdate.Enabled = False
        ButtonAlarmDelete.Enabled = False
        DataGridViewAlarm.Enabled = False
        ButtonStartUpBoot.Enabled = False
        ButtonDoneDelete.Enabled = False


        Try

            Dim alarmExists As Boolean
            ' The alarm being edited is looked up by its original name, Input.Name, in the shown
            ' list rather than in AlarmGrid.
            alarmExists = ContainsAlarmName(DataGridViewAlarm, Input.Name)
            If alarmExists Then

                For i1 As Integer = 0 To AlarmGrid.Rows.Count - 1
                    If Object.Equals(AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.AlarmName).Value, Input.Name) Then

                        ' Rejects a rename onto a name that is already in the full list, with
                        ' message 204. Keeping the old name is allowed: Input.Name "A" renamed to
                        ' "B" fails only if a "B" exists. Exit Sub still runs the Finally block.
                        If Not String.Equals(Input.Name, GetAlarmNameOrDefault()) And ContainsAlarmName(AlarmGrid, GetAlarmNameOrDefault()) Then
                            Messages.ShowMessage(DataService.GetLocalizedMessage(204), MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.AlarmName).Value = GetAlarmNameOrDefault()

                        Dim nextAlarm As AlarmManager.DateStatusPair
                        ' The stored alarm date is not the picker date itself but one computed
                        ' from the picker date, cycle and status. The returned status replaces the
                        ' old one in the same step.
                        nextAlarm = DataService.ComputeNextAlarmDate(DateTimePickerAlarm.Value.ToShortDateString(), GetCycleSelection(), GetStatusSelection())
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.AlarmDate).Value = nextAlarm.Date
                        ' SetDate keeps the picker date as entered, while AlarmDate holds the
                        ' computed one.
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.SetDate).Value = DateTimePickerAlarm.Value.ToShortDateString()
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.AlarmCycle).Value = GetCycleSelection()

                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.AlarmStatus).Value = nextAlarm.Status
                        ' Line breaks are stripped from free-text fields before they go into a
                        ' cell.
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.Priority).Value = RemoveLineBreaks(TextBoxAlarmPriority.Text)
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.Any1).Value = RemoveLineBreaks(TextBoxAlarmAny1.Text)
                        AlarmGrid.Rows(i1).Cells(AlarmColumnIndex.CompletedDate).Value = ResolveDisplayDate(DateTimePickerCompletedDate.Value.ToShortDateString())

                    End If
                Next

                For i2 As Integer = 0 To DataGridViewAlarm.Rows.Count - 1

                    ' Display rows are still matched by the old name. This pass reads only
                    ' DataGridViewAlarm, so the rename in AlarmGrid above does not affect the
                    ' match.
                    If Object.Equals(DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.AlarmName).Value, Input.Name) Then

                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.AlarmName).Value = GetAlarmNameOrDefault()
                        '03.10.2019
                        Dim nextAlarm As AlarmManager.DateStatusPair
                        ' The same inputs as in the first pass are used, so that both lists carry
                        ' matching values.
                        nextAlarm = DataService.ComputeNextAlarmDate(DateTimePickerAlarm.Value.ToShortDateString(), GetCycleSelection(), GetStatusSelection())
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.AlarmDate).Value = nextAlarm.Date
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.SetDate).Value = DateTimePickerAlarm.Value.ToShortDateString()
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.AlarmCycle).Value = GetCycleSelection()

                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.AlarmStatus).Value = nextAlarm.Status
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.Priority).Value = RemoveLineBreaks(TextBoxAlarmPriority.Text)
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.Any1).Value = RemoveLineBreaks(TextBoxAlarmAny1.Text)
                        DataGridViewAlarm.Rows(i2).Cells(AlarmColumnIndex.CompletedDate).Value = ResolveDisplayDate(DateTimePickerCompletedDate.Value.ToShortDateString())

                        '20.02.2021
                        LoadAlarmIntoEditor(i2)

                    End If

                Next

                '29.02.2020
                ColorizeRows(DataGridViewAlarm)

            Else
                ' Message 205 means the original name is not in the shown list. The editor is
                ' cleared, and Return still passes through Finally.
                Messages.ShowMessage(DataService.GetLocalizedMessage(205), MessageBoxIcon.Error)
                ResetAlarmInput()
                Return
            End If

            ' Only reached when the edit finished. On the missing-alarm, duplicate-name or
            ' exception paths, the Finally block re-enables the other controls but leaves Update
            ' and Delete disabled.
            ButtonAlarmUpdate.Enabled = True
            ButtonAlarmDelete.Enabled = True

        Catch ex As Exception
        Finally
            ButtonAlarmAdd.Enabled = True
            DataGridViewAlarm.Enabled = True
            ButtonStartUpBoot.Enabled = True
            ButtonDoneDelete.Enabled = True
            Searches.IsProcessing = False
        End Try

    End Sub

    ''' <summary>
    ''' Removes the alarm named in the editor from both lists. The name comes from
    ''' GetAlarmNameOrDefault, not from Input.Name. When the two differ, warning 207 is shown and
    ''' the deletion still proceeds with the editor's name.
    ''' </summary>
    Private Sub ButtonAlarmDelete_Click(sender As Object, e As EventArgs) Handles ButtonAlarmDelete.Click

        'Delete alarm

        If Searches.IsProcessing Then
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True
        Searches.IsDeleting = True

        ButtonAlarmAdd.Enabled = False
        ButtonAlarmUpdate.Enabled = False
        ButtonAlarmDelete.Enabled = False
        DataGridViewAlarm.Enabled = False
        ButtonStartUpBoot.Enabled = False
        ButtonDoneDelete.Enabled = False

        Try

            '05.09.2019 Delete List Alarm

            Dim alarmName As String
            alarmName = GetAlarmNameOrDefault()

            ' In VB a String compared with Nothing is compared with the empty string, so this
            ' tests that Input.Name is not empty. The message does not stop the deletion.
            If Input.Name <> Nothing And Not String.Equals(Input.Name, alarmName) Then
                Messages.ShowMessage(DataService.GetLocalizedMessage(207), MessageBoxIcon.Warning)
            End If

            Dim alarmExists As Boolean
            alarmExists = ContainsAlarmName(DataGridViewAlarm, alarmName)
            If alarmExists Then

                ' Only the first row with the name is removed. Exit For is needed because RemoveAt
                ' shifts later rows down while the loop bound, evaluated once, stays fixed.
                For i As Integer = 0 To AlarmGrid.Rows.Count - 1
                    If Object.Equals(AlarmGrid.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, alarmName) Then
                        AlarmGrid.Rows.RemoveAt(i)
                        Exit For
                    End If
                Next

                For i As Integer = 0 To DataGridViewAlarm.Rows.Count - 1
                    If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, alarmName) Then
                        DataGridViewAlarm.Rows.RemoveAt(i)
                        Exit For
                    End If
                Next


                ' Leaves no row selected after the removal.
                DataGridViewAlarm.ClearSelection()

                UpdateCounts()
            Else
                Messages.ShowMessage(DataService.GetLocalizedMessage(205), MessageBoxIcon.Error)
                Return
            End If

        Catch ex As Exception
        Finally

            ' The editor is cleared on every path that entered the Try, including the not-found
            ' case.
            ResetAlarmInput()
            ButtonAlarmAdd.Enabled = True
            DataGridViewAlarm.Enabled = True
            ButtonStartUpBoot.Enabled = True
            ButtonDoneDelete.Enabled = True
            Searches.IsDeleting = False
            Searches.IsProcessing = False
        End Try
    End Sub

    ''' <summary>
    ''' Drops all search terms and rebuilds the shown list from every row of AlarmGrid. It then
    ''' reapplies the list filter if that checkbox is on.
    ''' </summary>
    Private Sub ButtonAlarmNameSearchReset_Click(sender As Object, e As EventArgs) Handles ButtonAlarmNameSearchReset.Click

        '05.09.2019
        If Searches.IsProcessing Then
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True
        Searches.IsSearching = True

        '09.09.2019
        Options.RumblingAlarmSearchFlag = False
        '23.09.2019
        Searches.IsRumblingSearch = False

        Try

            '18.02.2021
            Dim iRowIndex As Integer = -1

            ' SearchTerms shrinks to a single empty slot. The search button's repeat check then
            ' needs Length > 1 and is skipped, and F2 shows no history.
            Options.AlarmNameSearchText = ""
            ReDim Searches.SearchTerms(0)
            Searches.SearchTerms(0) = ""
            '23.09.2019
            TextBoxAlarmNameSearch.Clear()
            ButtonAlarmNameSearch.Enabled = False
            ButtonAlarmNameSearchReset.Enabled = False
            ButtonRumblingAlarmSearch.Enabled = False
            CheckBoxListFilterEnable.Enabled = False

            ButtonRumblingAlarmSearch.BackColor = SystemColors.Control

            '31.03.2020
            DataGridViewAlarm.Rows.Clear()
            DataGridViewAlarm.ClearSelection()

            For i As Integer = 0 To AlarmGrid.Rows.Count - 1

                ' Rows are copied cell by cell into new text-box cells rather than sharing
                ' AlarmGrid's row objects.
                Dim DataGridViewRow As DataGridViewRow = New DataGridViewRow()

                For i1 As Integer = 0 To AlarmGrid.Rows(i).Cells.Count - 1

                    Dim DataGridViewCell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                    DataGridViewCell.Value = AlarmGrid.Rows(i).Cells(i1).Value
                    DataGridViewRow.Cells.Add(DataGridViewCell)

                Next

                DataGridViewAlarm.Rows.Add(DataGridViewRow)

                ' Every row is copied in order, so index i in AlarmGrid equals the display index
                ' and can be used for selection directly. If several rows match the editor name,
                ' the last one wins.
                If Object.Equals(DataGridViewRow.Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                    iRowIndex = i
                End If

            Next

            ' iRowIndex stays -1 when no row carries the editor's name, and SelectAlarmRow
            ' receives that value unchanged.
            SelectAlarmRow(iRowIndex)

            UpdateCounts()

        Catch ex As Exception
        Finally
            ButtonAlarmNameSearch.Enabled = True
            ButtonAlarmNameSearchReset.Enabled = True
            ButtonRumblingAlarmSearch.Enabled = True
            CheckBoxListFilterEnable.Enabled = True

            ColorizeRows(DataGridViewAlarm)

            ' IsProcessing is released here, but IsSearching stays set until the filter step below
            ' finishes. Until then, Enter in the search box cannot start another search.
            Searches.IsProcessing = False
        End Try


        Try
            ' The filter is reapplied by calling its handler directly with no sender or event
            ' args, after Options.FilterEnable is set to False.
            If CheckBoxListFilterEnable.Checked = True Then
                '09.09.2019
                Options.FilterEnable = False
                ApplyAlarmFilter(Nothing, Nothing)
            End If

        Catch ex As Exception
        Finally
            Searches.IsSearching = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles Enter, Escape, Ctrl+A and F2 in the search box. While F2 is held, the box text is
    ''' swapped for the joined search history, and the KeyUp handler swaps it back.
    ''' </summary>
    Private Sub TextBoxAlarmNameSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxAlarmNameSearch.KeyDown

        Try
            Dim historyText As String = ""
            If e.KeyData = Keys.Enter Then
                If Not Searches.IsSearching Then
                    ButtonAlarmNameSearch_Click(Nothing, Nothing)
                End If
                ' SuppressKeyPress keeps the key from reaching the text box as a KeyPress.
                e.SuppressKeyPress = True
            ElseIf e.KeyData = Keys.Escape Then
                TextBoxAlarmNameSearch.Clear()
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                TextBoxAlarmNameSearch.SelectAll()
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Then

                If Not Searches.IsProcessing Then
                    ' Holding F2 repeats KeyDown. IsShowingHistory lets only the first KeyDown
                    ' save the typed text, so repeats cannot overwrite SearchText with the
                    ' history.
                    If Not Searches.IsShowingHistory Then
                        Try

                            Searches.IsProcessing = True
                            Searches.IsShowingHistory = True

                            '23.09.2019
                            ButtonAlarmNameSearch.Enabled = False

                            '16.02.2021
                            If Not String.IsNullOrEmpty(Searches.SearchTerms(0)) Then
                                ' The last slot is the open one, so the loop stops at Length - 2.
                                ' With SearchTerms = {"a", "b", Nothing}, the history reads "a b".
                                For i1 As Integer = 0 To Searches.SearchTerms.Length - 2
                                    If i1 = 0 Then
                                        historyText = Searches.SearchTerms(i1)
                                    Else
                                        historyText = historyText + Space(1) + Searches.SearchTerms(i1)
                                    End If
                                Next
                            End If

                            ' With an empty box, no history is swapped in and SearchText becomes
                            ' empty, so KeyUp leaves the box empty.
                            If Not String.IsNullOrEmpty(TextBoxAlarmNameSearch.Text) Then
                                Searches.SearchText = TextBoxAlarmNameSearch.Text
                                TextBoxAlarmNameSearch.Text = historyText
                            Else
                                Searches.SearchText = ""
                            End If


                        Catch ex As Exception
                        Finally
                            ' Only IsProcessing is released here. IsShowingHistory and the
                            ' disabled search button are reset by KeyUp.
                            Searches.IsProcessing = False
                        End Try

                    End If

                End If


            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub TextBoxAlarmNameSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxAlarmNameSearch.KeyUp

        Try

            If e.KeyData = Keys.F2 Then
                If Searches.IsShowingHistory Then
                    ' Restores the text saved on KeyDown and re-enables the search button, ending
                    ' the history view.
                    TextBoxAlarmNameSearch.Text = Searches.SearchText
                    ButtonAlarmNameSearch.Enabled = True
                    Searches.IsShowingHistory = False
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub ButtonAlarmNameSearch_Click(sender As Object, e As EventArgs) Handles ButtonAlarmNameSearch.Click

        'One click (One time)
        If Not Searches.IsRumblingSearch Then
            ' Skips a normal search whose text equals the newest stored term, which sits at Length
            ' - 2 because the last slot is open. For example, {"foo", Nothing} with box text "foo"
            ' exits here silently, before the IsProcessing guard.
            If Searches.SearchTerms.Length > 1 Then
                If String.Equals(TextBoxAlarmNameSearch.Text, Searches.SearchTerms(Searches.SearchTerms.Length - 2)) Then
                    Exit Sub
                End If
            End If
        End If

        '06.09.2019
        If Searches.IsProcessing Then
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True
        Searches.IsSearching = True

        ButtonAlarmNameSearch.Enabled = False
        ButtonAlarmNameSearchReset.Enabled = False
        ButtonRumblingAlarmSearch.Enabled = False
        ButtonRumblingAlarmSearch.BackColor = SystemColors.Control
        CheckBoxListFilterEnable.Enabled = False

        Try

            '18.02.2021
            Dim iRowIndex As Integer = -1

            '23.09.2019
            If Not Searches.IsCombinedSearch Then
                ' On a normal search UpdateSearchHistory records the term; during a rumbling
                ' search it does so only while RumblingAlarmSearchFlag is set.
                If Not Searches.IsRumblingSearch Then
                    '18.02.2021
                    UpdateSearchHistory()

                ElseIf Searches.IsRumblingSearch Then
                    If Options.RumblingAlarmSearchFlag Then
                        '18.02.2021
                        UpdateSearchHistory()
                    End If
                End If
            Else
                '02.03.2021
                If Searches.SearchTerms.Length > MaxSearchTerms Then
                    ' Exit Try jumps to Finally, so controls and flags are restored but no
                    ' filtering is done.
                    Messages.ShowMessage(DataService.GetLocalizedMessage(212), MessageBoxIcon.Warning)
                    Exit Try
                End If

                ' The text fills the open last slot, and ReDim Preserve grows the array by one so
                ' a fresh Nothing slot sits at the end. For example, {"a", Nothing} becomes {"a",
                ' "b", Nothing}.
                Searches.SearchTerms(Searches.SearchTerms.Length - 1) = TextBoxAlarmNameSearch.Text
                ReDim Preserve Searches.SearchTerms(Searches.SearchTerms.Length)
            End If

            DataGridViewAlarm.ClearSelection()
            ' The returned index is handed straight to SelectAlarmRow, as with the -1 default when
            ' no row matches.
            iRowIndex = FilterAlarmGrid()
            SelectAlarmRow(iRowIndex)

            UpdateCounts()

        Catch ex As Exception
        Finally
            ButtonAlarmNameSearch.Enabled = True
            ButtonAlarmNameSearchReset.Enabled = True
            ButtonRumblingAlarmSearch.Enabled = True
            CheckBoxListFilterEnable.Enabled = True
            '23.09.2019
            Options.RumblingAlarmSearchFlag = False
            ' The rumbling mode set by the due-alarm button is consumed by this search and cleared
            ' here, whichever path the Try took.
            Searches.IsRumblingSearch = False

            ColorizeRows(DataGridViewAlarm)

            '06.09.2019
            Searches.IsProcessing = False
        End Try

        Try
            ' The filter is not reapplied after a combined search.
            If CheckBoxListFilterEnable.Checked And Not Searches.IsCombinedSearch Then
                Options.FilterEnable = False
                ApplyAlarmFilter(Nothing, Nothing)
            End If
        Catch ex As Exception
        Finally
            Searches.IsSearching = False
        End Try

    End Sub

    ''' <summary>
    ''' Shows only the alarms that DataService.IsAlarmDue accepts, judged from each row's alarm
    ''' date, cycle and status text. This handler leaves IsRumblingSearch and
    ''' RumblingAlarmSearchFlag set. The next name search therefore skips the repeat check and,
    ''' unless combined, records history.
    ''' </summary>
    Private Sub ButtonRumblingAlarmSearch_Click(sender As Object, e As EventArgs) Handles ButtonRumblingAlarmSearch.Click
        If Searches.IsProcessing Then
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True

        Options.RumblingAlarmSearchFlag = True
        Searches.IsRumblingSearch = True

        ButtonAlarmNameSearch.Enabled = False
        ButtonAlarmNameSearchReset.Enabled = False
        ButtonRumblingAlarmSearch.Enabled = False
        ' YellowGreen marks rumbling mode; the name search and reset handlers set the color back
        ' to SystemColors.Control.
        ButtonRumblingAlarmSearch.BackColor = Color.YellowGreen
        CheckBoxListFilterEnable.Enabled = False

        Try

            '18.02.2021
            Dim iRowIndex As Integer = -1

            '15.10.2020
            Dim x As Integer = -1
            Dim y As Integer = 0

            DataGridViewAlarm.ClearSelection()
            DataGridViewAlarm.Rows.Clear()

            ' y indexes the full list, while the shown list grows only by rows that are due.
            For y = 0 To AlarmGrid.Rows.Count - 1

                Dim DataGridViewRow As DataGridViewRow = New DataGridViewRow()

                '09.01.2024
                If DataService.IsAlarmDue(AlarmGrid.Rows(y).Cells(AlarmColumnIndex.AlarmDate).Value.ToString, AlarmGrid.Rows(y).Cells(AlarmColumnIndex.AlarmCycle).Value.ToString, AlarmGrid.Rows(y).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString) Then

                    For i1 As Integer = 0 To AlarmGrid.Rows(y).Cells.Count - 1

                        Dim DataGridViewCell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                        DataGridViewCell.Value = AlarmGrid.Rows(y).Cells(i1).Value
                        DataGridViewRow.Cells.Add(DataGridViewCell)

                    Next

                    ' x counts only the rows added, so iRowIndex is a display index. If rows 1 and
                    ' 3 of AlarmGrid are due and row 3 matches the editor name, x is 1 there.
                    x = x + 1
                    DataGridViewAlarm.Rows.Add(DataGridViewRow)

                    If Object.Equals(DataGridViewRow.Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                        iRowIndex = x
                    End If

                End If

            Next

            SelectAlarmRow(iRowIndex)

            UpdateCounts()

        Catch ex As Exception
        Finally
            ButtonAlarmNameSearch.Enabled = True
            ButtonAlarmNameSearchReset.Enabled = True
            ButtonRumblingAlarmSearch.Enabled = True
            CheckBoxListFilterEnable.Enabled = True

            ColorizeRows(DataGridViewAlarm)

            Searches.IsProcessing = False
        End Try

    End Sub

End Class
