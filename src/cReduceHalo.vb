''' <summary>
''' Finds the brightest pixel of the sample plane chosen by targetPlane, within a disk around a
''' given point of the image passed at construction.
''' </summary>
Public Class cReduceHalo
    Private mTiff As cTiff

    Public targetPlane As Integer = 0

    Public Sub New(tiff As cTiff)
        mTiff = tiff
    End Sub

    ''' <summary>
    ''' Scans the bounding square but keeps only pixels within the radius; strict &gt; keeps the
    ''' first maximum in row order. Radius 2 checks 13 pixels.
    ''' </summary>
    Public Function AnalizePeakPos(nearX As Integer, nearY As Integer, radius As Integer) As Point
        Dim maxVal = Double.MinValue
        Dim maxX As Integer
        Dim maxY As Integer

        Dim sqrRadius = radius * radius

        For y = nearY - radius To nearY + radius
            For x = nearX - radius To nearX + radius
                If (y - nearY) * (y - nearY) + (x - nearX) * (x - nearX) <= sqrRadius Then
                    Dim v As Double = mTiff.Img(x, y, targetPlane)
                    If v > maxVal Then
                        maxVal = v
                        maxX = x
                        maxY = y
                    End If
                End If
            Next
        Next
        Return New Point(maxX, maxY)
    End Function

End Class
