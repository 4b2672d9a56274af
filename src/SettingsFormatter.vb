''' <summary>
''' 設定ファイルに保存する値と設定値の相互変換
''' </summary>
Friend Class SettingsFormatter

    ''' <summary>
    ''' ブーリアンを設定ファイルの文字列にする
    ''' </summary>
    ''' <param name="value">設定値</param>
    ''' <returns>"True" または "False"</returns>
    Friend Function BoolToString(value As Boolean) As String
        Return value.ToString()
    End Function

    ''' <summary>
    ''' 設定ファイルの文字列をブーリアンにする
    ''' </summary>
    ''' <param name="text">設定ファイルの文字列</param>
    ''' <returns>ブーリアンとして読めない文字列は False</returns>
    Friend Function StringToBool(text As String) As Boolean
        Dim value As Boolean = False
        Try
            Boolean.TryParse(text, value)
        Catch ex As Exception
        End Try
        Return value
    End Function

End Class
