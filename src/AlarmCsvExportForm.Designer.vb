<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmCsvExportForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LabelOutPutCSV = New System.Windows.Forms.Label()
        Me.GroupBoxOutPutCSVTarget = New System.Windows.Forms.GroupBox()
        Me.CheckBoxOutPutCSVTargetDisable = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOutPutCSVTargetDone = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOutPutCSVTargetEnable = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOutPutCSVTargetDate = New System.Windows.Forms.CheckBox()
        Me.DateTimePickerOutPutCSVTargetDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBoxOutPutFormat = New System.Windows.Forms.GroupBox()
        Me.CheckBoxOutPutCSVLastColumn = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOutPutCSVConvCode = New System.Windows.Forms.CheckBox()
        Me.RadioButtonOutPutCSVDelimiterTab = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOutPutCSVDelimiterComma = New System.Windows.Forms.RadioButton()
        Me.CheckBoxOutPutCSVDateToText = New System.Windows.Forms.CheckBox()
        Me.TextBoxOutPutCSVFilePath = New System.Windows.Forms.TextBox()
        Me.LabelOutPutCSVFilePath = New System.Windows.Forms.Label()
        Me.ButtonOutPutCSVFilePath = New System.Windows.Forms.Button()
        Me.ButtonOutPutCSVExec = New System.Windows.Forms.Button()
        Me.ButtonOutPutCSVCancel = New System.Windows.Forms.Button()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxOutPutCSVTarget.SuspendLayout()
        Me.GroupBoxOutPutFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelOutPutCSV
        '
        Me.LabelOutPutCSV.AutoSize = True
        Me.LabelOutPutCSV.Location = New System.Drawing.Point(12, 9)
        Me.LabelOutPutCSV.Name = "LabelOutPutCSV"
        Me.LabelOutPutCSV.Size = New System.Drawing.Size(70, 16)
        Me.LabelOutPutCSV.TabIndex = 1
        Me.LabelOutPutCSV.Text = "CSV出力"
        '
        'GroupBoxOutPutCSVTarget
        '
        Me.GroupBoxOutPutCSVTarget.Controls.Add(Me.CheckBoxOutPutCSVTargetDisable)
        Me.GroupBoxOutPutCSVTarget.Controls.Add(Me.CheckBoxOutPutCSVTargetDone)
        Me.GroupBoxOutPutCSVTarget.Controls.Add(Me.CheckBoxOutPutCSVTargetEnable)
        Me.GroupBoxOutPutCSVTarget.Controls.Add(Me.CheckBoxOutPutCSVTargetDate)
        Me.GroupBoxOutPutCSVTarget.Controls.Add(Me.DateTimePickerOutPutCSVTargetDate)
        Me.GroupBoxOutPutCSVTarget.Location = New System.Drawing.Point(15, 38)
        Me.GroupBoxOutPutCSVTarget.Name = "GroupBoxOutPutCSVTarget"
        Me.GroupBoxOutPutCSVTarget.Size = New System.Drawing.Size(289, 183)
        Me.GroupBoxOutPutCSVTarget.TabIndex = 2
        Me.GroupBoxOutPutCSVTarget.TabStop = False
        Me.GroupBoxOutPutCSVTarget.Text = "出力対象のアラーム"
        '
        'CheckBoxOutPutCSVTargetDisable
        '
        Me.CheckBoxOutPutCSVTargetDisable.AutoSize = True
        Me.CheckBoxOutPutCSVTargetDisable.Checked = True
        Me.CheckBoxOutPutCSVTargetDisable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOutPutCSVTargetDisable.Location = New System.Drawing.Point(17, 85)
        Me.CheckBoxOutPutCSVTargetDisable.Name = "CheckBoxOutPutCSVTargetDisable"
        Me.CheckBoxOutPutCSVTargetDisable.Size = New System.Drawing.Size(134, 20)
        Me.CheckBoxOutPutCSVTargetDisable.TabIndex = 2
        Me.CheckBoxOutPutCSVTargetDisable.Text = "ステータス「無効」"
        Me.CheckBoxOutPutCSVTargetDisable.UseVisualStyleBackColor = True
        '
        'CheckBoxOutPutCSVTargetDone
        '
        Me.CheckBoxOutPutCSVTargetDone.AutoSize = True
        Me.CheckBoxOutPutCSVTargetDone.Checked = True
        Me.CheckBoxOutPutCSVTargetDone.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOutPutCSVTargetDone.Location = New System.Drawing.Point(17, 59)
        Me.CheckBoxOutPutCSVTargetDone.Name = "CheckBoxOutPutCSVTargetDone"
        Me.CheckBoxOutPutCSVTargetDone.Size = New System.Drawing.Size(134, 20)
        Me.CheckBoxOutPutCSVTargetDone.TabIndex = 1
        Me.CheckBoxOutPutCSVTargetDone.Text = "ステータス「完了」"
        Me.CheckBoxOutPutCSVTargetDone.UseVisualStyleBackColor = True
        '
        'CheckBoxOutPutCSVTargetEnable
        '
        Me.CheckBoxOutPutCSVTargetEnable.AutoSize = True
        Me.CheckBoxOutPutCSVTargetEnable.Location = New System.Drawing.Point(17, 33)
        Me.CheckBoxOutPutCSVTargetEnable.Name = "CheckBoxOutPutCSVTargetEnable"
        Me.CheckBoxOutPutCSVTargetEnable.Size = New System.Drawing.Size(150, 20)
        Me.CheckBoxOutPutCSVTargetEnable.TabIndex = 0
        Me.CheckBoxOutPutCSVTargetEnable.Text = "ステータス「未完了」"
        Me.CheckBoxOutPutCSVTargetEnable.UseVisualStyleBackColor = True
        '
        'CheckBoxOutPutCSVTargetDate
        '
        Me.CheckBoxOutPutCSVTargetDate.AutoSize = True
        Me.CheckBoxOutPutCSVTargetDate.Location = New System.Drawing.Point(17, 111)
        Me.CheckBoxOutPutCSVTargetDate.Name = "CheckBoxOutPutCSVTargetDate"
        Me.CheckBoxOutPutCSVTargetDate.Size = New System.Drawing.Size(186, 20)
        Me.CheckBoxOutPutCSVTargetDate.TabIndex = 3
        Me.CheckBoxOutPutCSVTargetDate.Text = "指定日以前（設定日付）"
        Me.CheckBoxOutPutCSVTargetDate.UseVisualStyleBackColor = True
        '
        'DateTimePickerOutPutCSVTargetDate
        '
        Me.DateTimePickerOutPutCSVTargetDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerOutPutCSVTargetDate.Location = New System.Drawing.Point(36, 137)
        Me.DateTimePickerOutPutCSVTargetDate.Name = "DateTimePickerOutPutCSVTargetDate"
        Me.DateTimePickerOutPutCSVTargetDate.Size = New System.Drawing.Size(172, 23)
        Me.DateTimePickerOutPutCSVTargetDate.TabIndex = 4
        Me.DateTimePickerOutPutCSVTargetDate.Value = New Date(2023, 2, 6, 22, 12, 43, 0)
        '
        'GroupBoxOutPutFormat
        '
        Me.GroupBoxOutPutFormat.Controls.Add(Me.CheckBoxOutPutCSVLastColumn)
        Me.GroupBoxOutPutFormat.Controls.Add(Me.CheckBoxOutPutCSVConvCode)
        Me.GroupBoxOutPutFormat.Controls.Add(Me.RadioButtonOutPutCSVDelimiterTab)
        Me.GroupBoxOutPutFormat.Controls.Add(Me.RadioButtonOutPutCSVDelimiterComma)
        Me.GroupBoxOutPutFormat.Controls.Add(Me.CheckBoxOutPutCSVDateToText)
        Me.GroupBoxOutPutFormat.Location = New System.Drawing.Point(320, 38)
        Me.GroupBoxOutPutFormat.Name = "GroupBoxOutPutFormat"
        Me.GroupBoxOutPutFormat.Size = New System.Drawing.Size(289, 183)
        Me.GroupBoxOutPutFormat.TabIndex = 3
        Me.GroupBoxOutPutFormat.TabStop = False
        Me.GroupBoxOutPutFormat.Text = "出力形式"
        '
        'CheckBoxOutPutCSVLastColumn
        '
        Me.CheckBoxOutPutCSVLastColumn.AutoSize = True
        Me.CheckBoxOutPutCSVLastColumn.Location = New System.Drawing.Point(17, 146)
        Me.CheckBoxOutPutCSVLastColumn.Name = "CheckBoxOutPutCSVLastColumn"
        Me.CheckBoxOutPutCSVLastColumn.Size = New System.Drawing.Size(222, 20)
        Me.CheckBoxOutPutCSVLastColumn.TabIndex = 9
        Me.CheckBoxOutPutCSVLastColumn.Text = "アラーム名を最終列に出力する"
        Me.CheckBoxOutPutCSVLastColumn.UseVisualStyleBackColor = True
        '
        'CheckBoxOutPutCSVConvCode
        '
        Me.CheckBoxOutPutCSVConvCode.AutoSize = True
        Me.CheckBoxOutPutCSVConvCode.Checked = True
        Me.CheckBoxOutPutCSVConvCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOutPutCSVConvCode.Location = New System.Drawing.Point(17, 94)
        Me.CheckBoxOutPutCSVConvCode.Name = "CheckBoxOutPutCSVConvCode"
        Me.CheckBoxOutPutCSVConvCode.Size = New System.Drawing.Size(262, 20)
        Me.CheckBoxOutPutCSVConvCode.TabIndex = 7
        Me.CheckBoxOutPutCSVConvCode.Text = "アラーム名の改行やタブを記号に変換"
        Me.CheckBoxOutPutCSVConvCode.UseVisualStyleBackColor = True
        '
        'RadioButtonOutPutCSVDelimiterTab
        '
        Me.RadioButtonOutPutCSVDelimiterTab.AutoSize = True
        Me.RadioButtonOutPutCSVDelimiterTab.Location = New System.Drawing.Point(17, 58)
        Me.RadioButtonOutPutCSVDelimiterTab.Name = "RadioButtonOutPutCSVDelimiterTab"
        Me.RadioButtonOutPutCSVDelimiterTab.Size = New System.Drawing.Size(138, 20)
        Me.RadioButtonOutPutCSVDelimiterTab.TabIndex = 6
        Me.RadioButtonOutPutCSVDelimiterTab.Text = "区切り文字（タブ）"
        Me.RadioButtonOutPutCSVDelimiterTab.UseVisualStyleBackColor = True
        '
        'RadioButtonOutPutCSVDelimiterComma
        '
        Me.RadioButtonOutPutCSVDelimiterComma.AutoSize = True
        Me.RadioButtonOutPutCSVDelimiterComma.Checked = True
        Me.RadioButtonOutPutCSVDelimiterComma.Location = New System.Drawing.Point(17, 32)
        Me.RadioButtonOutPutCSVDelimiterComma.Name = "RadioButtonOutPutCSVDelimiterComma"
        Me.RadioButtonOutPutCSVDelimiterComma.Size = New System.Drawing.Size(150, 20)
        Me.RadioButtonOutPutCSVDelimiterComma.TabIndex = 5
        Me.RadioButtonOutPutCSVDelimiterComma.TabStop = True
        Me.RadioButtonOutPutCSVDelimiterComma.Text = "区切り文字（カンマ）"
        Me.RadioButtonOutPutCSVDelimiterComma.UseVisualStyleBackColor = True
        '
        'CheckBoxOutPutCSVDateToText
        '
        Me.CheckBoxOutPutCSVDateToText.AutoSize = True
        Me.CheckBoxOutPutCSVDateToText.Location = New System.Drawing.Point(17, 120)
        Me.CheckBoxOutPutCSVDateToText.Name = "CheckBoxOutPutCSVDateToText"
        Me.CheckBoxOutPutCSVDateToText.Size = New System.Drawing.Size(185, 20)
        Me.CheckBoxOutPutCSVDateToText.TabIndex = 8
        Me.CheckBoxOutPutCSVDateToText.Text = "日付を文字列として出力"
        Me.CheckBoxOutPutCSVDateToText.UseVisualStyleBackColor = True
        '
        'TextBoxOutPutCSVFilePath
        '
        Me.TextBoxOutPutCSVFilePath.Location = New System.Drawing.Point(30, 263)
        Me.TextBoxOutPutCSVFilePath.MaxLength = 259
        Me.TextBoxOutPutCSVFilePath.Name = "TextBoxOutPutCSVFilePath"
        Me.TextBoxOutPutCSVFilePath.Size = New System.Drawing.Size(427, 23)
        Me.TextBoxOutPutCSVFilePath.TabIndex = 9
        '
        'LabelOutPutCSVFilePath
        '
        Me.LabelOutPutCSVFilePath.AutoSize = True
        Me.LabelOutPutCSVFilePath.Location = New System.Drawing.Point(27, 234)
        Me.LabelOutPutCSVFilePath.Name = "LabelOutPutCSVFilePath"
        Me.LabelOutPutCSVFilePath.Size = New System.Drawing.Size(125, 16)
        Me.LabelOutPutCSVFilePath.TabIndex = 5
        Me.LabelOutPutCSVFilePath.Text = "出力先ファイルパス"
        '
        'ButtonOutPutCSVFilePath
        '
        Me.ButtonOutPutCSVFilePath.Location = New System.Drawing.Point(463, 256)
        Me.ButtonOutPutCSVFilePath.Name = "ButtonOutPutCSVFilePath"
        Me.ButtonOutPutCSVFilePath.Size = New System.Drawing.Size(150, 36)
        Me.ButtonOutPutCSVFilePath.TabIndex = 10
        Me.ButtonOutPutCSVFilePath.Text = "参照"
        Me.ButtonOutPutCSVFilePath.UseVisualStyleBackColor = True
        '
        'ButtonOutPutCSVExec
        '
        Me.ButtonOutPutCSVExec.Location = New System.Drawing.Point(307, 308)
        Me.ButtonOutPutCSVExec.Name = "ButtonOutPutCSVExec"
        Me.ButtonOutPutCSVExec.Size = New System.Drawing.Size(150, 36)
        Me.ButtonOutPutCSVExec.TabIndex = 11
        Me.ButtonOutPutCSVExec.Text = "実行"
        Me.ButtonOutPutCSVExec.UseVisualStyleBackColor = True
        '
        'ButtonOutPutCSVCancel
        '
        Me.ButtonOutPutCSVCancel.Location = New System.Drawing.Point(463, 308)
        Me.ButtonOutPutCSVCancel.Name = "ButtonOutPutCSVCancel"
        Me.ButtonOutPutCSVCancel.Size = New System.Drawing.Size(150, 36)
        Me.ButtonOutPutCSVCancel.TabIndex = 12
        Me.ButtonOutPutCSVCancel.Text = "キャンセル"
        Me.ButtonOutPutCSVCancel.UseVisualStyleBackColor = True
        '
        'FrmOutPutCSV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 356)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonOutPutCSVCancel)
        Me.Controls.Add(Me.ButtonOutPutCSVExec)
        Me.Controls.Add(Me.ButtonOutPutCSVFilePath)
        Me.Controls.Add(Me.LabelOutPutCSVFilePath)
        Me.Controls.Add(Me.TextBoxOutPutCSVFilePath)
        Me.Controls.Add(Me.GroupBoxOutPutFormat)
        Me.Controls.Add(Me.GroupBoxOutPutCSVTarget)
        Me.Controls.Add(Me.LabelOutPutCSV)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(640, 395)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 395)
        Me.Name = "FrmOutPutCSV"
        Me.Text = "MagOperationAlarm"
        Me.GroupBoxOutPutCSVTarget.ResumeLayout(False)
        Me.GroupBoxOutPutCSVTarget.PerformLayout()
        Me.GroupBoxOutPutFormat.ResumeLayout(False)
        Me.GroupBoxOutPutFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelOutPutCSV As Label
    Friend WithEvents GroupBoxOutPutCSVTarget As GroupBox
    Friend WithEvents DateTimePickerOutPutCSVTargetDate As DateTimePicker
    Friend WithEvents CheckBoxOutPutCSVTargetEnable As CheckBox
    Friend WithEvents CheckBoxOutPutCSVTargetDate As CheckBox
    Friend WithEvents CheckBoxOutPutCSVTargetDisable As CheckBox
    Friend WithEvents CheckBoxOutPutCSVTargetDone As CheckBox
    Friend WithEvents GroupBoxOutPutFormat As GroupBox
    Friend WithEvents CheckBoxOutPutCSVDateToText As CheckBox
    Friend WithEvents RadioButtonOutPutCSVDelimiterTab As RadioButton
    Friend WithEvents RadioButtonOutPutCSVDelimiterComma As RadioButton
    Friend WithEvents CheckBoxOutPutCSVConvCode As CheckBox
    Friend WithEvents TextBoxOutPutCSVFilePath As TextBox
    Friend WithEvents LabelOutPutCSVFilePath As Label
    Friend WithEvents ButtonOutPutCSVFilePath As Button
    Friend WithEvents ButtonOutPutCSVExec As Button
    Friend WithEvents ButtonOutPutCSVCancel As Button
    Friend WithEvents ToolTipHelp As ToolTip
    Friend WithEvents CheckBoxOutPutCSVLastColumn As CheckBox
End Class
