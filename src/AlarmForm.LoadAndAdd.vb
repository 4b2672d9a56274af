' Form startup, alarm creation and alarm-list selection handlers. On load the form builds its
' helper objects and applies saved settings. It then restores the last search terms and reads the
' saved alarm file into the visible grid DataGridViewAlarm and the in-code grid AlarmGrid, then
' filters or sorts them. Adding an alarm inserts matching rows at the top of both grids, guarded
' by Searches.IsProcessing. Sorting the visible grid re-sorts AlarmGrid by the same column index.
' Click and selection handlers load a row into the editor, but selection changes are ignored while
' the IsSearching, IsProcessing or IsLoading flags are set.
Imports System.IO

Partial Public Class AlarmForm
    Inherits Form

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Startup order matters: DataService must exist before defaults are set, defaults are set
    ''' before the settings CSV overrides them, and both callbacks are assigned before
    ''' InvokeSecondCallback runs near the end. Any exception shows its message and closes the form.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim items As New Generic.Dictionary(Of String, String)()
        Dim strBuffer As String = ""

        Try
            Messages = New MessageNotifier(Me)
            Formatter = New SettingsFormatter()
            DataService = New AlarmManager(Me)
            Dim dueCount As Integer = 0
            Dim splitRecord As String() = New String(0) {}
            ' AlarmGrid is created in code rather than placed on the form; duplicate checks, the
            ' alarm limit and the due-alarm count all read it instead of the visible grid.
            AlarmGrid = New DataGridView
            DataService.InitDefaultSettings(Options)
            DataService.InitRuntimeState(Searches)
            DataService.FirstCallback = New SelectionChangedHandler(AddressOf LoadSerialKey)
            DataService.SecondCallback = New RowSelectedHandler(AddressOf VerifyLicense)

            'Formのtitleでバージョン表示
            Me.Icon = My.Resources.MagOperationAlarm
            Me.Text = Application.ProductName & " Ver" & Application.ProductVersion
            ApplyToolTips()
            ResetAlarmForm()

            ' When the environment settings file cannot be read, message 301 is shown and the
            ' defaults from InitDefaultSettings stay in effect.
            If Messages.loadCSV(Searches.EnvFilePath, items, True) = False Then
                Call Messages.ShowMessage(DataService.GetLocalizedMessage(301), MessageBoxIcon.Exclamation)
            Else
                DataService.CopySettings(DataService.ParseSettings(items), Options)
            End If

            BuildColumns(False)
            BuildColumns(True)
            SetRegistMode(False)

            'アプリケーションの多重起動を防止する
            If Options.MultiProcFlag = False Then
                ' GetProcessesByName includes the current process, so a count above 1 means
                ' another copy with the same process name is running. End stops the application at
                ' once after Close.
                If System.Diagnostics.Process.GetProcessesByName(
            System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
                    Messages.ShowMessage(DataService.GetLocalizedMessage(206), MessageBoxIcon.Error)
                    Me.Close()
                    End
                End If
            End If

            '前回ユーザーが使用していた検索条件を読み込み
            If String.IsNullOrEmpty(Options.AlarmNameSearchText) = False Then

                Try
                    splitRecord = Split(Options.AlarmNameSearchText, QuotedTabSeparator)
                Catch ex As Exception
                End Try

                ' splitRecord starts as a one-element array, so this branch runs only if Split
                ' leaves it as Nothing.
                If IsNothing(splitRecord) Then
                    Searches.SearchTerms = New String(0) {}
                    Searches.SearchTerms(0) = ""
                Else
                    Searches.SearchTerms = CType(splitRecord.Clone(), String())
                    ' Growing the array by one appends an empty slot, so the last saved term sits
                    ' at Length - 2. For example, two split terms give a three-element array, and
                    ' index 1 holds the last term, which is the index read back into the search
                    ' box below.
                    ReDim Preserve Searches.SearchTerms(Searches.SearchTerms.Length)
                End If
            End If
            LoadAlarmToControls(Options, False)

            'アラームCSVファイルを読み込む
            If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & Path.DirectorySeparatorChar & Application.ProductName & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "AlarmData.dat") Then
                Dim filename As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & Path.DirectorySeparatorChar & Application.ProductName & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "AlarmData.dat"
                ' The whole file is read as UTF-8 and passed through Messages.DecodeText before
                ' FillGridFromText parses it into the visible grid; CopyRowsToWorkGrid then runs,
                ' which is how AlarmGrid is filled at startup.
                Dim sr As New System.IO.StreamReader(filename, System.Text.Encoding.UTF8)
                strBuffer = sr.ReadToEnd()
                sr.Close()
                DataService.FillGridFromText(DataGridViewAlarm, Messages.DecodeText(strBuffer), Searches)
                CopyRowsToWorkGrid()

                If Options.RumblingAlarmSearchFlag = True Then
                    'アラームフィルター機能が有効の場合、有効表示
                    ApplyAlarmFilter(Nothing, Nothing)
                    ' The saved search text is restored only when a first term exists, taking the
                    ' last real term as explained above.
                    If String.IsNullOrEmpty(Searches.SearchTerms(0)) = False Then
                        TextBoxAlarmNameSearch.Text = Searches.SearchTerms(Searches.SearchTerms.Length - 2)
                    End If
                Else
                    ' With the filter feature off, a still-checked filter box has FilterEnable
                    ' cleared and the filter reapplied, so the list is not left filtered.
                    If CheckBoxListFilterEnable.Checked = True Then
                        Options.FilterEnable = False
                        ApplyAlarmFilter(Nothing, Nothing)
                    End If

                    'アラームフィルター機能解除
                    Searches.IsSilent = True
                    'アラームフィルター機能が無効の場合、すべて表示（アラームソートを実施)
                    ReapplySort(Nothing, Nothing)
                End If
            End If

            ' Nothing is selected after loading, so update and delete start disabled until the
            ' user picks a row.
            DataGridViewAlarm.ClearSelection()
            ColorizeRows(DataGridViewAlarm)
            ButtonAlarmUpdate.Enabled = False
            ButtonAlarmDelete.Enabled = False
            UpdateCounts()
            DataService.InvokeSecondCallback()

            OnAlarmFormResize(Nothing, Nothing)

            ' OnAlarmSelectionChanged returns early while IsLoading is True, and clearing it here
            ' lets later selections load rows into the editor.
            Searches.IsLoading = False

            dueCount = DataService.CountDueAlarms(AlarmGrid)


            ' GetCommandLineArgs returns the executable path as element 0, so a count above 1
            ' means at least one argument was passed. That launch mode opens AlarmForm2 modally
            ' only if alarms are due and then closes. A plain launch shows the due count instead.
            Dim prms As String() = System.Environment.GetCommandLineArgs()

            If prms.Count() > 1 Then

                If dueCount > 0 Then
                    ReminderForm = New AlarmForm2
                    ReminderForm.ShowDialog(Me)
                End If

                Me.Close()

            Else

                If dueCount > 0 Then
                    MessageBox.Show("本日" & dueCount & "件のアラームが鳴動します。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Clears the editor and recounts; errors are swallowed so the reset button never raises.
    ''' </summary>
    Private Sub OnInputResetClick(sender As Object, e As EventArgs) Handles ButtonInputReset.Click
        Try
            ResetAlarmForm()
            UpdateCounts()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+A selects all text in the box. Modifiers must equal Control exactly, so Ctrl+Shift+A is
    ''' not handled. SuppressKeyPress stops the key from reaching the text box. The three handlers
    ''' below repeat this for their own boxes.
    ''' </summary>
    Private Sub OnAlarmNameKeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxAlarmName.KeyDown
        Try
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                TextBoxAlarmName.SelectAll()
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnAlarmPriorityKeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxAlarmPriority.KeyDown
        Try
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                TextBoxAlarmPriority.SelectAll()
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnAlarmAny1KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxAlarmAny1.KeyDown
        Try
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                TextBoxAlarmAny1.SelectAll()
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnColumnAny1KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxColumnAny1.KeyDown
        Try
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                TextBoxColumnAny1.SelectAll()
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The edit dialog is seeded with the current name and limited to MaxAlarmNameLength; its text
    ''' is copied back only when IsCancelled is False.
    ''' </summary>
    Private Sub OnEditAlarmNameClick(sender As Object, e As EventArgs) Handles ButtonAlarmNameEdit.Click
        Try
            'アラーム入力画面を表示
            EditDialog = New AlarmNameEditForm
            EditDialog.TextBoxAlarmName.MaxLength = MaxAlarmNameLength
            EditDialog.TextBoxAlarmName.Text = TextBoxAlarmName.Text
            EditDialog.ShowDialog(Me)
            If EditDialog.IsCancelled = False Then
                TextBoxAlarmName.Text = EditDialog.TextBoxAlarmName.Text
            End If

            ' The dialog text is cleared and the dialog closed after ShowDialog returns, whether
            ' or not the edit was accepted.
            EditDialog.TextBoxAlarmName.Text = ""
            EditDialog.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds the editor's alarm to both grids. The Finally block re-enables the grid, the add,
    ''' startup and done buttons, and clears IsProcessing even on the early exits inside Try. Update
    ''' and delete are re-enabled only when the add succeeds.
    ''' </summary>
    Private Sub OnAddAlarmClick(sender As Object, e As EventArgs) Handles ButtonAlarmAdd.Click


        ' IsProcessing blocks a second add while one is running. This exit is outside Try, so the
        ' Finally block does not clear the flag the running add still owns.
        If Searches.IsProcessing = True Then
            Messages.ShowMessage(DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            Exit Sub
        End If

        Searches.IsProcessing = True

        Dim newrow1 As DataGridViewRow
        Dim newrow2 As DataGridViewRow

        Dim alarmName As String = ""
        ButtonAlarmAdd.Enabled = False
        ButtonAlarmUpdate.Enabled = False
        ButtonAlarmDelete.Enabled = False
        DataGridViewAlarm.Enabled = False
        ButtonStartUpBoot.Enabled = False
        ButtonDoneDelete.Enabled = False

        Try

            '同名アラームが存在する場合はエラー
            If ContainsAlarmName(AlarmGrid, GetAlarmNameOrDefault()) = True Then
                Messages.ShowMessage(DataService.GetLocalizedMessage(202), MessageBoxIcon.Error)
                Exit Sub
            End If

            '表示件数が最大値に達している場合はエラー
            If AlarmGrid.Rows.Count >= MaxAlarmCount Then
                Messages.ShowMessage(DataService.GetLocalizedMessage(203), MessageBoxIcon.Error)
                Exit Sub
            End If

            alarmName = GetAlarmNameOrDefault()

            ' Cells are added in a fixed order: name, next alarm date, alarm date, cycle, status,
            ' priority, free text, completed date. The position of each cell decides its column,
            ' and the second row below repeats the same order.
            newrow1 = New DataGridViewRow()
            Dim cell As New DataGridViewTextBoxCell
            cell.Value = alarmName
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            ' ComputeNextAlarmDate takes the picker date, cycle and status selections; its Date
            ' fills the second cell and its Status the fifth.
            Dim nextAlarm = DataService.ComputeNextAlarmDate(DateTimePickerAlarm.Value.ToShortDateString(), GetCycleSelection(), GetStatusSelection())
            cell.Value = nextAlarm.Date
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = DateTimePickerAlarm.Value.ToShortDateString()
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = GetCycleSelection()
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = nextAlarm.Status
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            ' Line breaks are stripped so the priority and free-text cells hold single-line
            ' values.
            cell.Value = RemoveLineBreaks(TextBoxAlarmPriority.Text)
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = RemoveLineBreaks(TextBoxAlarmAny1.Text)
            newrow1.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = ResolveDisplayDate(DateTimePickerCompletedDate.Value.ToShortDateString())
            newrow1.Cells.Add(cell)

            AlarmGrid.Rows.Insert(0, newrow1)

            ' A DataGridViewRow can belong to only one DataGridView, so a separate row with the
            ' same values is built for the visible grid.
            newrow2 = New DataGridViewRow()
            cell = New DataGridViewTextBoxCell
            cell.Value = alarmName
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            nextAlarm = DataService.ComputeNextAlarmDate(DateTimePickerAlarm.Value.ToShortDateString(), GetCycleSelection(), GetStatusSelection())
            cell.Value = nextAlarm.Date
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = DateTimePickerAlarm.Value.ToShortDateString()
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = GetCycleSelection()
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = nextAlarm.Status
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = RemoveLineBreaks(TextBoxAlarmPriority.Text)
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = RemoveLineBreaks(TextBoxAlarmAny1.Text)
            newrow2.Cells.Add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = ResolveDisplayDate(DateTimePickerCompletedDate.Value.ToShortDateString())
            newrow2.Cells.Add(cell)

            DataGridViewAlarm.Rows.Insert(0, newrow2)

            ' Row 0 is the row just inserted, so selecting it highlights the new alarm.
            DataGridViewAlarm.ClearSelection()
            DataGridViewAlarm.Rows(0).Selected = True

            ' Selection changes are ignored while IsProcessing is True, so the new row is loaded
            ' into the editor here explicitly.
            LoadAlarmIntoEditor(0)
            ColorizeRows(DataGridViewAlarm)
            ButtonAlarmUpdate.Enabled = True
            ButtonAlarmDelete.Enabled = True
            UpdateCounts()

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
    ''' Mirrors the visible grid's sort onto AlarmGrid by column index, so both grids need the same
    ''' column order. It keeps the visible grid's direction, and does nothing when no column is
    ''' sorted.
    ''' </summary>
    Private Sub ReapplySort(sender As Object, e As EventArgs) Handles DataGridViewAlarm.Sorted
        Try
            ' Get the user-selected column to be the sort criteria.
            Dim newColumn As DataGridViewColumn = DataGridViewAlarm.SortedColumn

            Dim newRange As DataGridViewColumn


            '* ソート指定を示すための直近のソート
            '  方向を保存します。
            Dim newDirection As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending

            If (Not IsNothing(newColumn)) Then


                newDirection = IIf(DataGridViewAlarm.SortOrder = SortOrder.Ascending, ComponentModel.ListSortDirection.Ascending, ComponentModel.ListSortDirection.Descending)
                '* 新しいカラムをソートに追加します。
                newRange = AlarmGrid.Columns(newColumn.Index)

                '* (プログラマティックな) ソートを実行します。
                AlarmGrid.Sort(newRange, newDirection)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' アラームリストをクリックした際にリスト内容をテキストボックスに反映する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnAlarmCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAlarm.CellClick
        Try
            ' Loads the clicked row into the editor; any error, such as one from a header click,
            ' is swallowed.
            LoadAlarmIntoEditor(e.RowIndex)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selection changes are ignored while nothing is selected, during a search, during an add, or
    ''' during startup loading; otherwise the current cell's row is loaded into the editor.
    ''' </summary>
    Private Sub OnAlarmSelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewAlarm.SelectionChanged
        Try
            If DataGridViewAlarm.SelectedRows.Count <= 0 Then
                Exit Sub
            End If
            If Searches.IsSearching = True Then
                Exit Sub
            End If

            'アラーム追加中は処理中断
            If Searches.IsProcessing = True Then
                Exit Sub
            End If

            If Searches.IsLoading = True Then
                Exit Sub
            End If
            LoadAlarmIntoEditor(DataGridViewAlarm.CurrentCell.RowIndex)
        Catch ex As Exception
        End Try
    End Sub

End Class
