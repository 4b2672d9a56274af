<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmForm2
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
        Me.LabelAlarmName = New System.Windows.Forms.Label()
        Me.TextBoxAlarmName = New System.Windows.Forms.TextBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonPreview = New System.Windows.Forms.Button()
        Me.ButtonNext = New System.Windows.Forms.Button()
        Me.GroupBoxAlarmStatus = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlarmStatusDisable = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmStatusDone = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmStatusEnable = New System.Windows.Forms.RadioButton()
        Me.LabelPage = New System.Windows.Forms.Label()
        Me.GroupBoxAlarmCycle = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlarmCycleYear = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleMonth = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleWeek = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleDay = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleOnce = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DateTimePickerAlarm = New System.Windows.Forms.DateTimePicker()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBoxAlarmAny1 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlarmPriority = New System.Windows.Forms.TextBox()
        Me.LabelAlarmAny1 = New System.Windows.Forms.Label()
        Me.LabelAlarmPriority = New System.Windows.Forms.Label()
        Me.TextBoxAlarmDate = New System.Windows.Forms.TextBox()
        Me.LabelAlarmDate = New System.Windows.Forms.Label()
        Me.GroupBoxAlarmStatus.SuspendLayout()
        Me.GroupBoxAlarmCycle.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelAlarmName
        '
        Me.LabelAlarmName.AutoSize = True
        Me.LabelAlarmName.Location = New System.Drawing.Point(13, 9)
        Me.LabelAlarmName.Name = "LabelAlarmName"
        Me.LabelAlarmName.Size = New System.Drawing.Size(72, 16)
        Me.LabelAlarmName.TabIndex = 0
        Me.LabelAlarmName.Text = "アラーム名"
        '
        'TextBoxAlarmName
        '
        Me.TextBoxAlarmName.Location = New System.Drawing.Point(12, 34)
        Me.TextBoxAlarmName.MaxLength = 20480
        Me.TextBoxAlarmName.Multiline = True
        Me.TextBoxAlarmName.Name = "TextBoxAlarmName"
        Me.TextBoxAlarmName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAlarmName.Size = New System.Drawing.Size(1240, 342)
        Me.TextBoxAlarmName.TabIndex = 1
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(1102, 552)
        Me.ButtonClose.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(150, 36)
        Me.ButtonClose.TabIndex = 18
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonPreview
        '
        Me.ButtonPreview.Location = New System.Drawing.Point(786, 552)
        Me.ButtonPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonPreview.Name = "ButtonPreview"
        Me.ButtonPreview.Size = New System.Drawing.Size(150, 36)
        Me.ButtonPreview.TabIndex = 16
        Me.ButtonPreview.Text = "前へ"
        Me.ButtonPreview.UseVisualStyleBackColor = True
        '
        'ButtonNext
        '
        Me.ButtonNext.Location = New System.Drawing.Point(944, 552)
        Me.ButtonNext.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(150, 36)
        Me.ButtonNext.TabIndex = 17
        Me.ButtonNext.Text = "次へ"
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarmStatus
        '
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusDisable)
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusDone)
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusEnable)
        Me.GroupBoxAlarmStatus.Location = New System.Drawing.Point(932, 447)
        Me.GroupBoxAlarmStatus.Name = "GroupBoxAlarmStatus"
        Me.GroupBoxAlarmStatus.Size = New System.Drawing.Size(320, 52)
        Me.GroupBoxAlarmStatus.TabIndex = 10
        Me.GroupBoxAlarmStatus.TabStop = False
        Me.GroupBoxAlarmStatus.Text = "ステータス"
        '
        'RadioButtonAlarmStatusDisable
        '
        Me.RadioButtonAlarmStatusDisable.AutoSize = True
        Me.RadioButtonAlarmStatusDisable.Location = New System.Drawing.Point(208, 22)
        Me.RadioButtonAlarmStatusDisable.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmStatusDisable.Name = "RadioButtonAlarmStatusDisable"
        Me.RadioButtonAlarmStatusDisable.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmStatusDisable.TabIndex = 13
        Me.RadioButtonAlarmStatusDisable.TabStop = True
        Me.RadioButtonAlarmStatusDisable.Text = "無効"
        Me.RadioButtonAlarmStatusDisable.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmStatusDone
        '
        Me.RadioButtonAlarmStatusDone.AutoSize = True
        Me.RadioButtonAlarmStatusDone.Location = New System.Drawing.Point(112, 22)
        Me.RadioButtonAlarmStatusDone.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmStatusDone.Name = "RadioButtonAlarmStatusDone"
        Me.RadioButtonAlarmStatusDone.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmStatusDone.TabIndex = 12
        Me.RadioButtonAlarmStatusDone.TabStop = True
        Me.RadioButtonAlarmStatusDone.Text = "完了"
        Me.RadioButtonAlarmStatusDone.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmStatusEnable
        '
        Me.RadioButtonAlarmStatusEnable.AutoSize = True
        Me.RadioButtonAlarmStatusEnable.Checked = True
        Me.RadioButtonAlarmStatusEnable.Location = New System.Drawing.Point(16, 22)
        Me.RadioButtonAlarmStatusEnable.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmStatusEnable.Name = "RadioButtonAlarmStatusEnable"
        Me.RadioButtonAlarmStatusEnable.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmStatusEnable.TabIndex = 11
        Me.RadioButtonAlarmStatusEnable.TabStop = True
        Me.RadioButtonAlarmStatusEnable.Text = "未完了"
        Me.RadioButtonAlarmStatusEnable.UseVisualStyleBackColor = True
        '
        'LabelPage
        '
        Me.LabelPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPage.Location = New System.Drawing.Point(1143, 9)
        Me.LabelPage.Name = "LabelPage"
        Me.LabelPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelPage.Size = New System.Drawing.Size(95, 16)
        Me.LabelPage.TabIndex = 9
        Me.LabelPage.Text = "99999/99999"
        Me.LabelPage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBoxAlarmCycle
        '
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleYear)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleMonth)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleWeek)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleDay)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleOnce)
        Me.GroupBoxAlarmCycle.Location = New System.Drawing.Point(742, 389)
        Me.GroupBoxAlarmCycle.Name = "GroupBoxAlarmCycle"
        Me.GroupBoxAlarmCycle.Size = New System.Drawing.Size(510, 52)
        Me.GroupBoxAlarmCycle.TabIndex = 2
        Me.GroupBoxAlarmCycle.TabStop = False
        Me.GroupBoxAlarmCycle.Text = "繰り返し"
        '
        'RadioButtonAlarmCycleYear
        '
        Me.RadioButtonAlarmCycleYear.AutoSize = True
        Me.RadioButtonAlarmCycleYear.Location = New System.Drawing.Point(402, 20)
        Me.RadioButtonAlarmCycleYear.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleYear.Name = "RadioButtonAlarmCycleYear"
        Me.RadioButtonAlarmCycleYear.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleYear.TabIndex = 7
        Me.RadioButtonAlarmCycleYear.TabStop = True
        Me.RadioButtonAlarmCycleYear.Text = "毎年"
        Me.RadioButtonAlarmCycleYear.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmCycleMonth
        '
        Me.RadioButtonAlarmCycleMonth.AutoSize = True
        Me.RadioButtonAlarmCycleMonth.Location = New System.Drawing.Point(305, 20)
        Me.RadioButtonAlarmCycleMonth.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleMonth.Name = "RadioButtonAlarmCycleMonth"
        Me.RadioButtonAlarmCycleMonth.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleMonth.TabIndex = 6
        Me.RadioButtonAlarmCycleMonth.TabStop = True
        Me.RadioButtonAlarmCycleMonth.Text = "毎月"
        Me.RadioButtonAlarmCycleMonth.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmCycleWeek
        '
        Me.RadioButtonAlarmCycleWeek.AutoSize = True
        Me.RadioButtonAlarmCycleWeek.Location = New System.Drawing.Point(208, 20)
        Me.RadioButtonAlarmCycleWeek.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleWeek.Name = "RadioButtonAlarmCycleWeek"
        Me.RadioButtonAlarmCycleWeek.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleWeek.TabIndex = 5
        Me.RadioButtonAlarmCycleWeek.TabStop = True
        Me.RadioButtonAlarmCycleWeek.Text = "毎週"
        Me.RadioButtonAlarmCycleWeek.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmCycleDay
        '
        Me.RadioButtonAlarmCycleDay.AutoSize = True
        Me.RadioButtonAlarmCycleDay.Location = New System.Drawing.Point(112, 20)
        Me.RadioButtonAlarmCycleDay.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleDay.Name = "RadioButtonAlarmCycleDay"
        Me.RadioButtonAlarmCycleDay.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleDay.TabIndex = 4
        Me.RadioButtonAlarmCycleDay.TabStop = True
        Me.RadioButtonAlarmCycleDay.Text = "毎日"
        Me.RadioButtonAlarmCycleDay.UseVisualStyleBackColor = True
        '
        'RadioButtonAlarmCycleOnce
        '
        Me.RadioButtonAlarmCycleOnce.AutoSize = True
        Me.RadioButtonAlarmCycleOnce.Checked = True
        Me.RadioButtonAlarmCycleOnce.Location = New System.Drawing.Point(16, 20)
        Me.RadioButtonAlarmCycleOnce.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleOnce.Name = "RadioButtonAlarmCycleOnce"
        Me.RadioButtonAlarmCycleOnce.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleOnce.TabIndex = 3
        Me.RadioButtonAlarmCycleOnce.TabStop = True
        Me.RadioButtonAlarmCycleOnce.Text = "一回限り"
        Me.RadioButtonAlarmCycleOnce.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DateTimePickerAlarm)
        Me.GroupBox1.Location = New System.Drawing.Point(742, 447)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 52)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定日付"
        '
        'DateTimePickerAlarm
        '
        Me.DateTimePickerAlarm.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerAlarm.Location = New System.Drawing.Point(6, 20)
        Me.DateTimePickerAlarm.Name = "DateTimePickerAlarm"
        Me.DateTimePickerAlarm.Size = New System.Drawing.Size(172, 23)
        Me.DateTimePickerAlarm.TabIndex = 9
        Me.DateTimePickerAlarm.Value = New Date(2022, 11, 12, 6, 9, 20, 0)
        '
        'TextBoxAlarmAny1
        '
        Me.TextBoxAlarmAny1.Location = New System.Drawing.Point(983, 507)
        Me.TextBoxAlarmAny1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAlarmAny1.MaxLength = 8
        Me.TextBoxAlarmAny1.Name = "TextBoxAlarmAny1"
        Me.TextBoxAlarmAny1.Size = New System.Drawing.Size(136, 23)
        Me.TextBoxAlarmAny1.TabIndex = 15
        '
        'TextBoxAlarmPriority
        '
        Me.TextBoxAlarmPriority.Location = New System.Drawing.Point(808, 508)
        Me.TextBoxAlarmPriority.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAlarmPriority.MaxLength = 6
        Me.TextBoxAlarmPriority.Name = "TextBoxAlarmPriority"
        Me.TextBoxAlarmPriority.Size = New System.Drawing.Size(104, 23)
        Me.TextBoxAlarmPriority.TabIndex = 14
        '
        'LabelAlarmAny1
        '
        Me.LabelAlarmAny1.AutoSize = True
        Me.LabelAlarmAny1.Location = New System.Drawing.Point(920, 511)
        Me.LabelAlarmAny1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmAny1.Name = "LabelAlarmAny1"
        Me.LabelAlarmAny1.Size = New System.Drawing.Size(55, 16)
        Me.LabelAlarmAny1.TabIndex = 116
        Me.LabelAlarmAny1.Text = "担当者"
        '
        'LabelAlarmPriority
        '
        Me.LabelAlarmPriority.AutoSize = True
        Me.LabelAlarmPriority.Location = New System.Drawing.Point(745, 511)
        Me.LabelAlarmPriority.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmPriority.Name = "LabelAlarmPriority"
        Me.LabelAlarmPriority.Size = New System.Drawing.Size(55, 16)
        Me.LabelAlarmPriority.TabIndex = 115
        Me.LabelAlarmPriority.Text = "優先度"
        '
        'TextBoxAlarmDate
        '
        Me.TextBoxAlarmDate.Location = New System.Drawing.Point(594, 408)
        Me.TextBoxAlarmDate.MaxLength = 10
        Me.TextBoxAlarmDate.Name = "TextBoxAlarmDate"
        Me.TextBoxAlarmDate.ReadOnly = True
        Me.TextBoxAlarmDate.Size = New System.Drawing.Size(137, 23)
        Me.TextBoxAlarmDate.TabIndex = 117
        '
        'LabelAlarmDate
        '
        Me.LabelAlarmDate.AutoSize = True
        Me.LabelAlarmDate.Location = New System.Drawing.Point(591, 387)
        Me.LabelAlarmDate.Name = "LabelAlarmDate"
        Me.LabelAlarmDate.Size = New System.Drawing.Size(88, 16)
        Me.LabelAlarmDate.TabIndex = 118
        Me.LabelAlarmDate.Text = "アラーム日付"
        '
        'FrmAlarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 601)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelAlarmDate)
        Me.Controls.Add(Me.TextBoxAlarmDate)
        Me.Controls.Add(Me.TextBoxAlarmAny1)
        Me.Controls.Add(Me.TextBoxAlarmPriority)
        Me.Controls.Add(Me.LabelAlarmAny1)
        Me.Controls.Add(Me.LabelAlarmPriority)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxAlarmCycle)
        Me.Controls.Add(Me.LabelPage)
        Me.Controls.Add(Me.GroupBoxAlarmStatus)
        Me.Controls.Add(Me.ButtonNext)
        Me.Controls.Add(Me.ButtonPreview)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.TextBoxAlarmName)
        Me.Controls.Add(Me.LabelAlarmName)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1280, 640)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1280, 640)
        Me.Name = "FrmAlarm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MagOperationAlarm"
        Me.GroupBoxAlarmStatus.ResumeLayout(False)
        Me.GroupBoxAlarmStatus.PerformLayout()
        Me.GroupBoxAlarmCycle.ResumeLayout(False)
        Me.GroupBoxAlarmCycle.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelAlarmName As Label
    Friend WithEvents TextBoxAlarmName As TextBox
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonPreview As Button
    Friend WithEvents ButtonNext As Button
    Friend WithEvents GroupBoxAlarmStatus As GroupBox
    Friend WithEvents RadioButtonAlarmStatusDisable As RadioButton
    Friend WithEvents RadioButtonAlarmStatusDone As RadioButton
    Friend WithEvents RadioButtonAlarmStatusEnable As RadioButton
    Friend WithEvents LabelPage As Label
    Friend WithEvents GroupBoxAlarmCycle As GroupBox
    Friend WithEvents RadioButtonAlarmCycleYear As RadioButton
    Friend WithEvents RadioButtonAlarmCycleMonth As RadioButton
    Friend WithEvents RadioButtonAlarmCycleWeek As RadioButton
    Friend WithEvents RadioButtonAlarmCycleDay As RadioButton
    Friend WithEvents RadioButtonAlarmCycleOnce As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DateTimePickerAlarm As DateTimePicker
    Friend WithEvents ToolTipHelp As ToolTip
    Friend WithEvents TextBoxAlarmAny1 As TextBox
    Friend WithEvents TextBoxAlarmPriority As TextBox
    Friend WithEvents LabelAlarmAny1 As Label
    Friend WithEvents LabelAlarmPriority As Label
    Friend WithEvents TextBoxAlarmDate As TextBox
    Friend WithEvents LabelAlarmDate As Label
End Class
