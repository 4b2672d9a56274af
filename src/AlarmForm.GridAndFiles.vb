' Keeps two grids of alarms. AlarmGrid is a working copy that is saved to disk, and
' DataGridViewAlarm is the list shown on screen, which may be filtered. BuildColumns gives both
' grids the same column layout. CopyRowsToWorkGrid refills the working grid from the displayed
' one, and RemoveAlarmRows removes rows of one status from both grids before restoring the
' selection. Selection and reset methods keep the shared Input record and the edit buttons in step
' with the selected row, and SaveAlarmData writes the working grid to a tab-separated file.
Imports System.IO

Partial Public Class AlarmForm
    Inherits Form

    '定数定義

    'クラス定義

    '変数定義

    'コントロール定義

    Private Sub ResetAlarmInput()
        ' Clears every field of the shared Input record so that no values from an earlier
        ' selection carry over to the next add or update.
        Try
            '下記の項目は空にする
            Input.Name = ""
            Input.SetDate = ""
            Input.Cycle = ""
            Input.Status = ""
            Input.Priority = ""
            Input.Any1 = ""
            Input.CompletedDate = ""
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateCounts()
        Try
            ' The first count uses the working grid and the second uses the displayed grid, so
            ' they differ while a filter is applied; the third counts the working-grid rows that
            ' DataService reports as due.
            Me.LabelAlarmAllCntValue.Text = Me.AlarmGrid.RowCount & "件"
            Me.LabelDisplayAlarmCntValue.Text = Me.DataGridViewAlarm.RowCount & "件"
            Me.LabelRingingAlarmCntValue.Text = DataService.CountDueAlarms(AlarmGrid) & "件"
        Catch ex As Exception

        End Try
    End Sub
    Private Sub RemoveAlarmRows(ByVal argStatus As String)
        Try
            ' Clearing the selection first stops row removals from moving the selection onto a
            ' neighbouring row.
            Me.DataGridViewAlarm.ClearSelection()

            '検索してあるアラームの中で選択中のアラーム項目を消す
            Dim i As Integer = 0
            Dim selectedRowIndex = -1
            While i < Me.AlarmGrid.Rows.Count
                If String.Equals(Me.AlarmGrid.Rows(i).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString, argStatus) Then
                    Me.AlarmGrid.Rows.RemoveAt(i)
                    ' RemoveAt shifts the next row down into index i, so i is stepped back to
                    ' check that row too. For example, with statuses A, X, X and argStatus X, both
                    ' X rows are removed.
                    i -= 1
                End If
                i += 1
            End While


            '絞り込み表示中のアラームの中で選択中のアラーム項目を消す
            i = 0
            While i < Me.DataGridViewAlarm.Rows.Count
                If String.Equals(Me.DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString, argStatus) Then
                    Me.DataGridViewAlarm.Rows.RemoveAt(i)
                    i -= 1
                Else
                    ' The index is recorded after earlier rows have already been removed, so it
                    ' matches the row's final position. Removals after it cannot shift it.
                    If Object.Equals(Me.DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                        '検索してあるアラームを表示する場合に検索前の登録したアイテムを選択する時のインデックス
                        selectedRowIndex = i
                    End If
                End If
                i += 1
            End While

            ' A value of -1, meaning no row matched the current name, resets the form rather than
            ' selecting a row.
            SelectAlarmRow(selectedRowIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole working grid with copies of the displayed rows. Only cell values are
    ''' copied, not styles, and the working grid must already have matching columns from
    ''' BuildColumns.
    ''' </summary>
    Private Sub CopyRowsToWorkGrid()
        Try
            '作業用のグリッドをクリアする
            Me.AlarmGrid.Rows.Clear()

            Dim dgvRow As DataGridViewRow
            Dim dgvCell As DataGridViewTextBoxCell

            '一覧表示用のグリッドの行数分ループ
            For row As Integer = 0 To Me.DataGridViewAlarm.Rows.Count - 1

                dgvRow = New DataGridViewRow

                '一覧表示用のグリッドのカラム数分ループ
                For cell As Integer = 0 To Me.DataGridViewAlarm.Rows(row).Cells.Count - 1

                    ' Each new row gets new cell objects, because a cell object belongs to only
                    ' one row and grid.
                    dgvCell = New DataGridViewTextBoxCell

                    '情報をコピー
                    dgvCell.Value = Me.DataGridViewAlarm.Rows(row).Cells(cell).Value

                    dgvRow.Cells.Add(dgvCell)
                Next

                Me.AlarmGrid.Rows.Add(dgvRow)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Compares the name cell of each row with the given name by Object.Equals and stops at the
    ''' first match. It returns False for an empty grid or when an exception is swallowed.
    ''' </summary>
    Private Function ContainsAlarmName(ByVal argGrid As DataGridView, ByVal argAlarmName As String) As Boolean
        Dim result As Boolean = False
        Try

            '指定したグリッドに同じアラーム名があるか調べる
            For index = 0 To argGrid.Rows.Count - 1
                If Object.Equals(argGrid.Rows(index).Cells(AlarmColumnIndex.AlarmName).Value, argAlarmName) Then
                    result = True
                    Exit For
                End If
            Next

        Catch ex As Exception

        End Try
        Return result
    End Function

    Private Sub UpdateSearchHistory()
        Try
            ' An empty search box resets the history to a single empty slot and clears the
            ' ringing-alarm search flag.
            If String.IsNullOrEmpty(Me.TextBoxAlarmNameSearch.Text) Then
                Searches.SearchTerms = New String() {""}
                Options.RumblingAlarmSearchFlag = False
            Else

                ' When the history is already longer than MaxSearchTerms, a warning is shown and
                ' the term is not stored.
                If Searches.SearchTerms.Length > MaxSearchTerms Then
                    Messages.ShowMessage(DataService.GetLocalizedMessage(212), MessageBoxIcon.Exclamation)
                    Return
                ElseIf Searches.SearchTerms.Length > 1 AndAlso Not String.Equals(Me.TextBoxAlarmNameSearch.Text, Searches.SearchTerms(Searches.SearchTerms.Length - 2)) Then
                    Searches.SearchTerms(Searches.SearchTerms.Length - 1) = Me.TextBoxAlarmNameSearch.Text
                    ' ReDim Preserve with the current Length as the upper bound adds one new empty
                    ' slot at the end.
                    ReDim Preserve Searches.SearchTerms(Searches.SearchTerms.Length)
                ElseIf Searches.SearchTerms.Length = 1 Then
                    ' This covers the initial single-slot state, such as {""}, which becomes
                    ' {"abc", Nothing}.
                    Searches.SearchTerms(Searches.SearchTerms.Length - 1) = Me.TextBoxAlarmNameSearch.Text
                    ReDim Preserve Searches.SearchTerms(Searches.SearchTerms.Length)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ColorizeRows(ByRef argGrid As DataGridView)
        Try
            ' Every cell is set back to white first, so highlights left from an earlier call are
            ' removed before the current rules are applied.
            For row As Integer = 0 To argGrid.RowCount - 1
                For cell As Integer = 0 To argGrid.Rows(row).Cells.Count - 1
                    argGrid.Rows(row).Cells(cell).Style.BackColor = Color.White
                Next

                '鳴動対象のアラームは日付カラムの背景色を変更
                If DataService.IsAlarmDue(argGrid.Rows(row).Cells(AlarmColumnIndex.AlarmDate).Value.ToString, argGrid.Rows(row).Cells(AlarmColumnIndex.AlarmCycle).Value.ToString, argGrid.Rows(row).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString()) Then
                    ' Only the date cell is highlighted for a due alarm. A disabled row is painted
                    ' grey afterwards, which overrides this highlight.
                    argGrid.Rows(row).Cells(AlarmColumnIndex.AlarmDate).Style.BackColor = Color.YellowGreen
                End If

                '無効のアラームは行全体の背景色を変更
                If argGrid.Rows(row).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString = "無効" Then
                    For cell As Integer = 0 To argGrid.Rows(row).Cells.Count - 1
                        argGrid.Rows(row).Cells(cell).Style.BackColor = Color.LightGray
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SelectAlarmRow(argSelectedIndex As Integer)
        Try

            ' A non-negative index must be a valid row of the displayed grid. The method scrolls
            ' to that row, selects it, copies its values into the state through CopyAlarmToState,
            ' and enables Update and Delete.
            If argSelectedIndex >= 0 Then
                '絞り込みするグリッドの選択行と選択項目をセット
                Me.DataGridViewAlarm.FirstDisplayedScrollingRowIndex = argSelectedIndex
                Me.DataGridViewAlarm.CurrentCell = Me.DataGridViewAlarm.Item(0, argSelectedIndex)
                Me.DataGridViewAlarm.Rows(argSelectedIndex).Selected = True

                CopyAlarmToState(argSelectedIndex)
                Me.ButtonAlarmUpdate.Enabled = True
                Me.ButtonAlarmDelete.Enabled = True

                Me.DataGridViewAlarm.Focus()
            Else
                '選択されていないか、一つもない場合の処理
                ResetAlarmInput()
                ' Moving the current cell to the first row only when rows exist avoids an
                ' out-of-range access on an empty grid. ResetAlarmForm then clears the visible
                ' selection.
                If Me.DataGridViewAlarm.Rows.Count > 0 Then
                    Me.DataGridViewAlarm.CurrentCell = Me.DataGridViewAlarm.Item(0, 0)
                End If
                ResetAlarmForm()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Puts the editor back into add mode with these defaults: an empty name, the current time, a
    ''' single cycle, enabled status, and a completed date three days ahead. Only Add remains
    ''' enabled.
    ''' </summary>
    Private Sub ResetAlarmForm()
        Try

            Me.TextBoxAlarmName.Text = ""
            Me.DateTimePickerAlarm.Value = Now
            Me.RadioButtonAlarmCycleOnce.Checked = True
            Me.RadioButtonAlarmStatusEnable.Checked = True
            Me.TextBoxAlarmPriority.Text = ""
            Me.TextBoxAlarmAny1.Text = ""
            Me.DateTimePickerCompletedDate.Value = Now.AddDays(3)
            ResetAlarmInput()

            Me.ButtonAlarmAdd.Enabled = True
            Me.ButtonAlarmUpdate.Enabled = False
            Me.ButtonAlarmDelete.Enabled = False

            Me.DataGridViewAlarm.ClearSelection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both grids get the same eight columns in the same order: name, alarm date, set date, cycle,
    ''' status, priority, Any1, and completed date. AlarmColumnIndex lookups and the column numbers
    ''' used in SaveAlarmData depend on this order.
    ''' </summary>
    Private Sub BuildColumns(ByVal argIsWorkGrid As Boolean)
        Try
            If argIsWorkGrid Then
                ' Existing columns are cleared first so that calling this method again does not
                ' add duplicate columns. Turning off the new-row line keeps RowCount equal to the
                ' number of real alarms.
                Me.AlarmGrid.Columns.Clear()
                Me.AlarmGrid.AllowUserToAddRows = False
            Else
                Me.DataGridViewAlarm.Columns.Clear()
                Me.DataGridViewAlarm.AllowUserToAddRows = False
            End If

            Dim column As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            With column
                ' Only the name and alarm date columns are frozen, so they stay visible while the
                ' other columns scroll sideways.
                .Frozen = True
                .Name = "ColumnAlarmName"
                .HeaderText = AlarmNameHeader
                .MaxInputLength = MaxAlarmNameLength
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                .Width = 728
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With

            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = True
                .Name = "ColumnAlarmDate"
                .HeaderText = AlarmDateHeader
                .MaxInputLength = 18
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                .Width = 120
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With

            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnSetDate"
                .HeaderText = SetDateHeader
                .MaxInputLength = 18
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                .Width = 120
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With

            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnAlarmCycle"
                .HeaderText = CycleHeader
                .MaxInputLength = 12
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If

            End With

            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnAlarmStatus"
                .HeaderText = StatusHeader
                .MaxInputLength = 6
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With
            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnPriority"
                .HeaderText = PriorityHeader
                .MaxInputLength = 6
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With
            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnAny1"
                ' Unlike the other columns, this header text comes from Options.
                .HeaderText = Options.ColumnAny1Name
                .MaxInputLength = 8
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With
            column = New DataGridViewTextBoxColumn
            With column
                .Frozen = False
                .Name = "ColumnCompletedDate"
                .HeaderText = CompletedDateHeader
                .MaxInputLength = 18
                .ReadOnly = True
                .Resizable = DataGridViewTriState.[False]
                .Width = 120
                If argIsWorkGrid Then
                    Me.AlarmGrid.Columns.Add(column)
                Else
                    Me.DataGridViewAlarm.Columns.Add(column)
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' データグリッドに登録してあるアラーム情報をデータファイルに保存する
    ''' </summary>
    Friend Function SaveAlarmData() As Boolean
        Dim bRtn As Boolean = False
        Dim strText As String = ""
        ' The file path is the ApplicationData folder, then the product name folder, then the
        ' executable name joined to "AlarmData.dat". For example, Alarm.exe gives
        ' AlarmAlarmData.dat.
        Dim strFilePath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & Path.DirectorySeparatorChar & Application.ProductName & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "AlarmData.dat"

        Try
            ' With no rows, any existing file is deleted and nothing is written, so the saved data
            ' ends up empty. The method still returns True in this case.
            If Me.AlarmGrid.RowCount = 0 And File.Exists(strFilePath) Then
                File.Delete(strFilePath)
            End If

            ' Each row becomes one line. Cells are separated by tabs, and the last column ends the
            ' line with a CrLf.
            For rows As Integer = 0 To Me.AlarmGrid.RowCount - 1
                For cols As Integer = 0 To Me.AlarmGrid.ColumnCount - 1
                    '最後の列の後は改行を出力する
                    If cols = Me.AlarmGrid.ColumnCount - 1 Then
                        strText += CStr(IIf(IsNothing(Me.AlarmGrid.Rows(rows).Cells(cols)), "", Me.AlarmGrid.Rows(rows).Cells(cols).Value.ToString)) & vbCrLf
                    ElseIf cols = 0 OrElse cols = 5 OrElse cols = 6 Then
                        strText += Messages.EncodeText(Me.AlarmGrid.Rows(rows).Cells(cols).Value.ToString(), True) & vbTab
                    Else
                        strText += Me.AlarmGrid.Rows(rows).Cells(cols).Value.ToString() & vbTab
                    End If
                Next
            Next

            If Me.AlarmGrid.RowCount > 0 Then
                ' The product folder is created on the first save if it does not exist.
                If Not Directory.Exists(Path.GetDirectoryName(strFilePath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strFilePath))
                End If

                ' The whole text passes through EncodeText and is then written as UTF-8, replacing
                ' any earlier file. Using closes the file when the write throws too.
                Using writer As New StreamWriter(strFilePath, False, System.Text.Encoding.UTF8)
                    writer.Write(Messages.EncodeText(strText))
                End Using
            End If
            ' True is returned only when no exception was swallowed before this point.
            bRtn = True
        Catch ex As Exception

        End Try
        Return bRtn
    End Function

    ''' <summary>
    ''' Windows起動時に自動起動する設定を反映する
    ''' </summary>
    Private Function UpdateStartupShortcut() As Boolean
        Dim bRtn As Boolean = False
        Try
            '自動起動する設定の場合
            Dim strStartUpPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Startup) & Path.DirectorySeparatorChar & Application.ProductName & ".lnk"
            ' When auto-start is checked, this method only reports a missing shortcut and does not
            ' create one. The message is suppressed when the /checkmode argument is present.
            If Me.CheckBoxStartUpReg.Checked Then
                If File.Exists(strStartUpPath) Then
                    'ファイルが有る場合
                Else
                    'ファイルが無い場合
                    If Not Messages.HasCommandLineArgument("/checkmode") Then
                        Call Messages.ShowMessage(DataService.GetLocalizedMessage(200), MessageBoxIcon.Error)
                    End If
                End If
            Else
                '自動起動する設定でない場合
                If File.Exists(strStartUpPath) Then
                    ' A failed shortcut delete is swallowed here, so the method still returns
                    ' True.
                    Try
                        File.Delete(strStartUpPath)
                    Catch ex As Exception

                    End Try
                End If
            End If

            bRtn = True
        Catch ex As Exception
        End Try
        Return bRtn
    End Function

End Class
