' Holds the alarm program's settings defaults, storage format and scheduling rules. Settings are
' turned into a string dictionary and back: InitDefaultSettings fills every stored field,
' BuildSettingsMap writes the keys, and ParseSettings starts from the defaults and overwrites only
' the keys it recognises. A saved alarm list is loaded into a DataGridView, and each row's date,
' cycle and status decide whether the alarm is due now and which date it moves to next.
' GetStatusCode and GetRecurrenceCode turn the Japanese labels into numbers, and IsAlarmDue and
' ComputeNextAlarmDate use those numbers. The class also plays the chosen sound and returns UI
' messages in Japanese or English. The two callback fields must be assigned before their Invoke
' methods run, and most methods swallow exceptions, so a failure gives partial or default results
' instead of an error.
Imports System.Net

''' <summary>
''' Text encoding and decoding here go through the My.Forms.AlarmForm default instance, while
''' Formatter is taken from ownerForm.
''' </summary>
Public Class AlarmManager
    ''' <summary>
    ''' コマンドライン引数：チェックモード
    ''' </summary>
    Friend Const CheckModeArg As String = "/checkmode"
    ''' <summary>
    ''' チェックモードで使われ、自動起動の登録されているファイル名とパスの比較を行う
    ''' </summary>
    Private Const CheckNcdKey As String = "CHECKNCD"
    ''' <summary>
    ''' 暗号化パスワード
    ''' </summary>
    Friend Const RegistrationSeedA As String = "YOUR_REGISTRATION_PASSWORD"
    ''' <summary>
    ''' 暗号化salt（1文字以上）
    ''' </summary>
    Friend Const RegistrationSeedB As String = "YOUR_REGISTRATION_SALT"

    ''' <summary>
    ''' Delegate called with no arguments by InvokeFirstCallback. It is Friend so the form can
    ''' assign it, and it must be set before that call, because the invoke has no Try and no Nothing
    ''' check.
    ''' </summary>
    Friend FirstCallback As AlarmForm.SelectionChangedHandler

    ''' <summary>
    ''' Delegate called with no arguments by InvokeSecondCallback. It has the same requirement:
    ''' assign it before the call, or the call throws to its caller.
    ''' </summary>
    Friend SecondCallback As AlarmForm.RowSelectedHandler

    ''' <summary>
    ''' Form whose Formatter converts booleans to text and back in BuildSettingsMap and
    ''' ParseSettings. Both read it each time they run, so if it is Nothing the first access throws
    ''' and each method falls into its Catch (an empty map, or default settings).
    ''' </summary>
    Private ownerForm As AlarmForm

    ''' <summary>
    ''' Only stores the form reference. The callback fields stay Nothing until the form assigns
    ''' them.
    ''' </summary>
    Public Sub New(ByRef ownerForm As AlarmForm)
        Me.ownerForm = ownerForm
    End Sub

