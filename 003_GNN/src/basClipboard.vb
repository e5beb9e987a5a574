''' <summary>
''' クリップボード操作
''' </summary>
Module basClipboard

    ''' <summary>文字列をクリップボードに置く</summary>
    Public Sub SetClipboardText(ByVal text As String)
        Clipboard.SetText(text)
    End Sub

End Module
