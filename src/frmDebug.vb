''' <summary>
''' Appends coloured text to the end of RichTextBox1 and remembers the last colour given, so calls
''' without a colour continue in it.
''' </summary>
Public Class frmDebug
    ' RichTextBox に色付き文字を書き込む関数

    Private textColor As Color = Color.White

    Public Sub Write(ByVal text As String)

        ' 現在の色を設定し、テキストを追加します
        Write(text, textColor)
    End Sub

    Public Sub Write(ByVal text As String, ByVal Col As Color)

        ' Later writes that give no colour reuse this one.
        textColor = Col
        ' 現在の色を設定し、テキストを追加します
        RichTextBox1.SelectionStart = RichTextBox1.TextLength
        RichTextBox1.SelectionColor = Col
        ' The colour is set on the end-of-text position first, so only the appended text takes it.
        RichTextBox1.SelectedText = text
    End Sub
    Public Sub WriteLn(ByVal text As String)
        ' A CRLF ends the line, so the next write starts on a new line.
        Write(text & vbCrLf)
    End Sub
    Public Sub WriteLn(ByVal text As String, ByVal Col As Color)

        Write(text & vbCrLf, Col)
    End Sub

End Class
