Public Class AlarmNameEditForm

    ''' <summary>
    ''' キャンセルされたかを表す
    ''' </summary>
    Friend IsCancelled As Boolean

    ''' <summary>
    ''' ロード
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Counts any text set before the form is shown, replacing the designer's placeholder
        ' count.
        Try
            ' A close by any way but OK counts as a cancel; OK clears the flag.
            IsCancelled = True

            '文字数を表示する
            LabelAlarmNameLength.Text = TextBoxAlarmName.Text.Length & " 文字"

        Catch ex As Exception
            '例外が発生した時の処理
        End Try

    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        Try
            'キャンセルフラグの更新
            IsCancelled = False
            'フォームを閉じる
            Me.Close()
        Catch ex As Exception
            '例外が発生した時の処理

        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        ' Set the flag before closing, since the caller reads it once the form has closed.
        Try
            'キャンセルフラグの更新
            IsCancelled = True
            'フォームを閉じる
            Me.Close()
        Catch ex As Exception
            '例外が発生した時の処理

        End Try


    End Sub

    ''' <summary>
    ''' アラーム名編集テキストの文字数を表示
    ''' </summary>
    Private Sub TextBoxAlarmName_TextChanged(sender As Object, e As EventArgs) Handles TextBoxAlarmName.TextChanged

        ' Length counts UTF-16 code units, the same unit as MaxLength 20480, and each line break
        ' adds two.
        Try
            '文字数を表示する
            LabelAlarmNameLength.Text = TextBoxAlarmName.Text.Length & " 文字"
        Catch ex As Exception

        End Try

    End Sub

End Class
