' Declares three WithEvents fields so the form's Handles clauses can receive their events.
Partial Public Class MainForm
    Inherits Form

    Private WithEvents CmdStat As New CmdStatusClass
    Private WithEvents Edge As New cEdge
    ''' <summary>
    ''' Starts as Nothing; no events arrive until an instance is assigned.
    ''' </summary>
    Private WithEvents CorrectGuideErr As cCorrectGuideErr

End Class
