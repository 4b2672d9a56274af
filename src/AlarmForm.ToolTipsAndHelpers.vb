' Prepares AlarmForm's controls and cleans up user-entered text and dates. ApplyToolTips attaches
' localized help strings, fetched by number from DataService, to the controls. LoadAlarmToControls
' copies stored settings into the matching controls: window size, column caption, filter, startup,
' sound and multi-process flags. DefaultDueDate and ResolveDisplayDate work as a pair on the
' reminder completion date. The first fills an empty value with today plus three days, and the
' second turns that value, or any future date, into today's date or an empty string depending on
' the selected status. OnLoad strips the last two window-menu entries once the handle exists, and
' Dispose releases the component container before the base form.
Partial Public Class AlarmForm
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。

    ''' <summary>
    ''' ツールチップの設定
    ''' </summary>
    Private Sub ApplyToolTips()
        Try
            ToolTipHelp.ToolTipTitle = Application.ProductName
            ToolTipHelp.UseFading = True
            ToolTipHelp.UseAnimation = True
            ' Delays are in milliseconds: a tip appears after 1.2 s of hovering, after 0.7 s when
            ' moving to another control, and each tip stays up for 12 s.
            ToolTipHelp.InitialDelay = 1200
            ToolTipHelp.ReshowDelay = 700
            ToolTipHelp.AutoPopDelay = 12000

            ' Each number is a key into DataService's localized message table, so a tip's wording
            ' is changed there rather than here.
            ToolTipHelp.SetToolTip(TextBoxAlarmName, DataService.GetLocalizedMessage(100))
            ToolTipHelp.SetToolTip(DateTimePickerAlarm, DataService.GetLocalizedMessage(101))
            ToolTipHelp.SetToolTip(ButtonAlarmNameEdit, DataService.GetLocalizedMessage(118))

            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleOnce, DataService.GetLocalizedMessage(105))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleDay, DataService.GetLocalizedMessage(106))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleWeek, DataService.GetLocalizedMessage(107))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleMonth, DataService.GetLocalizedMessage(108))
            ToolTipHelp.SetToolTip(RadioButtonAlarmCycleYear, DataService.GetLocalizedMessage(109))

            ToolTipHelp.SetToolTip(TextBoxAlarmPriority, DataService.GetLocalizedMessage(183))
            ToolTipHelp.SetToolTip(TextBoxAlarmAny1, DataService.GetLocalizedMessage(184))
            ToolTipHelp.SetToolTip(DateTimePickerCompletedDate, DataService.GetLocalizedMessage(186))

            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusEnable, DataService.GetLocalizedMessage(115))
            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusDone, DataService.GetLocalizedMessage(116))
            ToolTipHelp.SetToolTip(RadioButtonAlarmStatusDisable, DataService.GetLocalizedMessage(117))

            ToolTipHelp.SetToolTip(ButtonInputReset, DataService.GetLocalizedMessage(173))
            ToolTipHelp.SetToolTip(ButtonAlarmAdd, DataService.GetLocalizedMessage(170))
            ToolTipHelp.SetToolTip(ButtonAlarmUpdate, DataService.GetLocalizedMessage(171))
            ToolTipHelp.SetToolTip(ButtonAlarmDelete, DataService.GetLocalizedMessage(172))

            ToolTipHelp.SetToolTip(TextBoxAlarmNameSearch, DataService.GetLocalizedMessage(175))
            ToolTipHelp.SetToolTip(ButtonAlarmNameSearch, DataService.GetLocalizedMessage(176))
            ToolTipHelp.SetToolTip(ButtonAlarmNameSearchReset, DataService.GetLocalizedMessage(177))
            ToolTipHelp.SetToolTip(CheckBoxListFilterEnable, DataService.GetLocalizedMessage(178))
            ToolTipHelp.SetToolTip(ButtonRumblingAlarmSearch, DataService.GetLocalizedMessage(179))

            ToolTipHelp.SetToolTip(CheckBoxStartUpReg, DataService.GetLocalizedMessage(120))
            ' All five sound choices share message 125, so they show the same tip.
            ToolTipHelp.SetToolTip(RadioButtonSoundNone, DataService.GetLocalizedMessage(125))
            ToolTipHelp.SetToolTip(RadioButtonSound1, DataService.GetLocalizedMessage(125))
            ToolTipHelp.SetToolTip(RadioButtonSound2, DataService.GetLocalizedMessage(125))
            ToolTipHelp.SetToolTip(RadioButtonSound3, DataService.GetLocalizedMessage(125))
            ToolTipHelp.SetToolTip(RadioButtonSound4, DataService.GetLocalizedMessage(125))
            ToolTipHelp.SetToolTip(ButtonStartUpBoot, DataService.GetLocalizedMessage(126))

            ToolTipHelp.SetToolTip(TextBoxColumnAny1, DataService.GetLocalizedMessage(185))
            ToolTipHelp.SetToolTip(CheckBoxMultiProc, DataService.GetLocalizedMessage(129))
            ToolTipHelp.SetToolTip(ButtonEnableDelete, DataService.GetLocalizedMessage(130))
            ToolTipHelp.SetToolTip(ButtonDoneDelete, DataService.GetLocalizedMessage(127))
            ToolTipHelp.SetToolTip(ButtonDisableDelete, DataService.GetLocalizedMessage(128))

            ToolTipHelp.SetToolTip(TextBoxRegist, DataService.GetLocalizedMessage(169))
            ToolTipHelp.SetToolTip(ButtonClose, DataService.GetLocalizedMessage(180))

        Catch ex As Exception
            ' Any failure while assigning tips is reported in an error box, and tips assigned
            ' before the failure stay in place.
            Messages.ShowMessage(ex.Message, MessageBoxIcon.Error)
        End Try
    End Sub


    '' <summary>
    '' アラームデータ画面サイズと部品の配置・設定処理
    '' </summary>
    '' <param name="iniFile_Alarm">アラームの初期表示定義データ </param>
    '' <param name="NewCreat">新規作成 </param>
    Private Sub LoadAlarmToControls(ByRef iniFile_Alarm As AlarmManager.AppSettings, ByVal NewCreat As Boolean)
        ' Errors are swallowed here, so a failure part way through leaves earlier controls updated
        ' and later ones at their previous values.
        Try
            ' The form is sized from the stored width and height before any control values are
            ' set.
            Me.Size = New System.Drawing.Size(iniFile_Alarm.FormWidth, iniFile_Alarm.FormHeight)

            ' The same stored column name feeds both this caption and TextBoxColumnAny1 below, so
            ' the two start out identical.
            LabelAlarmAny1.Text = iniFile_Alarm.ColumnAny1Name

            If iniFile_Alarm.FilterEnable = True Then
                CheckBoxListFilterEnable.Checked = True
            Else
                CheckBoxListFilterEnable.Checked = False
            End If

            If iniFile_Alarm.StartUpFlag = True Then
                'レジストリ登録済み
                CheckBoxStartUpReg.Checked = True
            Else 'レジストリ未登録
                CheckBoxStartUpReg.Checked = False
            End If
            ' Only ids 0 to 4 select a radio button, and any other id leaves the sound choice as
            ' it already was.
            Select Case iniFile_Alarm.AlarmSoundId
                Case 0
                    RadioButtonSoundNone.Checked = True
                Case 1
                    RadioButtonSound1.Checked = True
                Case 2
                    RadioButtonSound2.Checked = True
                Case 3
                    RadioButtonSound3.Checked = True
                Case 4
                    RadioButtonSound4.Checked = True
            End Select

            TextBoxColumnAny1.Text = iniFile_Alarm.ColumnAny1Name

            If iniFile_Alarm.MultiProcFlag = True Then
                CheckBoxMultiProc.Checked = True
            Else
                CheckBoxMultiProc.Checked = False
            End If


        Catch ex As Exception
        End Try
    End Sub


    ' <summary>
    ' データフィールドに入力された文字列から改行、タブを取り除く
    ' </summary>
    '=================================================
    Friend Function RemoveLineBreaks(ByVal Chk_Str As String) As String
        Dim Val As String = ""
        Try
            Val = ""
            ' A Nothing or empty input becomes an empty string, so the Replace calls always get a
            ' real string and the function returns "" rather than Nothing.
            If String.IsNullOrEmpty(Chk_Str) Then
                Chk_Str = ""
            End If
            ' Example: "a" CR LF "b" tab "c" comes out as "abc"; CR LF pairs are removed first,
            ' then any stray CR or LF, then tabs.
            Val = Replace(Chk_Str, vbCrLf, "")
            Val = Replace(Val, vbCr, "")
            Val = Replace(Val, vbLf, "")
            Val = Replace(Val, vbTab, "")
            If String.IsNullOrEmpty(Val) Then
                Val = ""
            End If
        Catch ex As Exception
        End Try
        Return Val
    End Function

    ''' <summary>
    ''' リマインダー 完了予定日付チェック
    ''' </summary>
    ''' <param name="chkDate">チェックする日付文字列</param>
    ''' <returns></returns>
    Private Function ResolveDisplayDate(ByVal chkDate As String) As String
        Dim Val As String = ""
        Try
            ' Matching is done on strings, so chkDate must use the current culture's short date
            ' format for the first case to match.
            Select Case chkDate
                ' This is exactly the value DefaultDueDate inserts for an empty date. Example: if
                ' today is the 10th, a value for the 13th becomes today's date when the status
                ' selection reads "完了", and is cleared otherwise.
                Case Now.AddDays(3).ToShortDateString
                    '３日後の日付けは、"完了"の場合のみ、
                    '返す日付を上書きする
                    If GetStatusSelection() = "完了" Then
                        Val = Now.ToShortDateString
                    Else
                        Val = ""
                    End If

                ' Any other value is parsed as a date. With today as the 10th, the 12th is cleared
                ' and the 9th is returned as given. Text that does not parse ends in the catch,
                ' and the function returns "".
                Case Else
                    '今日より後の日付けは返す日付を上書き
                    If Date.Parse(chkDate) > DateTime.Today Then
                        Val = ""
                    Else
                        Val = chkDate
                    End If

            End Select

        Catch ex As Exception
        End Try
        Return Val
    End Function

    ''' <summary>
    ''' リマインダー完了予定日付設定
    ''' </summary>
    ''' <param name="insDate">チェックする日付文字列</param>
    ''' <returns></returns>
    Private Function DefaultDueDate(ByVal insDate As String) As String
        Dim Val As String = ""
        Try
            ' Nothing or "" becomes today plus three days in short date form, and any other text,
            ' valid date or not, is passed through unchanged.
            If String.IsNullOrEmpty(insDate) Then
                Val = Now.AddDays(3).ToShortDateString
            Else
                Val = insDate
            End If

        Catch ex As Exception
        End Try
        Return Val
    End Function


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Load closes the form when started with an argument; a closed form has no menu to edit.
        If Me.IsDisposed Then Return

        Const MF_BYPOSITION As Integer = &H400 '位置で指定
        Const MF_REMOVE As Integer = &H1000

        ' False asks Windows for the form's own editable copy of its window menu rather than
        ' resetting it to the default.
        Dim hMenu As System.IntPtr = GetSystemMenu(Me.Handle, False)
        Dim iCnt As Integer = GetMenuItemCount(hMenu)

        ' The default window menu ends with a separator followed by Close, so the last two
        ' positions are those entries. With one or no items, nothing is removed.
        If iCnt > 1 Then 'メニューのCloseが無効になっていなければ
            ' The last item is removed first so that position iCnt - 2 still refers to the same
            ' entry when the second call runs.
            RemoveMenu(hMenu, iCnt - 1, MF_BYPOSITION Or MF_REMOVE)
            RemoveMenu(hMenu, iCnt - 2, MF_BYPOSITION Or MF_REMOVE)
            ' Redraws the title bar so the menu change takes effect immediately.
            DrawMenuBar(Me.Handle)

        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' _components is disposed only on an explicit Dispose call, not during finalization,
            ' when the managed objects it holds may already have been collected.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This call sits in Finally so the base form still releases its resources even if
            ' disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
