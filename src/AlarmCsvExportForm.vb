''' <summary>
''' Exports rows of the owning AlarmForm's grid to a delimited text file. On load it takes its owner
''' form, sets the icon, title and tooltips, then copies the owner's Options into the controls.
''' Cancel and every export copy the control values back, so Options is the state this dialog shares
''' with its owner. The Exec handler builds the whole file in memory as one string: a header, then
''' each grid row whose status and set date pass the chosen filters, written with a single
''' StreamWriter. While it runs, the owner's Searches.IsWaitFormActive flag is set and the controls
''' are disabled, and a Finally block undoes both. Every method reads through ownerForm, so Load
''' must assign it before anything else runs.
''' </summary>
Public Class AlarmCsvExportForm

#Region "グローバル定数／変数／オブジェクト"
    '自身を呼び出したフォーム
    Dim ownerForm As AlarmForm
#End Region

#Region "イベント"

#Region "フォームイベント"

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト（このフォーム）。</param>
    ''' <param name="e">イベントデータ。</param>
    Private Sub FrmOutPutCSV_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' ownerForm must be assigned first because ToolTipSetting and GetSettingFile both read the
        ' owner's Text, DataService and Options. If Owner is not an AlarmForm or is unset, the
        ' exception is swallowed and the remaining setup steps are skipped.
        Try
            '自身を呼び出したフォーム
            ownerForm = Me.Owner
            'ウィンドウアイコン作成
            Me.Icon = My.Resources.MagOperationAlarm
            'ウィンドウタイトル作成
            Me.Text = ownerForm.Text
            '各コントロールに対するツールチップ表示をセットアップ
            ToolTipSetting()
            '設定ファイルから各コントロールに値を反映
            GetSettingFile()

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' 参照ボタンを押下。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト（ButtonOutPutCSVFilePath）。</param>
    ''' <param name="e">イベントデータ。</param>
    Private Sub ButtonOutPutCSVFilePath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOutPutCSVFilePath.Click

        '保存ダイアログを生成
        Dim saveDialog As New SaveFileDialog()

        ' The dialog only picks a name and puts it in the text box; the file itself is written
        ' later by the Exec handler, which asks its own overwrite question when the file already
        ' exists.
        Try
            'プロパティの設定
            saveDialog.AddExtension = True                'ファイル名には拡張子を用いる
            saveDialog.CheckFileExists = False            '存在しないファイル名を許可
            saveDialog.CheckPathExists = True             '存在しないディレクトリは不許可
            saveDialog.CreatePrompt = False               'ファイル新規生成確認は不要
            saveDialog.Filter = "CSVファイル|*.csv|すべてのファイル|*.*"        'フィルタ定義
            saveDialog.FilterIndex = 1                    'フィルタコンボボックス初期状態
            saveDialog.OverwritePrompt = True             '既存ファイル上書き確認要
            saveDialog.RestoreDirectory = False           'カレントディレクトリは復元しない
            saveDialog.ShowHelp = False                   'ヘルプボタンは表示しない
            saveDialog.Title = "CSVファイルの保存"    'ダイアログタイトル

            'デフォルトディレクトリ設定
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(TextBoxOutPutCSVFilePath.Text)) = True Then
                ' The box holds a file path; its folder is passed through AppendPathSeparator
                ' before being used as the start folder.
                saveDialog.InitialDirectory = ownerForm.Messages.AppendPathSeparator(System.IO.Path.GetDirectoryName(TextBoxOutPutCSVFilePath.Text))
            Else
                '設定ディレクトリが取得できない場合は、マイドキュメント
                saveDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If

            'ダイアログを表示
            If saveDialog.ShowDialog(Me) = DialogResult.OK Then
                ' Only an OK result replaces the box text, so cancelling the dialog keeps the
                ' previous path.
                TextBoxOutPutCSVFilePath.Text = saveDialog.FileName
            End If

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' テキストボックスでキーを押下。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト（TextBoxOutPutCSVFilePath）。</param>
    ''' <param name="e">イベントデータ。</param>
    Private Sub TextBoxOutPutCSVFilePath_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBoxOutPutCSVFilePath.KeyDown

        ' TextBox does not select all text on Ctrl+A by itself, so the handler does it.
        Try
            'Ctrl+Aの場合、テキストボックス内のすべて選択する
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                ' Modifiers must equal Control exactly, so Ctrl+Shift+A or Ctrl+Alt+A does not
                ' match and reaches the box as usual.
                TextBoxOutPutCSVFilePath.SelectAll()
                ' SuppressKeyPress keeps the key from reaching the control after selection, so no
                ' character is typed and no beep sounds.
                e.SuppressKeyPress = True
            End If

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタンを押下。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト（ButtonOutPutCSVCancel）。</param>
    ''' <param name="e">イベントデータ。</param>
    Private Sub ButtonOutPutCSVCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOutPutCSVCancel.Click

        ' Settings are saved before closing so the next open of this dialog shows the same choices
        ' even when nothing was exported.
        Try
            '各コントロール値を設定ファイルに保存
            SetSettingFile()
            '自身を閉じる
            Me.Close()

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' 実行ボタンを押下。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト（ButtonOutPutCSVExec）。</param>
    ''' <param name="e">イベントデータ。</param>
    Private Sub ButtonOutPutCSVExec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOutPutCSVExec.Click

        ' Guard against starting while another operation of the owner form already holds the wait
        ' flag. Returning here happens before the flag is set and before the Try/Finally below, so
        ' the flag and control states are left untouched.
        If ownerForm.Searches.IsWaitFormActive = True Then

            'くるくる回る待機中メッセージを表示するフォーム制御中の場合

            ownerForm.Messages.ShowMessage(ownerForm.DataService.GetLocalizedMessage(209), MessageBoxIcon.Error)
            ' Leave without touching anything; the Finally that resets the flag is further down
            ' and is not reached.
            Return

        End If

        Try

            '書き込み先ファイルパス指定確認
            '本処理内容は、Forms.FileDialogとは異なるため、自前で作成する。
            If System.IO.File.Exists(TextBoxOutPutCSVFilePath.Text) = True Then
                ' An existing target file is confirmed here; a No answer ends the handler before
                ' any state changes.
                If ownerForm.Messages.ShowMessage(ownerForm.DataService.GetLocalizedMessage(211), MessageBoxIcon.Question, MessageBoxButtons.YesNo) = DialogResult.No Then
                    ' Early exit, again before the wait flag is set, so nothing needs undoing.
                    Return
                End If
            End If

        Catch exp As Exception
            ' A failure inside this check only shows the message; execution continues on to the
            ' export below.
            ownerForm.Messages.ShowMessage(ownerForm.DataService.GetLocalizedMessage(304), MessageBoxIcon.Exclamation)
        End Try

        'くるくる回る待機中メッセージを表示するフォーム制御中にする
        ownerForm.Searches.IsWaitFormActive = True

        '各種設定コントロールを使用不可にする
        EnabledControls(False)

        ' From here the flag is set and the controls are disabled, so this block has a Finally
        ' that restores both whatever happens during building or writing.
        Try

            '行インデックス
            Dim rowIndex As Integer = 0
            '出力条件を満たすアラームの件数
            Dim recordCount As Integer = 0
            'アラーム名
            Dim alarmName As String = ""
            'アラーム出力先ファイルに書き込む文字列
            Dim csvText As String = ""
            '出力対象のレコードである
            Dim isTarget As Boolean = False

            '選択したファイルに書き込む
            If CheckBoxOutPutCSVLastColumn.Checked = False Then

                'CSVの最終列にアラーム名を出力しない

                'CSVヘッダー部分の書き込み
                For columnIndex = 0 To ownerForm.AlarmGrid.ColumnCount - 1

                    ' Header names are chosen by column position, not by grid header text; only
                    ' positions 0 to 7 have a name, and position 6 takes its title from
                    ' Options.ColumnAny1Name. Assigning rather than appending at position 0 starts
                    ' csvText fresh.
                    Select Case columnIndex
                        Case 0
                            csvText = """アラーム名"""
                        Case 1
                            csvText = csvText & """アラーム日付"""
                        Case 2
                            csvText = csvText & """設定日付"""
                        Case 3
                            csvText = csvText & """繰り返し"""
                        Case 4
                            csvText = csvText & """ステータス"""
                        Case 5
                            csvText = csvText & """優先度"""
                        Case 6
                            csvText = csvText & """" & ownerForm.Options.ColumnAny1Name & """"
                        Case 7
                            csvText = csvText & """完了日付"""

                    End Select

                    ' Each header cell is followed by the chosen separator except the last, which
                    ' ends the line. With eight columns and comma chosen, the header has seven
                    ' commas and then CrLf.
                    If columnIndex = ownerForm.AlarmGrid.ColumnCount - 1 Then
                        '最終列
                        csvText = csvText & vbCrLf
                    Else
                        ' When neither delimiter radio button is checked, no separator is added
                        ' and the cells run together.
                        If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                            '区切り文字カンマ
                            csvText = csvText & ","
                        Else
                            ' Tab is only checked after comma fails, so comma wins if both flags
                            ' were somehow set.
                            If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                                '区切り文字タブ
                                csvText = csvText & vbTab
                            End If
                        End If
                    End If

                Next

            Else

                'CSVの最終列にアラーム名を出力する

                'CSVヘッダー部分の書き込み
                For columnIndex = 0 To ownerForm.AlarmGrid.ColumnCount - 1

                    ' Same header loop, but the name column is moved from the first position to
                    ' the last, matching the row layout built when the last-column option is on.
                    Select Case columnIndex
                        Case 0
                            csvText = """アラーム日付"""
                        Case 1
                            csvText = csvText & """設定日付"""
                        Case 2
                            csvText = csvText & """繰り返し"""
                        Case 3
                            csvText = csvText & """ステータス"""
                        Case 4
                            csvText = csvText & """優先度"""
                        Case 5
                            csvText = csvText & """" & ownerForm.Options.ColumnAny1Name & """"
                        Case 6
                            csvText = csvText & """完了日付"""
                        Case 7
                            csvText = csvText & """アラーム名"""
                    End Select

                    ' Same rule as the first header: separator between cells, CrLf after the last
                    ' one.
                    If columnIndex = ownerForm.AlarmGrid.ColumnCount - 1 Then
                        '最終列
                        csvText = csvText & vbCrLf
                    Else
                        If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                            '区切り文字カンマ
                            csvText = csvText & ","
                        Else
                            If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                                '区切り文字タブ
                                csvText = csvText & vbTab
                            End If
                        End If
                    End If

                Next
            End If


            '書式に合わせてCSVファイルに出力する列を決定
            While rowIndex < ownerForm.AlarmGrid.Rows.Count

                '出力対象のレコードかを判定
                '出力対象にするチェックがあり、該当するレコードならTrue
                If CheckBoxOutPutCSVTargetEnable.Checked = True AndAlso
                    String.Equals(ownerForm.AlarmGrid.Rows(rowIndex).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString, "未完了") = True Then
                    ' Status filters compare the status cell text exactly against fixed strings;
                    ' any matching checkbox sets isTarget, so the three status checks combine as
                    ' OR. A status cell whose Value is Nothing makes ToString throw, which ends
                    ' the export in the Catch below.
                    isTarget = True
                End If

                ' Checked independently of the previous test, so a row passes if its status
                ' matches any checked status box.
                If CheckBoxOutPutCSVTargetDone.Checked = True AndAlso
                    String.Equals(ownerForm.AlarmGrid.Rows(rowIndex).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString, "完了") = True Then
                    ' Setting True again here has no effect if an earlier status check already
                    ' matched.
                    isTarget = True
                End If
                ' The third status option, combined with the other two the same way.
                If CheckBoxOutPutCSVTargetDisable.Checked = True AndAlso
                    String.Equals(ownerForm.AlarmGrid.Rows(rowIndex).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString, "無効") = True Then
                    ' isTarget only ever goes from False to True inside these status checks; the
                    ' date check below is the one step that can clear it.
                    isTarget = True
                End If
                ' The date option narrows the status result: a row stays a target only if it
                ' already matched a status and its set date is not later than the picker value. A
                ' set date one day after the picker value fails; an equal one passes.
                If CheckBoxOutPutCSVTargetDate.Checked = True Then
                    '設定日付がパラメータ以前でないと条件を満たさない
                    If isTarget = True AndAlso
                        Not (Date.Compare(Date.Parse(CStr(ownerForm.AlarmGrid.Rows(rowIndex).Cells(AlarmForm.AlarmColumnIndex.SetDate).Value)), Me.DateTimePickerOutPutCSVTargetDate.Value) > 0) Then
                        ' Date.Parse reads the set date cell as text, so a value that does not
                        ' parse as a date throws and ends the export.
                        isTarget = True
                    Else
                        ' Also reached when no status matched, so with the date option on, a row
                        ' with no matching status is never exported.
                        isTarget = False
                    End If
                End If

                '出力対象のレコードであればCSVファイルに出力する
                If isTarget = True Then

                    '列の書式を決定
                    For cellIndex = 0 To ownerForm.AlarmGrid.Rows(rowIndex).Cells.Count - 1

                        ' Cells are handled by matching the loop index against AlarmColumnIndex
                        ' members, so the CSV keeps the grid's cell order apart from the optional
                        ' move of the name to the end.
                        Select Case cellIndex
                            Case AlarmForm.AlarmColumnIndex.AlarmName
                                'アラーム名
                                alarmName = ownerForm.AlarmGrid.Rows(rowIndex).Cells(cellIndex).Value.ToString
                                ' Embedded quotes are doubled so the quoted field stays valid: a
                                ' name ab"c is written as "ab""c".
                                alarmName = Replace(alarmName, """", """""")

                                ' With this option, tab and line-break characters in the name
                                ' become the two-character texts \t, \r and \n, so each record
                                ' stays on one line; a name with a CrLf inside becomes text with a
                                ' literal \r\n.
                                If CheckBoxOutPutCSVConvCode.Checked = True Then
                                    '文字コードを文字列に変換する
                                    alarmName = Replace(alarmName, vbTab, "\t")
                                    alarmName = Replace(alarmName, vbCrLf, "\r\n")
                                    alarmName = Replace(alarmName, vbCr, "\r")
                                    alarmName = Replace(alarmName, vbLf, "\n")
                                End If

                                ' With the last-column option the name is only buffered here. It
                                ' is written after the final cell.
                                If CheckBoxOutPutCSVLastColumn.Checked = False Then
                                    '最終列にアラーム名を出力しない場合

                                    '値を""で括る
                                    csvText = csvText & """" & alarmName & """"
                                End If

                            ' Date cells are wrapped in quotes only when the date-to-text option
                            ' is on; otherwise the cell text is written bare. Quotes inside these
                            ' values are not doubled.
                            Case AlarmForm.AlarmColumnIndex.AlarmDate, AlarmForm.AlarmColumnIndex.SetDate, AlarmForm.AlarmColumnIndex.CompletedDate
                                'アラーム日付、設定日付、完了日付
                                '日付をテキストに変換する設定の場合、値を""で括る
                                If CheckBoxOutPutCSVDateToText.Checked = True Then
                                    csvText = csvText & """" & ownerForm.AlarmGrid.Rows(rowIndex).Cells(cellIndex).Value.ToString & """"
                                Else
                                    csvText = csvText & ownerForm.AlarmGrid.Rows(rowIndex).Cells(cellIndex).Value.ToString
                                End If

                            ' All other cells are quoted; the IsNothing test is on the cell
                            ' object, while the Value itself is concatenated directly.
                            Case Else
                                '値を""で括る
                                csvText = csvText & """" & IIf(IsNothing(ownerForm.AlarmGrid.Rows(rowIndex).Cells(cellIndex)) = True, "", ownerForm.AlarmGrid.Rows(rowIndex).Cells(cellIndex).Value) & """"

                        End Select

                        ' Separator placement depends on whether the name was written at cell 0.
                        ' With the last-column option, cell 0 wrote nothing, so no separator
                        ' follows it and the row does not begin with an empty field.
                        If cellIndex = 0 Then
                            If CheckBoxOutPutCSVLastColumn.Checked = False Then
                                '最終列にアラーム名を出力しない場合
                                If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                                    '区切り文字カンマ
                                    csvText = csvText & ","
                                Else
                                    If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                                        '区切り文字タブ
                                        csvText = csvText & vbTab
                                    End If
                                End If
                            End If
                        ElseIf cellIndex = ownerForm.AlarmGrid.ColumnCount - 1 Then
                            '最終列

                            If CheckBoxOutPutCSVLastColumn.Checked = True Then
                                '最終列にアラーム名を出力する場合
                                If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                                    '区切り文字カンマ
                                    csvText = csvText & ","
                                Else
                                    If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                                        '区切り文字タブ
                                        csvText = csvText & vbTab
                                    End If
                                End If
                                ' The buffered name goes after the last cell, preceded by the
                                ' separator, giving the same column order as the second header.
                                csvText = csvText & """" & alarmName & """"
                            End If
                            '改行を形成する
                            csvText = csvText & vbCrLf

                        Else
                            If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                                '区切り文字カンマ
                                csvText = csvText & ","
                            Else
                                If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                                    '区切り文字タブ
                                    csvText = csvText & vbTab
                                End If
                            End If
                        End If
                    Next
                    '出力対象のレコード数が1増えた
                    recordCount += 1

                End If


                ' State is reset for every row: without clearing isTarget, one matching row would
                ' mark every following row as a target too, and alarmName must not carry into the
                ' next row.
                rowIndex += 1
                isTarget = False
                alarmName = ""

            End While

            ' The file is written only when the grid has rows; with an empty grid no file is
            ' created, and the message below still reports zero records.
            If ownerForm.AlarmGrid.RowCount > 0 Then
                'フォルダが存在しない場合は作成する
                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(TextBoxOutPutCSVFilePath.Text)) = False Then
                    ' CreateDirectory builds any missing parent folders as well, so a typed path
                    ' with several new folders still works.
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(TextBoxOutPutCSVFilePath.Text))
                End If
                '書込みモード
                Dim writer As New System.IO.StreamWriter(TextBoxOutPutCSVFilePath.Text, False, System.Text.Encoding.UTF8)

                '文字列の書き込み
                writer.Write(csvText)

                '閉じる
                writer.Close()

                '後始末
                writer.Dispose()
            End If

            '終了メッセージ
            If Windows.Forms.Application.CurrentInputLanguage.Culture.TwoLetterISOLanguageName = "ja" Then
                ' The language of the completion text follows the current input language, not the
                ' UI culture; recordCount counts only rows that passed the filters, not grid rows.
                MessageBox.Show(recordCount & "件のレコードがファイルに出力されました。", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(recordCount & " records were output to the file.", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch exp As Exception

            ' Any exception from filtering, building or writing lands here; the Finally still
            ' re-enables the controls, saves settings and clears the wait flag.
            ownerForm.Messages.ShowMessage(ownerForm.DataService.GetLocalizedMessage(304), MessageBoxIcon.Error)

        Finally

            '各種設定コントロールを使用可にする
            EnabledControls(True)
            '各コントロール値を設定ファイルに保存
            SetSettingFile()
            'くるくる回る待機中メッセージを表示するフォーム制御中を解除する
            ownerForm.Searches.IsWaitFormActive = False

        End Try

    End Sub

#End Region

#End Region

#Region "処理"

    ''' <summary>
    ''' 設定ファイルから情報取得。
    ''' </summary>
    Private Sub GetSettingFile()

        ' Copies each stored option into its control; each If/Else pair both sets and clears, so a
        ' False option unchecks a control even if the designer checked it.
        Try
            '出力対象のアラーム
            If ownerForm.Options.OutputCsvTargetEnable = True Then
                CheckBoxOutPutCSVTargetEnable.Checked = True
            Else
                CheckBoxOutPutCSVTargetEnable.Checked = False
            End If
            If ownerForm.Options.OutputCsvTargetDone = True Then
                CheckBoxOutPutCSVTargetDone.Checked = True
            Else
                CheckBoxOutPutCSVTargetDone.Checked = False
            End If
            If ownerForm.Options.OutputCsvTargetDisable = True Then
                CheckBoxOutPutCSVTargetDisable.Checked = True
            Else
                CheckBoxOutPutCSVTargetDisable.Checked = False
            End If
            If ownerForm.Options.OutputCsvTargetDate = True Then
                CheckBoxOutPutCSVTargetDate.Checked = True
            Else
                CheckBoxOutPutCSVTargetDate.Checked = False
            End If
            ' The stored date text is assigned straight to the picker's Value; if it cannot be
            ' converted, the exception skips every later assignment in this method, including the
            ' delimiter options and the file path.
            DateTimePickerOutPutCSVTargetDate.Value = ownerForm.Options.OutputCsvTargetDateText
            '出力形式
            If ownerForm.Options.OutputCsvDelimiterComma = True Then
                RadioButtonOutPutCSVDelimiterComma.Checked = True
            Else
                RadioButtonOutPutCSVDelimiterComma.Checked = False
            End If
            If ownerForm.Options.OutputCsvDelimiterTab = True Then
                RadioButtonOutPutCSVDelimiterTab.Checked = True
            Else
                RadioButtonOutPutCSVDelimiterTab.Checked = False
            End If
            If ownerForm.Options.OutputCsvConvCode = True Then
                CheckBoxOutPutCSVConvCode.Checked = True
            Else
                CheckBoxOutPutCSVConvCode.Checked = False
            End If
            If ownerForm.Options.OutputCsvDateToText = True Then
                CheckBoxOutPutCSVDateToText.Checked = True
            Else
                CheckBoxOutPutCSVDateToText.Checked = False
            End If
            If ownerForm.Options.OutputCsvLastColumn = True Then
                CheckBoxOutPutCSVLastColumn.Checked = True
            Else
                CheckBoxOutPutCSVLastColumn.Checked = False
            End If
            ' Only the folder of the stored path is kept; the file name is rebuilt every time from
            ' the executable's name, today's date as yyyyMMdd and .csv. A stored path
            ' C:\Out\old.csv with an executable Alarm.exe becomes C:\Out\Alarm followed by the
            ' eight digits and .csv.
            TextBoxOutPutCSVFilePath.Text = ownerForm.Messages.AppendPathSeparator(System.IO.Path.GetDirectoryName(ownerForm.Options.OutputCsvFilePath)) &
                                                System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) &
                                                Now.ToString("yyyyMMdd") & ".csv"

            ' Controls are enabled here only when every assignment above succeeded, since an
            ' exception jumps past this call.
            EnabledControls(True)

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' 設定ファイルに情報格納。
    ''' </summary>
    Private Sub SetSettingFile()

        ' Mirror of GetSettingFile: writes each control value back into the owner's Options. It
        ' runs on Cancel and in the Exec Finally, so choices persist whether or not the export
        ' succeeded.
        Try
            '出力対象のアラーム
            If CheckBoxOutPutCSVTargetEnable.Checked = True Then
                ownerForm.Options.OutputCsvTargetEnable = True
            Else
                ownerForm.Options.OutputCsvTargetEnable = False
            End If
            If CheckBoxOutPutCSVTargetDone.Checked = True Then
                ownerForm.Options.OutputCsvTargetDone = True
            Else
                ownerForm.Options.OutputCsvTargetDone = False
            End If
            If CheckBoxOutPutCSVTargetDisable.Checked = True Then
                ownerForm.Options.OutputCsvTargetDisable = True
            Else
                ownerForm.Options.OutputCsvTargetDisable = False
            End If
            If CheckBoxOutPutCSVTargetDate.Checked = True Then
                ownerForm.Options.OutputCsvTargetDate = True
            Else
                ownerForm.Options.OutputCsvTargetDate = False
            End If
            If String.IsNullOrEmpty(TextBoxOutPutCSVFilePath.Text) = False Then
                ' The picker date is saved as its CStr text, and only when the path box is not
                ' empty; GetSettingFile later assigns this text back to the picker.
                ownerForm.Options.OutputCsvTargetDateText = CStr(DateTimePickerOutPutCSVTargetDate.Value)
            End If
            '出力形式
            If RadioButtonOutPutCSVDelimiterComma.Checked = True Then
                ownerForm.Options.OutputCsvDelimiterComma = True
            Else
                ownerForm.Options.OutputCsvDelimiterComma = False
            End If
            If RadioButtonOutPutCSVDelimiterTab.Checked = True Then
                ownerForm.Options.OutputCsvDelimiterTab = True
            Else
                ownerForm.Options.OutputCsvDelimiterTab = False
            End If
            If CheckBoxOutPutCSVConvCode.Checked = True Then
                ownerForm.Options.OutputCsvConvCode = True
            Else
                ownerForm.Options.OutputCsvConvCode = False
            End If
            If CheckBoxOutPutCSVDateToText.Checked = True Then
                ownerForm.Options.OutputCsvDateToText = True
            Else
                ownerForm.Options.OutputCsvDateToText = False
            End If
            If CheckBoxOutPutCSVLastColumn.Checked = True Then
                ownerForm.Options.OutputCsvLastColumn = True
            Else
                ownerForm.Options.OutputCsvLastColumn = False
            End If
            If String.IsNullOrEmpty(TextBoxOutPutCSVFilePath.Text) = False Then
                ' The whole box text, file name included, is stored as OutputCsvFilePath.
                ' GetSettingFile shows its folder again, with a new file name.
                ownerForm.Options.OutputCsvFilePath = TextBoxOutPutCSVFilePath.Text
            End If

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' 各コントロールの使用可／使用不可
    ''' </summary>
    ''' <param name="enabled">使用可能にする場合True、使用不可にする場合False。</param>
    Private Sub EnabledControls(ByVal enabled As Boolean)

        ' Covers every input and button on the form, including Cancel, so the dialog cannot be
        ' changed or closed through these controls while an export runs.
        Try
            If enabled = False Then
                '使用不可
                Me.CheckBoxOutPutCSVTargetEnable.Enabled = False
                Me.CheckBoxOutPutCSVTargetDone.Enabled = False
                Me.CheckBoxOutPutCSVTargetDisable.Enabled = False
                Me.CheckBoxOutPutCSVTargetDate.Enabled = False
                Me.DateTimePickerOutPutCSVTargetDate.Enabled = False
                Me.RadioButtonOutPutCSVDelimiterComma.Enabled = False
                Me.RadioButtonOutPutCSVDelimiterTab.Enabled = False
                Me.CheckBoxOutPutCSVConvCode.Enabled = False
                Me.CheckBoxOutPutCSVDateToText.Enabled = False
                Me.CheckBoxOutPutCSVLastColumn.Enabled = False
                Me.TextBoxOutPutCSVFilePath.Enabled = False
                Me.ButtonOutPutCSVFilePath.Enabled = False
                Me.ButtonOutPutCSVExec.Enabled = False
                Me.ButtonOutPutCSVCancel.Enabled = False

            Else
                '使用可能
                Me.CheckBoxOutPutCSVTargetEnable.Enabled = True
                Me.CheckBoxOutPutCSVTargetDone.Enabled = True
                Me.CheckBoxOutPutCSVTargetDisable.Enabled = True
                Me.CheckBoxOutPutCSVTargetDate.Enabled = True
                Me.DateTimePickerOutPutCSVTargetDate.Enabled = True
                Me.RadioButtonOutPutCSVDelimiterComma.Enabled = True
                Me.RadioButtonOutPutCSVDelimiterTab.Enabled = True
                Me.CheckBoxOutPutCSVConvCode.Enabled = True
                Me.CheckBoxOutPutCSVDateToText.Enabled = True
                Me.CheckBoxOutPutCSVLastColumn.Enabled = True
                Me.TextBoxOutPutCSVFilePath.Enabled = True
                Me.ButtonOutPutCSVFilePath.Enabled = True
                Me.ButtonOutPutCSVExec.Enabled = True
                Me.ButtonOutPutCSVCancel.Enabled = True

            End If

        Catch exp As Exception
            'エラーが発生した場合、何もしない

        End Try

    End Sub

    ''' <summary>
    ''' ツールチップ設定。
    ''' </summary>
    Private Sub ToolTipSetting()

        ' Unlike the other helpers, a failure here is shown to the user instead of swallowed; Load
        ' still goes on to GetSettingFile afterward.
        Try
            '該当フォームのツールチップの設定
            ToolTipHelp.ToolTipTitle = ownerForm.Text
            ToolTipHelp.UseFading = True
            ToolTipHelp.UseAnimation = True
            ' Delays are in milliseconds: 1.2 s before a tip first appears, 0.7 s between tips
            ' when moving across controls, and 12 s before a shown tip hides.
            ToolTipHelp.InitialDelay = 1200
            ToolTipHelp.ReshowDelay = 700
            '表示中のツールチップを非表示にする時間
            ToolTipHelp.AutoPopDelay = 12000

            '各コントロールに対するヘルプの設定
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVTargetEnable, ownerForm.DataService.GetLocalizedMessage(140))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVTargetDone, ownerForm.DataService.GetLocalizedMessage(141))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVTargetDisable, ownerForm.DataService.GetLocalizedMessage(142))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVTargetDate, ownerForm.DataService.GetLocalizedMessage(143))
            Me.ToolTipHelp.SetToolTip(Me.DateTimePickerOutPutCSVTargetDate, ownerForm.DataService.GetLocalizedMessage(144))
            Me.ToolTipHelp.SetToolTip(Me.RadioButtonOutPutCSVDelimiterComma, ownerForm.DataService.GetLocalizedMessage(145))
            Me.ToolTipHelp.SetToolTip(Me.RadioButtonOutPutCSVDelimiterTab, ownerForm.DataService.GetLocalizedMessage(146))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVConvCode, ownerForm.DataService.GetLocalizedMessage(147))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVDateToText, ownerForm.DataService.GetLocalizedMessage(148))
            Me.ToolTipHelp.SetToolTip(Me.CheckBoxOutPutCSVLastColumn, ownerForm.DataService.GetLocalizedMessage(149))
            Me.ToolTipHelp.SetToolTip(Me.TextBoxOutPutCSVFilePath, ownerForm.DataService.GetLocalizedMessage(150))
            ' The browse button shares its tip text with the path box.
            Me.ToolTipHelp.SetToolTip(Me.ButtonOutPutCSVFilePath, ownerForm.DataService.GetLocalizedMessage(150))
            Me.ToolTipHelp.SetToolTip(Me.ButtonOutPutCSVExec, ownerForm.DataService.GetLocalizedMessage(151))
            Me.ToolTipHelp.SetToolTip(Me.ButtonOutPutCSVCancel, ownerForm.DataService.GetLocalizedMessage(152))

        Catch exp As Exception

            ' The message text here is the raw exception message, not a localized one from
            ' DataService.
            ownerForm.Messages.ShowMessage(exp.Message, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

End Class
