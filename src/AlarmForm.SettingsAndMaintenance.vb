' Event handlers for the settings and maintenance controls of the alarm form. Check boxes, sound
' radio buttons and the column-name text box copy their state straight into the shared Options
' object. The sound choices also play or stop a preview unless Searches.IsLoading is set. The list
' filter toggle, the three bulk deletes and save-and-close share Searches.IsProcessing as a guard:
' each shows message 209 and returns if it is set, and otherwise sets it and clears it in a
' Finally. DataGridViewAlarm is the visible list and is rebuilt from AlarmGrid; after a rebuild
' the selection is restored, counts are updated and rows are recolored.
Partial Public Class AlarmForm
  Inherits Form

  '********************************************************
  ' スタートアップ登録ボタン処理
  Private Sub StartUpRegChanged(sender As Object, e As EventArgs) Handles CheckBoxStartUpReg.CheckedChanged
    Try
      ' Only the Options flag changes here; nothing else is done when the box is toggled.
      If CheckBoxStartUpReg.Checked Then
        Options.StartUpFlag = True
      Else
        Options.StartUpFlag = False
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  Private Sub SoundNoneSelected(sender As Object, e As EventArgs) Handles RadioButtonSoundNone.CheckedChanged
    Try
      ' In a radio group, CheckedChanged fires for the button being unchecked as well as the one
      ' being checked, so this test keeps the handler from acting on the uncheck.
      If RadioButtonSoundNone.Checked Then
        ' Id 0 selects no sound, so playback is stopped instead of a preview being played.
        Options.AlarmSoundId = 0
        ' While the form loads (IsLoading) the setting changes but no sound plays or stops.
        If Not Searches.IsLoading Then
          ' サウンドを停止する
          My.Computer.Audio.Stop()
        End If
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  '********************************************************
  ' サウンドボタン処理
  Private Sub SoundOneSelected(sender As Object, e As EventArgs) Handles RadioButtonSound1.CheckedChanged
    Try
      ' The Checked test makes only the newly selected button act, because the previously checked
      ' button also raises CheckedChanged.
      If RadioButtonSound1.Checked Then
        Options.AlarmSoundId = 1
        If Not Searches.IsLoading Then
          ' Plays the chosen sound at once as a preview, using the id just stored, so Options and
          ' the preview always agree.
          DataService.PlaySound(Options.AlarmSoundId)
        End If
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  Private Sub SoundTwoSelected(sender As Object, e As EventArgs) Handles RadioButtonSound2.CheckedChanged
    Try
      If RadioButtonSound2.Checked Then
        ' Same pattern as sound 1, with id 2.
        Options.AlarmSoundId = 2
        If Not Searches.IsLoading Then
          DataService.PlaySound(Options.AlarmSoundId)
        End If
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  Private Sub SoundThreeSelected(sender As Object, e As EventArgs) Handles RadioButtonSound3.CheckedChanged
    Try
      If RadioButtonSound3.Checked Then
        ' Same pattern as sound 1, with id 3.
        Options.AlarmSoundId = 3
        If Not Searches.IsLoading Then
          DataService.PlaySound(Options.AlarmSoundId)
        End If
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  Private Sub SoundFourSelected(sender As Object, e As EventArgs) Handles RadioButtonSound4.CheckedChanged
    Try
      If RadioButtonSound4.Checked Then
        ' Same pattern as sound 1, with id 4.
        Options.AlarmSoundId = 4
        If Not Searches.IsLoading Then
          DataService.PlaySound(Options.AlarmSoundId)
        End If
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub


  Private Sub OpenReminder(sender As Object, e As EventArgs) Handles ButtonStartUpBoot.Click
    Try
      ' A new dialog instance is created on each click.
      ReminderForm = New AlarmForm2()
      ' 任意のタイミングでフォームを表示します。 
      ReminderForm.ShowDialog(Me)
      ' Runs only after the modal dialog closes, so row colors are reapplied once it returns.
      Call ColorizeRows(DataGridViewAlarm)
    Catch ex As Exception

    End Try
  End Sub

  '********************************************************
  ' 汎用検索タブ ：テキスト
  Private Sub ColumnAny1NameChanged(sender As Object, e As EventArgs) Handles TextBoxColumnAny1.TextChanged
    Try
      ' Runs on every keystroke, storing the text with line breaks removed.
      Options.ColumnAny1Name = RemoveLineBreaks(TextBoxColumnAny1.Text)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub MultiProcChanged(sender As Object, e As EventArgs) Handles CheckBoxMultiProc.CheckedChanged
    Try
      ' Only the Options flag changes here.
      If CheckBoxMultiProc.Checked Then
        Options.MultiProcFlag = True
      Else
        Options.MultiProcFlag = False
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  '********************************************************
  ' 設定タブ切り替え時の処理
  Private Sub RefreshGridOnTabChange(sender As Object, e As TabControlEventArgs) Handles TabControlSetting.Selected
    Try
      ' Repaints the alarm grid each time a settings tab is selected.
      DataGridViewAlarm.Refresh()
    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  '********************************************************
  ' チェックボックス：リストフィルター行をクリック時の処理
  Private Sub ApplyAlarmFilter(sender As Object, e As EventArgs) Handles CheckBoxListFilterEnable.Click
    ' Click fires after the checkbox has already flipped, so on refusal its state is reset from
    ' Options.FilterEnable.
    If Searches.IsProcessing = True Then
      ' The click is undone: the box shows the filter as it stays.
      CheckBoxListFilterEnable.Checked = Options.FilterEnable
      ' 実行中のため処理中断
      Call Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
      Exit Sub
    Else
      Searches.IsProcessing = True
      ' NoAlarmListUpdate stays set through both Try blocks and is cleared only in the final
      ' Finally, so it also covers the search replay.
      Searches.NoAlarmListUpdate = True
    End If

    Dim viewGridAlarm As DataGridViewRow
    Dim cell As DataGridViewTextBoxCell
    Dim i As Integer
    ' -1 means no row matched the selected alarm name, and that value is passed on to
    ' SelectAlarmRow.
    Dim select_row_idx As Integer = -1

    Try
      ' 選択行をクリア（されるかな？）
      i = 0
      select_row_idx = -1

      ' アラーム検索欄を無効化
      Me.ButtonAlarmNameSearch.Enabled = False
      Me.ButtonAlarmNameSearchReset.Enabled = False
      Me.ButtonRumblingAlarmSearch.Enabled = False
      Me.ButtonRumblingAlarmSearch.BackColor = SystemColors.Control
      Me.CheckBoxListFilterEnable.Enabled = False
      ' 選択行をクリア
      Me.DataGridViewAlarm.ClearSelection()

      ' The toggle follows Options.FilterEnable, not the checkbox, which has already flipped
      ' by the time Click fires.
      If Options.FilterEnable = False Then
        ' Turning the filter on keeps only rows whose status is "未完了".
        Options.FilterEnable = True

        'フィルターを適用する
        If Searches.FilterReloadEnable AndAlso Options.FilterLoadInProc Then
          ' すべてのアラームデータをクリア
          Me.DataGridViewAlarm.Rows.Clear()
          For iLoop = 0 To AlarmGrid.Rows.Count - 1
            ' A status cell with no value would throw here, and control would go to the Catch and
            ' then the Finally.
            If String.Equals(AlarmGrid.Rows(iLoop).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString(), "未完了") Then
              'データグリッドビューに1行追加する
              viewGridAlarm = New DataGridViewRow
              For jloop = 0 To AlarmGrid.Rows(iLoop).Cells.Count - 1
                cell = New DataGridViewTextBoxCell()
                cell.Value = AlarmGrid.Rows(iLoop).Cells(jloop).Value
                viewGridAlarm.Cells.Add(cell)
              Next
              ' i counts rows added to the view, while iLoop indexes AlarmGrid, so Rows(i) is the
              ' row just added. For example, if AlarmGrid rows 0 and 2 match, the second one lands
              ' at view index 1.
              Me.DataGridViewAlarm.Rows.Add(viewGridAlarm)
              '選択行を記録する
              If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                ' 選択中のアラームが見つかったら行Indexを保存しておく
                select_row_idx = i
              End If
              i = i + 1
            End If
          Next

        Else
          ' 検索条件なしのところまで戻す
          While i < Me.DataGridViewAlarm.Rows.Count
            If Not String.Equals(Me.DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString(), "未完了") Then
              ' 未完了以外を削除
              Me.DataGridViewAlarm.Rows.RemoveAt(i)
              ' After a removal the next row slides into index i, so i is stepped back before the
              ' increment. For example, statuses [未完了, 完了, 完了, 未完了] are checked at i = 0, 1, 1, 1
              ' and leave two rows.
              i = i - 1
            Else
              If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                ' 選択中のアラームが見つかったら行Indexを保存しておく
                select_row_idx = i
              End If
            End If
            i = i + 1
          End While
        End If

      Else
        ' Turning the filter off restores every AlarmGrid row in order, so view index i equals
        ' AlarmGrid index i.
        Options.FilterEnable = False

        'データグリッドビュー作成時に格納されたデータをすべて消し、復元する
        Me.DataGridViewAlarm.Rows.Clear()
        For i = 0 To Me.AlarmGrid.Rows.Count - 1
          'データグリッドビューに1行追加する
          viewGridAlarm = New DataGridViewRow
          For iloop = 0 To Me.AlarmGrid.Rows(i).Cells.Count - 1
            cell = New DataGridViewTextBoxCell()
            cell.Value = AlarmGrid.Rows(i).Cells(iloop).Value
            viewGridAlarm.Cells.Add(cell)
          Next
          Me.DataGridViewAlarm.Rows.Add(viewGridAlarm)
          '選択行を記録する
          If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
            ' 選択中のアラームが見つかったら行Indexを保存しておく
            select_row_idx = i
          End If
        Next
      End If

      ' 選択行を復元
      Call SelectAlarmRow(select_row_idx)

      ' Counts are refreshed only after the rows are final.
      UpdateCounts()


    Catch ex As Exception
      ' 例外が発生した時の処理
    Finally
      ' アラーム検索欄を有効化
      Me.ButtonAlarmNameSearch.Enabled = True
      Me.ButtonAlarmNameSearchReset.Enabled = True
      Me.ButtonRumblingAlarmSearch.Enabled = True
      ' Search controls are re-enabled here even if the rebuild threw.
      Me.CheckBoxListFilterEnable.Enabled = True
      'フィルター中のアラームリスト更新を許可
      Options.FilterLoadInProc = False

      'データグリッドビューの行を色分けする
      Call ColorizeRows(DataGridViewAlarm)
      ' IsProcessing is released here, before the search replay below.
      Searches.IsProcessing = False
    End Try

    'フィルター初期設定状態にする
    Try
      ' SearchTerms of length 1 holds no history. Length - 2 indexes the last entry before the
      ' trailing slot.
      If Not Searches.SearchTerms.Length = 1 Then
        If Not Searches.IsLoading Then
          ' Both operands of And are evaluated. With an empty SearchTerms, the index is -2, which
          ' throws and is absorbed by the Catch.
          If Not Searches.FilterCommitFailure And Not String.IsNullOrEmpty(Searches.SearchTerms(Searches.SearchTerms.Length - 2)) Then
            ' History is replayed only after the filter has just been switched off.
            If Not Options.FilterEnable Then

              ' The old entries are copied before SearchTerms is reset to a single empty slot, so
              ' the loop below reads the previous history.
              Dim previousTerms(Searches.SearchTerms.Length - 1) As String
              previousTerms = Searches.SearchTerms.Clone()
              ' SearchTerms restarts as a single empty slot before the replay.
              Searches.SearchTerms = New String(0) {}
              If Not String.IsNullOrEmpty(previousTerms(0)) Then
                For iLoop = 0 To previousTerms.Length - 1
                  ' Replay stops at the first empty entry, so anything after a gap is dropped. For
                  ' example, {"a", "", "c", ""} replays only "a".
                  If String.IsNullOrEmpty(previousTerms(iLoop)) Then
                    Exit For
                  End If
                  ' iLoop runs from 0 to MaxSearchTerms, so at most MaxSearchTerms + 1
                  ' entries are replayed. With 3, at most 4 searches run.
                  If iLoop > MaxSearchTerms Then
                    Exit For
                  End If
                  ' Each term is placed in the search box and the search button handler is called
                  ' directly with no sender or event args, exactly as if it had been clicked.
                  Me.TextBoxAlarmNameSearch.Text = previousTerms(iLoop)
                  Me.ButtonAlarmNameSearch_Click(Nothing, Nothing)
                Next
              End If
            End If
          End If
        End If
      End If
    Catch ex As Exception
      ' 例外が発生した時の処理
    Finally
      ' アラームリスト更新を許可
      Searches.NoAlarmListUpdate = False
    End Try

  End Sub
  '********************************************************
  ' 未完了を削除ボタン処理
  Private Sub DeleteIncompleteAlarms(sender As Object, e As EventArgs) Handles ButtonEnableDelete.Click
    ' The delete handlers disable the tab control, the grid and the action buttons while they run,
    ' so the list cannot change during the delete.
    If Searches.IsProcessing = True Then
      ' 実行中のため処理中断
      Call Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
      Exit Sub
    Else
      Searches.IsProcessing = True
      Me.TabControlSetting.Enabled = False
      Me.ButtonAlarmAdd.Enabled = False
      Me.ButtonAlarmUpdate.Enabled = False
      Me.ButtonAlarmDelete.Enabled = False
      Me.ButtonDisableDelete.Enabled = False
      Me.DataGridViewAlarm.Enabled = False
      Me.ButtonStartUpBoot.Enabled = False
      Me.ButtonDoneDelete.Enabled = False
    End If

    Try

      ' アラームデータを削除
      If Messages.ShowMessage(DataService.GetLocalizedMessage(213), MessageBoxIcon.Question, MessageBoxButtons.YesNo) = DialogResult.Yes Then
        ' Rows are removed only when the user answers Yes; the status text picks which rows go.
        Call RemoveAlarmRows("未完了")
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    Finally
      ' Counts are refreshed in the Finally, so this happens even after a No answer or an
      ' exception.
      UpdateCounts()

      Me.TabControlSetting.Enabled = True
      Me.ButtonAlarmAdd.Enabled = True
      Me.DataGridViewAlarm.Enabled = True
      Me.ButtonStartUpBoot.Enabled = True
      Me.ButtonDoneDelete.Enabled = True
      Me.ButtonDisableDelete.Enabled = True
      Searches.IsProcessing = False
    End Try

  End Sub
  '********************************************************
  ' 無効を削除ボタン処理
  Private Sub DeleteDisabledAlarms(sender As Object, e As EventArgs) Handles ButtonDisableDelete.Click
    If Searches.IsProcessing = True Then
      ' 実行中のため処理中断
      Call Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
      Exit Sub
    Else
      Searches.IsProcessing = True
      Me.TabControlSetting.Enabled = False
      Me.ButtonAlarmAdd.Enabled = False
      Me.ButtonAlarmUpdate.Enabled = False
      Me.ButtonAlarmDelete.Enabled = False
      Me.ButtonDisableDelete.Enabled = False
      Me.DataGridViewAlarm.Enabled = False
      Me.ButtonStartUpBoot.Enabled = False
      Me.ButtonDoneDelete.Enabled = False
    End If

    Try

      ' アラームデータを削除
      If Messages.ShowMessage(DataService.GetLocalizedMessage(210), MessageBoxIcon.Question, MessageBoxButtons.YesNo) = DialogResult.Yes Then
        ' Same flow as the "未完了" delete, with its own confirmation message.
        Call RemoveAlarmRows("無効")
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    Finally
      UpdateCounts()

      Me.TabControlSetting.Enabled = True
      Me.ButtonAlarmAdd.Enabled = True
      Me.DataGridViewAlarm.Enabled = True
      Me.ButtonStartUpBoot.Enabled = True
      Me.ButtonDoneDelete.Enabled = True
      Me.ButtonDisableDelete.Enabled = True
      Searches.IsProcessing = False
    End Try

  End Sub
  '********************************************************
  ' 完了を削除ボタン処理
  Private Sub DeleteCompletedAlarms(sender As Object, e As EventArgs) Handles ButtonDoneDelete.Click
    If Searches.IsProcessing = True Then
      ' 実行中のため処理中断
      Call Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
      Exit Sub
    Else
      Searches.IsProcessing = True
      Me.TabControlSetting.Enabled = False
      Me.ButtonAlarmAdd.Enabled = False
      Me.ButtonAlarmUpdate.Enabled = False
      Me.ButtonAlarmDelete.Enabled = False
      Me.ButtonDisableDelete.Enabled = False
      Me.DataGridViewAlarm.Enabled = False
      Me.ButtonStartUpBoot.Enabled = False
      Me.ButtonDoneDelete.Enabled = False
    End If

    Try

      ' アラームデータを削除
      If Messages.ShowMessage(DataService.GetLocalizedMessage(208), MessageBoxIcon.Question, MessageBoxButtons.YesNo) = DialogResult.Yes Then
        ' Same flow, removing rows whose status is "完了".
        Call RemoveAlarmRows("完了")
      End If

    Catch ex As Exception
      ' 例外が発生した時の処理
    Finally
      UpdateCounts()

      Me.TabControlSetting.Enabled = True
      Me.ButtonAlarmAdd.Enabled = True
      Me.DataGridViewAlarm.Enabled = True
      Me.ButtonStartUpBoot.Enabled = True
      Me.ButtonDoneDelete.Enabled = True
      Me.ButtonDisableDelete.Enabled = True
      Searches.IsProcessing = False
    End Try

  End Sub

  Private Sub OpenCsvExportDialog(sender As Object, e As EventArgs) Handles ButtonOutPutCSV.Click
    Try

      ' A new export dialog instance is shown modally on each click.
      CsvExportDialog = New AlarmCsvExportForm()
      ' 任意のタイミングでフォームを表示します。 
      CsvExportDialog.ShowDialog(Me)

    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub

  '********************************************************
  ' 設定「閉じる」ボタン処理
  Private Sub SaveAndClose(sender As Object, e As EventArgs) Handles ButtonClose.Click
    '設定をファイルに保存
    Dim strSetting As Dictionary(Of String, String) = New Dictionary(Of String, String)
    ' strSetting is replaced by BuildSettingsMap below, so its initial empty dictionary is never
    ' written.
    If Searches.IsProcessing = True Then
      ' 実行中のため処理中断
      Call Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
      Exit Sub
    Else
      Searches.IsProcessing = True
    End If
    Try
      ' A failed alarm save shows message 303 and throws. The Catch then asks, with message 400,
      ' whether to close anyway.
      If Not SaveAlarmData() Then
        Call Messages.ShowMessage(DataService.GetLocalizedMessage(303), MessageBoxIcon.Error)
        Throw New Exception("終了処理を中断しました。")
      End If
      ' The last slot of SearchTerms is never saved, because the loop stops at Length - 2. For
      ' {"a", "b", ""} the result is "a", QuotedTabSeparator, "b".
      If Searches.SearchTerms.Length > 1 Then
        ' 検索履歴を設定に退避する
        For termIndex = 0 To Searches.SearchTerms.Length - 2
          ' An empty entry resets the whole joined text to "" and stops, not just the tail. For
          ' example, {"a", "", "c", ""} gives "a" after index 0 and then "" at index 1.
          If String.IsNullOrEmpty(Searches.SearchTerms(termIndex)) Then
            Options.AlarmNameSearchText = ""
            Exit For
          End If
          If termIndex = 0 Then
            Options.AlarmNameSearchText = Searches.SearchTerms(termIndex)
          Else
            Options.AlarmNameSearchText = Options.AlarmNameSearchText & QuotedTabSeparator & Searches.SearchTerms(termIndex)
          End If
        Next
      Else
        ' With one slot or none, no history is saved.
        Options.AlarmNameSearchText = ""
      End If


      ' Size is stored before BuildSettingsMap so the saved map includes it.
      Options.FormWidth = Me.Width
      Options.FormHeight = Me.Height

      strSetting = DataService.BuildSettingsMap(Options)

      ' A settings write failure only shows message 300; the close still goes on.
      If Not Messages.writeFileSetting(Searches.EnvFilePath, strSetting) Then
        ' ファイル書き出しに失敗しました
        Call Messages.ShowMessage(DataService.GetLocalizedMessage(300), MessageBoxIcon.Error)
      End If

      ' アラームリストファイルを保存する
      If Not UpdateStartupShortcut() Then
        ' Throwing here skips Me.Close and goes to the close-anyway prompt.
        Throw New Exception("アラーム設定リストの保存に失敗しました。")
      End If

      ' The form closes directly only when every step above succeeded.
      Me.Close()
    Catch ex As Exception
      Dim result As DialogResult
      ' 例外が発生した時の処理
      result = Messages.ShowMessage(DataService.GetLocalizedMessage(400), MessageBoxIcon.Question, MessageBoxButtons.YesNo)
      If result = DialogResult.Yes Then
        Me.Close()
      End If
    Finally
      ' Cleared in the Finally on every path, including after Close and after a No answer.
      Searches.IsProcessing = False
    End Try

  End Sub

  '********************************************************
  ' 登録ボタン処理
  Private Sub LoadRegistration(sender As Object, e As EventArgs) Handles ButtonRegist.Click
    ' 入力されたログインIDを一時変数に保存
    Searches.Token = TextBoxRegist.Text
    ' Token is stored before the Try, so it is kept even if the callbacks below throw.
    Try
      Call DataService.InvokeFirstCallback()   ' モード初期化
      ' The second callback runs only when both SerialId and SerialPs are non-empty. And evaluates
      ' both sides.
      If Not String.IsNullOrEmpty(Options.SerialId) And Not String.IsNullOrEmpty(Options.SerialPs) Then
        Call DataService.InvokeSecondCallback()   ' IDによるデバイス登録処理実行
      End If

      ' Message 777 is shown only when Nonce has exactly 7 characters. A Nothing Nonce would throw
      ' into the Catch.
      If Searches.Nonce.Length = 7 Then
        Call Messages.ShowMessage(DataService.GetLocalizedMessage(777), MessageBoxIcon.Asterisk)
      End If


    Catch ex As Exception
      ' 例外が発生した時の処理
    End Try
  End Sub


End Class
