Namespace My.Resources

    ''' <summary>
    ''' 埋め込みリソース（Resources フォルダのアラーム音とアイコン）
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' アラーム音 サウンドA
        ''' </summary>
        Friend ReadOnly Property se1 As System.IO.Stream
            Get
                Return GetResourceStream("se1.wav")
            End Get
        End Property

        ''' <summary>
        ''' アラーム音 サウンドB
        ''' </summary>
        Friend ReadOnly Property se2 As System.IO.Stream
            Get
                Return GetResourceStream("se2.wav")
            End Get
        End Property

        ''' <summary>
        ''' アラーム音 サウンドC
        ''' </summary>
        Friend ReadOnly Property se3 As System.IO.Stream
            Get
                Return GetResourceStream("se3.wav")
            End Get
        End Property

        ''' <summary>
        ''' アラーム音 サウンドD
        ''' </summary>
        Friend ReadOnly Property se4 As System.IO.Stream
            Get
                Return GetResourceStream("se4.wav")
            End Get
        End Property

        ''' <summary>
        ''' 各画面のアイコン
        ''' </summary>
        Friend ReadOnly Property MagOperationAlarm As Icon
            Get
                Return New Icon(GetResourceStream("MagOperationAlarm.ico"))
            End Get
        End Property

        Private Function GetResourceStream(name As String) As System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream(name)
        End Function

    End Module

End Namespace
