''' <summary>
''' Entry point: enables visual styles, then runs MainForm on an STA thread until it closes.
''' </summary>
Module modStart

    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(My.Forms.MainForm)
    End Sub
End Module