#Region "初期化・デフォルト値の設定"
    ''' <summary>
    ''' 複製されることが無い場合の初期設定
    ''' </summary>
    ''' <param name="state"></param>
    ''' <remarks></remarks>
    Friend Sub InitRuntimeState(ByRef state As AppState)
        ' crand only chooses the length of state.Nonce below. Next(0, 5) returns 0 to 4, and ReDim
        ' uses that as the upper bound, so the array gets 1 to 5 elements; the element values are
        ' not filled here.
        Dim crand As New Random
        Try
            ' The whole body is inside a Try with an empty Catch. If any assignment fails, the
            ' fields after it keep whatever the caller's structure already held, because state is
            ' ByRef and changes land directly in the caller's value. IsLoading starts True, and no
            ' method in this class sets it back.
            state.IsLoading = True

            state.IsProcessing = False

            state.IsBusy = False
            state.IsLocked = False
            ' SearchTerms starts as a one-element array holding an empty string rather than
            ' Nothing, so element 0 always exists after this call.
            ReDim state.SearchTerms(0)
            state.SearchTerms(0) = ""
            state.IsSearching = False
            state.IsTopmost = False
            state.SearchText = ""
            state.IsSilent = False
            ' The grid base height starts from the form's unregistered-height constant; nothing in
            ' this class changes it afterwards.
            state.GridBaseHeight = AlarmForm.GridHeightUnregistered
            ' Token starts empty; this class does not assign it again.
            state.Token = ""
            ' ランダムなバイト配列を作成する
            ReDim state.Nonce(crand.Next(0, 5))
            ' 保存先ファイルパス
            state.EnvFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & System.IO.Path.DirectorySeparatorChar & Application.ProductName & System.IO.Path.DirectorySeparatorChar & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "Env.dat"
            ' IsMultiLine and IsTwoColumn describe the format of the alarm list. FillGridFromText
            ' overwrites both when it reads a list, so these False values only hold until a list
            ' is loaded.
            state.IsMultiLine = False
            state.IsTwoColumn = False

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' 該当設定においてデフォルト値が必要な場合の設定
    ''' </summary>
    ''' <param name="settings"></param>
    ''' <remarks></remarks>
    Friend Sub InitDefaultSettings(ByRef settings As AppSettings)
        ' Gives each stored field a fixed default. ParseSettings calls this first, so any key
        ' missing from a saved map keeps these values, and calls it again from its Catch to
        ' discard a partial load. AppSettings is a structure, so only the ByRef parameter lets the
        ' values reach the caller. The default CSV path is the user's Documents folder, then the
        ' executable name without extension, today's date as eight digits (yyyyMMdd) and ".csv".
        ' The default threshold date uses the current culture's short date format.
        Try
            settings.FilterEnable = False
            ' Windows起動時に本プログラムも起動する
            settings.StartUpFlag = True
            ' アラームの音
            settings.AlarmSoundId = 1
            ' 複数の利用者に対応
            settings.MultiProcFlag = False
            ' The default of 1 equals the floor ParseSettings enforces, so a saved 0 or a negative
            ' value loads as this same 1.
            settings.AlarmFrequency = 1
            ' Empty search text rather than Nothing matters: BuildSettingsMap calls ToString on
            ' this field, and on Nothing that call throws, leaving the map empty.
            settings.AlarmNameSearchText = ""
            ' Off by default; BuildSettingsMap stores it as RumblingAlarmSearchFlg and
            ' ParseSettings reads it back under that name.
            settings.RumblingAlarmSearchFlag = False
            ' 起動時の幅
            settings.FormWidth = AlarmForm.MinimumFormWidth
            ' 起動時の高さ
            settings.FormHeight = AlarmForm.MinimumFormHeight
            ' 列任意１項目の見出し
            settings.ColumnAny1Name = My.Forms.AlarmForm.Messages.DecodeText(AlarmForm.EncodedColumnCaption, True)
            ' ステータス「未完了」のアラームを出力対象にする
            settings.OutputCsvTargetEnable = False
            ' ステータス「完了」のアラームを出力対象にする
            settings.OutputCsvTargetDone = True
            ' ステータス「無効」のアラームを出力対象にする
            settings.OutputCsvTargetDisable = True
            ' 設定日付が指定日以前のアラームを出力対象にする
            settings.OutputCsvTargetDate = False
            ' CSVファイル出力の日付
            settings.OutputCsvTargetDateText = Now.ToShortDateString
            ' 出力するCSVファイルの項目区切りをカンマにする
            settings.OutputCsvDelimiterComma = True
            ' 出力するCSVファイルの項目区切りをタブにする
            settings.OutputCsvDelimiterTab = False
            ' アラーム名の改行とタブを変換する
            settings.OutputCsvConvCode = True
            ' 日付を文字列として出力する
            settings.OutputCsvDateToText = False
            ' 出力するCSVファイルの最後にアラーム名を出力する
            settings.OutputCsvLastColumn = False
            ' 出力するCSVファイルパス
            ' Windowsの「マイドキュメント」を取得する
            settings.OutputCsvFilePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) &
                    System.IO.Path.DirectorySeparatorChar &
                    System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) &
                    Now.ToString("yyyyMMdd") & ".csv"
            ' 製品登録のシリアル
            settings.SerialId = ""
            ' Serial fields start empty. BuildSettingsMap writes them unencoded, and ParseSettings
            ' passes them through HtmlDecode when reading them back.
            settings.SerialPs = ""
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "辞書(Dictionary)操作"
    ''' <summary>
    ''' 設定内容を複製する
    ''' </summary>
    ''' <param name="source">複製元の設定</param>
    ''' <param name="target">複製先の設定</param>
    ''' <remarks></remarks>
    Friend Sub CopySettings(source As AppSettings, ByRef target As AppSettings)
        ' Copies each field from source into target one by one. target is ByRef because
        ' AppSettings is a structure, so a ByVal copy would be discarded on return. A field added
        ' to AppSettings has to be added here, and also in InitDefaultSettings, BuildSettingsMap
        ' and ParseSettings, if it should survive copying and saving.
        Try
            '========================================
            '一般設定・動作

            target.FilterEnable = source.FilterEnable

            ' General behaviour flags and numbers are copied as plain values; nothing is clamped
            ' or checked on the way.
            target.StartUpFlag = source.StartUpFlag

            target.AlarmSoundId = source.AlarmSoundId
            target.MultiProcFlag = source.MultiProcFlag

            target.AlarmFrequency = source.AlarmFrequency

            target.AlarmNameSearchText = source.AlarmNameSearchText

            target.RumblingAlarmSearchFlag = source.RumblingAlarmSearchFlag

            target.FormWidth = source.FormWidth
            target.FormHeight = source.FormHeight

            target.ColumnAny1Name = source.ColumnAny1Name

            '========================================

            '出力するCSVファイルの設定
            target.OutputCsvTargetEnable = source.OutputCsvTargetEnable
            target.OutputCsvTargetDone = source.OutputCsvTargetDone
            target.OutputCsvTargetDisable = source.OutputCsvTargetDisable
            target.OutputCsvTargetDate = source.OutputCsvTargetDate
            target.OutputCsvTargetDateText = source.OutputCsvTargetDateText
            target.OutputCsvDelimiterComma = source.OutputCsvDelimiterComma
            target.OutputCsvDelimiterTab = source.OutputCsvDelimiterTab
            target.OutputCsvConvCode = source.OutputCsvConvCode
            target.OutputCsvDateToText = source.OutputCsvDateToText
            target.OutputCsvLastColumn = source.OutputCsvLastColumn
            target.OutputCsvFilePath = source.OutputCsvFilePath
            ' Registration serials are copied together with the CSV settings, so a copied settings
            ' object carries the same registration.
            target.SerialId = source.SerialId
            target.SerialPs = source.SerialPs
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 辞書(Dictionary)に設定内容を持つ
    ''' </summary>
    ''' <param name="settings">現在の設定が入っているオブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function BuildSettingsMap(settings As AppSettings) As Dictionary(Of String, String)
        '戻り値
        Dim map As New Dictionary(Of String, String)()

        ' Each key is a type prefix and a name joined by a comma. ParseSettings ignores the prefix
        ' and uses only the name, so renaming a name here breaks loading of that value.
        ' Dictionary.Add throws on a duplicate key, which would empty the map through the Catch,
        ' so each name must stay unique.
        Try
            Dim formatter As SettingsFormatter = Me.ownerForm.Formatter

            ' Software holds the product name. ParseSettings throws away the whole map when this
            ' value differs from the running product's name.
            map.Add("ST,Software", Application.ProductName)

            '設定ファイルのバージョンを追加
            map.Add("ST,Version", Application.ProductVersion)

            ' Booleans go through the owner form's formatter. ParseSettings reverses this with
            ' StringToBool after HTML-decoding the value.
            map.Add("BL,FilterEnable", formatter.BoolToString(settings.FilterEnable))

            map.Add("BL,StartUpFlg", formatter.BoolToString(settings.StartUpFlag))

            ' Integers are written with ToString. ParseSettings reads them back with IsNumeric and
            ' CInt and applies its own lower bounds.
            map.Add("IN,AlarmSe", settings.AlarmSoundId.ToString())
            map.Add("BL,MultiProcFlg", formatter.BoolToString(settings.MultiProcFlag))

            map.Add("IN,AlarmFrequency", settings.AlarmFrequency.ToString())

            ' Free text goes through EncodeText of the default form instance with True as the
            ' second argument. ParseSettings reads it back with DecodeText using the same True, so
            ' both sides must change together.
            map.Add("ST,AlarmNameSearchAvgs", My.Forms.AlarmForm.Messages.EncodeText(settings.AlarmNameSearchText.ToString(), True))
            map.Add("BL,RumblingAlarmSearchFlg", formatter.BoolToString(settings.RumblingAlarmSearchFlag))

            ' Width and height carry a BL prefix even though they are integers. Only the name
            ' after the comma matters, and ParseSettings parses these two as numbers.
            map.Add("BL,FormWidth", settings.FormWidth.ToString())
            map.Add("BL,FormHeight", settings.FormHeight.ToString())

            map.Add("ST,colAny1", My.Forms.AlarmForm.Messages.EncodeText(settings.ColumnAny1Name, True))

            map.Add("BL,OutPutCSVTargetEnable", formatter.BoolToString(settings.OutputCsvTargetEnable))
            map.Add("BL,OutPutCSVTargetDone", formatter.BoolToString(settings.OutputCsvTargetDone))
            map.Add("BL,OutPutCSVTargetDisable", formatter.BoolToString(settings.OutputCsvTargetDisable))
            map.Add("BL,OutPutCSVTargetDate", formatter.BoolToString(settings.OutputCsvTargetDate))
            ' The threshold date text and the file path are HTML-encoded here and HTML-decoded on
            ' load, so characters such as & or < come back unchanged.
            map.Add("ST,OutPutCSVTargetDateCal", WebUtility.HtmlEncode(settings.OutputCsvTargetDateText))
            map.Add("BL,OutPutCSVDelimiterComma", formatter.BoolToString(settings.OutputCsvDelimiterComma))
            map.Add("BL,OutPutCSVDelimiterTab", formatter.BoolToString(settings.OutputCsvDelimiterTab))
            map.Add("BL,OutPutCSVConvCode", formatter.BoolToString(settings.OutputCsvConvCode))
            map.Add("BL,OutPutCSVDateToText", formatter.BoolToString(settings.OutputCsvDateToText))
            map.Add("BL,OutPutCSVLastColumn", formatter.BoolToString(settings.OutputCsvLastColumn))

            map.Add("ST,OutPutCSVFilePath", WebUtility.HtmlEncode(settings.OutputCsvFilePath))
            ' Serials are written as they are, but on load they pass through HtmlDecode like the
            ' encoded values.
            map.Add("ST,SerialID", settings.SerialId)
            map.Add("ST,SerialPS", settings.SerialPs)

            ' CHECKNCD has no comma, so ParseSettings skips it. Its value 99 is not read anywhere
            ' in this class.
            map.Add(CheckNcdKey, "99")
            ' Clearing the local only drops this method's reference to the form's formatter.
            formatter = Nothing
        Catch ex As Exception
            'Dictionaryの値を全て削除する
            map.Clear()
        End Try
        ' On any exception the Catch clears the map, so callers get either every entry or none; an
        ' empty map is the failure signal.
        Return map
    End Function

    ''' <summary>
    ''' Dictionaryを設定として適用
    ''' </summary>
    ''' <param name="settingsMap"></param>
    ''' <remarks></remarks>
    Friend Function ParseSettings(settingsMap As Dictionary(Of String, String)) As AppSettings
        ' A structure variable set to Nothing holds default field values (False, 0, Nothing).
        ' InitDefaultSettings then fills every stored field before any key is applied.
        Dim settings As AppSettings = Nothing
        ' The initial two-element array is only a placeholder; Split replaces it for every key
        ' that contains a comma.
        Dim parts As String() = New String(1) {}
        Try
            ' デフォルト値を設定する
            InitDefaultSettings(settings)

            Dim formatter As SettingsFormatter = Me.ownerForm.Formatter
            Dim decoded As String
            ' Entries are read in the dictionary's order. The Software check can therefore come
            ' after other fields were already applied, but the throw still discards them, because
            ' the Catch applies the defaults again.
            For Each p As KeyValuePair(Of String, String) In settingsMap
                Dim key As String = p.Key ' イテレータ回るたびに新しく宣言する
                ' Keys without a comma, such as CHECKNCD, are skipped before Split, so parts
                ' always has at least two elements when parts(1) is read.
                If key.IndexOf(",") < 0 Then Continue For
                parts = key.Split(","c)
                ' Only the text between the first and second comma is used: "BL,FormWidth" splits
                ' into {"BL", "FormWidth"}. Names that match no Case, including the empty name
                ' from "BL,", are silently ignored.
                Dim name As String = parts(1)
                Select Case name
                    Case "Software" '''' 一般設定・動作
                        '' 設定名が一致しなければ読み込まない
                        If Not p.Value = Application.ProductName Then
                            ' This throw jumps to the Catch, which sets defaults again, so a map
                            ' from another product loads nothing. A map with no Software key is
                            ' not checked at all.
                            Throw New ApplicationException("異なるソフトウェアの設定ファイルです。")
                        End If

                    Case "Version" ''Dictionaryの処理には直接反映しないはずなので空で
                        ' Version is not applied to any setting; Continue For moves straight to
                        ' the next entry.
                        Continue For

                    ' Boolean entries are HTML-decoded and then parsed by the formatter. What an
                    ' unrecognised text turns into depends on StringToBool.
                    Case "FilterEnable"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.FilterEnable = formatter.StringToBool(decoded)

                    Case "StartUpFlg"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.StartUpFlag = formatter.StringToBool(decoded)

                    ' Empty or non-numeric text keeps the default 1. IsNumeric accepts decimals
                    ' and CInt rounds them, so "2.6" loads as 3. A number too large for Integer
                    ' makes CInt throw, and then every setting falls back to its default. Negative
                    ' values become 1, but 0 is kept, and PlaySound plays nothing for 0.
                    Case "AlarmSe"
                        If Not String.IsNullOrEmpty(p.Value) Then
                            '数値以外は読まない
                            If IsNumeric(p.Value) Then
                                settings.AlarmSoundId = CInt(p.Value)
                                If settings.AlarmSoundId < 0 Then
                                    settings.AlarmSoundId = 1
                                End If
                            End If
                        End If

                    Case "MultiProcFlg"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.MultiProcFlag = formatter.StringToBool(decoded)

                    ' Parsed the same way as AlarmSe, but with a floor of 1, so both "0" and "-3"
                    ' load as 1.
                    Case "AlarmFrequency"
                        If Not String.IsNullOrEmpty(p.Value) Then
                            '数値以外は読まない
                            If IsNumeric(p.Value) Then
                                settings.AlarmFrequency = CInt(p.Value)
                                If settings.AlarmFrequency < 1 Then
                                    settings.AlarmFrequency = 1
                                End If
                            End If
                        End If

                    ' The decoded search text is cut to room for MaxSearchTerms terms, each up to
                    ' MaxAlarmNameLength characters plus the length of QuotedTabSeparator. Left
                    ' returns shorter text unchanged.
                    Case "AlarmNameSearchAvgs"
                        decoded = My.Forms.AlarmForm.Messages.DecodeText(p.Value, True)
                        settings.AlarmNameSearchText = Left(decoded, (AlarmForm.MaxAlarmNameLength + AlarmForm.QuotedTabSeparator.Length) * AlarmForm.MaxSearchTerms)

                    Case "RumblingAlarmSearchFlg"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.RumblingAlarmSearchFlag = formatter.StringToBool(decoded)

                    ' Width below MinimumFormWidth is raised to it; no upper bound is applied
                    ' here. Height below follows the same rule with MinimumFormHeight.
                    Case "FormWidth"
                        If Not String.IsNullOrEmpty(p.Value) Then
                            '数値以外は読まない
                            If IsNumeric(p.Value) Then
                                settings.FormWidth = CInt(p.Value)
                                If settings.FormWidth < AlarmForm.MinimumFormWidth Then
                                    settings.FormWidth = AlarmForm.MinimumFormWidth
                                End If
                            End If
                        End If

                    Case "FormHeight"
                        If Not String.IsNullOrEmpty(p.Value) Then
                            '数値以外は読まない
                            If IsNumeric(p.Value) Then
                                settings.FormHeight = CInt(p.Value)
                                If settings.FormHeight < AlarmForm.MinimumFormHeight Then
                                    settings.FormHeight = AlarmForm.MinimumFormHeight
                                End If
                            End If
                        End If

                    ' The caption is decoded and cut to 8 characters, so a decoded "ABCDEFGHIJ"
                    ' loads as "ABCDEFGH".
                    Case "colAny1"
                        decoded = My.Forms.AlarmForm.Messages.DecodeText(p.Value, True)
                        '列任意１の項目見出し
                        settings.ColumnAny1Name = Left(decoded, 8)

                    Case "OutPutCSVTargetEnable"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvTargetEnable = formatter.StringToBool(decoded)

                    Case "OutPutCSVTargetDone"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvTargetDone = formatter.StringToBool(decoded)

                    Case "OutPutCSVTargetDisable"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvTargetDisable = formatter.StringToBool(decoded)

                    Case "OutPutCSVTargetDate"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvTargetDate = formatter.StringToBool(decoded)

                    ' The threshold date stays text after HTML-decoding; it is not checked as a
                    ' date here.
                    Case "OutPutCSVTargetDateCal"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvTargetDateText = decoded

                    Case "OutPutCSVDelimiterComma"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvDelimiterComma = formatter.StringToBool(decoded)

                    Case "OutPutCSVDelimiterTab"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvDelimiterTab = formatter.StringToBool(decoded)

                    Case "OutPutCSVConvCode"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvConvCode = formatter.StringToBool(decoded)

                    Case "OutPutCSVDateToText"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvDateToText = formatter.StringToBool(decoded)

                    Case "OutPutCSVLastColumn"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvLastColumn = formatter.StringToBool(decoded)

                    ' The CSV path is HTML-decoded and stored as given; it is not checked as a
                    ' path here.
                    Case "OutPutCSVFilePath"
                        decoded = WebUtility.HtmlDecode(p.Value)
                        settings.OutputCsvFilePath = decoded

                    ' Serial values are HTML-decoded even though BuildSettingsMap writes them
                    ' without encoding.
                    Case "SerialID"
                        decoded = WebUtility.HtmlDecode(p.Value)

                        settings.SerialId = decoded

                    Case "SerialPS"
                        decoded = WebUtility.HtmlDecode(p.Value)

                        settings.SerialPs = decoded

                End Select

            Next p
            formatter = Nothing
        Catch ex As Exception
            ' 設定が読み込めなかった場合は全て初期値を設定する
            InitDefaultSettings(settings)
        End Try
        ' The structure is returned even after a Catch. In that case it holds the values
        ' InitDefaultSettings sets.
        Return settings
    End Function
