Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.App.Alarms.AlarmForm
        End Sub

    End Class

End Namespace
