''' <summary>
''' Shows the owner form's due alarms one at a time and lets the user rename each one and change its
''' cycle, status, set date, priority and Any1 before writing them back. Load counts the due rows in
''' the owner's AlarmGrid, sizes two parallel arrays to that count, fills them through SetAlarmList,
''' and then ShowAlarm paints the entry at index mId. Prev, Next and each cycle or status radio
''' handler first copy the text boxes into the arrays at mId, so the arrays keep the edits from
''' every page visited. Close checks the current name for duplicates, writes every entry into both
''' owner grids with a recomputed alarm date, saves through the owner and closes. Most methods
''' swallow exceptions, so a failure leaves the dialog as it was.
''' </summary>
Public Class AlarmForm2

    '部品を入れる部品置き場。
    Dim mParent As AlarmForm

    ' 設定、実行中のフレーム IDを示します。
    Dim mId As Integer
    ''' <summary>
    ''' Holds the edited name of each due alarm, in step with mAlarm by index; the records keep the
    ''' name they were loaded with, so both are needed on close.
    ''' </summary>
    Dim mUnique As String()
    ''' <summary>
    ''' Holds one record per due alarm, and stays Nothing when Load finds none, which the radio and
    ''' date handlers test before touching it.
    ''' </summary>
    Dim mAlarm As AlarmManager.AlarmRecord()

    '開始
    Private Sub AlarmForm2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Holds the number of due alarms reported by the owner's data service; it sizes both
        ' arrays below.
        Dim unique As Integer = 0
        ' Any exception during setup is swallowed, so the dialog stays open with whatever was set
        ' before the failure.
        Try

            'フレーム番号初期化
            mId = 0

            '親フォームは見えないところに部品を隠してあるので取得する。
            mParent = CType(Owner, AlarmForm)

            'このフォームのアイコン設定
            Icon = My.Resources.MagOperationAlarm

            '画面タイトル設定
            Text = mParent.Text

            'ツールチップ設定
            SetToolTips()

            ' The priority and person fields are shown and editable only when the owner's
            ' priority column is shown, which SetRegistMode sets and the modal loop leaves alone.
            If mParent.DataGridViewAlarm.Columns(AlarmForm.AlarmColumnIndex.Priority).Visible Then
                ' The label and text box for priority and for Any1 are toggled together so that a
                ' hidden box can never be edited.
                LabelAlarmPriority.Visible = True
                TextBoxAlarmPriority.Visible = True
                TextBoxAlarmPriority.Enabled = True
                LabelAlarmAny1.Visible = True
                TextBoxAlarmAny1.Visible = True
                TextBoxAlarmAny1.Enabled = True
            Else
                LabelAlarmPriority.Visible = False
                TextBoxAlarmPriority.Visible = False
                TextBoxAlarmPriority.Enabled = False
                LabelAlarmAny1.Visible = False
                TextBoxAlarmAny1.Visible = False
                TextBoxAlarmAny1.Enabled = False
            End If

            'メッセージを取得する
            unique = mParent.DataService.CountDueAlarms(mParent.AlarmGrid)

            'アラームがあった場合
            If unique > 0 Then

                ' The sound plays only when at least one alarm is due, using the sound id from the
                ' owner's options.
                mParent.DataService.PlaySound(mParent.Options.AlarmSoundId)

                'メッセージリストの個数分設定されたように
                ReDim mUnique(unique - 1)
                ' ReDim takes the upper bound, so a count of 3 gives indexes 0 to 2. SetAlarmList
                ' expects exactly that many rows to pass IsAlarmDue; any extra row would overrun
                ' the array.
                ReDim mAlarm(unique - 1)

                'リスト　IDの設定
                SetAlarmList(mUnique, mAlarm, mParent.AlarmGrid)

                'スタート
                ShowAlarm(mId, mUnique, mAlarm)

                'アラームタイプのラジオボタンオンを設定する。
                SetCycleRadioButton(mId)

                'アラームステータスのラジオボタンオンを設定する。
                SetStatusRadioButton(mId)
            Else

                'アラームが無ければ閉じる
                Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    '閉じるボタン
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click

        ' Receives the next date and status computed for each alarm as it is written back.
        Dim alarm As AlarmManager.DateStatusPair

        'ボタンのチャタリング処理
        If mParent.Searches.IsBusy Then
            Return
        End If

        ' The Finally block clears this flag on every exit, including the Return statements, so a
        ' second click during the save is ignored rather than running the write-back twice.
        mParent.Searches.IsBusy = True

        Try
            Try

                ' When nothing was due the arrays are Nothing and there is nothing to write, so
                ' the dialog goes straight to closing.
                If IsNothing(mAlarm) = False Then
                    ' The visible page's edits live only in the text boxes until something copies
                    ' them, so they are captured here before the write-back.
                    mUnique(mId) = GetAlarmName()
                    mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                    mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                    ' A duplicate name stops the close and leaves the dialog on the current alarm
                    ' so the user can change it.
                    If IsDuplicateName(mId, GetAlarmName(), mUnique) Then
                        mParent.Searches.IsBusy = False
                        Return
                    End If

                    ' Each alarm is matched against every row of both grids, so the cost grows
                    ' with alarms times rows.
                    For i As Integer = 0 To mAlarm.Length - 1

                        ' データグリッドビューに表示されているアイテムに、アラームデータの内部データ
                        ' と同じ値があれば文字列を上書きする
                        For j As Integer = 0 To mParent.AlarmGrid.Rows.Count - 1

                            ' Name is the text of cell 0 when loaded, so a row matches only while
                            ' cell 0 still holds that same string.
                            If Object.Equals(mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value, mAlarm(i).Name) Then

                                ' The date and status written to the grid come from this
                                ' computation, based on the set date, cycle and status chosen in
                                ' the dialog.
                                alarm = mParent.DataService.ComputeNextAlarmDate(mAlarm(i).SetDate, mAlarm(i).Cycle, mAlarm(i).Status)

                                ' The new name replaces the loaded one only after the match, so
                                ' the next loop over the second grid still finds this row by its
                                ' old name.
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value = mUnique(i)

                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmDate).Value = alarm.Date
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.SetDate).Value = mAlarm(i).SetDate
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmCycle).Value = mAlarm(i).Cycle
                                ' The status cell takes the computed status, not the one held in
                                ' mAlarm.
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value = alarm.Status
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.Priority).Value = mAlarm(i).Priority
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.Any1).Value = mAlarm(i).Any1
                                mParent.AlarmGrid.Rows(j).Cells(AlarmForm.AlarmColumnIndex.CompletedDate).Value = mAlarm(i).CompletedDate

                            End If
                        Next

                        ' データグリッドビューに表示されているアイテムに、アラームデータの内部データ
                        ' と同じ値があれば文字列を上書きする
                        For j As Integer = 0 To mParent.DataGridViewAlarm.Rows.Count - 1

                            ' The same write-back is repeated for the owner's second grid so that
                            ' both grids show the same values before saving.
                            If Object.Equals(mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value, mAlarm(i).Name) Then

                                alarm = mParent.DataService.ComputeNextAlarmDate(mAlarm(i).SetDate, mAlarm(i).Cycle, mAlarm(i).Status)

                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value = mUnique(i)

                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmDate).Value = alarm.Date
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.SetDate).Value = mAlarm(i).SetDate
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmCycle).Value = mAlarm(i).Cycle
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value = alarm.Status
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.Priority).Value = mAlarm(i).Priority
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.Any1).Value = mAlarm(i).Any1
                                mParent.DataGridViewAlarm.Rows(j).Cells(AlarmForm.AlarmColumnIndex.CompletedDate).Value = mAlarm(i).CompletedDate

                            End If
                        Next
                    Next

                    ' Saving runs after both grids are updated. On failure the grids keep the new
                    ' values but the arrays are not reset and the dialog stays open.
                    If mParent.SaveAlarmData() = False Then
                        ' The error text is looked up by number from the data service.
                        mParent.Messages.ShowMessage(mParent.DataService.GetLocalizedMessage(303), MessageBoxIcon.Error)
                        Return
                    End If
                End If

                ' Only a close that goes through leaves one default element in each array; the
                ' early returns keep the alarms for another try.
                ReDim mAlarm(0)
                ReDim mUnique(0)

                '終了
                Close()
            Catch ex As Exception
            End Try
        Finally
            ' Clears the busy flag whichever path ends the click, including a swallowed exception.
            mParent.Searches.IsBusy = False
        End Try
    End Sub

    '前へボタン
    Private Sub ButtonPreview_Click(sender As Object, e As EventArgs) Handles ButtonPreview.Click

        Try
            ' The current page is captured before the index moves; otherwise edits made on it
            ' would be lost when ShowAlarm repaints the boxes.
            mUnique(mId) = GetAlarmName()
            mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
            mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
            ' A duplicate name keeps the user on this page.
            If IsDuplicateName(mId, GetAlarmName(), mUnique) Then Return
            ' The index stops at 0, so on the first page the click only stores the edits and
            ' repaints.
            If mId > 0 Then mId -= 1

            ShowAlarm(mId, mUnique, mAlarm)
        Catch ex As Exception
        End Try
    End Sub

    '次へボタン
    Private Sub ButtonNext_Click(sender As Object, e As EventArgs) Handles ButtonNext.Click

        Try
            mUnique(mId) = GetAlarmName()
            mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
            mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
            If IsDuplicateName(mId, GetAlarmName(), mUnique) Then Return
            ' The index stops at the last entry; with 3 alarms and mId at 2 it stays at 2.
            If mId < mAlarm.Count - 1 Then mId += 1

            ShowAlarm(mId, mUnique, mAlarm)
        Catch ex As Exception
        End Try
    End Sub

    '一度だけラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmCycleOnce_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmCycleOnce.CheckedChanged

        ' The Nothing check skips CheckedChanged events that fire before Load has built the
        ' arrays, and also every event when no alarm was due.
        Try
            '開始
            If mAlarm Is Nothing Then Return

            '一度だけチェックした場合
            If RadioButtonAlarmCycleOnce.Checked Then

                'タイトルを更新する。 
                mUnique(mId) = GetAlarmName()
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                ' Only the checked radio's handler acts, because unchecking the previous radio
                ' also raises CheckedChanged and is filtered by the Checked test above.
                mAlarm(mId).Cycle = "一回限り"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '毎日ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmCycleDay_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmCycleDay.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '毎日をチェックした場合
            If RadioButtonAlarmCycleDay.Checked Then

                'タイトルを更新する。
                mUnique(mId) = GetAlarmName()
                ' The name, priority and Any1 are copied first because ShowAlarm below writes the
                ' text boxes back from the arrays.
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                mAlarm(mId).Cycle = "毎日"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '毎週ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmCycleWeek_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmCycleWeek.CheckedChanged
        Try
            '開始
            If mAlarm Is Nothing Then Return

            '毎週をチェックした場合
            If RadioButtonAlarmCycleWeek.Checked Then

                'タイトルを更新する。
                mUnique(mId) = GetAlarmName()
                ' This handler follows the same capture, store and repaint steps as the once and
                ' daily handlers, storing the weekly label instead.
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                mAlarm(mId).Cycle = "毎週"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '毎月ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmCycleMonth_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmCycleMonth.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '毎月をチェックした場合
            If RadioButtonAlarmCycleMonth.Checked Then

                'タイトルを更新する。
                mUnique(mId) = GetAlarmName()
                ' The monthly label is stored as the same string that ShowAlarm and
                ' SetCycleRadioButton test for.
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                mAlarm(mId).Cycle = "毎月"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '毎年ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmCycleYear_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmCycleYear.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '毎年をチェックした場合
            If RadioButtonAlarmCycleYear.Checked Then

                'タイトルを更新する。
                mUnique(mId) = GetAlarmName()
                ' The yearly label is stored the same way, and ShowAlarm re-checks this radio,
                ' which raises no further event because it is already checked.
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                mAlarm(mId).Cycle = "毎年"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '日付　変更イベント
    Private Sub DateTimePickerAlarm_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePickerAlarm.ValueChanged

        ' Only SetDate is updated here. The alarm date text box keeps its loaded value until Close
        ' recomputes the date.
        Try
            '開始
            If mAlarm Is Nothing Then Return

            '選択日付を設定する
            With mAlarm(mId)
                ' The date is stored as a short date string in the current culture; ShowAlarm
                ' parses it back with DateTime.Parse. Setting the picker in ShowAlarm also raises
                ' this event when the value changes, which rewrites SetDate in this form.
                .SetDate = DateTimePickerAlarm.Value.ToShortDateString
            End With

        Catch ex As Exception
        End Try
    End Sub

    '未完了ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmStatusEnable_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmStatusEnable.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '未完了チェックされた場合
            If RadioButtonAlarmStatusEnable.Checked Then

                'ステータスを変更する。
                mUnique(mId) = GetAlarmName()
                ' Choosing the not-done status leaves any CompletedDate stamped earlier in place.
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                mAlarm(mId).Status = "未完了"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '完了ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmStatusDone_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmStatusDone.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '完了チェックされた場合
            If RadioButtonAlarmStatusDone.Checked Then

                'ステータスを変更する。
                mUnique(mId) = GetAlarmName()
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                ' The status is set before CompletedDate, and both are stored before ShowAlarm
                ' repaints the page.
                mAlarm(mId).Status = "完了"
                With mAlarm(mId)
                    ' Marking an alarm done stamps CompletedDate with today's short date.
                    .CompletedDate = Now.ToShortDateString
                End With

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '無効ラジオボタン　チェック イベント
    Private Sub RadioButtonAlarmStatusDisable_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlarmStatusDisable.CheckedChanged

        Try
            '開始
            If mAlarm Is Nothing Then Return

            '無効チェックされた場合
            If RadioButtonAlarmStatusDisable.Checked Then

                'ステータスを変更する。
                mUnique(mId) = GetAlarmName()
                mAlarm(mId).Priority = mParent.RemoveLineBreaks(TextBoxAlarmPriority.Text)
                mAlarm(mId).Any1 = mParent.RemoveLineBreaks(TextBoxAlarmAny1.Text)
                ' Choosing the disabled status also leaves CompletedDate untouched.
                mAlarm(mId).Status = "無効"

                '画面表示を更新する
                ShowAlarm(mId, mUnique, mAlarm)
            End If
        Catch ex As Exception
        End Try
    End Sub

    'ツールチップ設定
    Private Sub SetToolTips()

        ' Unlike most methods here, a failure while setting tooltips is reported to the user
        ' rather than swallowed.
        Try
            ToolTipHelp.ToolTipTitle = mParent.Text
            ToolTipHelp.UseFading = True
            ToolTipHelp.UseAnimation = True
            ' The ToolTip delays are in milliseconds: 1.2 s before the tip first shows, 0.7 s
            ' between tips, and 12 s before it hides.
            ToolTipHelp.InitialDelay = 1200
            ToolTipHelp.ReshowDelay = 700
            ToolTipHelp.AutoPopDelay = 12000
            ' Each control's tooltip text is looked up by message number from the data service.
            ToolTipHelp.SetToolTip(DateTimePickerAlarm, mParent.DataService.GetLocalizedMessage(101))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleOnce, mParent.DataService.GetLocalizedMessage(105))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleDay, mParent.DataService.GetLocalizedMessage(106))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleWeek, mParent.DataService.GetLocalizedMessage(107))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleMonth, mParent.DataService.GetLocalizedMessage(108))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleYear, mParent.DataService.GetLocalizedMessage(109))
            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusEnable, mParent.DataService.GetLocalizedMessage(115))
            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusDone, mParent.DataService.GetLocalizedMessage(116))
            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusDisable, mParent.DataService.GetLocalizedMessage(117))
            ToolTipHelp.SetToolTip(ButtonPreview, mParent.DataService.GetLocalizedMessage(181))
            ToolTipHelp.SetToolTip(ButtonNext, mParent.DataService.GetLocalizedMessage(182))
            ToolTipHelp.SetToolTip(ButtonClose, mParent.DataService.GetLocalizedMessage(180))
            ToolTipHelp.SetToolTip(TextBoxAlarmPriority, mParent.DataService.GetLocalizedMessage(183))
            ToolTipHelp.SetToolTip(TextBoxAlarmAny1, mParent.DataService.GetLocalizedMessage(184))
        Catch ex As Exception
            mParent.Messages.ShowMessage(ex.Message, MessageBoxIcon.Error)
        End Try
    End Sub

    'ステータスの文字列を取得する。
    Private Function GetStatusText() As String

        ' Returns an empty string when no status radio is checked.
        Dim status As String = ""
        Try
            If RadioButtonAlarmStatusEnable.Checked Then
                status = "未完了"
            ElseIf RadioButtonAlarmStatusDone.Checked Then
                status = "完了"
            ElseIf RadioButtonAlarmStatusDisable.Checked Then
                status = "無効"
            End If
        Catch ex As Exception
        End Try
        Return status
    End Function

    'アラームの対象行をリストに設定する。
    Private Sub SetAlarmList(ByRef unique As String(), ByRef alarm As AlarmManager.AlarmRecord(), grid As DataGridView)

        ' An exception on any row, such as a cell whose value is Nothing, stops the fill and
        ' leaves the remaining slots at their defaults.
        Try
            Dim index As Integer = 0
            For i As Integer = 0 To grid.RowCount - 1
                ' IsAlarmDue is given the alarm date, cycle and status of each row as strings;
                ' only rows it accepts take a slot, in grid order.
                If mParent.DataService.IsAlarmDue(grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmDate).Value.ToString(), grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmCycle).Value.ToString(), grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString()) Then
                    ' Name keeps the loaded name, which finds the row again on close.
                    unique(index) = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value.ToString()
                    alarm(index).Name = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value.ToString()
                    alarm(index).Date = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmDate).Value.ToString()
                    alarm(index).SetDate = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.SetDate).Value.ToString()
                    alarm(index).Cycle = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmCycle).Value.ToString()
                    alarm(index).Status = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString()
                    alarm(index).Priority = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.Priority).Value.ToString()
                    alarm(index).Any1 = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.Any1).Value.ToString()
                    alarm(index).CompletedDate = grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.CompletedDate).Value.ToString()
                    ' The index advances only for due rows, so slot numbers are packed: due rows 2
                    ' and 5 go into slots 0 and 1.
                    index += 1
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    '画面表示を更新する
    Private Sub ShowAlarm(id As Integer, unique As String(), alarm As AlarmManager.AlarmRecord())

        Try
            ' The page label is one-based; mId 0 of 3 alarms shows "1 / 3".
            LabelPage.Text = CStr(id + 1) & " / " & CStr(mAlarm.Count)
            ' The name, priority and person are set before the radio buttons, because checking a
            ' radio fires its handler, which reads them back from the text boxes.
            TextBoxAlarmName.Text = unique(id)
            TextBoxAlarmPriority.Text = alarm(id).Priority
            TextBoxAlarmAny1.Text = alarm(id).Any1

            'ステータス
            Select Case alarm(id).Status
                ' Only three status strings check a radio; any other value leaves the previous
                ' radio checked.
                Case "未完了"
                    RadioButtonAlarmStatusEnable.Checked = True
                Case "完了"
                    RadioButtonAlarmStatusDone.Checked = True
                Case "無効"
                    RadioButtonAlarmStatusDisable.Checked = True
            End Select

            '繰り返し
            Select Case alarm(id).Cycle
                Case "一回限り"
                    RadioButtonAlarmCycleOnce.Checked = True
                Case "毎日"
                    RadioButtonAlarmCycleDay.Checked = True
                Case "毎週"
                    RadioButtonAlarmCycleWeek.Checked = True
                Case "毎月"
                    RadioButtonAlarmCycleMonth.Checked = True
                Case "毎年"
                    RadioButtonAlarmCycleYear.Checked = True
                ' The "カスタム" cycle checks no radio, so the radio from the previously shown alarm
                ' stays checked.
                Case "カスタム"
            End Select

            ' If SetDate does not parse, the exception skips the date box and the button updates
            ' below.
            DateTimePickerAlarm.Value = DateTime.Parse(alarm(id).SetDate)
            TextBoxAlarmDate.Text = alarm(id).Date

            '前へ・次へボタンの有効無効
            If mId > 0 Then
                ' The Prev and Next buttons are set from the fields mId and mAlarm, not from the
                ' parameters, so callers always pass those same fields.
                ButtonPreview.Enabled = True
            Else
                ButtonPreview.Enabled = False
            End If
            If mId < mAlarm.Count - 1 Then
                ButtonNext.Enabled = True
            Else
                ButtonNext.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    'アラームタイプのラジオボタンオンを設定する。
    Private Sub SetCycleRadioButton(id As Integer)

        Try
            ' When called right after ShowAlarm for the same index, this checks the same radio
            ' again and raises no event.
            Select Case mAlarm(id).Cycle
                Case "一回限り"
                    RadioButtonAlarmCycleOnce.Checked = True
                Case "毎日"
                    RadioButtonAlarmCycleDay.Checked = True
                Case "毎週"
                    RadioButtonAlarmCycleWeek.Checked = True
                Case "毎月"
                    RadioButtonAlarmCycleMonth.Checked = True
                Case "毎年"
                    RadioButtonAlarmCycleYear.Checked = True
            End Select
        Catch ex As Exception
        End Try
    End Sub

    'アラームステータスのラジオボタンオンを設定する。
    Private Sub SetStatusRadioButton(id As Integer)

        Try
            Select Case mAlarm(id).Status
                Case "未完了"
                    RadioButtonAlarmStatusEnable.Checked = True
                Case "完了"
                    RadioButtonAlarmStatusDone.Checked = True
                Case "無効"
                    RadioButtonAlarmStatusDisable.Checked = True
                Case Else
                    ' Any status other than the three known strings falls back to the not-done
                    ' radio. If that radio was not already checked, its handler then stores "未完了"
                    ' into the record.
                    RadioButtonAlarmStatusEnable.Checked = True
            End Select
        Catch ex As Exception
        End Try
    End Sub

    'アラーム名を取得する。空なら無題とする。
    Private Function GetAlarmName() As String

        ' Falls back to an empty string if reading the text box throws.
        Dim name As String = ""
        Try
            If String.IsNullOrEmpty(TextBoxAlarmName.Text) Then
                ' An empty or whitespace-only name becomes "無題 " followed by the current date and
                ' time, so two calls made at different moments can return different names.
                name = "無題 " & CStr(DateTime.Now)
            ElseIf String.IsNullOrWhiteSpace(TextBoxAlarmName.Text) Then
                name = "無題 " & CStr(DateTime.Now)
            Else
                name = TextBoxAlarmName.Text
            End If
        Catch ex As Exception
        End Try
        Return name
    End Function

    '他のアラームと同じ名前があるか調べる。
    Private Function IsDuplicateName(id As Integer, name As String, unique As String()) As Boolean

        ' Reports a duplicate without showing a message; the callers just return.
        Dim result As Boolean = False
        Try
            ' The alarm's own slot is skipped, so keeping an unchanged name is never a clash with
            ' itself.
            For i As Integer = 0 To unique.Length - 1
                If i = id Then Continue For
                If Not IsNothing(unique(i)) Then
                    ' The match is ordinal and case-sensitive. For example, with loaded names A
                    ' and B, renaming B to A matches slot 0.
                    If String.Equals(unique(i), name) Then result = True
                End If
            Next
            ' The alarms that are not due are checked in the owner's full list; a row that holds a
            ' due alarm's loaded name is one of this dialog's own and was checked above.
            For Each row As DataGridViewRow In mParent.AlarmGrid.Rows
                ' With loaded names A and B, keeping B matches B's own grid row, but B is a loaded
                ' name, so it is not counted. Renaming B to C is counted only if some grid row is
                ' already named C.
                If Object.Equals(row.Cells(AlarmForm.AlarmColumnIndex.AlarmName).Value, name) AndAlso Not mAlarm.Any(Function(alarm) Object.Equals(alarm.Name, name)) Then result = True
            Next
        Catch ex As Exception
        End Try
        Return result
    End Function

End Class