#End Region

#Region "アラーム処理"
    ''' <summary>
    ''' 繰り返しの種類を数値にする[一回限り:1][毎日:2][毎週:3][毎月:4][毎年:5][カスタム:6]
    ''' </summary>
    ''' <param name="frequency"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetRecurrenceCode(frequency As String) As Integer
        ' Matches the exact Japanese texts in RecurrenceLabels. Any other text, for example one
        ' with extra spaces or an English word, falls to Case Else and returns OneTime (1), so an
        ' unknown cycle acts as a one-time alarm in IsAlarmDue and ComputeNextAlarmDate.
        Dim code As Integer
        Try
            Select Case frequency
                Case RecurrenceLabels.OneTimeLabel
                    code = RecurrenceCode.OneTime
                Case RecurrenceLabels.DailyLabel
                    code = RecurrenceCode.Daily
                Case RecurrenceLabels.WeeklyLabel
                    code = RecurrenceCode.Weekly
                Case RecurrenceLabels.MonthlyLabel
                    code = RecurrenceCode.Monthly
                Case RecurrenceLabels.YearlyLabel
                    code = RecurrenceCode.Yearly
                Case RecurrenceLabels.CustomLabel
                    code = RecurrenceCode.Custom
                Case Else
                    'ありえない状態ではあるが、エラーで返すより選択されていない状態にして、エラーを適宜検知できる方が良い
                    code = RecurrenceCode.OneTime
            End Select
        Catch ex As Exception
        End Try
        Return code
    End Function

    ''' <summary>
    ''' ステータスの種類を数値にする[未完了:1][完了:2][無効:3]
    ''' </summary>
    ''' <param name="status"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetStatusCode(status As String) As Integer
        ' Returns 1, 2 or 3 for incomplete, completed and disabled by borrowing the RecurrenceCode
        ' members whose values are 1, 2 and 3. IsAlarmDue and ComputeNextAlarmDate compare the
        ' result with those literal numbers. Any other text, including an empty string, gives 3,
        ' so an unrecognised status is never due and is never rolled forward.
        Dim code As Integer
        Try
            Select Case status
                Case StatusLabels.IncompleteLabel
                    code = RecurrenceCode.OneTime
                Case StatusLabels.CompletedLabel
                    code = RecurrenceCode.Daily
                Case StatusLabels.DisabledLabel
                    code = RecurrenceCode.Weekly
                Case Else
                    code = RecurrenceCode.Weekly
            End Select
        Catch ex As Exception
        End Try
        Return code
    End Function

    ''' <summary>
    ''' アラームリストをDataGridViewに流し込む。
    ''' </summary>
    ''' <param name="grid">参照したい先</param>
    ''' <param name="listText">保存されているアラームリスト</param>
    ''' <param name="state">ファイル読み込み用フラグ</param>
    ''' <remarks></remarks>
    Friend Sub FillGridFromText(ByRef grid As DataGridView,
                                listText As String, ByRef state As AppState)
        ' Adds rows after whatever the grid already holds; nothing is cleared first. The format is
        ' detected from the first line ending, then each line becomes a row and each tab-separated
        ' field becomes a text cell.
        Try
            Dim lines As String() = {}
            Dim decoded As String = ""
            Dim row As DataGridViewRow
            Dim cell As DataGridViewTextBoxCell
            Dim count As Integer = 0 '配列の数
            ' If the character before the first line feed is a carriage return, the text counts as
            ' CRLF-separated and its names are decoded. Otherwise it counts as LF-only and is
            ' marked multi-line. The text must have a line feed after its first character: with
            ' none, IndexOf gives -1, Substring receives -2 and throws, and the Catch leaves the
            ' grid untouched.
            If listText.Substring(listText.IndexOf(vbLf) - 1, 1) = vbCr Then
                state.IsMultiLine = False
                lines = Split(listText, vbCrLf)
                ' Only the first line's field count picks the layout. Exactly 8 fields means the
                ' current layout, fewer means the older layout handled at j = 5, and more than 8
                ' leaves IsTwoColumn at its earlier value.
                count = Split(lines(0), vbTab).Count
                '旧式版との互換性
                If count = 8 Then
                    state.IsTwoColumn = False
                ElseIf count < 8 Then
                    state.IsTwoColumn = True 'ファイル互換対応
                End If
            Else
                state.IsMultiLine = True
                state.IsTwoColumn = True 'ファイル互換対応
                ' LF-only text is always read with the older layout.
                lines = Split(listText, vbLf)
            End If
            count = lines.Count
            ' The loop stops at count - 2 because it expects the text to end with a separator,
            ' which makes Split leave an empty last element. For example, "a" CRLF "b" CRLF splits
            ' into three elements and gives rows for the first two.
            For i As Integer = 0 To count - 2
                ' At most MaxAlarmCount rows are added; later lines are ignored.
                If i > AlarmForm.MaxAlarmCount - 1 Then
                    Exit For
                End If
                Dim fields As String() = lines(i).Split(ControlChars.Tab)
                row = New DataGridViewRow()

                For j As Integer = 0 To fields.Count - 1
                    cell = New DataGridViewTextBoxCell()

                    ' The name is decoded only in CRLF text; LF-only text keeps the raw field. In
                    ' both cases it is cut to MaxAlarmNameLength characters.
                    If j = 0 Then
                        If state.IsMultiLine Then
                            cell.Value = Left(fields(j), AlarmForm.MaxAlarmNameLength)
                        Else
                            decoded = My.Forms.AlarmForm.Messages.DecodeText(fields(j), True)
                            cell.Value = Left(decoded, AlarmForm.MaxAlarmNameLength)
                        End If
                    ElseIf j = 5 Then
                        ' In the older layout, two empty cells are inserted before field 5, which
                        ' shifts it and every later field two columns to the right. A 6-field line
                        ' therefore gives 8 cells: fields 0 to 4, two blanks, then field 5 left
                        ' raw. In the current layout, field 5 is decoded instead.
                        If state.IsTwoColumn Then
                            '列数が合っていないので空の列を補う
                            cell = New DataGridViewTextBoxCell()
                            cell.Value = ""
                            row.Cells.Add(cell)
                            cell = New DataGridViewTextBoxCell()
                            cell.Value = ""
                            row.Cells.Add(cell)
                            cell = New DataGridViewTextBoxCell()
                            cell.Value = fields(j)
                        Else
                            cell.Value = My.Forms.AlarmForm.Messages.DecodeText(fields(j), True)
                        End If
                    ElseIf j = 6 Then
                        ' Field 6 is always decoded. Every other field is stored as raw text.
                        cell.Value = My.Forms.AlarmForm.Messages.DecodeText(fields(j), True)
                    Else
                        cell.Value = fields(j)
                    End If
                    row.Cells.Add(cell)

                Next
                ' The row is built cell by cell and not from the grid's row template, so its cell
                ' count follows the line's field count plus any padding.
                grid.Rows.Add(row)
            Next i

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' アラームリストより該当行が鳴動対象かをブーリアンで表す
    ''' </summary>
    ''' <param name="alarmDate"></param>
    ''' <param name="frequency"></param>
    ''' <param name="status"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsAlarmDue(alarmDate As String, frequency As String, status As String) As Boolean
        ' Returns False unless a rule below sets True. An unparseable date makes Date.Parse throw,
        ' and the Catch returns that False. Only status codes 1 and 2 can be due; disabled and
        ' unrecognised statuses fall through the Select.
        Try
            ' 初期値であってよい
            IsAlarmDue = False
            ' Date.Parse uses the current culture. A date-only string gives midnight, so
            ' subtracting Now.Date measures whole days.
            Dim baseDate As Date = Date.Parse(alarmDate)

            Select Case GetStatusCode(status)

                ' An incomplete alarm is due on its set date and on every day after it; one set
                ' for tomorrow is not due yet.
                Case 1
                    '未完了
                    If baseDate - Now.Date <= New TimeSpan(0, 0, 0, 0) Then
                        IsAlarmDue = True
                    Else
                        IsAlarmDue = False
                    End If

                ' Completed alarms are only examined when the set date is strictly before today,
                ' so one set today is not due here. A recurring one is due again once a whole cycle
                ' has passed since that date.
                Case 2
                    '完了
                    '１サイクルとは則ち繰り返しであり、繰り返し一日であれば翌日でよろし
                    '繰り返し一週間であれば変動した翌週が繰り返しである
                    '繰り返し一ヶ月であれば変動した翌月が繰り返しである
                    '繰り返し一年であれば変動した翌年が繰り返しである
                    If baseDate - Now.Date < New TimeSpan(0, 0, 0, 0) Then
                        ' Daily needs the date at least one day back, which the outer check
                        ' already ensures, so any past date is due. Weekly needs at least seven
                        ' days: set six days ago is not due, set seven days ago is. One-time and
                        ' custom completed alarms never become due here.
                        Select Case GetRecurrenceCode(frequency)
                            Case RecurrenceCode.Daily
                                If baseDate - Now.Date <= New TimeSpan(-1, 0, 0, 0) Then
                                    IsAlarmDue = True
                                End If
                            Case RecurrenceCode.Weekly
                                If baseDate - Now.Date <= New TimeSpan(-7, 0, 0, 0) Then
                                    IsAlarmDue = True
                                End If
                            Case RecurrenceCode.Monthly
                                ' Monthly and yearly compare with today moved back one calendar
                                ' month or year, so month lengths and leap days follow
                                ' Date.AddMonths and Date.AddYears.
                                If baseDate <= Now.Date.AddMonths(-1) Then
                                    IsAlarmDue = True
                                End If
                            Case RecurrenceCode.Yearly
                                If baseDate <= Now.Date.AddYears(-1) Then
                                    IsAlarmDue = True
                                End If
                        End Select
                    Else
                        IsAlarmDue = False 'フィルター対象外
                    End If

            End Select
        Catch ex As Exception
            ' 初期値であってよい
        End Try
        ' The function-name variable carries the result, so the False set at the start survives
        ' any exception.
        Return IsAlarmDue
    End Function

    ''' <summary>
    ''' 現在日付やステータスによって次のリピートを求める
    ''' </summary>
    ''' <param name="alarmDate"></param>
    ''' <param name="frequency"></param>
    ''' <param name="status"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' [引数]
    ''' 設定日付
    ''' 設定周期(ここがキー)
    ''' ステータス[未完了][完了][無効]
    ''' </remarks>
    Friend Function ComputeNextAlarmDate(alarmDate As String, frequency As String, status As String) As DateStatusPair
        ' result starts as the unchanged inputs. A parse failure, a one-time or custom cycle, or
        ' an unrecognised cycle returns them exactly as given.
        Dim result As DateStatusPair
        result.Date = alarmDate
        result.Status = status

        Try
            ' baseDate is parsed but the value that moves forward is nextDate; both fail together
            ' on bad input and land in the Catch.
            Dim baseDate As Date = Date.Parse(alarmDate)
            Dim nextDate As Date = Date.Parse(alarmDate)

            ' Incomplete recurring alarms are moved forward only as far as still leaves them due.
            ' Daily stops at yesterday or later, and weekly within the last seven days. A daily
            ' alarm set five days ago moves to yesterday, and a weekly one set 20 days ago moves
            ' to 6 days ago (minus 20, then minus 13, then minus 6). Dates from yesterday onward
            ' are left alone.
            If GetStatusCode(status) = 1 Then
                Select Case GetRecurrenceCode(frequency)
                    Case RecurrenceCode.Daily
                        ' （１）「設定日付」が、現時点日付以降であれば、当該「設定日付」を選択する。
                        ' （２）「設定日付」が、現時点日付より前であれば、現時点日付を境に大きい「設定日付」となる最小の「設定日付」を求める。
                        Do While nextDate - Now.Date < New TimeSpan(-1, 0, 0, 0)
                            nextDate = nextDate.AddDays(1)
                        Loop
                    Case RecurrenceCode.Weekly
                        Do While nextDate - Now.Date < New TimeSpan(-7, 0, 0, 0)
                            nextDate = nextDate.AddDays(7)
                        Loop
                    ' Monthly and yearly stop once the date is no earlier than one calendar month
                    ' or year before today.
                    Case RecurrenceCode.Monthly
                        Do While nextDate < Now.Date.AddMonths(-1)
                            nextDate = nextDate.AddMonths(1)
                        Loop
                    Case RecurrenceCode.Yearly
                        Do While nextDate < Now.Date.AddYears(-1)
                            nextDate = nextDate.AddYears(1)
                        Loop
                        '想定されるのはnが１の場合のみなのでカスタム等は実装せず
                End Select
            End If

            ' Completed recurring alarms move to the first cycle date strictly after today. A date
            ' already in the future first moves one extra cycle, so a daily alarm set two days
            ' ahead becomes three days ahead. A past date, or today's, moves until it is after
            ' today: a daily one set three days ago becomes tomorrow, and a weekly one set ten
            ' days ago becomes four days ahead.
            If GetStatusCode(status) = 2 Then
                Select Case GetRecurrenceCode(frequency)
                    Case RecurrenceCode.Daily
                        If nextDate - Now.Date > New TimeSpan(0, 0, 0, 0) Then
                            nextDate = nextDate.AddDays(1)
                        End If
                        Do While nextDate - Now.Date <= New TimeSpan(0, 0, 0, 0)
                            nextDate = nextDate.AddDays(1)
                        Loop
                    Case RecurrenceCode.Weekly
                        If nextDate - Now.Date > New TimeSpan(0, 0, 0, 0) Then
                            nextDate = nextDate.AddDays(7)
                        End If
                        Do While nextDate - Now.Date <= New TimeSpan(0, 0, 0, 0)
                            nextDate = nextDate.AddDays(7)
                        Loop
                    Case RecurrenceCode.Monthly
                        If nextDate - Now.Date > New TimeSpan(0, 0, 0, 0) Then
                            nextDate = nextDate.AddMonths(1)
                        End If
                        ' Monthly and yearly steps use calendar arithmetic. AddMonths clamps the
                        ' day to the month's length, so a day-31 date can drop to 30 or less, and
                        ' it stays at that day on later additions.
                        Do While nextDate <= Now.Date
                            nextDate = nextDate.AddMonths(1)
                        Loop
                    Case RecurrenceCode.Yearly
                        If nextDate - Now.Date > New TimeSpan(0, 0, 0, 0) Then
                            nextDate = nextDate.AddYears(1)
                        End If
                        Do While nextDate <= Now.Date
                            nextDate = nextDate.AddYears(1)
                        Loop
                        '想定されるのはnが１の場合のみなのでカスタム等は実装せず
                End Select
            End If

            ' For recurring cycles the moved date is returned in the current culture's short date
            ' format, which may differ from the input text. A completed status becomes incomplete
            ' so the alarm is pending again; other statuses pass through. A disabled alarm is not
            ' moved, but its date is still reformatted.
            Select Case GetRecurrenceCode(frequency)
                Case RecurrenceCode.OneTime
                    result.Date = alarmDate
                    result.Status = status
                Case RecurrenceCode.Daily, RecurrenceCode.Weekly, RecurrenceCode.Monthly, RecurrenceCode.Yearly
                    result.Date = nextDate.ToShortDateString()
                    ' These literals equal StatusLabels.CompletedLabel and
                    ' StatusLabels.IncompleteLabel, so a change to either label must be made here
                    ' too.
                    If status = "完了" Then
                        result.Status = "未完了"
                    Else
                        result.Status = status
                    End If
                Case Else
                    '' 未指定
            End Select

        Catch ex As Exception
            ' 初期値であってよい
        End Try
        Return result
    End Function

    ''' <summary>
    ''' アラームリストより鳴動状態のアラームをカウントする
    ''' </summary>
    ''' <param name="grid">対象のアラームリスト</param>
    ''' <returns>鳴動状態のアラームの数</returns>
    ''' <remarks></remarks>
    Friend Function CountDueAlarms(grid As DataGridView) As Integer
        ' Applies IsAlarmDue to each row's date, cycle and status cells, read through
        ' AlarmColumnIndex. A cell whose Value is Nothing makes ToString throw, which ends the
        ' loop, and the count reached so far is returned.
        Dim dueCount As Int32 = 0
        Try
            For i As Integer = 0 To grid.RowCount - 1
                If IsAlarmDue(grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmDate).Value.ToString, grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmCycle).Value.ToString, grid.Rows(i).Cells(AlarmForm.AlarmColumnIndex.AlarmStatus).Value.ToString) Then
                    dueCount += 1
                End If
            Next
        Catch ex As Exception
        End Try
        Return dueCount
    End Function
#End Region

#Region "音楽と音・画像周り"

    ''' <summary>
    ''' 指定している音源を鳴動させる
    ''' </summary>
    ''' <param name="soundId"></param>
    ''' <remarks></remarks>
    Friend Sub PlaySound(soundId As Integer)
        ' Ids 1 to 4 play the resources se1 to se4. Any other id, such as the 0 that ParseSettings
        ' allows, plays nothing. Background mode returns at once, and starting a new sound through
        ' My.Computer.Audio stops the one still playing.
        Try
            Dim soundStream As System.IO.Stream
            Select Case soundId
                Case 1
                    soundStream = My.Resources.se1
                    My.Computer.Audio.Play(soundStream, AudioPlayMode.Background)
                Case 2
                    soundStream = My.Resources.se2
                    My.Computer.Audio.Play(soundStream, AudioPlayMode.Background)
                Case 3
                    soundStream = My.Resources.se3
                    My.Computer.Audio.Play(soundStream, AudioPlayMode.Background)
                Case 4
                    soundStream = My.Resources.se4
                    My.Computer.Audio.Play(soundStream, AudioPlayMode.Background)
            End Select
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' 鳴動開始
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub InvokeFirstCallback()
        ' Calls the delegate directly. If FirstCallback is still Nothing this throws
        ' NullReferenceException to the caller, because there is no Try here.
        FirstCallback()
    End Sub

    ''' <summary>
    ''' 鳴動終了
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub InvokeSecondCallback()
        ' Calls the delegate directly. If SecondCallback is still Nothing this throws
        ' NullReferenceException to the caller, because there is no Try here.
        SecondCallback()
    End Sub

