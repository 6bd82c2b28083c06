' Converts an XISF image to FITS by writing a two-line script that opens the input and saves it as
' fits. It then runs an external image program at a fixed path on that script without a window and
' waits for it to exit. The script is a temporary file that is deleted whether or not the program
' ran, and launch errors are only shown in a message box.
Imports System.IO

Module XisfToFitsConverter


    Public Sub XisfToFits_(ByVal xisfName As String, Optional ByVal fitsName As String = "")
        Dim inputFilePath As String = xisfName
        Dim outputFilePath As String = fitsName

        ' The default name is the input's base name plus .fit, placed in the input's folder.
        If outputFilePath = "" Then outputFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(inputFilePath), System.IO.Path.GetFileNameWithoutExtension(inputFilePath) & ".fit")

        ' スクリプトの文字列リテラル用にエスケープ
        Dim scriptInputPath As String = inputFilePath.Replace("\", "\\").Replace("""", "\""")
        ' Backslashes are doubled before quotes are escaped, because the reverse order would
        ' double the backslash added to each quote; C:\a"b becomes C:\\a\"b.
        Dim scriptOutputPath As String = outputFilePath.Replace("\", "\\").Replace("""", "\""")

        ' PixInsightスクリプトのテンプレート
        Dim script As String = $"ImageWindow.open(""{scriptInputPath}"");" & vbCrLf &
                               $"ImageWindow.activeWindow.saveAs(""{scriptOutputPath}"", ""fits"");"

        ' スクリプトをファイルに保存
        Dim tempFilePath As String = Path.GetTempFileName()
        ' The name reserved by GetTempFileName is reused with a .js extension, and the empty
        ' placeholder file is deleted.
        Dim scriptFilePath As String = tempFilePath.Replace(".tmp", ".js")
        File.Delete(tempFilePath)
        File.WriteAllText(scriptFilePath, script)

        ' PixInsightをコマンドラインから実行
        Dim processStartInfo As New ProcessStartInfo()
        processStartInfo.FileName = "C:\Program Files\PixInsight\bin\PixInsight.exe"
        processStartInfo.Arguments = $"-n -r ""{scriptFilePath}"""
        processStartInfo.UseShellExecute = False
        processStartInfo.CreateNoWindow = True

        Try
            Dim proc As Process = Process.Start(processStartInfo)
            ' WaitForExit blocks the caller until the external program finishes.
            proc.WaitForExit()
        Catch ex As Exception
            MessageBox.Show("PixInsightの実行中にエラーが発生しました: " & ex.Message)
        Finally
            ' スクリプトファイルを削除
            File.Delete(scriptFilePath)
        End Try
    End Sub

End Module
