Partial Class AlarmForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.TabControlSetting = New System.Windows.Forms.TabControl()
        Me.TabPageAlarm = New System.Windows.Forms.TabPage()
        Me.GroupBoxCompletedDate = New System.Windows.Forms.GroupBox()
        Me.DateTimePickerCompletedDate = New System.Windows.Forms.DateTimePicker()
        Me.TextBoxAlarmPriority = New System.Windows.Forms.TextBox()
        Me.ButtonAlarmNameEdit = New System.Windows.Forms.Button()
        Me.ButtonRumblingAlarmSearch = New System.Windows.Forms.Button()
        Me.LabelRingingAlarmCntValue = New System.Windows.Forms.Label()
        Me.LabelRingingAlarmCnt = New System.Windows.Forms.Label()
        Me.LabelDisplayAlarmCntValue = New System.Windows.Forms.Label()
        Me.LabelAlarmAllCntValue = New System.Windows.Forms.Label()
        Me.LabelDisplayAlarmCnt = New System.Windows.Forms.Label()
        Me.LabelAlarmAllCnt = New System.Windows.Forms.Label()
        Me.ButtonAlarmNameSearchReset = New System.Windows.Forms.Button()
        Me.ButtonAlarmNameSearch = New System.Windows.Forms.Button()
        Me.TextBoxAlarmNameSearch = New System.Windows.Forms.TextBox()
        Me.LabelAlarmNameSearch = New System.Windows.Forms.Label()
        Me.CheckBoxListFilterEnable = New System.Windows.Forms.CheckBox()
        Me.ButtonInputReset = New System.Windows.Forms.Button()
        Me.GroupBoxAlarm = New System.Windows.Forms.GroupBox()
        Me.DateTimePickerAlarm = New System.Windows.Forms.DateTimePicker()
        Me.DataGridViewAlarm = New System.Windows.Forms.DataGridView()
        Me.ColumnAlarmName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAlarmDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSetDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAlarmCycle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAlarmStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnPriority = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAny1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCompletedDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelAlarmGuide = New System.Windows.Forms.Label()
        Me.ButtonAlarmDelete = New System.Windows.Forms.Button()
        Me.ButtonAlarmUpdate = New System.Windows.Forms.Button()
        Me.ButtonAlarmAdd = New System.Windows.Forms.Button()
        Me.GroupBoxAlarmStatus = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlarmStatusDisable = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmStatusDone = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmStatusEnable = New System.Windows.Forms.RadioButton()
        Me.GroupBoxAlarmCycle = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlarmCycleYear = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleMonth = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleWeek = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleDay = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlarmCycleOnce = New System.Windows.Forms.RadioButton()
        Me.LabelAlarmTitle = New System.Windows.Forms.Label()
        Me.TextBoxAlarmName = New System.Windows.Forms.TextBox()
        Me.TabPageSystem = New System.Windows.Forms.TabPage()
        Me.LinkLabelRegistURL = New System.Windows.Forms.LinkLabel()
        Me.LabelColumnAny1Coution = New System.Windows.Forms.Label()
        Me.TextBoxColumnAny1 = New System.Windows.Forms.TextBox()
        Me.LabelColumnAny1 = New System.Windows.Forms.Label()
        Me.ButtonEnableDelete = New System.Windows.Forms.Button()
        Me.CheckBoxMultiProc = New System.Windows.Forms.CheckBox()
        Me.ButtonOutPutCSV = New System.Windows.Forms.Button()
        Me.LabelMaintenanceBackUp = New System.Windows.Forms.Label()
        Me.LabelMaintenanceDelete = New System.Windows.Forms.Label()
        Me.ButtonDisableDelete = New System.Windows.Forms.Button()
        Me.ButtonDoneDelete = New System.Windows.Forms.Button()
        Me.LabelMaintenance = New System.Windows.Forms.Label()
        Me.LabelStartUp = New System.Windows.Forms.Label()
        Me.ButtonStartUpBoot = New System.Windows.Forms.Button()
        Me.ButtonRegist = New System.Windows.Forms.Button()
        Me.TextBoxRegist = New System.Windows.Forms.TextBox()
        Me.LabelRegist = New System.Windows.Forms.Label()
        Me.GroupBoxAlarmSound = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSound4 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSound3 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSound2 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSound1 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSoundNone = New System.Windows.Forms.RadioButton()
        Me.LabelKihon = New System.Windows.Forms.Label()
        Me.CheckBoxStartUpReg = New System.Windows.Forms.CheckBox()
        Me.LabelRegisted = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me._components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TextBoxAlarmAny1 = New System.Windows.Forms.TextBox()
        Me.LabelAlarmAny1 = New System.Windows.Forms.Label()
        Me.LabelAlarmPriority = New System.Windows.Forms.Label()
        Me.TabControlSetting.SuspendLayout()
        Me.TabPageAlarm.SuspendLayout()
        Me.GroupBoxCompletedDate.SuspendLayout()
        Me.GroupBoxAlarm.SuspendLayout()
        CType(Me.DataGridViewAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxAlarmStatus.SuspendLayout()
        Me.GroupBoxAlarmCycle.SuspendLayout()
        Me.TabPageSystem.SuspendLayout()
        Me.GroupBoxAlarmSound.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlSetting
        '
        Me.TabControlSetting.Controls.Add(Me.TabPageAlarm)
        Me.TabControlSetting.Controls.Add(Me.TabPageSystem)
        Me.TabControlSetting.Location = New System.Drawing.Point(13, 13)
        Me.TabControlSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControlSetting.Name = "TabControlSetting"
        Me.TabControlSetting.SelectedIndex = 0
        Me.TabControlSetting.Size = New System.Drawing.Size(TabControlBaseWidth, TabControlBaseHeight)
        Me.TabControlSetting.TabIndex = 1
        '
        'TabPageAlarm
        '
        Me.TabPageAlarm.Controls.Add(Me.GroupBoxCompletedDate)
        Me.TabPageAlarm.Controls.Add(Me.TextBoxAlarmAny1)
        Me.TabPageAlarm.Controls.Add(Me.TextBoxAlarmPriority)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmAny1)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmPriority)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmNameEdit)
        Me.TabPageAlarm.Controls.Add(Me.ButtonRumblingAlarmSearch)
        Me.TabPageAlarm.Controls.Add(Me.LabelRingingAlarmCntValue)
        Me.TabPageAlarm.Controls.Add(Me.LabelRingingAlarmCnt)
        Me.TabPageAlarm.Controls.Add(Me.LabelDisplayAlarmCntValue)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmAllCntValue)
        Me.TabPageAlarm.Controls.Add(Me.LabelDisplayAlarmCnt)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmAllCnt)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmNameSearchReset)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmNameSearch)
        Me.TabPageAlarm.Controls.Add(Me.TextBoxAlarmNameSearch)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmNameSearch)
        Me.TabPageAlarm.Controls.Add(Me.CheckBoxListFilterEnable)
        Me.TabPageAlarm.Controls.Add(Me.ButtonInputReset)
        Me.TabPageAlarm.Controls.Add(Me.GroupBoxAlarm)
        Me.TabPageAlarm.Controls.Add(Me.DataGridViewAlarm)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmGuide)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmDelete)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmUpdate)
        Me.TabPageAlarm.Controls.Add(Me.ButtonAlarmAdd)
        Me.TabPageAlarm.Controls.Add(Me.GroupBoxAlarmStatus)
        Me.TabPageAlarm.Controls.Add(Me.GroupBoxAlarmCycle)
        Me.TabPageAlarm.Controls.Add(Me.LabelAlarmTitle)
        Me.TabPageAlarm.Controls.Add(Me.TextBoxAlarmName)
        Me.TabPageAlarm.Location = New System.Drawing.Point(4, 26)
        Me.TabPageAlarm.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageAlarm.Name = "TabPageAlarm"
        Me.TabPageAlarm.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageAlarm.Size = New System.Drawing.Size(1230, 629)
        Me.TabPageAlarm.TabIndex = 0
        Me.TabPageAlarm.Text = "アラーム設定"
        Me.TabPageAlarm.UseVisualStyleBackColor = True
        '
        'GroupBoxCompletedDate
        '
        Me.GroupBoxCompletedDate.Controls.Add(Me.DateTimePickerCompletedDate)
        Me.GroupBoxCompletedDate.Location = New System.Drawing.Point(737, 67)
        Me.GroupBoxCompletedDate.Name = "GroupBoxCompletedDate"
        Me.GroupBoxCompletedDate.Size = New System.Drawing.Size(184, 52)
        Me.GroupBoxCompletedDate.TabIndex = 18
        Me.GroupBoxCompletedDate.TabStop = False
        Me.GroupBoxCompletedDate.Text = CompletedDateHeader
        '
        'DateTimePickerCompletedDate
        '
        Me.DateTimePickerCompletedDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCompletedDate.Location = New System.Drawing.Point(6, 20)
        Me.DateTimePickerCompletedDate.Name = "DateTimePickerCompletedDate"
        Me.DateTimePickerCompletedDate.Size = New System.Drawing.Size(172, 23)
        Me.DateTimePickerCompletedDate.TabIndex = 19
        Me.DateTimePickerCompletedDate.Value = New Date(2022, 11, 12, 6, 9, 20, 0)
        '
        'TextBoxAlarmPriority
        '
        Me.TextBoxAlarmPriority.Location = New System.Drawing.Point(737, 34)
        Me.TextBoxAlarmPriority.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAlarmPriority.MaxLength = 6
        Me.TextBoxAlarmPriority.Name = "TextBoxAlarmPriority"
        Me.TextBoxAlarmPriority.Size = New System.Drawing.Size(104, 23)
        Me.TextBoxAlarmPriority.TabIndex = 16
        '
        'ButtonAlarmNameEdit
        '
        Me.ButtonAlarmNameEdit.Location = New System.Drawing.Point(NameEditButtonLeftRegistered, 27)
        Me.ButtonAlarmNameEdit.Name = "ButtonAlarmNameEdit"
        Me.ButtonAlarmNameEdit.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmNameEdit.TabIndex = 3
        Me.ButtonAlarmNameEdit.Text = "編集"
        Me.ButtonAlarmNameEdit.UseVisualStyleBackColor = True
        '
        'ButtonRumblingAlarmSearch
        '
        Me.ButtonRumblingAlarmSearch.Location = New System.Drawing.Point(816, SearchButtonTop)
        Me.ButtonRumblingAlarmSearch.Name = "ButtonRumblingAlarmSearch"
        Me.ButtonRumblingAlarmSearch.Size = New System.Drawing.Size(150, 36)
        Me.ButtonRumblingAlarmSearch.TabIndex = 105
        Me.ButtonRumblingAlarmSearch.Text = "鳴動アラーム"
        Me.ButtonRumblingAlarmSearch.UseVisualStyleBackColor = True
        '
        'LabelRingingAlarmCntValue
        '
        Me.LabelRingingAlarmCntValue.Location = New System.Drawing.Point(CountValueLeft, 175)
        Me.LabelRingingAlarmCntValue.Name = "LabelRingingAlarmCntValue"
        Me.LabelRingingAlarmCntValue.Size = New System.Drawing.Size(75, 16)
        Me.LabelRingingAlarmCntValue.TabIndex = 110
        Me.LabelRingingAlarmCntValue.Text = "10,240件"
        Me.LabelRingingAlarmCntValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelRingingAlarmCnt
        '
        Me.LabelRingingAlarmCnt.AutoSize = True
        Me.LabelRingingAlarmCnt.Location = New System.Drawing.Point(CountLabelLeft, 175)
        Me.LabelRingingAlarmCnt.Name = "LabelRingingAlarmCnt"
        Me.LabelRingingAlarmCnt.Size = New System.Drawing.Size(104, 16)
        Me.LabelRingingAlarmCnt.TabIndex = 109
        Me.LabelRingingAlarmCnt.Text = "鳴動アラーム数"
        '
        'LabelDisplayAlarmCntValue
        '
        Me.LabelDisplayAlarmCntValue.Location = New System.Drawing.Point(CountValueLeft, 149)
        Me.LabelDisplayAlarmCntValue.Name = "LabelDisplayAlarmCntValue"
        Me.LabelDisplayAlarmCntValue.Size = New System.Drawing.Size(75, 16)
        Me.LabelDisplayAlarmCntValue.TabIndex = 108
        Me.LabelDisplayAlarmCntValue.Text = "10,240件"
        Me.LabelDisplayAlarmCntValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelAlarmAllCntValue
        '
        Me.LabelAlarmAllCntValue.Location = New System.Drawing.Point(CountValueLeft, 123)
        Me.LabelAlarmAllCntValue.Name = "LabelAlarmAllCntValue"
        Me.LabelAlarmAllCntValue.Size = New System.Drawing.Size(75, 16)
        Me.LabelAlarmAllCntValue.TabIndex = 107
        Me.LabelAlarmAllCntValue.Text = "10,240件"
        Me.LabelAlarmAllCntValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDisplayAlarmCnt
        '
        Me.LabelDisplayAlarmCnt.AutoSize = True
        Me.LabelDisplayAlarmCnt.Location = New System.Drawing.Point(CountLabelLeft, 149)
        Me.LabelDisplayAlarmCnt.Name = "LabelDisplayAlarmCnt"
        Me.LabelDisplayAlarmCnt.Size = New System.Drawing.Size(104, 16)
        Me.LabelDisplayAlarmCnt.TabIndex = 106
        Me.LabelDisplayAlarmCnt.Text = "表示アラーム数"
        '
        'LabelAlarmAllCnt
        '
        Me.LabelAlarmAllCnt.AutoSize = True
        Me.LabelAlarmAllCnt.Location = New System.Drawing.Point(CountLabelLeft, 123)
        Me.LabelAlarmAllCnt.Name = "LabelAlarmAllCnt"
        Me.LabelAlarmAllCnt.Size = New System.Drawing.Size(88, 16)
        Me.LabelAlarmAllCnt.TabIndex = 105
        Me.LabelAlarmAllCnt.Text = "全アラーム数"
        '
        'ButtonAlarmNameSearchReset
        '
        Me.ButtonAlarmNameSearchReset.Location = New System.Drawing.Point(660, SearchButtonTop)
        Me.ButtonAlarmNameSearchReset.Name = "ButtonAlarmNameSearchReset"
        Me.ButtonAlarmNameSearchReset.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmNameSearchReset.TabIndex = 104
        Me.ButtonAlarmNameSearchReset.Text = "リセット"
        Me.ButtonAlarmNameSearchReset.UseVisualStyleBackColor = True
        '
        'ButtonAlarmNameSearch
        '
        Me.ButtonAlarmNameSearch.Location = New System.Drawing.Point(504, SearchButtonTop)
        Me.ButtonAlarmNameSearch.Name = "ButtonAlarmNameSearch"
        Me.ButtonAlarmNameSearch.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmNameSearch.TabIndex = 103
        Me.ButtonAlarmNameSearch.Text = "検索"
        Me.ButtonAlarmNameSearch.UseVisualStyleBackColor = True
        '
        'TextBoxAlarmNameSearch
        '
        Me.TextBoxAlarmNameSearch.Location = New System.Drawing.Point(119, SearchBoxTop)
        Me.TextBoxAlarmNameSearch.MaxLength = MaxAlarmNameLength
        Me.TextBoxAlarmNameSearch.Name = "TextBoxAlarmNameSearch"
        Me.TextBoxAlarmNameSearch.Size = New System.Drawing.Size(379, 23)
        Me.TextBoxAlarmNameSearch.TabIndex = 102
        '
        'LabelAlarmNameSearch
        '
        Me.LabelAlarmNameSearch.AutoSize = True
        Me.LabelAlarmNameSearch.Location = New System.Drawing.Point(8, SearchRowTop)
        Me.LabelAlarmNameSearch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmNameSearch.Name = "LabelAlarmNameSearch"
        Me.LabelAlarmNameSearch.Size = New System.Drawing.Size(104, 16)
        Me.LabelAlarmNameSearch.TabIndex = 101
        Me.LabelAlarmNameSearch.Text = "アラーム名検索"
        '
        'CheckBoxListFilterEnable
        '
        Me.CheckBoxListFilterEnable.AutoSize = True
        Me.CheckBoxListFilterEnable.Location = New System.Drawing.Point(FilterCheckBoxLeft, SearchRowTop)
        Me.CheckBoxListFilterEnable.Name = "CheckBoxListFilterEnable"
        Me.CheckBoxListFilterEnable.Size = New System.Drawing.Size(133, 20)
        Me.CheckBoxListFilterEnable.TabIndex = 106
        Me.CheckBoxListFilterEnable.Text = "未完了のみ表示"
        Me.CheckBoxListFilterEnable.UseVisualStyleBackColor = True
        Me.CheckBoxListFilterEnable.Visible = False
        '
        'ButtonInputReset
        '
        Me.ButtonInputReset.Location = New System.Drawing.Point(349, 142)
        Me.ButtonInputReset.Name = "ButtonInputReset"
        Me.ButtonInputReset.Size = New System.Drawing.Size(150, 36)
        Me.ButtonInputReset.TabIndex = 20
        Me.ButtonInputReset.Text = "リセット（クリア）"
        Me.ButtonInputReset.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarm
        '
        Me.GroupBoxAlarm.Controls.Add(Me.DateTimePickerAlarm)
        Me.GroupBoxAlarm.Location = New System.Drawing.Point(10, 67)
        Me.GroupBoxAlarm.Name = "GroupBoxAlarm"
        Me.GroupBoxAlarm.Size = New System.Drawing.Size(184, 52)
        Me.GroupBoxAlarm.TabIndex = 4
        Me.GroupBoxAlarm.TabStop = False
        Me.GroupBoxAlarm.Text = SetDateHeader
        '
        'DateTimePickerAlarm
        '
        Me.DateTimePickerAlarm.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerAlarm.Location = New System.Drawing.Point(6, 20)
        Me.DateTimePickerAlarm.Name = "DateTimePickerAlarm"
        Me.DateTimePickerAlarm.Size = New System.Drawing.Size(172, 23)
        Me.DateTimePickerAlarm.TabIndex = 5
        Me.DateTimePickerAlarm.Value = New Date(2022, 11, 12, 6, 9, 20, 0)
        '
        'DataGridViewAlarm
        '
        Me.DataGridViewAlarm.AllowUserToAddRows = False
        Me.DataGridViewAlarm.AllowUserToDeleteRows = False
        Me.DataGridViewAlarm.AllowUserToResizeRows = False
        Me.DataGridViewAlarm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAlarm.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnAlarmName, Me.ColumnAlarmDate, Me.ColumnSetDate, Me.ColumnAlarmCycle, Me.ColumnAlarmStatus, Me.ColumnPriority, Me.ColumnAny1, Me.ColumnCompletedDate})
        Me.DataGridViewAlarm.Location = New System.Drawing.Point(18, 200)
        Me.DataGridViewAlarm.MinimumSize = New System.Drawing.Size(GridBaseWidth, GridHeightRegistered)
        Me.DataGridViewAlarm.MultiSelect = False
        Me.DataGridViewAlarm.Name = "DataGridViewAlarm"
        Me.DataGridViewAlarm.ReadOnly = True
        Me.DataGridViewAlarm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataGridViewAlarm.RowHeadersWidth = 51
        Me.DataGridViewAlarm.RowTemplate.Height = 21
        Me.DataGridViewAlarm.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewAlarm.Size = New System.Drawing.Size(GridBaseWidth, GridHeightRegistered)
        Me.DataGridViewAlarm.TabIndex = 24
        '
        'ColumnAlarmName
        '
        Me.ColumnAlarmName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnAlarmName.Frozen = True
        Me.ColumnAlarmName.HeaderText = AlarmNameHeader
        Me.ColumnAlarmName.MaxInputLength = MaxAlarmNameLength
        Me.ColumnAlarmName.MinimumWidth = 6
        Me.ColumnAlarmName.Name = "ColumnAlarmName"
        Me.ColumnAlarmName.ReadOnly = True
        Me.ColumnAlarmName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnAlarmName.Width = 718
        '
        'ColumnAlarmDate
        '
        Me.ColumnAlarmDate.Frozen = True
        Me.ColumnAlarmDate.HeaderText = AlarmDateHeader
        Me.ColumnAlarmDate.MaxInputLength = 18
        Me.ColumnAlarmDate.MinimumWidth = 6
        Me.ColumnAlarmDate.Name = "ColumnAlarmDate"
        Me.ColumnAlarmDate.ReadOnly = True
        Me.ColumnAlarmDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnAlarmDate.Width = 115
        '
        'ColumnSetDate
        '
        Me.ColumnSetDate.HeaderText = SetDateHeader
        Me.ColumnSetDate.MaxInputLength = 18
        Me.ColumnSetDate.MinimumWidth = 6
        Me.ColumnSetDate.Name = "ColumnSetDate"
        Me.ColumnSetDate.ReadOnly = True
        Me.ColumnSetDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnSetDate.Width = 115
        '
        'ColumnAlarmCycle
        '
        Me.ColumnAlarmCycle.HeaderText = CycleHeader
        Me.ColumnAlarmCycle.MaxInputLength = 12
        Me.ColumnAlarmCycle.MinimumWidth = 6
        Me.ColumnAlarmCycle.Name = "ColumnAlarmCycle"
        Me.ColumnAlarmCycle.ReadOnly = True
        Me.ColumnAlarmCycle.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ColumnAlarmStatus
        '
        Me.ColumnAlarmStatus.HeaderText = StatusHeader
        Me.ColumnAlarmStatus.MaxInputLength = 6
        Me.ColumnAlarmStatus.MinimumWidth = 6
        Me.ColumnAlarmStatus.Name = "ColumnAlarmStatus"
        Me.ColumnAlarmStatus.ReadOnly = True
        Me.ColumnAlarmStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ColumnPriority
        '
        Me.ColumnPriority.HeaderText = PriorityHeader
        Me.ColumnPriority.MaxInputLength = 6
        Me.ColumnPriority.Name = "ColumnPriority"
        Me.ColumnPriority.ReadOnly = True
        Me.ColumnPriority.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnPriority.Width = 80
        '
        'ColumnAny1
        '
        Me.ColumnAny1.HeaderText = "担当者"
        Me.ColumnAny1.MaxInputLength = 8
        Me.ColumnAny1.Name = "ColumnAny1"
        Me.ColumnAny1.ReadOnly = True
        Me.ColumnAny1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnAny1.Width = 135
        '
        'ColumnCompletedDate
        '
        Me.ColumnCompletedDate.HeaderText = CompletedDateHeader
        Me.ColumnCompletedDate.MaxInputLength = 18
        Me.ColumnCompletedDate.MinimumWidth = 6
        Me.ColumnCompletedDate.Name = "ColumnCompletedDate"
        Me.ColumnCompletedDate.ReadOnly = True
        Me.ColumnCompletedDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnCompletedDate.Width = 115
        '
        'LabelAlarmGuide
        '
        Me.LabelAlarmGuide.AutoSize = True
        Me.LabelAlarmGuide.Location = New System.Drawing.Point(658, 181)
        Me.LabelAlarmGuide.Name = "LabelAlarmGuide"
        Me.LabelAlarmGuide.Size = New System.Drawing.Size(255, 16)
        Me.LabelAlarmGuide.TabIndex = 11
        Me.LabelAlarmGuide.Text = "※リストから対象の設定を選んでください"
        '
        'ButtonAlarmDelete
        '
        Me.ButtonAlarmDelete.Location = New System.Drawing.Point(817, 142)
        Me.ButtonAlarmDelete.Name = "ButtonAlarmDelete"
        Me.ButtonAlarmDelete.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmDelete.TabIndex = 23
        Me.ButtonAlarmDelete.Text = "削除※"
        Me.ButtonAlarmDelete.UseVisualStyleBackColor = True
        '
        'ButtonAlarmUpdate
        '
        Me.ButtonAlarmUpdate.Location = New System.Drawing.Point(661, 142)
        Me.ButtonAlarmUpdate.Name = "ButtonAlarmUpdate"
        Me.ButtonAlarmUpdate.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmUpdate.TabIndex = 22
        Me.ButtonAlarmUpdate.Text = "更新※"
        Me.ButtonAlarmUpdate.UseVisualStyleBackColor = True
        '
        'ButtonAlarmAdd
        '
        Me.ButtonAlarmAdd.Location = New System.Drawing.Point(505, 142)
        Me.ButtonAlarmAdd.Name = "ButtonAlarmAdd"
        Me.ButtonAlarmAdd.Size = New System.Drawing.Size(150, 36)
        Me.ButtonAlarmAdd.TabIndex = 21
        Me.ButtonAlarmAdd.Text = "追加"
        Me.ButtonAlarmAdd.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarmStatus
        '
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusDisable)
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusDone)
        Me.GroupBoxAlarmStatus.Controls.Add(Me.RadioButtonAlarmStatusEnable)
        Me.GroupBoxAlarmStatus.Location = New System.Drawing.Point(10, 128)
        Me.GroupBoxAlarmStatus.Name = "GroupBoxAlarmStatus"
        Me.GroupBoxAlarmStatus.Size = New System.Drawing.Size(320, 52)
        Me.GroupBoxAlarmStatus.TabIndex = 12
        Me.GroupBoxAlarmStatus.TabStop = False
        Me.GroupBoxAlarmStatus.Text = StatusHeader
        '
        'RadioButtonAlarmStatusDisable
        '
        Me.RadioButtonAlarmStatusDisable.AutoSize = True
        Me.RadioButtonAlarmStatusDisable.Location = New System.Drawing.Point(208, 22)
        Me.RadioButtonAlarmStatusDisable.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmStatusDisable.Name = "RadioButtonAlarmStatusDisable"
        Me.RadioButtonAlarmStatusDisable.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmStatusDisable.TabIndex = 15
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
        Me.RadioButtonAlarmStatusDone.TabIndex = 14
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
        Me.RadioButtonAlarmStatusEnable.TabIndex = 13
        Me.RadioButtonAlarmStatusEnable.TabStop = True
        Me.RadioButtonAlarmStatusEnable.Text = "未完了"
        Me.RadioButtonAlarmStatusEnable.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarmCycle
        '
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleYear)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleMonth)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleWeek)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleDay)
        Me.GroupBoxAlarmCycle.Controls.Add(Me.RadioButtonAlarmCycleOnce)
        Me.GroupBoxAlarmCycle.Location = New System.Drawing.Point(200, 67)
        Me.GroupBoxAlarmCycle.Name = "GroupBoxAlarmCycle"
        Me.GroupBoxAlarmCycle.Size = New System.Drawing.Size(510, 52)
        Me.GroupBoxAlarmCycle.TabIndex = 6
        Me.GroupBoxAlarmCycle.TabStop = False
        Me.GroupBoxAlarmCycle.Text = CycleHeader
        '
        'RadioButtonAlarmCycleYear
        '
        Me.RadioButtonAlarmCycleYear.AutoSize = True
        Me.RadioButtonAlarmCycleYear.Location = New System.Drawing.Point(402, 20)
        Me.RadioButtonAlarmCycleYear.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RadioButtonAlarmCycleYear.Name = "RadioButtonAlarmCycleYear"
        Me.RadioButtonAlarmCycleYear.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonAlarmCycleYear.TabIndex = 11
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
        Me.RadioButtonAlarmCycleMonth.TabIndex = 10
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
        Me.RadioButtonAlarmCycleWeek.TabIndex = 9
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
        Me.RadioButtonAlarmCycleDay.TabIndex = 8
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
        Me.RadioButtonAlarmCycleOnce.TabIndex = 7
        Me.RadioButtonAlarmCycleOnce.TabStop = True
        Me.RadioButtonAlarmCycleOnce.Text = "一回限り"
        Me.RadioButtonAlarmCycleOnce.UseVisualStyleBackColor = True
        '
        'LabelAlarmTitle
        '
        Me.LabelAlarmTitle.AutoSize = True
        Me.LabelAlarmTitle.Location = New System.Drawing.Point(4, 12)
        Me.LabelAlarmTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmTitle.Name = "LabelAlarmTitle"
        Me.LabelAlarmTitle.Size = New System.Drawing.Size(72, 16)
        Me.LabelAlarmTitle.TabIndex = 1
        Me.LabelAlarmTitle.Text = AlarmNameHeader
        '
        'TextBoxAlarmName
        '
        Me.TextBoxAlarmName.Location = New System.Drawing.Point(7, 34)
        Me.TextBoxAlarmName.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAlarmName.MaxLength = MaxAlarmNameLength
        Me.TextBoxAlarmName.Name = "TextBoxAlarmName"
        Me.TextBoxAlarmName.Size = New System.Drawing.Size(NameBoxWidthRegistered, 23)
        Me.TextBoxAlarmName.TabIndex = 2
        '
        'TabPageSystem
        '
        Me.TabPageSystem.Controls.Add(Me.LinkLabelRegistURL)
        Me.TabPageSystem.Controls.Add(Me.LabelColumnAny1Coution)
        Me.TabPageSystem.Controls.Add(Me.TextBoxColumnAny1)
        Me.TabPageSystem.Controls.Add(Me.LabelColumnAny1)
        Me.TabPageSystem.Controls.Add(Me.ButtonEnableDelete)
        Me.TabPageSystem.Controls.Add(Me.CheckBoxMultiProc)
        Me.TabPageSystem.Controls.Add(Me.ButtonOutPutCSV)
        Me.TabPageSystem.Controls.Add(Me.LabelMaintenanceBackUp)
        Me.TabPageSystem.Controls.Add(Me.LabelMaintenanceDelete)
        Me.TabPageSystem.Controls.Add(Me.ButtonDisableDelete)
        Me.TabPageSystem.Controls.Add(Me.ButtonDoneDelete)
        Me.TabPageSystem.Controls.Add(Me.LabelMaintenance)
        Me.TabPageSystem.Controls.Add(Me.LabelStartUp)
        Me.TabPageSystem.Controls.Add(Me.ButtonStartUpBoot)
        Me.TabPageSystem.Controls.Add(Me.ButtonRegist)
        Me.TabPageSystem.Controls.Add(Me.TextBoxRegist)
        Me.TabPageSystem.Controls.Add(Me.LabelRegist)
        Me.TabPageSystem.Controls.Add(Me.GroupBoxAlarmSound)
        Me.TabPageSystem.Controls.Add(Me.LabelKihon)
        Me.TabPageSystem.Controls.Add(Me.CheckBoxStartUpReg)
        Me.TabPageSystem.Controls.Add(Me.LabelRegisted)
        Me.TabPageSystem.Location = New System.Drawing.Point(4, 26)
        Me.TabPageSystem.Name = "TabPageSystem"
        Me.TabPageSystem.Size = New System.Drawing.Size(1230, 629)
        Me.TabPageSystem.TabIndex = 1
        Me.TabPageSystem.Text = "システム"
        Me.TabPageSystem.UseVisualStyleBackColor = True
        '
        'LinkLabelRegistURL
        '
        Me.LinkLabelRegistURL.AutoSize = True
        Me.LinkLabelRegistURL.Location = New System.Drawing.Point(103, 494)
        Me.LinkLabelRegistURL.Name = "LinkLabelRegistURL"
        Me.LinkLabelRegistURL.Size = New System.Drawing.Size(188, 16)
        Me.LinkLabelRegistURL.TabIndex = 36
        Me.LinkLabelRegistURL.TabStop = True
        Me.LinkLabelRegistURL.Text = "Vectorのシェアレジサービスへ"
        '
        'LabelColumnAny1Coution
        '
        Me.LabelColumnAny1Coution.AutoSize = True
        Me.LabelColumnAny1Coution.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelColumnAny1Coution.Location = New System.Drawing.Point(267, 215)
        Me.LabelColumnAny1Coution.Name = "LabelColumnAny1Coution"
        Me.LabelColumnAny1Coution.Size = New System.Drawing.Size(241, 15)
        Me.LabelColumnAny1Coution.TabIndex = 35
        Me.LabelColumnAny1Coution.Text = "※変更の反映には一度「閉じる」を押す"
        '
        'TextBoxColumnAny1
        '
        Me.TextBoxColumnAny1.Location = New System.Drawing.Point(267, 185)
        Me.TextBoxColumnAny1.MaxLength = 8
        Me.TextBoxColumnAny1.Name = "TextBoxColumnAny1"
        Me.TextBoxColumnAny1.Size = New System.Drawing.Size(140, 23)
        Me.TextBoxColumnAny1.TabIndex = 27
        '
        'LabelColumnAny1
        '
        Me.LabelColumnAny1.AutoSize = True
        Me.LabelColumnAny1.Location = New System.Drawing.Point(264, 149)
        Me.LabelColumnAny1.Name = "LabelColumnAny1"
        Me.LabelColumnAny1.Size = New System.Drawing.Size(277, 16)
        Me.LabelColumnAny1.TabIndex = 34
        Me.LabelColumnAny1.Text = "アラームリスト：任意の列名（初期値：担当）"
        '
        'ButtonEnableDelete
        '
        Me.ButtonEnableDelete.Location = New System.Drawing.Point(49, 406)
        Me.ButtonEnableDelete.Name = "ButtonEnableDelete"
        Me.ButtonEnableDelete.Size = New System.Drawing.Size(150, 36)
        Me.ButtonEnableDelete.TabIndex = 30
        Me.ButtonEnableDelete.Text = "未完了の削除"
        Me.ButtonEnableDelete.UseVisualStyleBackColor = True
        Me.ButtonEnableDelete.Visible = False
        '
        'CheckBoxMultiProc
        '
        Me.CheckBoxMultiProc.AutoSize = True
        Me.CheckBoxMultiProc.Location = New System.Drawing.Point(37, 230)
        Me.CheckBoxMultiProc.Name = "CheckBoxMultiProc"
        Me.CheckBoxMultiProc.Size = New System.Drawing.Size(160, 20)
        Me.CheckBoxMultiProc.TabIndex = 28
        Me.CheckBoxMultiProc.Text = "多重起動を許可する"
        Me.CheckBoxMultiProc.UseVisualStyleBackColor = True
        '
        'ButtonOutPutCSV
        '
        Me.ButtonOutPutCSV.Location = New System.Drawing.Point(49, 328)
        Me.ButtonOutPutCSV.Name = "ButtonOutPutCSV"
        Me.ButtonOutPutCSV.Size = New System.Drawing.Size(150, 36)
        Me.ButtonOutPutCSV.TabIndex = 29
        Me.ButtonOutPutCSV.Text = "CSV出力"
        Me.ButtonOutPutCSV.UseVisualStyleBackColor = True
        Me.ButtonOutPutCSV.Visible = False
        '
        'LabelMaintenanceBackUp
        '
        Me.LabelMaintenanceBackUp.AutoSize = True
        Me.LabelMaintenanceBackUp.Location = New System.Drawing.Point(34, 299)
        Me.LabelMaintenanceBackUp.Name = "LabelMaintenanceBackUp"
        Me.LabelMaintenanceBackUp.Size = New System.Drawing.Size(100, 16)
        Me.LabelMaintenanceBackUp.TabIndex = 33
        Me.LabelMaintenanceBackUp.Text = "ファイル出力系"
        Me.LabelMaintenanceBackUp.Visible = False
        '
        'LabelMaintenanceDelete
        '
        Me.LabelMaintenanceDelete.AutoSize = True
        Me.LabelMaintenanceDelete.Location = New System.Drawing.Point(34, 377)
        Me.LabelMaintenanceDelete.Name = "LabelMaintenanceDelete"
        Me.LabelMaintenanceDelete.Size = New System.Drawing.Size(136, 16)
        Me.LabelMaintenanceDelete.TabIndex = 32
        Me.LabelMaintenanceDelete.Text = "アラームリスト削除系"
        Me.LabelMaintenanceDelete.Visible = False
        '
        'ButtonDisableDelete
        '
        Me.ButtonDisableDelete.Location = New System.Drawing.Point(361, 406)
        Me.ButtonDisableDelete.Name = "ButtonDisableDelete"
        Me.ButtonDisableDelete.Size = New System.Drawing.Size(150, 36)
        Me.ButtonDisableDelete.TabIndex = 32
        Me.ButtonDisableDelete.Text = "無効の削除"
        Me.ButtonDisableDelete.UseVisualStyleBackColor = True
        Me.ButtonDisableDelete.Visible = False
        '
        'ButtonDoneDelete
        '
        Me.ButtonDoneDelete.Location = New System.Drawing.Point(205, 406)
        Me.ButtonDoneDelete.Name = "ButtonDoneDelete"
        Me.ButtonDoneDelete.Size = New System.Drawing.Size(150, 36)
        Me.ButtonDoneDelete.TabIndex = 31
        Me.ButtonDoneDelete.Text = "完了の削除"
        Me.ButtonDoneDelete.UseVisualStyleBackColor = True
        Me.ButtonDoneDelete.Visible = False
        '
        'LabelMaintenance
        '
        Me.LabelMaintenance.AutoSize = True
        Me.LabelMaintenance.Location = New System.Drawing.Point(20, 273)
        Me.LabelMaintenance.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelMaintenance.Name = "LabelMaintenance"
        Me.LabelMaintenance.Size = New System.Drawing.Size(79, 16)
        Me.LabelMaintenance.TabIndex = 29
        Me.LabelMaintenance.Text = "メンテナンス"
        Me.LabelMaintenance.Visible = False
        '
        'LabelStartUp
        '
        Me.LabelStartUp.AutoSize = True
        Me.LabelStartUp.Location = New System.Drawing.Point(34, 149)
        Me.LabelStartUp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelStartUp.Name = "LabelStartUp"
        Me.LabelStartUp.Size = New System.Drawing.Size(201, 16)
        Me.LabelStartUp.TabIndex = 28
        Me.LabelStartUp.Text = "スタートアップ起動モードの確認"
        '
        'ButtonStartUpBoot
        '
        Me.ButtonStartUpBoot.Location = New System.Drawing.Point(49, 178)
        Me.ButtonStartUpBoot.Name = "ButtonStartUpBoot"
        Me.ButtonStartUpBoot.Size = New System.Drawing.Size(150, 36)
        Me.ButtonStartUpBoot.TabIndex = 26
        Me.ButtonStartUpBoot.Text = "起動"
        Me.ButtonStartUpBoot.UseVisualStyleBackColor = True
        '
        'ButtonRegist
        '
        Me.ButtonRegist.Location = New System.Drawing.Point(1047, 577)
        Me.ButtonRegist.Name = "ButtonRegist"
        Me.ButtonRegist.Size = New System.Drawing.Size(150, 36)
        Me.ButtonRegist.TabIndex = 34
        Me.ButtonRegist.Text = "登録"
        Me.ButtonRegist.UseVisualStyleBackColor = True
        '
        'TextBoxRegist
        '
        Me.TextBoxRegist.Location = New System.Drawing.Point(33, 523)
        Me.TextBoxRegist.MaxLength = 10240
        Me.TextBoxRegist.Multiline = True
        Me.TextBoxRegist.Name = "TextBoxRegist"
        Me.TextBoxRegist.Size = New System.Drawing.Size(1164, 41)
        Me.TextBoxRegist.TabIndex = 33
        '
        'LabelRegist
        '
        Me.LabelRegist.AutoSize = True
        Me.LabelRegist.Location = New System.Drawing.Point(20, 494)
        Me.LabelRegist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelRegist.Name = "LabelRegist"
        Me.LabelRegist.Size = New System.Drawing.Size(71, 16)
        Me.LabelRegist.TabIndex = 19
        Me.LabelRegist.Text = "製品登録"
        '
        'GroupBoxAlarmSound
        '
        Me.GroupBoxAlarmSound.Controls.Add(Me.RadioButtonSound4)
        Me.GroupBoxAlarmSound.Controls.Add(Me.RadioButtonSound3)
        Me.GroupBoxAlarmSound.Controls.Add(Me.RadioButtonSound2)
        Me.GroupBoxAlarmSound.Controls.Add(Me.RadioButtonSound1)
        Me.GroupBoxAlarmSound.Controls.Add(Me.RadioButtonSoundNone)
        Me.GroupBoxAlarmSound.Location = New System.Drawing.Point(33, 79)
        Me.GroupBoxAlarmSound.Name = "GroupBoxAlarmSound"
        Me.GroupBoxAlarmSound.Size = New System.Drawing.Size(524, 57)
        Me.GroupBoxAlarmSound.TabIndex = 20
        Me.GroupBoxAlarmSound.TabStop = False
        Me.GroupBoxAlarmSound.Text = "アラーム音"
        '
        'RadioButtonSound4
        '
        Me.RadioButtonSound4.AutoSize = True
        Me.RadioButtonSound4.Location = New System.Drawing.Point(412, 22)
        Me.RadioButtonSound4.Name = "RadioButtonSound4"
        Me.RadioButtonSound4.Size = New System.Drawing.Size(84, 20)
        Me.RadioButtonSound4.TabIndex = 25
        Me.RadioButtonSound4.TabStop = True
        Me.RadioButtonSound4.Text = "サウンドD"
        Me.RadioButtonSound4.UseVisualStyleBackColor = True
        '
        'RadioButtonSound3
        '
        Me.RadioButtonSound3.AutoSize = True
        Me.RadioButtonSound3.Location = New System.Drawing.Point(305, 22)
        Me.RadioButtonSound3.Name = "RadioButtonSound3"
        Me.RadioButtonSound3.Size = New System.Drawing.Size(85, 20)
        Me.RadioButtonSound3.TabIndex = 24
        Me.RadioButtonSound3.TabStop = True
        Me.RadioButtonSound3.Text = "サウンドC"
        Me.RadioButtonSound3.UseVisualStyleBackColor = True
        '
        'RadioButtonSound2
        '
        Me.RadioButtonSound2.AutoSize = True
        Me.RadioButtonSound2.Location = New System.Drawing.Point(198, 22)
        Me.RadioButtonSound2.Name = "RadioButtonSound2"
        Me.RadioButtonSound2.Size = New System.Drawing.Size(84, 20)
        Me.RadioButtonSound2.TabIndex = 23
        Me.RadioButtonSound2.TabStop = True
        Me.RadioButtonSound2.Text = "サウンドB"
        Me.RadioButtonSound2.UseVisualStyleBackColor = True
        '
        'RadioButtonSound1
        '
        Me.RadioButtonSound1.AutoSize = True
        Me.RadioButtonSound1.Location = New System.Drawing.Point(91, 22)
        Me.RadioButtonSound1.Name = "RadioButtonSound1"
        Me.RadioButtonSound1.Size = New System.Drawing.Size(84, 20)
        Me.RadioButtonSound1.TabIndex = 22
        Me.RadioButtonSound1.TabStop = True
        Me.RadioButtonSound1.Text = "サウンドA"
        Me.RadioButtonSound1.UseVisualStyleBackColor = True
        '
        'RadioButtonSoundNone
        '
        Me.RadioButtonSoundNone.AutoSize = True
        Me.RadioButtonSoundNone.Location = New System.Drawing.Point(16, 22)
        Me.RadioButtonSoundNone.Name = "RadioButtonSoundNone"
        Me.RadioButtonSoundNone.Size = New System.Drawing.Size(69, 20)
        Me.RadioButtonSoundNone.TabIndex = 21
        Me.RadioButtonSoundNone.TabStop = True
        Me.RadioButtonSoundNone.Text = "音無し"
        Me.RadioButtonSoundNone.UseVisualStyleBackColor = True
        '
        'LabelKihon
        '
        Me.LabelKihon.AutoSize = True
        Me.LabelKihon.Location = New System.Drawing.Point(20, 18)
        Me.LabelKihon.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelKihon.Name = "LabelKihon"
        Me.LabelKihon.Size = New System.Drawing.Size(71, 16)
        Me.LabelKihon.TabIndex = 2
        Me.LabelKihon.Text = "基本設定"
        '
        'CheckBoxStartUpReg
        '
        Me.CheckBoxStartUpReg.AutoSize = True
        Me.CheckBoxStartUpReg.Checked = True
        Me.CheckBoxStartUpReg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStartUpReg.Location = New System.Drawing.Point(33, 47)
        Me.CheckBoxStartUpReg.Name = "CheckBoxStartUpReg"
        Me.CheckBoxStartUpReg.Size = New System.Drawing.Size(408, 20)
        Me.CheckBoxStartUpReg.TabIndex = 19
        Me.CheckBoxStartUpReg.Text = "スタートアップに登録（鳴動するアラームが無ければ自動終了）"
        Me.CheckBoxStartUpReg.UseVisualStyleBackColor = True
        '
        'LabelRegisted
        '
        Me.LabelRegisted.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LabelRegisted.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRegisted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRegisted.Location = New System.Drawing.Point(34, 524)
        Me.LabelRegisted.Name = "LabelRegisted"
        Me.LabelRegisted.Size = New System.Drawing.Size(1163, 65)
        Me.LabelRegisted.TabIndex = 26
        Me.LabelRegisted.Text = "登録済み"
        Me.LabelRegisted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelRegisted.Visible = False
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(CloseButtonBaseLeft, CloseButtonBaseTop)
        Me.ButtonClose.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(150, 36)
        Me.ButtonClose.TabIndex = 150
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'TextBoxAlarmAny1
        '
        Me.TextBoxAlarmAny1.Location = New System.Drawing.Point(849, 34)
        Me.TextBoxAlarmAny1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAlarmAny1.MaxLength = 8
        Me.TextBoxAlarmAny1.Name = "TextBoxAlarmAny1"
        Me.TextBoxAlarmAny1.Size = New System.Drawing.Size(136, 23)
        Me.TextBoxAlarmAny1.TabIndex = 17
        '
        'LabelAlarmAny1
        '
        Me.LabelAlarmAny1.AutoSize = True
        Me.LabelAlarmAny1.Location = New System.Drawing.Point(846, 13)
        Me.LabelAlarmAny1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmAny1.Name = "LabelAlarmAny1"
        Me.LabelAlarmAny1.Size = New System.Drawing.Size(39, 16)
        Me.LabelAlarmAny1.TabIndex = 112
        Me.LabelAlarmAny1.Text = "担当"
        '
        'LabelAlarmPriority
        '
        Me.LabelAlarmPriority.AutoSize = True
        Me.LabelAlarmPriority.Location = New System.Drawing.Point(734, 14)
        Me.LabelAlarmPriority.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelAlarmPriority.Name = "LabelAlarmPriority"
        Me.LabelAlarmPriority.Size = New System.Drawing.Size(55, 16)
        Me.LabelAlarmPriority.TabIndex = 111
        Me.LabelAlarmPriority.Text = PriorityHeader
        '
        'AlarmForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 729)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.TabControlSetting)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(1628, 4320)
        Me.MinimumSize = New System.Drawing.Size(MinimumFormWidth, MinimumFormHeight)
        Me.Name = "FrmMain"
        Me.Text = "PrideVo"
        Me.TabControlSetting.ResumeLayout(False)
        Me.TabPageAlarm.ResumeLayout(False)
        Me.TabPageAlarm.PerformLayout()
        Me.GroupBoxCompletedDate.ResumeLayout(False)
        Me.GroupBoxAlarm.ResumeLayout(False)
        CType(Me.DataGridViewAlarm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxAlarmStatus.ResumeLayout(False)
        Me.GroupBoxAlarmStatus.PerformLayout()
        Me.GroupBoxAlarmCycle.ResumeLayout(False)
        Me.GroupBoxAlarmCycle.PerformLayout()
        Me.TabPageSystem.ResumeLayout(False)
        Me.TabPageSystem.PerformLayout()
        Me.GroupBoxAlarmSound.ResumeLayout(False)
        Me.GroupBoxAlarmSound.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
