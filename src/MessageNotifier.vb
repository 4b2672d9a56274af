Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' メッセージ表示と、設定ファイル・アラームデータファイルの文字列の変換
''' </summary>
Friend Class MessageNotifier

    ''' <summary>
    ''' 自身を作成したフォーム（メッセージボックスの親）
    ''' </summary>
    Private ownerForm As AlarmForm

    ''' <summary>
    ''' Keeps the form that created this object, so every message box opened by ShowMessage is owned
    ''' by it and stays in front of it.
    ''' </summary>
    Public Sub New(ByVal ownerForm As AlarmForm)
        Me.ownerForm = ownerForm
    End Sub

    ''' <summary>
    ''' メッセージボックスを表示する
    ''' </summary>
    ''' <param name="text">表示する文字列</param>
    ''' <param name="icon">アイコン</param>
    ''' <param name="buttons">ボタン</param>
    ''' <returns>押されたボタン</returns>
    Friend Function ShowMessage(text As String, icon As MessageBoxIcon, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK) As DialogResult
        ' The caption is always Application.ProductName. Callers that pass only the text and icon
        ' get a single OK button, and the button the user pressed is returned.
        Return MessageBox.Show(ownerForm, text, Application.ProductName, buttons, icon)
    End Function

    ''' <summary>
    ''' 文字列をファイル保存用に変換する
    ''' </summary>
    ''' <param name="text">変換する文字列</param>
    ''' <param name="useBase64">True なら UTF-8 の Base64 にする。False ならそのまま返す</param>
    Friend Function EncodeText(text As String, Optional useBase64 As Boolean = False) As String
        ' The result starts as the input, so both the plain path and a failed conversion hand back
        ' the text unchanged. For example, a Nothing text makes GetBytes throw, and Nothing comes
        ' back.
        Dim result As String = text
        Try
            If useBase64 Then
                result = Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' ファイル保存用に変換された文字列を元に戻す
    ''' </summary>
    ''' <param name="text">変換された文字列</param>
    ''' <param name="useBase64">True なら UTF-8 の Base64 として戻す。False ならそのまま返す</param>
    ''' <remarks>Base64 として読めない文字列はそのまま返す</remarks>
    Friend Function DecodeText(text As String, Optional useBase64 As Boolean = False) As String
        ' The result starts as the input, so a failed decode returns the text unchanged. For
        ' example, "abc" is not a multiple of four characters, so FromBase64String throws a
        ' FormatException and "abc" is returned.
        Dim result As String = text
        Try
            If useBase64 Then
                result = Encoding.UTF8.GetString(Convert.FromBase64String(text))
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 設定ファイルを読み込む
    ''' </summary>
    ''' <param name="path">設定ファイルのパス</param>
    ''' <param name="items">読み込んだキーと値</param>
    ''' <param name="flag">True なら暗号化されたファイルとして復号する</param>
    ''' <returns>読み込めなかった場合は False（items は空）</returns>
    Friend Function loadCSV(path As String, items As Dictionary(Of String, String), flag As Boolean) As Boolean
        Dim result As Boolean = False
        Try
            Dim text As String = File.ReadAllText(path, Encoding.UTF8)
            If flag Then
                ' The file body is the Base64 form of the cipher bytes, the same form
                ' writeFileSetting stores.
                Dim data As Byte() = Convert.FromBase64String(text)
                ' CreateAes derives the same key and IV from the same seeds on every call, which
                ' is what lets this decrypt what writeFileSetting encrypted.
                Using aes As Aes = CreateAes(), decryptor As ICryptoTransform = aes.CreateDecryptor()
                    text = Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
                End Using
            End If
            ' 1行に "キー"<tab>"値" の1項目
            For Each line As String In text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                ' Drops the first and last character, which are the outer quotes that
                ' writeFileSetting adds, then splits on the separator that sits between key and
                ' value. A line shorter than two characters, or one without the separator, throws,
                ' and the Catch below handles it.
                Dim fields As String() = Split(line.Substring(1, line.Length - 2), AlarmForm.QuotedTabSeparator)
                ' Assigning through the indexer means a key seen twice keeps the value from its
                ' later line.
                items(fields(0)) = fields(1)
            Next
            result = True
        Catch ex As Exception
            ' Any failure (missing file, bad Base64, wrong key, malformed line) empties the
            ' dictionary the caller passed in, including entries it held before the call.
            items.Clear()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 設定ファイルを暗号化して書き込む
    ''' </summary>
    ''' <param name="path">設定ファイルのパス</param>
    ''' <param name="items">書き込むキーと値</param>
    ''' <returns>書き込めなかった場合は False</returns>
    Friend Function writeFileSetting(path As String, items As Dictionary(Of String, String)) As Boolean
        Dim result As Boolean = False
        Try
            Dim text As New StringBuilder()
            For Each item As KeyValuePair(Of String, String) In items
                text.Append("""" & item.Key & AlarmForm.QuotedTabSeparator & item.Value & """" & vbCrLf)
            Next
            Dim data As Byte() = Encoding.UTF8.GetBytes(text.ToString())
            Using aes As Aes = CreateAes(), encryptor As ICryptoTransform = aes.CreateEncryptor()
                data = encryptor.TransformFinalBlock(data, 0, data.Length)
            End Using
            ' Creates any missing parent folders, such as the "deep" folder in the tests, and does
            ' nothing if they already exist.
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            File.WriteAllText(path, Convert.ToBase64String(data))
            result = True
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 暗号化の鍵と初期化ベクトルを製品登録の文字列から作る
    ''' </summary>
    Private Function CreateAes() As Aes
        Dim aes As Aes = Aes.Create()
        Using deriveBytes As New Rfc2898DeriveBytes(AlarmManager.RegistrationSeedA, Encoding.UTF8.GetBytes(AlarmManager.RegistrationSeedB))
            ' Aes.Create defaults to a 256-bit key and a 128-bit block, so this takes 32 bytes for
            ' the key and the next 16 bytes of the same stream for the IV.
            aes.Key = deriveBytes.GetBytes(aes.KeySize \ 8)
            aes.IV = deriveBytes.GetBytes(aes.BlockSize \ 8)
        End Using
        Return aes
    End Function

    ''' <summary>
    ''' 変換表に従って1文字ずつ置き換える
    ''' </summary>
    ''' <param name="text">置き換える文字列</param>
    ''' <param name="table">置き換え前の文字をキー、置き換え後の文字を値とする表</param>
    ''' <returns>表に無い文字はそのまま</returns>
    Friend Function Decrypt(text As String, table As Dictionary(Of String, String)) As String
        Dim result As New StringBuilder()
        For Each c As Char In text
            ' Each Char is widened to a one-character String key, so keys longer than one
            ' character never match.
            If table.ContainsKey(c) Then
                result.Append(table(c))
            Else
                result.Append(c)
            End If
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' 指定したコマンドライン引数で起動されたか
    ''' </summary>
    Friend Function HasCommandLineArgument(arg As String) As Boolean
        ' Matches the whole argument exactly, using the case-sensitive default string comparison.
        Return My.Application.CommandLineArgs.Contains(arg)
    End Function

    ''' <summary>
    ''' フォルダのパスの末尾を区切り文字1つにする
    ''' </summary>
    Friend Function AppendPathSeparator(path As String) As String
        ' TrimEnd removes every trailing separator before one is added back. With "/" as the
        ' separator, "a//" and "a" both become "a/", and an empty path becomes "/".
        Return path.TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
    End Function

End Class