#Region "メッセージ"

    ''' <summary>
    ''' 受けた数値に対して表示するメッセージを返す
    ''' </summary>
    ''' <param name="code"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetLocalizedMessage(code As Integer) As String
        ' The language comes from the current keyboard input language, not the UI culture. A
        ' Japanese input language selects the first table, and any other selects the English one.
        ' Unknown codes return an empty string.
        Dim message = ""
        If Application.CurrentInputLanguage.Culture.TwoLetterISOLanguageName = "ja" Then
            Select Case code

                Case 0
                    message = "" ' ステータス無し

                Case 1
                    message = "パラメータを指定して実行"

                Case 2
                    message = "管理者として実行"

                Case 3
                    message = "Vectorの公開先ページへ"

                ' アラーム生成

                Case 100
                    message = "アラームの名前（要件）を入力します。"

                Case 101
                    message = "アラームの開始日を設定します。"

                ' アラームの繰り返し

                Case 105
                    ' Codes 105 to 109 follow the recurrence order of RecurrenceCode, from
                    ' one-time through yearly.
                    message = "アラームは設定日のみ鳴動します。"

                Case 106
                    message = "アラームは設定日から毎日鳴動します。"

                Case 107
                    message = "アラームは設定日から毎週鳴動します。"

                Case 108
                    message = "アラームは設定日から毎月鳴動します。"

                Case 109
                    message = "アラームは設定日から毎年鳴動します。"

                ' ステータス

                Case 115
                    ' Codes 115 to 117 describe the three statuses in StatusLabels order:
                    ' incomplete, completed, disabled.
                    message = "アラームは設定日から鳴動します。"

                Case 116
                    message = "アラームは次回の繰り返し日に鳴動します（明日以降）。"

                Case 117
                    message = "アラームは鳴動しません。"

                ' 設定

                Case 118
                    message = "アラーム名の編集画面を表示します。" & Environment.NewLine &
                            "複数行の入力に対応します。"

                Case 120
                    message = "パソコン起動時に自動起動し、" & Environment.NewLine &
                            "通知するものが無ければ自動終了します。"

                Case 125
                    message = "自動起動時に鳴動するアラームがあると" & Environment.NewLine &
                            "再生される音です。"

                Case 126
                    message = "自動起動モードを確認できます。" & Environment.NewLine &
                            "この確認では親ウィンドウは表示したままです。" & Environment.NewLine &
                            "鳴動アラームが無いと表示されません。"

                Case 127
                    message = "アラームリストからステータスが「完了」を削除します。"

                Case 128
                    message = "アラームリストからステータスが「無効」を削除します。"

                Case 129
                    message = "複数のWindowsアカウントで同時使用する際にチェックします。"

                Case 130
                    message = "アラームリストからステータスが「未完了」を削除します。"

                ' 一覧

                Case 140
                    message = "ステータス「未完了」のアラームを出力します。"

                Case 141
                    message = "ステータス「完了」のアラームを出力します。"

                Case 142
                    message = "ステータス「無効」のアラームを出力します。"

                Case 143
                    message = "設定日付が指定日以前のアラームを出力します。"

                Case 144
                    message = "設定日付の閾値を指定します。"

                Case 145
                    message = "項目をカンマで区切ります。"

                Case 146
                    message = "項目をタブで区切ります。"

                Case 147
                    message = "アラーム名の改行を「\n」に、タブを「\t」に変換します。"

                Case 148
                    message = "日付を「""」で括って文字列として出力します。"

                Case 149
                    message = "アラーム名を列の最後に出力します。"

                Case 150
                    message = "CSVファイルの保存先を指定します。"

                Case 151
                    message = "CSV出力を実行します。"

                Case 152
                    message = "何もせずにCSV出力ウィンドウを閉じます。"

                ' Info
                Case 169
                    message = "製品登録用のシリアルを入力します。"

                ' ユーザーコントロールUI

                Case 170
                    message = "アラームリストの末尾に追加します。"

                Case 171
                    message = "選択したアラームの変更内容を" & Environment.NewLine &
                              "アラームリストに反映します。"

                Case 172
                    message = "アラームリストから選択したアラームを削除します。"

                Case 173
                    message = "入力項目をリセットします。" & Environment.NewLine &
                              "アラームリストには影響しません。"

                Case 175
                    message = "アラーム名に対して検索を行うための入力項目です。" & Environment.NewLine &
                              "F2キーを押してる間だけ検索の入れ子状態が確認できます。"

                Case 176
                    message = "アラーム名に対して検索を実行します。" & Environment.NewLine &
                              "リセットを押すまで入れ子（ネスト）になります。"

                Case 177
                    message = "アラーム名の検索をリセットし、" & Environment.NewLine &
                              "アラームリストを再表示します。"

                Case 178
                    message = "ステータスが「未完了」のみ表示します。"

                Case 179
                    message = "鳴動アラームのみ表示します。"

                Case 180
                    message = "アラームリストや設定をファイルに保存して終了します。"

                Case 181
                    message = "前のアラームを参照します。"

                Case 182
                    message = "次のアラームを参照します。"

                Case 183
                    message = "アラームの優先度を入力します。"

                Case 184
                    message = "アラームの[任意1]を入力します。"

                Case 185
                    message = "アラームリストの列名を変更します。"

                Case 186
                    message = "完了した日付を変更します。" & Environment.NewLine &
                              "未来日は未設定になります。" & Environment.NewLine &
                              "ステータス「完了」時に未設定なら今日の日付が入ります。"

                Case 200
                    message = "スタートアップの登録に失敗しました。"

                Case 201
                    message = "スタートアップの削除に失敗しました。"

                Case 202
                    message = "同じアラーム名は追加できません。"

                Case 203
                    message = "これ以上追加できません。"

                Case 204
                    message = "既に存在するアラーム名には変更できません。"

                Case 205
                    message = "処理対象の設定[アラーム名]が見つかりません。"

                Case 206
                    message = "二重起動できません。"

                Case 207
                    message = "選択しているアラームと異なるアラームを処理します。"

                Case 208
                    message = "アラームリストからステータス「完了」を削除しますか？"

                Case 209
                    message = "別の機能が処理中です。"

                Case 210
                    message = "アラームリストからステータス「無効」を削除しますか？"

                Case 211
                    message = "同じファイル名が存在します。上書きしますか？"

                Case 212
                    message = "これ以上検索を入れ子にできません。リセットしてください。"

                Case 213
                    message = "アラームリストからステータス「未完了」を削除しますか？"

                ' 書込み・読込みエラー
                Case 300
                    message = "設定ファイルの書込みに失敗しました。"

                Case 301
                    message = "設定ファイルの読込みに失敗しました。"

                Case 302
                    message = "製品登録に失敗しました。"

                Case 303
                    message = "アラーム設定リストの保存に失敗しました。"

                Case 304
                    message = "ファイルの書込みに失敗しました。"

                Case 305
                    message = "ファイルの読込みに失敗しました。"

                Case 400
                    message = "このソフトウェアを強制終了しますか？"

                Case 500
                    message = "ファイルに出力しました。"

                Case 777
                    message = "ありがとうございます！"

                Case Else
                    message = ""
            End Select
        Else
            'en
            Select Case code

                ' The English table has the same codes as the Japanese one except 3, which has no
                ' entry here. Outside a Japanese input language, code 3 therefore returns an empty
                ' string.
                Case 0
                    message = "" ' ステータス無し

                Case 1
                    message = "Execute with a parameter."

                Case 2
                    message = "Performs as an administrator."

                ' アラーム生成

                Case 100
                    message = "Enter a label (task name) for the alarm."

                Case 101
                    message = "Set the alarm date."

                ' アラームの繰り返し

                Case 105
                    message = "The alarm will notify you on the alarm date."

                Case 106
                    message = "Notify every day after the alarm date."

                Case 107
                    message = "Notify every week after the alarm date."

                Case 108
                    message = "Notify every month after the alarm date."

                Case 109
                    message = "Notify every year after the alarm date."

                ' ステータス

                Case 115
                    message =
                        "Incomplete:" & Environment.NewLine &
                        "The alarm will notify you after the alarm date."

                Case 116
                    message =
                        "Completion:" & Environment.NewLine &
                        "The alarm will notify you" & Environment.NewLine &
                        "on the next recurring date (after tomorrow)."

                Case 117
                    message =
                        "invalid:" & Environment.NewLine &
                        "No alarm notification."

                ' 設定

                Case 118
                    message = "Displays the edit screen for the Alarm name." & Environment.NewLine &
                           "Supports multi-line input."

                Case 120
                    message = "Register for start-up." & Environment.NewLine &
                           "(Automatically ends if there is no notification)"

                Case 125
                    message = "This is the type of sound that sounds" & Environment.NewLine &
                            "when the alarm is displayed."

                Case 126
                    message = "Check startup boot." & Environment.NewLine &
                           "Only in this case the parent window does not auto-close." & Environment.NewLine &
                           "It will not be displayed if there is no corresponding ""ringing alarm""."

                Case 127
                    message = "Removes the completed status from the alarm list."

                Case 128
                    message = "Removes the disabled status from the alarm list."

                Case 129
                    message = "Turn it on when using" & Environment.NewLine &
                            "from multiple Windows accounts at the same time."

                Case 130
                    message = "Removes the incomplete status from the alarm list."

                ' 一覧

                Case 140
                    message = "Outputs an alarm with status ""incomplete""."

                Case 141
                    message = "Outputs an alarm with status ""complete""."

                Case 142
                    message = "Outputs an alarm with status ""disabled""."

                Case 143
                    message = "Outputs alarms whose set date is before the specified date."

                Case 144
                    message = "Specify the threshold for ""set date""."

                Case 145
                    message = "Separate items with commas."

                Case 146
                    message = "Separate items with tab."

                Case 147
                    message = "Replaces newlines with ""\n"" and tabs with ""\t""" & Environment.NewLine &
                            "in the alarm name."

                Case 148
                    message = "Output the date enclosed in double quotation marks."

                Case 149
                    message = "Output the alarm name at the end of the column."

                Case 150
                    message = "Specify where to save the CSV file."

                Case 151
                    message = "Execute CSV output."

                Case 152
                    message = "Close the CSV output window without doing anything."

                ' Info
                Case 169
                    message = "Enter the serial for product registration."

                ' ユーザーコントロールUI

                Case 170
                    message = "Add to the end of the list."

                Case 171
                    message = "Reflects changes to the selected alarm in the list."

                Case 172
                    message = "Removes the selected alarm from the list."

                Case 173
                    message = "Reset input items." & Environment.NewLine &
                            "It does not affect the alarm list."

                Case 175
                    message = "Input item for searching against the alarm name." & Environment.NewLine &
                            "You can check the status of the search only while pressing the F2 key."

                Case 176
                    message = "Search for an alarm name." & Environment.NewLine &
                            "It will nest until you press reset."

                Case 177
                    message = "Resets the alarm name search" & Environment.NewLine &
                            "and refreshes the alarm list."

                Case 178
                    message = "Shows only data with a status of Incomplete."

                Case 179
                    message = "Only ringing alarms are displayed in the list."

                Case 180
                    message = "Save the list and settings to a file" & Environment.NewLine &
                            "and exit the software."

                Case 181
                    message = "Shows the previous alarm."

                Case 182
                    message = "Shows the next alarm."

                Case 183
                    message = "Enter the alarm priority."

                Case 184
                    message = "Enter the person in charge of the alarm."

                Case 185
                    message = "Rename a specific column."

                Case 186
                    message = "Change the completed date." & Environment.NewLine &
                            "Future dates will be treated as unset." & Environment.NewLine &
                            "If the status is ""Completed"" and it is not set, today's date will be set."

                Case 200
                    message = "Registration to the start-up failed."

                Case 201
                    message = "Failed to delete the start-up."

                Case 202
                    message = "The same alarm name cannot be added."

                Case 203
                    message = "No more can be added."

                Case 204
                    message = "The same alarm name cannot be changed."

                Case 205
                    message = "Target alarm name not found."

                Case 206
                    message = "The same software is running."

                Case 207
                    message = "Process an alarm that is different" & Environment.NewLine &
                            "from the selected alarm."

                Case 208
                    message = "Are you sure you want to delete the alarms with status completed?"

                Case 209
                    message = "Another function is processing."

                Case 210
                    message = "Are you sure you want to delete the alarms with status disabled?"

                Case 211
                    message = "The same file name exists. Do you want to overwrite?"

                Case 212
                    message = "You cannot nest search operations any further. Please reset."

                Case 213
                    message = "Are you sure you want to delete the alarms with status incomplete?"

                Case 300
                    message = "Writing the configuration file failed."

                Case 301
                    message = "Reading the configuration file failed."

                Case 302
                    message = "Product registration failed."

                Case 303
                    message = "Failed to save the alarm setting list."

                Case 304
                    message = "File write failed."

                Case 305
                    message = "File read failed."

                Case 400
                    message = "Do you want to force quit this software?"

                Case 500
                    message = "Output to a file."

                Case 777
                    message = "Thank you."

                Case Else
                    message = ""

            End Select

        End If
        Return message
    End Function
