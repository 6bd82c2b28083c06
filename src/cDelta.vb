''' <summary>
''' Holds one integer point together with a pair of floating-point offsets; the point is shared by
''' two property names, so writing either DeltaPoint or CenterPoint changes what both return.
''' </summary>
Public Class cDelta
    Private mDeltaPoint As New Point(0, 0)
    Private mDeltaX As Double = 0
    Private mDeltaY As Double = 0
    ''' <summary>
    ''' Leaves the point at (0, 0) and both offsets at zero, from the field initialisers.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' x and y form the point, while dx and dy become DeltaX and DeltaY unchanged.
    ''' </summary>
    Public Sub New(x As Integer, y As Integer, dx As Double, dy As Double)
        mDeltaPoint = New Point(x, y)
        mDeltaX = dx
        mDeltaY = dy
    End Sub
    Public Property DeltaPoint() As Point
        Get
            Return mDeltaPoint
        End Get
        Set(ByVal value As Point)
            mDeltaPoint = New Point(value.X, value.Y)
        End Set
    End Property

    Public Property CenterPoint() As Point
        Get
            Return mDeltaPoint
        End Get
        Set(ByVal value As Point)
            mDeltaPoint = value
        End Set
    End Property
    Public Property DeltaX() As Double
        Get
            Return mDeltaX
        End Get
        Set(ByVal value As Double)
            mDeltaX = value
        End Set
    End Property
    Public Property DeltaY() As Double
        Get
            Return mDeltaY
        End Get
        Set(ByVal value As Double)
            mDeltaY = value
        End Set
    End Property
End Class
