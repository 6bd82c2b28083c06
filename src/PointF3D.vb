''' <summary>
''' Holds a three-dimensional point as doubles, and IsEmpty is true only when all three coordinates
''' equal zero.
''' </summary>
Public Structure PointF3D
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return X = 0 And Y = 0 And Z = 0
        End Get
    End Property
End Structure
