Imports System.IO
Imports System.Reflection

''' <summary>
''' One run of the program for a test: a fresh settings folder, the main window as the program makes
''' it (My.Forms.AlarmForm), and a clock on the test's thread that answers message boxes and acts in
''' dialogs while they are shown.
''' </summary>
Friend Class Session
    Implements IDisposable

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "AppAlarmsTests", Guid.NewGuid().ToString("N"))
    ''' <summary>The texts of the answered message boxes, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Friend Form As AlarmForm
    ''' <summary>The texts of the message boxes shown while the main window last loaded.</summary>
    Friend LoadMessages As String()
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private ReadOnly answered As New HashSet(Of Form)
    Private ReadOnly dialogs As New List(Of Form)
    Private ReadOnly dialogActions As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private WithEvents Clock As New Timer With {.Interval = 50}

    Friend Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        Clock.Start()
    End Sub

    Friend ReadOnly Property DataFolder As String
        Get
            Return Path.Combine(Folder, Application.ProductName)
        End Get
    End Property

    Friend ReadOnly Property DataFile As String
        Get
            Return Path.Combine(DataFolder, Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "AlarmData.dat")
        End Get
    End Property

    Friend ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(DataFolder, Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "Env.dat")
        End Get
    End Property

    Friend ReadOnly Property Service As AlarmManager
        Get
            Return Form.DataService
        End Get
    End Property

    ''' <summary>Starts the program's main window; the messages shown while it loaded go to LoadMessages.</summary>
    Friend Function Start() As AlarmForm
        Dim before As Integer = Messages.Count
        Form = Global.App.Alarms.My.MyProject.Forms.AlarmForm
        Form.Show()
        LoadMessages = Messages.Skip(before).ToArray()
        Messages.RemoveRange(before, LoadMessages.Length)
        Return Form
    End Function

    ''' <summary>
    ''' Starts the main window behind the licence check, then shows the registered controls with
    ''' SetRegistMode(True), as a matching licence would.
    ''' </summary>
    Friend Function StartRegistered() As AlarmForm
        Invoke(Start(), "SetRegistMode", True)
        Return Form
    End Function

    ''' <summary>Closes with 閉じる and starts again.</summary>
    Friend Function Restart() As AlarmForm
        DisposeDialogs()
        Form.ButtonClose.PerformClick()
        Assert.True(Form.IsDisposed)
        Return Start()
    End Function

    ''' <summary>The answers for the next message boxes; OK is given when none is left.</summary>
    Friend Sub Answer(ParamArray results As DialogResult())
        For Each result As DialogResult In results
            answers.Enqueue(result)
        Next
    End Sub

    ''' <summary>Runs the action once, inside the dialog's own loop, when a dialog of type T shows.</summary>
    Friend Sub OnDialog(Of T As Form)(action As Action(Of T))
        OnDialog(GetType(T), Sub(shown) action(CType(shown, T)))
    End Sub

    Friend Sub OnDialog(dialogType As Type, action As Action(Of Form))
        dialogActions.Add(New KeyValuePair(Of Type, Action(Of Form))(dialogType, action))
    End Sub

    ''' <summary>When the file dialog shows, types the file name into it and presses Save.</summary>
    Friend Sub OnFileDialog(fileName As String)
        OnDialog(GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic),
                 Sub(dialog)
                     dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Items.Count = 0).Text = fileName
                     dialog.Controls.OfType(Of Button)().Single(Function(button) button.Text = "Save").PerformClick()
                 End Sub)
    End Sub

    ''' <summary>The message texts of these codes, as the program words them.</summary>
    Friend Function Texts(ParamArray codes As Integer()) As String()
        Return codes.Select(Function(code) Service.GetLocalizedMessage(code)).ToArray()
    End Function

    ''' <summary>Resets the editor, types an alarm into it and presses 追加.</summary>
    Friend Sub AddAlarm(name As String, setDate As Date, Optional cycle As String = "一回限り", Optional status As String = "未完了", Optional priority As String = "", Optional person As String = "")
        Form.TabControlSetting.SelectedTab = Form.TabPageAlarm
        Form.ButtonInputReset.PerformClick()
        Form.TextBoxAlarmName.Text = name
        Form.DateTimePickerAlarm.Value = setDate
        Choose(Form.GroupBoxAlarmCycle, cycle)
        Choose(Form.GroupBoxAlarmStatus, status)
        Form.TextBoxAlarmPriority.Text = priority
        Form.TextBoxAlarmAny1.Text = person
        Form.ButtonAlarmAdd.PerformClick()
    End Sub

    ''' <summary>Clicks the radio button of the group whose caption is the text.</summary>
    Friend Shared Sub Choose(group As Control, text As String)
        group.Controls.OfType(Of RadioButton)().Single(Function(button) button.Text = text).PerformClick()
    End Sub

    ''' <summary>The cell values of a grid, one array a row.</summary>
    Friend Shared Function Rows(grid As DataGridView) As String()()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) CStr(cell.Value)).ToArray()).ToArray()
    End Function

    ''' <summary>The names (first cells) of a grid's rows.</summary>
    Friend Shared Function Names(grid As DataGridView) As String()
        Return Rows(grid).Select(Function(row) row(0)).ToArray()
    End Function

    ''' <summary>Calls a method the user reaches only through the window (a click, a key).</summary>
    Friend Shared Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>Presses a key in a control: KeyDown, then KeyUp.</summary>
    Friend Shared Sub Press(control As Control, key As Keys)
        Invoke(control, "OnKeyDown", New KeyEventArgs(key))
        Invoke(control, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not shown.Visible OrElse answered.Contains(shown) Then Continue For
            If shown.GetType().Name = "MessageBoxForm" Then
                answered.Add(shown)
                Messages.Add(CStr(shown.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(shown)))
                shown.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            Else
                If shown IsNot Form AndAlso Not dialogs.Contains(shown) Then dialogs.Insert(0, shown)
                Dim index As Integer = dialogActions.FindIndex(Function(pair) pair.Key Is shown.GetType())
                If index >= 0 Then
                    Dim action As Action(Of Form) = dialogActions(index).Value
                    dialogActions.RemoveAt(index)
                    ' Run from the dialog's loop, not inside this tick, so the clock goes on answering
                    ' the message boxes that the action brings up.
                    shown.BeginInvoke(action, shown)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disposes the dialogs shown so far while their owner is still open: under Mono, a dialog left
    ''' to the finalizer after its owner is gone brings the process down.
    ''' </summary>
    Private Sub DisposeDialogs()
        For Each dialog As Form In dialogs
            dialog.Dispose()
        Next
        dialogs.Clear()
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
        DisposeDialogs()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            open.Dispose()
        Next
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
