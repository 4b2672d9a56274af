Partial Class AlarmForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based positions of the eight grid columns, in the same order as the column fields in
    ''' AlarmForm.vb. If columns are added, removed or reordered, change these values too, or code
    ''' that indexes cells through this enum will read the wrong column.
    ''' </summary>
    Friend Enum AlarmColumnIndex As Integer
        AlarmName = 0
        AlarmDate = 1
        SetDate = 2
        AlarmCycle = 3
        AlarmStatus = 4
        Priority = 5
        Any1 = 6
        CompletedDate = 7
    End Enum

    Friend Delegate Sub SelectionChangedHandler()
    Friend Delegate Sub RowSelectedHandler()
End Class
