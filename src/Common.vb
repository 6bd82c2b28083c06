''' <summary>
''' Builds the log path from the user's Documents folder plus a fixed file name, and InitLog deletes
''' that file while ignoring any error.
''' </summary>
Module Common
    Const LOGFILENAME = "\FlatAideLog.txt"
    Const DEBUG = False

    Private Function LogFolder() As String
        Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
    End Function

    Public Sub LogOut(ByVal text As String)
    End Sub

    Public Sub InitLog()
        On Error Resume Next
        System.IO.File.Delete(LogFolder() & LOGFILENAME)
    End Sub
End Module