#End Region

    ''' <summary>
    ''' The exact texts GetRecurrenceCode matches. Changing one changes which cycle texts are
    ''' recognised, and any unmatched text counts as one-time.
    ''' </summary>
    Friend Class RecurrenceLabels
        Public Const OneTimeLabel As String = "一回限り"
        Public Const DailyLabel As String = "毎日"
        Public Const WeeklyLabel As String = "毎週"
        Public Const MonthlyLabel As String = "毎月"
        Public Const YearlyLabel As String = "毎年"
        Public Const CustomLabel As String = "カスタム"
    End Class

    ''' <summary>
    ''' The texts GetStatusCode matches. ComputeNextAlarmDate also compares against the completed
    ''' and incomplete texts as literals, so a renamed label must be changed there too.
    ''' </summary>
    Friend Class StatusLabels
        Public Const IncompleteLabel As String = "未完了"
        Public Const CompletedLabel As String = "完了"
        Public Const DisabledLabel As String = "無効"
    End Class

    ''' <summary>
    ''' None is 0, so a newly declared AlarmResponse variable holds None.
    ''' </summary>
    Friend Enum AlarmResponse As Integer
        None = 0
        Notify = 1
        Snooze = 2
        Dismiss = 3
        Complete = 4
    End Enum

    ''' <summary>
    ''' Values 1 to 6 follow the order in GetRecurrenceCode's summary. GetStatusCode also returns
    ''' OneTime, Daily and Weekly to mean the status codes 1, 2 and 3.
    ''' </summary>
    Friend Enum RecurrenceCode As Integer
        OneTime = 1
        Daily = 2
        Weekly = 3
        Monthly = 4
        Yearly = 5
        Custom = 6
    End Enum

    ''' <summary>
    ''' A value type, so assignment copies it, and the methods here that fill one take it ByRef.
    ''' </summary>
    Friend Structure AppSettings
        Public FilterEnable As Boolean
        Public StartUpFlag As Boolean
        ''' <summary>
        ''' Ids 1 to 4 select a sound in PlaySound. ParseSettings turns negative values into 1 but
        ''' keeps 0, which plays nothing.
        ''' </summary>
        Public AlarmSoundId As Integer
        Public MultiProcFlag As Boolean
        ''' <summary>
        ''' Kept at 1 or more by ParseSettings.
        ''' </summary>
        Public AlarmFrequency As Integer
        Public AlarmNameSearchText As String
        Public RumblingAlarmSearchFlag As Boolean
        ''' <summary>
        ''' FormWidth and FormHeight are raised to the form's minimum sizes on load, with no upper
        ''' limit.
        ''' </summary>
        Public FormWidth As Integer
        Public FormHeight As Integer
        ''' <summary>
        ''' At most 8 characters after ParseSettings.
        ''' </summary>
        Public ColumnAny1Name As String
        Public OutputCsvTargetEnable As Boolean
        Public OutputCsvTargetDone As Boolean
        Public OutputCsvTargetDisable As Boolean
        Public OutputCsvTargetDate As Boolean
        Public OutputCsvTargetDateText As String
        Public OutputCsvDelimiterComma As Boolean
        Public OutputCsvDelimiterTab As Boolean
        Public OutputCsvConvCode As Boolean
        Public OutputCsvDateToText As Boolean
        Public OutputCsvLastColumn As Boolean
        Public OutputCsvFilePath As String
        Public SerialId As String
        Public SerialPs As String
        Public FilterLoadInProc As Boolean
    End Structure

    ''' <summary>
    ''' A value type filled by InitRuntimeState through ByRef. FillGridFromText later rewrites
    ''' IsMultiLine and IsTwoColumn.
    ''' </summary>
    Friend Structure AppState
        Public IsLoading As Boolean
        Public IsProcessing As Boolean
        Public IsBusy As Boolean
        Public IsLocked As Boolean
        Public SearchTerms As String()
        Public IsSearching As Boolean
        Public IsTopmost As Boolean
        Public SearchText As String
        Public IsSilent As Boolean
        Public GridBaseHeight As Integer
        Public Token As String
        ''' <summary>
        ''' Sized by InitRuntimeState to 1 to 5 elements.
        ''' </summary>
        Public Nonce As Byte()
        Public EnvFilePath As String
        ''' <summary>
        ''' True when the last list read by FillGridFromText used LF-only separators, which also
        ''' means its names were not decoded.
        ''' </summary>
        Public IsMultiLine As Boolean
        ''' <summary>
        ''' True when the last list read used the older layout, which FillGridFromText pads with two
        ''' empty cells before field 5.
        ''' </summary>
        Public IsTwoColumn As Boolean
        Public IsRumblingSearch As Boolean
        Public IsShowingHistory As Boolean
        Public IsWaitFormActive As Boolean
        Public NoAlarmListUpdate As Boolean
        Public IsDeleting As Boolean
        Public IsCombinedSearch As Boolean
        Public IsMultiWordFilter As Boolean
        Public FilterReloadEnable As Boolean
        Public FilterCommitFailure As Boolean
    End Structure

    ''' <summary>
    ''' Returned by ComputeNextAlarmDate. For recurring cycles Date is in the current culture's
    ''' short date format; otherwise both fields are the caller's own inputs.
    ''' </summary>
    Friend Structure DateStatusPair
        Public [Date] As String
        Public Status As String
    End Structure

    Friend Structure AlarmRecord
        Public Name As String
        Public [Date] As String
        Public SetDate As String
        Public Cycle As String
        Public Status As String
        Public Priority As String
        Public Any1 As String
        Public CompletedDate As String
    End Structure

    ''' <summary>
    ''' No member is 0, so a newly declared WindowMode holds a value outside the named members until
    ''' it is assigned.
    ''' </summary>
    Friend Enum WindowMode As Integer
        Normal = 1
        Minimized = 2
        Hidden = 3
    End Enum

    ''' <summary>
    ''' Unset is 0, so a newly declared NavigationDirection starts as Unset.
    ''' </summary>
    Friend Enum NavigationDirection As Integer
        Unset = 0
        Previous = 1
        [Next] = 2
    End Enum

    ''' <summary>
    ''' No member is 0, so a newly declared ButtonRole holds neither Primary nor Secondary until it
    ''' is assigned.
    ''' </summary>
    Friend Enum ButtonRole As Integer
        Primary = 1
        Secondary = 2
    End Enum

End Class
