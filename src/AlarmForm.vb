' Declares part of a Windows Forms window class for managing alarms. It holds the shared limits,
' grid column captions and pixel layout constants, plus fields for the collaborating manager,
' dialog and settings objects. It also declares the designer control fields and four user32 entry
' points for working with the window's system menu. Most constants are Friend, so other classes in
' the same assembly can read the limits and captions, while the layout values stay Private to the
' class.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AlarmForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bounds on alarm count, alarm name length and search terms, shared with the rest of the
    ''' assembly.
    ''' </summary>
    Friend Const MaxAlarmCount As Integer = 18278
    Friend Const MaxAlarmNameLength As Integer = 20480
    Friend Const MaxSearchTerms As Integer = 20
    Friend Const DefaultTabIndexAlarm As Integer = 3
    ''' <summary>
    ''' The grid is 42 pixels shorter in the registered layout than in the unregistered one.
    ''' </summary>
    Friend Const GridHeightUnregistered As Integer = 422
    Friend Const GridHeightRegistered As Integer = 380
    ''' <summary>
    ''' Goes between quoted fields, so the values a and b joined with it and wrapped in outer quotes
    ''' give "a"&lt;tab&gt;"b".
    ''' </summary>
    Friend Const QuotedTabSeparator As String = """" & vbTab & """"
    ''' <summary>
    ''' Header captions that pair with the grid column fields declared further down.
    ''' </summary>
    Friend Const AlarmNameHeader As String = "アラーム名"
    Friend Const AlarmDateHeader As String = "アラーム日付"
    Friend Const SetDateHeader As String = "設定日付"
    Friend Const CycleHeader As String = "繰り返し"
    Friend Const StatusHeader As String = "ステータス"
    Friend Const PriorityHeader As String = "優先度"
    Friend Const CompletedDateHeader As String = "完了日付"
    Friend Const EncodedColumnCaption As String = "5ouF5b2T"
    ''' <summary>
    ''' In both layouts the edit button's left edge is the name box width plus 14, so the gap stays
    ''' fixed. The registered box is 512 pixels narrower (1058 versus 546).
    ''' </summary>
    Private Const NameBoxWidthUnregistered As Integer = 1058
    Private Const NameEditButtonLeftUnregistered As Integer = 1072
    Private Const NameBoxWidthRegistered As Integer = 546
    Private Const NameEditButtonLeftRegistered As Integer = 560
    ''' <summary>
    ''' The tab control's base width is 42 pixels less than this minimum width, and the grid's base
    ''' width is another 26 less (1280, then 1238, then 1212).
    ''' </summary>
    Friend Const MinimumFormWidth As Integer = 1280
    Private Const CountLabelLeft As Integer = 1042
    Private Const CountValueLeft As Integer = 1147
    Private Const TabControlBaseWidth As Integer = 1238
    Private Const GridBaseWidth As Integer = 1212
    Private Const FilterCheckBoxLeft As Integer = 1090
    Private Const CloseButtonBaseLeft As Integer = 1097
    ''' <summary>
    ''' The tab control's base height of 659 leaves 109 pixels of this minimum height. The close
    ''' button's base top of 680 falls inside that space.
    ''' </summary>
    Friend Const MinimumFormHeight As Integer = 768
    Private Const TabControlBaseHeight As Integer = 659
    ''' <summary>
    ''' Within the search row, the box sits 3 pixels above the row's top and the button 11 pixels
    ''' above it, so the taller button lines up with the shorter controls.
    ''' </summary>
    Private Const SearchRowTop As Integer = 597
    Private Const SearchBoxTop As Integer = 594
    Private Const SearchButtonTop As Integer = 586
    Private Const RegistRowGapAlarm As Integer = 597
    Private Const CloseButtonBaseTop As Integer = 680

    ''' <summary>
    ''' Helper objects the form calls into. Input, Searches and Options use types nested in
    ''' AlarmManager.
    ''' </summary>
    Friend Formatter As SettingsFormatter

    Friend Messages As MessageNotifier

    Friend DataService As AlarmManager

    Friend Input As AlarmManager.AlarmRecord
    Friend Searches As AlarmManager.AppState
    Friend Options As AlarmManager.AppSettings

    ''' <summary>
    ''' References to secondary windows, held so the form can reuse the same instance.
    ''' </summary>
    Friend EditDialog As AlarmNameEditForm

    Friend ReminderForm As AlarmForm2

    Friend CsvExportDialog As AlarmCsvExportForm

    Friend AlarmGrid As DataGridView

    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets methods with Handles clauses bind to them. Assigning a new
    ''' control to a field moves those handlers onto the new control.
    ''' </summary>
    Friend WithEvents ButtonOutPutCSV As System.Windows.Forms.Button
    Friend WithEvents LabelMaintenanceBackUp As System.Windows.Forms.Label
    Friend WithEvents CheckBoxMultiProc As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAlarmAllCnt As System.Windows.Forms.Label
    Friend WithEvents LabelRingingAlarmCntValue As System.Windows.Forms.Label
    Friend WithEvents LabelRingingAlarmCnt As System.Windows.Forms.Label
    Friend WithEvents LabelDisplayAlarmCntValue As System.Windows.Forms.Label
    Friend WithEvents LabelAlarmAllCntValue As System.Windows.Forms.Label
    Friend WithEvents LabelDisplayAlarmCnt As System.Windows.Forms.Label
    Friend WithEvents ButtonRumblingAlarmSearch As System.Windows.Forms.Button
    Friend WithEvents ButtonEnableDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonAlarmNameEdit As System.Windows.Forms.Button
    Friend WithEvents TextBoxAlarmPriority As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxColumnAny1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelColumnAny1 As System.Windows.Forms.Label
    Friend WithEvents LabelColumnAny1Coution As System.Windows.Forms.Label
    Friend WithEvents ColumnAlarmName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnAlarmDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSetDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnAlarmCycle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnAlarmStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnPriority As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnAny1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCompletedDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBoxCompletedDate As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerCompletedDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents LinkLabelRegistURL As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBoxAlarmAny1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelAlarmAny1 As System.Windows.Forms.Label
    Friend WithEvents LabelAlarmPriority As System.Windows.Forms.Label


    ''' <summary>
    ''' Returns the window's system menu handle. Passing False for bRevert gives the copy that can
    ''' be changed.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetSystemMenu")>
    Public Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="GetMenuItemCount")>
    Public Shared Function GetMenuItemCount(ByVal hMenu As IntPtr) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="DrawMenuBar")>
    Public Shared Function DrawMenuBar(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Under the usual Win32 sequence, get the menu handle, use GetMenuItemCount to find an index,
    ''' and remove the item. Then call DrawMenuBar so the change is repainted.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="RemoveMenu")>
    Public Shared Function RemoveMenu(ByVal hMenu As IntPtr, ByVal nPosition As Int32, ByVal wFlags As Int32) As Boolean
    End Function

End Class
