' Reads the embedded History resource, which is split into entries on "-----" separators. From
' each entry it keeps the lines after a date-and-version header and drops lines starting with
' "//". It shows the entries newest-first with the caret at the top.
Imports System.Text

Public Class frmHistory

    Private Sub frmHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Collapsing CRLF to CR and replacing the separator with Chr(1) lets single-character
        ' splits divide entries and lines.
        Dim rawHistory() = My.Resources.History.Replace(vbCrLf, vbCr).Replace("-----", Chr(1)).Split(Chr(1))
        Dim builder As New StringBuilder

        For Each history In rawHistory
            Dim lines() As String = history.Split(vbCr.ToCharArray)
            Dim lastVersion As String = ""
            Dim tmp As New StringBuilder

            For Each line In lines
                If line = "" Then Continue For

                If lastVersion = "" And line.Contains("ver") Then
                    Dim f() As String = line.Split(" ".ToCharArray)
                    ' A header needs at least three space-separated fields: a date, "ver" and a
                    ' version. Lines before the header are dropped because lastVersion is still
                    ' empty.
                    If IsDate(f(0)) And f.Length >= 3 Then
                        If f(1) = "ver" Then
                            lastVersion = f(2)
                            line = "<" & line & ">"
                        End If
                    End If

                End If

                If line.Trim().StartsWith("//") Then
                    '無視

                ElseIf lastVersion <> "" And line.Trim() <> "" Then
                    tmp.AppendLine(line)
                End If

            Next

            If tmp.ToString() <> "" Then
                ' Prepending each entry reverses the resource's order.
                builder = tmp.Append(vbCrLf).Append(builder)
            End If

        Next

        txtHistory.Text = builder.ToString()
        txtHistory.SelectionStart = 0
        txtHistory.SelectionLength = 0
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
