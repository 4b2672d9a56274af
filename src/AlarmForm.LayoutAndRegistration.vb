' Lays out the alarm settings screen, switches it between registered and unregistered modes,
' checks the stored serial, and filters or loads rows of the alarm grid. The resize handler places
' controls by base size plus growth beyond the minimum size. It reads Searches.GridBaseHeight,
' which SetRegistMode rewrites, so the grid's height follows the mode on the next resize.
' LoadSerialKey writes Searches.Token to a key file and reads Options.SerialId and
' Options.SerialPs from it; VerifyLicense then uses those values to choose the mode through
' SetRegistMode and to size Searches.Nonce. FilterAlarmGrid rebuilds or narrows DataGridViewAlarm
' and returns the row holding the current alarm name, and LoadAlarmIntoEditor copies one grid row
' into the editor controls and, through CopyAlarmToState, into Input.
Partial Class AlarmForm
    Inherits System.Windows.Forms.Form

    '#######################################################################   

    '#######################################################################
    'フォーム設定
    '#######################################################################       
    Private Sub OnAlarmFormResize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Growth of the form beyond its minimum size; e.g. a form 900 wide with a minimum width of
        ' 800 gives width_sa 100, so the tab control widens by 100 and the count labels shift
        ' right by 100.
        Dim width_sa As Integer = 0
        Dim height_sa As Integer = 0

        ' Any exception ends the layout silently, so controls after the failing one keep their
        ' previous positions.
        Try
            'Windowサイズの差
            width_sa = Me.Size.Width - Me.MinimumSize.Width
            ' The form does not shrink below MinimumSize, so both differences are normally zero or
            ' positive.
            height_sa = Me.Size.Height - Me.MinimumSize.Height

            '設定タブ（全体）
            TabControlSetting.Width = TabControlBaseWidth + width_sa
            ' Each size is recomputed as base plus difference rather than adjusted by the last
            ' change, so repeated resize events never accumulate drift.
            TabControlSetting.Height = TabControlBaseHeight + height_sa

            ' The count labels and their values move only horizontally and keep their current Y,
            ' which keeps them anchored to the right edge.
            LabelAlarmAllCnt.Location = New Point(CountLabelLeft + width_sa, LabelAlarmAllCnt.Location.Y)
            LabelAlarmAllCntValue.Location = New Point(CountValueLeft + width_sa, LabelAlarmAllCntValue.Location.Y)
            LabelDisplayAlarmCnt.Location = New Point(CountLabelLeft + width_sa, LabelDisplayAlarmCnt.Location.Y)
            LabelDisplayAlarmCntValue.Location = New Point(CountValueLeft + width_sa, LabelDisplayAlarmCntValue.Location.Y)
            LabelRingingAlarmCnt.Location = New Point(CountLabelLeft + width_sa, LabelRingingAlarmCnt.Location.Y)
            LabelRingingAlarmCntValue.Location = New Point(CountValueLeft + width_sa, LabelRingingAlarmCntValue.Location.Y)


            '設定タブ（アラーム一覧」)
            DataGridViewAlarm.Width = GridBaseWidth + width_sa
            ' The height base comes from Searches.GridBaseHeight, not a fixed constant, because
            ' SetRegistMode switches it between the registered and unregistered heights.
            DataGridViewAlarm.Height = Searches.GridBaseHeight + height_sa

            ' The search row moves only vertically, so it follows the grid's bottom edge; the
            ' filter check box below moves in both directions.
            LabelAlarmNameSearch.Location = New Point(LabelAlarmNameSearch.Location.X, SearchRowTop + height_sa)
            TextBoxAlarmNameSearch.Location = New Point(TextBoxAlarmNameSearch.Location.X, SearchBoxTop + height_sa)
            ButtonAlarmNameSearch.Location = New Point(ButtonAlarmNameSearch.Location.X, SearchButtonTop + height_sa)
            ButtonAlarmNameSearchReset.Location = New Point(ButtonAlarmNameSearchReset.Location.X, SearchButtonTop + height_sa)

            ButtonRumblingAlarmSearch.Location = New Point(ButtonRumblingAlarmSearch.Location.X, SearchButtonTop + height_sa)
            CheckBoxListFilterEnable.Location = New Point(FilterCheckBoxLeft + width_sa, SearchRowTop + height_sa)

            '「閉じる」ボタンは、「リスト」の下に配置する
            ButtonClose.Location = New Point(CloseButtonBaseLeft + width_sa, CloseButtonBaseTop + height_sa)

        Catch ex As Exception
        End Try

    End Sub

    '#######################################################################
    '設定タブ（全体）
    '#######################################################################             

    Private Sub OnCompletedDateChanged(sender As Object, e As EventArgs) Handles DateTimePickerCompletedDate.ValueChanged

        Try

        Catch ex As Exception
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '会員登録URL
    '-----------------------------------------------------------------------
    Private Sub OnRegistUrlLinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelRegistURL.LinkClicked

        ' LinkVisited is set before the launch, so the link shows as visited even when opening the
        ' browser throws and the error is swallowed.
        Try
            'リンクがクリックされたことを表示する
            LinkLabelRegistURL.LinkVisited = True


            'ブラウザで開く
            System.Diagnostics.Process.Start("https://www.software.example/alarm/download.html")
        Catch ex As Exception
        End Try

    End Sub


    '#######################################################################
    '設定タブ（アラーム一覧」)
    '#######################################################################    

    '-----------------------------------------------------------------------    
    '保守メニューの再構築を行う
    '-----------------------------------------------------------------------
    Private Sub SetRegistMode(ByVal mainte_enable As Boolean)

        ' True shows the priority and Any1 columns and fields, the search and filter controls and
        ' the delete and CSV buttons, and hides the register button and text box; False reverses
        ' each of these, so the two branches must stay mirrored.
        Try

            If mainte_enable Then

                ' The name box width and edit button position come from separate registered and
                ' unregistered constants.
                TextBoxAlarmName.Width = NameBoxWidthRegistered
                ButtonAlarmNameEdit.Location = New Point(NameEditButtonLeftRegistered, ButtonAlarmNameEdit.Location.Y)

                'アラーム一覧の項目を追加
                'アラーム一覧の位置を変更する
                DataGridViewAlarm.Size = New Size(DataGridViewAlarm.Size.Width, GridHeightRegistered)
                ' Storing this height as the resize base means the next resize grows the grid from
                ' the registered height; the grid's width is left unchanged here.
                Searches.GridBaseHeight = GridHeightRegistered

                'アラーム一覧の列のVisibleをTrueにする
                DataGridViewAlarm.Columns(AlarmColumnIndex.Priority).Visible = True
                ' Columns are addressed through AlarmColumnIndex; if a column is missing, the
                ' outer Catch swallows the exception and every later toggle in this branch is
                ' skipped.
                DataGridViewAlarm.Columns(AlarmColumnIndex.Any1).Visible = True

                LabelColumnAny1.Visible = True
                TextBoxColumnAny1.Visible = True : TextBoxColumnAny1.Enabled = True
                LabelColumnAny1Coution.Visible = True

                'アラーム情報の追加保守タブの項目を追加
                LabelAlarmPriority.Visible = True
                TextBoxAlarmPriority.Visible = True : TextBoxAlarmPriority.Enabled = True

                LabelAlarmAny1.Visible = True
                TextBoxAlarmAny1.Visible = True : TextBoxAlarmAny1.Enabled = True

                LabelAlarmNameSearch.Visible = True
                TextBoxAlarmNameSearch.Visible = True : TextBoxAlarmNameSearch.Enabled = True
                ButtonAlarmNameSearch.Visible = True : ButtonAlarmNameSearch.Enabled = True
                ButtonAlarmNameSearchReset.Visible = True : ButtonAlarmNameSearchReset.Enabled = True

                ButtonRumblingAlarmSearch.Visible = True : ButtonRumblingAlarmSearch.Enabled = True
                CheckBoxListFilterEnable.Visible = True

                ' The register controls are the inverse of the maintenance controls: hidden and
                ' disabled when registered.
                ButtonRegist.Visible = False : ButtonRegist.Enabled = False
                TextBoxRegist.Visible = False : TextBoxRegist.Enabled = False
                LabelRegisted.Visible = True
                LabelMaintenance.Visible = True
                LabelMaintenanceDelete.Visible = True
                CheckBoxMultiProc.Enabled = True : CheckBoxMultiProc.Visible = True
                ButtonEnableDelete.Visible = True : ButtonEnableDelete.Enabled = True
                ButtonDoneDelete.Visible = True : ButtonDoneDelete.Enabled = True
                ButtonDisableDelete.Visible = True : ButtonDisableDelete.Enabled = True
                LabelMaintenanceBackUp.Visible = True
                ButtonOutPutCSV.Visible = True : ButtonOutPutCSV.Enabled = True

                ' The link text is changed only in this branch, so switching back to False keeps
                ' whatever text was set last.
                LinkLabelRegistURL.Text = DataService.GetLocalizedMessage(3)

            Else

                TextBoxAlarmName.Width = NameBoxWidthUnregistered
                ButtonAlarmNameEdit.Location = New Point(NameEditButtonLeftUnregistered, ButtonAlarmNameEdit.Location.Y)

                'アラーム一覧の位置を変更する
                DataGridViewAlarm.Size = New Size(DataGridViewAlarm.Size.Width, GridHeightUnregistered)
                Searches.GridBaseHeight = GridHeightUnregistered


                'アラーム一覧の列のVisibleをFalseにする
                DataGridViewAlarm.Columns(AlarmColumnIndex.Priority).Visible = False
                DataGridViewAlarm.Columns(AlarmColumnIndex.Any1).Visible = False

                'アラーム一覧の項目を削除
                LabelColumnAny1.Visible = False
                TextBoxColumnAny1.Visible = False : TextBoxColumnAny1.Enabled = False
                LabelColumnAny1Coution.Visible = False

                'アラーム情報の追加保守タブの項目を削除
                LabelAlarmPriority.Visible = False
                TextBoxAlarmPriority.Visible = False : TextBoxAlarmPriority.Enabled = False

                LabelAlarmAny1.Visible = False
                TextBoxAlarmAny1.Visible = False : TextBoxAlarmAny1.Enabled = False

                LabelAlarmNameSearch.Visible = False
                TextBoxAlarmNameSearch.Visible = False : TextBoxAlarmNameSearch.Enabled = False
                ButtonAlarmNameSearch.Visible = False : ButtonAlarmNameSearch.Enabled = False
                ButtonAlarmNameSearchReset.Visible = False : ButtonAlarmNameSearchReset.Enabled = False
                ButtonRumblingAlarmSearch.Visible = False : ButtonRumblingAlarmSearch.Enabled = False
                CheckBoxListFilterEnable.Visible = False

                ButtonRegist.Visible = True : ButtonRegist.Enabled = True
                TextBoxRegist.Visible = True : TextBoxRegist.Enabled = True
                LabelRegisted.Visible = False
                LabelMaintenance.Visible = False
                LabelMaintenanceDelete.Visible = False
                CheckBoxMultiProc.Enabled = False : CheckBoxMultiProc.Visible = False
                ButtonEnableDelete.Visible = False : ButtonEnableDelete.Enabled = False
                ButtonDoneDelete.Visible = False : ButtonDoneDelete.Enabled = False
                ButtonDisableDelete.Visible = False : ButtonDisableDelete.Enabled = False
                LabelMaintenanceBackUp.Visible = False
                ButtonOutPutCSV.Visible = False : ButtonOutPutCSV.Enabled = False

            End If
        Catch ex As Exception

        End Try

    End Sub

    '-----------------------------------------------------------------------
    'キーファイルからシリアルを取得する
    '-----------------------------------------------------------------------        
    Friend Sub LoadSerialKey()

        ' Reads serial values from a key file built next to the environment file and falls back to
        ' empty values with a warning on any failure.
        Dim serialDictionary As New Dictionary(Of String, String)

        Try

            'キーファイルのファイル名
            Dim KeyFile As String
            ' The key file sits in the folder of Searches.EnvFilePath and is named after the
            ' product name plus "Key.txt".
            KeyFile = System.IO.Path.GetDirectoryName(Searches.EnvFilePath) + System.IO.Path.DirectorySeparatorChar + Application.ProductName + "Key.txt"

            '新しいテキストファイルを生成する
            System.IO.File.Delete(KeyFile)
            ' The old file is deleted first (File.Delete does not throw when it is absent), so the
            ' new file holds only Searches.Token.
            Dim sw As New System.IO.StreamWriter(KeyFile)

            '文字列を書き込む
            sw.Write(Searches.Token)
            '閉じる
            sw.Close()
            ' The writer is closed before loadCSV reads the file, so the text is flushed and the
            ' file is not held open.
            sw.Dispose()

            'キーファイルの復号を行う
            Messages.loadCSV(KeyFile, serialDictionary, True)

            ' A missing key throws KeyNotFoundException; the Catch below then clears both serial
            ' values, so neither keeps a value from this attempt.
            Options.SerialId = serialDictionary("SerialID")
            Options.SerialPs = serialDictionary("SerialPS")

        Catch ex As Exception
            ' Both fields are cleared together; with an empty SerialPs, VerifyLicense takes its
            ' Case Else and returns without changing the mode.
            Options.SerialId = ""
            Options.SerialPs = ""

            Messages.ShowMessage(DataService.GetLocalizedMessage(302), MessageBoxIcon.Exclamation)
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '登録のガードを解除する
    '-----------------------------------------------------------------------    
    Friend Sub VerifyLicense()

        ' Rebuilds a key table from embedded compressed data, decrypts the stored serial with it,
        ' and picks the registered or unregistered mode from a digit checksum.
        Dim sb As New System.Text.StringBuilder()

        Dim serialDictionary As New Dictionary(Of String, String)

        Dim random As New Random()

        Try
            ' Only one SerialPs value continues; any other value returns at once, leaving the
            ' current mode and Searches.Nonce untouched.
            Select Case Options.SerialPs

                Case "18141867"

                    sb.Append("LICENSE_TABLE_BASE64_PLACEHOLDER")

                Case Else

                    Exit Sub

            End Select

            ' Invalid Base64 throws FormatException, which the outer Catch swallows, so the mode
            ' stays as it was.
            Dim byt As Byte() = Convert.FromBase64String(sb.ToString())

            '復号と展開を行うファイル名を生成する
            Dim KeyFile As String
            ' The temporary file name carries a timestamp to the second, so calls in different
            ' seconds write different files.
            KeyFile = System.IO.Path.GetTempPath() + System.Windows.Forms.Application.ProductName + System.DateTime.Now.ToString("yyyyMMddhhmmss") + "REGBS.dat"

            System.IO.File.WriteAllBytes(KeyFile, byt)

            '復号と展開
            Dim fi As New System.IO.FileStream(KeyFile, System.IO.FileMode.Open,
            System.IO.FileAccess.Read)
            ' The leaveOpen argument is False, so closing the GZipStream also closes the
            ' underlying FileStream.
            Dim gz As New System.IO.Compression.GZipStream(fi,
            System.IO.Compression.CompressionMode.Decompress, False)

            Dim dts As DateTime = System.DateTime.Now
            Dim dte As DateTime
            Dim span As System.TimeSpan

            ' While the first read returns -1, reading is retried with DoEvents keeping the UI
            ' responsive, stopping once the Seconds component of the elapsed span passes 10.
            Dim b As Integer = gz.ReadByte()
            While (b = -1)
                b = gz.ReadByte()
                Application.DoEvents()
                dte = System.DateTime.Now
                span = dte.Subtract(dts)
                If (span.Seconds > 10) Then
                    Exit While
                End If
            End While

            Dim ms As New System.IO.MemoryStream()

            ' Every remaining byte up to end of stream (-1) is copied into memory; the first byte
            ' read above is written first.
            While (b > -1)
                ms.WriteByte(CByte(b))
                b = gz.ReadByte()
            End While

            fi.Close()
            gz.Close()

            System.IO.File.Delete(KeyFile)

            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()

            stringBuilder.Clear()
            ' The decompressed bytes are decoded as UTF-8 text.
            stringBuilder.Append(System.Text.Encoding.UTF8.GetString(ms.ToArray()))

            Dim textIndex As Integer = 0
            Dim spcrIndex As Integer = 0

            Dim key_value() As String = New String(1) {}

            ' Each line is split on '>' and stored with its second part as key and its first part
            ' as value; e.g. "A>B" stores key "B" with value "A". Lines whose first part is "KETA"
            ' are skipped, and text after the last newline is never parsed.
            While (stringBuilder.ToString().IndexOf(System.Environment.NewLine, textIndex) > -1)

                spcrIndex = stringBuilder.ToString().IndexOf(System.Environment.NewLine, textIndex)
                key_value = stringBuilder.ToString(textIndex, spcrIndex - textIndex).Split(">"c)

                ' A line without '>' (index out of range) or a duplicate key (ArgumentException
                ' from Add) is skipped without stopping the loop.
                Try
                    If Not (key_value(0) = "KETA") Then

                        serialDictionary.Add(key_value(1), key_value(0).ToString())

                    End If
                Catch ex As Exception
                End Try

                ' Moving past the newline's full length keeps a two-character separator from
                ' leaving a stray character at the start of the next line.
                textIndex = spcrIndex + System.Environment.NewLine.Length
            End While

            key_value(0) = Messages.Decrypt(Options.SerialId, serialDictionary)
            key_value(1) = Messages.Decrypt(Options.SerialPs, serialDictionary)

            ' The checksum loop reads two-digit pairs at offsets 0, 2, … 14, so it sums eight
            ' pairs and reads up to the sixteenth character; a non-digit pair throws, and the
            ' outer Catch leaves the mode unchanged.
            If (Options.SerialId.Length < 15) Then
                Exit Sub
            End If

            Dim total As Integer = 0
            Dim index As Integer = 0

            Do

                ' For example, "0102030405060708" sums 1+2+3+4+5+6+7+8 = 36.
                total += CInt(Options.SerialId.Substring(index, 2))

                index += 2 '2つ飛ばし
            Loop While (index <= 15)

            ' The sum is compared with three characters at offset 8 of the decrypted ID; a sum of
            ' 36 matches "036", because CInt("036") is 36.
            If total = CInt(key_value(0).Substring(8, 3)) Then
                Try
                    SetRegistMode(True)
                Catch ex As Exception
                End Try

                ' A match leaves Searches.Nonce with length 7; a mismatch gives length 1 to 5,
                ' since random.Next(0, 5) returns 0 to 4 and New Byte(n) holds n+1 elements.
                Searches.Nonce = New Byte(6) {}
            Else
                SetRegistMode(False)

                Searches.Nonce = New Byte(random.Next(0, 5)) {}
            End If

        Catch ex As Exception
        End Try

    End Sub

    '-----------------------------------------------------------------------
    'データグリッドビューをカレントアラームをもとにして作成する 
    '-----------------------------------------------------------------------    
    Private Function FilterAlarmGrid() As Integer

        ' Returns the grid index of the row whose name equals GetAlarmNameOrDefault, or -1 when
        ' none matches or an error occurs first.
        Dim r As DataGridViewRow
        Dim c As DataGridViewTextBoxCell

        Dim row As Integer = -1
        Dim current_row As Integer = -1

        Dim i As Integer = 0
        Dim j As Integer
        Dim k As Integer

        ' The active search word is the second-to-last entry of Searches.SearchTerms; an empty
        ' array makes that index -2, and the exception returns -1.
        Try

            '文字除去の欄が空の場合
            If (Searches.SearchTerms.Length = 1 OrElse
                String.IsNullOrEmpty(Searches.SearchTerms(Searches.SearchTerms.Length - 2))) Then

                'データグリッドビューをクリアする
                DataGridViewAlarm.Rows.Clear()

                ' With no active word the grid is rebuilt from AlarmGrid, one new text cell per
                ' source cell, so it mirrors every row; current_row ends at the last matching row.
                For i = 0 To AlarmGrid.Rows.Count - 1

                    r = New DataGridViewRow()

                    For j = 0 To AlarmGrid.Rows(i).Cells.Count - 1

                        c = New DataGridViewTextBoxCell()
                        c.Value = AlarmGrid.Rows(i).Cells(j).Value
                        r.Cells.Add(c)

                    Next

                    row += 1

                    DataGridViewAlarm.Rows.Add(r)
                    If Object.Equals(r.Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                        current_row = row
                    End If
                Next
            Else
                ' Multi-word filtering narrows the rows already in the grid instead of rebuilding,
                ' and applies every term up to the second-to-last, so a row stays only if its name
                ' contains all of them.
                If Searches.IsMultiWordFilter Then

                    For k = 0 To Searches.SearchTerms.Length - 2

                        ' For example, with terms "wake" and "up", a row "wake up" survives both
                        ' passes, while "wake" is removed on the second.
                        i = 0
                        ' Each word is found again, since a later word may remove the row.
                        current_row = -1
                        '検索文字列を代入する
                        TextBoxAlarmNameSearch.Text = Searches.SearchTerms(k)

                        ' After RemoveAt the index is decremented so the following increment
                        ' revisits the row that moved into that position; a Nothing name makes
                        ' ToString throw, and the outer Catch returns the match found so far.
                        While i < DataGridViewAlarm.Rows.Count()
                            If Not DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value.ToString().Contains(Searches.SearchTerms(k)) Then
                                DataGridViewAlarm.Rows.RemoveAt(i)
                                i -= 1
                            Else
                                If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                                    current_row = i
                                End If
                            End If
                            i += 1
                        End While

                    Next

                Else

                    '1語のみの場合

                    '検索文字列をデータグリッドビューから除去するループ
                    While i < DataGridViewAlarm.Rows.Count()
                        ' Single-word mode tests only the second-to-last term, again narrowing the
                        ' existing rows.
                        If Not DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value.ToString().Contains(Searches.SearchTerms(Searches.SearchTerms.Length - 2)) Then
                            DataGridViewAlarm.Rows.RemoveAt(i)
                            i -= 1
                        Else

                            If Object.Equals(DataGridViewAlarm.Rows(i).Cells(AlarmColumnIndex.AlarmName).Value, GetAlarmNameOrDefault()) Then
                                current_row = i
                            End If
                        End If
                        i += 1
                    End While

                End If
            End If

        Catch ex As Exception
        End Try

        Return current_row

    End Function

    '-----------------------------------------------------------------------
    'アラームの名称を取得する（空の場合は「無題」と現在日時）
    '-----------------------------------------------------------------------
    Private Function GetAlarmNameOrDefault() As String

        Dim ret As String = ""

        Try

            ' Whitespace-only text is treated like empty text; the fallback embeds the current
            ' time in the current culture's format, so two calls can return different names.
            If String.IsNullOrEmpty(TextBoxAlarmName.Text) Then
                ret = "無題 " & System.DateTime.Now
            ElseIf String.IsNullOrWhiteSpace(TextBoxAlarmName.Text) Then
                ret = "無題 " & System.DateTime.Now
            Else
                ret = TextBoxAlarmName.Text
            End If

        Catch ex As Exception
        End Try

        Return ret

    End Function

    '-----------------------------------------------------------------------
    'アラームの繰り返しの周期を取得するする
    '-----------------------------------------------------------------------
    Private Function GetCycleSelection() As String

        ' Each button is tested in turn and the last checked one wins; with none checked the
        ' result is empty. The strings match those LoadAlarmIntoEditor switches on.
        Dim ret As String = ""

        Try
            If RadioButtonAlarmCycleOnce.Checked Then
                ret = "一回限り"
            End If
            If RadioButtonAlarmCycleDay.Checked Then
                ret = "毎日"
            End If
            If RadioButtonAlarmCycleWeek.Checked Then
                ret = "毎週"
            End If
            If RadioButtonAlarmCycleMonth.Checked Then
                ret = "毎月"
            End If
            If RadioButtonAlarmCycleYear.Checked Then
                ret = "毎年"
            End If
        Catch ex As Exception
        End Try

        Return ret

    End Function

    '-----------------------------------------------------------------------    
    'アラームの終了を取得する
    '-----------------------------------------------------------------------
    Private Function GetStatusSelection() As String

        ' The first checked status wins, and the result is empty when none is checked.
        Dim ret As String = ""

        Try
            If RadioButtonAlarmStatusEnable.Checked Then
                ret = "未完了"
            ElseIf RadioButtonAlarmStatusDone.Checked Then
                ret = "完了"
            ElseIf RadioButtonAlarmStatusDisable.Checked Then
                ret = "無効"
            End If
        Catch ex As Exception
        End Try

        Return ret

    End Function

    '-----------------------------------------------------------------------
    'データグリッドからアラームを設定する
    '-----------------------------------------------------------------------   
    Private Sub LoadAlarmIntoEditor(ByVal row As Integer)

        ' Date.Parse uses the current culture; any failing step ends the load, leaving later
        ' controls unchanged and the update and delete buttons in their previous state.
        Try
            TextBoxAlarmName.Text = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmName).Value.ToString()
            DateTimePickerAlarm.Value = Date.Parse(DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.SetDate).Value.ToString())

            ' "カスタム" leaves the cycle buttons as they were, while any unrecognised text selects
            ' the once-only cycle.
            Select Case DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmCycle).Value.ToString()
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
                Case "カスタム"
                    'カスタムは削除
                Case Else
                    RadioButtonAlarmCycleOnce.Checked = True
            End Select

            ' Unrecognised status text falls back to the disabled status, the same as "無効".
            Select Case DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString()
                Case "未完了"
                    RadioButtonAlarmStatusEnable.Checked = True
                Case "完了"
                    RadioButtonAlarmStatusDone.Checked = True
                Case "無効"
                    RadioButtonAlarmStatusDisable.Checked = True
                Case Else
                    RadioButtonAlarmStatusDisable.Checked = True
            End Select

            'アラーム情報タブではない項目と入れ替わる
            TextBoxAlarmPriority.Text = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.Priority).Value.ToString()
            TextBoxAlarmAny1.Text = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.Any1).Value.ToString()

            '2022/09/29
            '英語環境下でのアラームの完了予定日の日付が１２時間の設定に戻ってしまうため、強制的に２４のAMPMの設定を行う
            DateTimePickerCompletedDate.Value = Date.Parse(DefaultDueDate(DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.CompletedDate).Value.ToString()))

            '2022/09/29

            '選択されたアラームをアラームタブで選択する
            CopyAlarmToState(row)

            'アラーム更新ボタンを有効化する
            ButtonAlarmUpdate.Enabled = True
            'アラームの削除ボタンを有効化する
            ButtonAlarmDelete.Enabled = True

        Catch ex As Exception
        End Try

    End Sub

    '-----------------------------------------------------------------------
    'アラームの追加タブにデータグリッドからアラームを設定する
    '-----------------------------------------------------------------------  
    Private Sub CopyAlarmToState(ByVal row As Integer)

        ' Input receives the unparsed cell strings, so dates keep the grid's text form.
        Try
            ' This stores the raw cell text. Cell 5 goes to Priority and cell 6 to Any1, and a
            ' failing cell stops the copy with earlier fields already stored.
            Input.Name = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmName).Value.ToString()
            Input.SetDate = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.SetDate).Value.ToString()
            Input.Cycle = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmCycle).Value.ToString()
            Input.Status = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.AlarmStatus).Value.ToString()
            Input.Priority = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.Priority).Value.ToString()
            Input.Any1 = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.Any1).Value.ToString()
            Input.CompletedDate = DataGridViewAlarm.Rows(row).Cells(AlarmColumnIndex.CompletedDate).Value.ToString()
        Catch ex As Exception
        End Try

    End Sub

End Class
