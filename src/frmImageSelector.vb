' Collects image files dropped onto a list view, builds a thumbnail object for each one, and draws
' each tile itself. DragEnter allows a copy only when every dropped path is an existing file. The
' drop handler passes the paths to AddFiles, which stores each ThumbneilClass in its item's Tag,
' and DrawItem reads it back from there. Each time ThumbneilClass gets a Filename, it opens the
' source once into a temporary image, derives a scaled copy and a cropped copy from it, and then
' drops the temporary. Its level setters keep both copies in step.
Imports System.IO

Public Class frmImageSelector

    Private Sub lvImages_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvImages.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim fileList As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            ' If any path is not an existing file, such as a dropped folder, the sub exits before
            ' Effect becomes Copy, so the drop is refused.
            For n As Integer = 0 To fileList.Length - 1
                If Not File.Exists(fileList(n)) Then
                    Exit Sub
                End If
            Next
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub lvImages_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvImages.DragDrop
        Dim fileList As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

        AddFiles(fileList)
    End Sub

    Public Sub AddFiles(ByVal Filepath As String())
        For Each path As String In Filepath
            Dim lvi As New ListViewItem(path)
            ' The scaled copy is sized against PanelPicture1's client area. The crop rectangle
            ' starts at the origin and has the tile's size.
            Dim thumb As New ThumbneilClass(path, PanelPicture1.ClientRectangle.Size, New Rectangle(New Point(0, 0), lvImages.TileSize))
            thumb.ApplyBaseStretch()

            lvi.Tag = thumb
            lvImages.Items.Add(lvi)
        Next
    End Sub

    Private Sub lvImages_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lvImages.DrawItem
        ' The image is inset 5 px on the left, right and top, leaving a 20 px strip at the bottom
        ' for the name. For example, bounds (0,0,100,120) give an image area of (5,5,90,95) and a
        ' name area of (5,100,90,20).
        Dim ThumbneilBounds As Rectangle = ThumbneilBound(e.Bounds)
        Dim FilenameBounds As Rectangle = FilenameBound(e.Bounds)
        Dim Filename As String = Path.GetFileName(e.Item.Text)

        Dim sizTxt As SizeF = e.Graphics.MeasureString(Filename, lvImages.Font)
        Dim ptlnTxt As PointF
        ' The name is centred across the whole item width, not the inset name area, and only the
        ' name area's Y is used.
        ptlnTxt = _
                New PointF(e.Bounds.X + (e.Bounds.Width - sizTxt.Width) / 2, FilenameBounds.Y)
        If e.Item.Selected Then
            e.Graphics.FillRectangle(Brushes.SlateBlue, e.Bounds)
            e.Graphics.DrawString(Filename, lvImages.Font, Brushes.Black, ptlnTxt)
        Else
            e.Graphics.FillRectangle(Brushes.DimGray, e.Bounds)
            e.Graphics.DrawString(Filename, lvImages.Font, Brushes.Wheat, ptlnTxt)
        End If

        Dim thumb As ThumbneilClass = DirectCast(e.Item.Tag, ThumbneilClass)
        ' The image is drawn after the background fill so it appears on top. It is stretched into
        ' the image area whatever its own aspect ratio.
        e.Graphics.DrawImage(thumb.thumbneilTiff.GetBitmap, ThumbneilBounds)
    End Sub

    Private Function ThumbneilBound(ByVal baseBound As Rectangle) As Rectangle
        Return New Rectangle(baseBound.X + 5, baseBound.Y + 5, baseBound.Width - 10, baseBound.Height - 5 - 20)
    End Function

    Private Function FilenameBound(ByVal baseBound As Rectangle) As Rectangle
        Return New Rectangle(baseBound.X + 5, baseBound.Y + baseBound.Height - 20, baseBound.Width - 10, 20)
    End Function

    Public Class ThumbneilClass
        Public thumbneilTiff As cTiff = Nothing
        Public cropTiff As cTiff = Nothing
        Public CropRect As Rectangle
        Public Selected As Boolean = False
        Public Eliminated As Boolean = False
        Private mFilename As String
        Private ThumbneilSize As Size
        Private tmpTiff As cTiff = Nothing

        Public Sub New(ByVal filepath As String, ByVal maxsize As Size, ByVal cropbound As Rectangle)
            ThumbneilSize = New Size(maxsize.Width, maxsize.Height)
            CropRect = New Rectangle(cropbound.Location, cropbound.Size)
            ' CropRect is set before this assignment because the property setter loads both copies
            ' right away, and the crop reads CropRect.
            Filename = filepath
        End Sub

        Public Property Filename As String
            Get
                Return mFilename
            End Get
            Set(value As String)
                mFilename = value
                LoadThumbneil()
                LoadClopTiff()
                ' Setting the temporary to Nothing means the next Filename assignment opens the
                ' new file instead of reusing the old image.
                tmpTiff = Nothing
            End Set
        End Property

        Public Sub LoadThumbneil()
            If Not System.IO.File.Exists(mFilename) Then
                Exit Sub
            End If
            ' Whichever load runs first opens the file, and the other load reuses that image.
            If tmpTiff Is Nothing Then
                tmpTiff = New cTiff(mFilename, True, False)
            End If

            Dim dW As Integer
            Dim dH As Integer
            ' If scaling to the target width makes the height exceed the target height, the width
            ' is fixed; otherwise the height is fixed. For example, a 400x200 source with a
            ' 100x100 target takes the Else branch and gives 200x100.
            If tmpTiff.Height * ThumbneilSize.Width / tmpTiff.Width > ThumbneilSize.Height Then
                dW = ThumbneilSize.Width
                dH = tmpTiff.Height * ThumbneilSize.Width / tmpTiff.Width
            Else
                dH = ThumbneilSize.Height
                dW = tmpTiff.Width * ThumbneilSize.Height / tmpTiff.Height
            End If

            thumbneilTiff = tmpTiff.CloneAsStretch(New Size(dW, dH), False)
        End Sub

        Public Sub LoadClopTiff()
            If Not System.IO.File.Exists(mFilename) Then
                Exit Sub
            End If
            If tmpTiff Is Nothing Then
                tmpTiff = New cTiff(mFilename, True, False)
            End If
            ' The crop rectangle is in the source image's pixel coordinates.
            cropTiff = tmpTiff.Crop(CropRect, False)
        End Sub

        Public Sub ApplyBaseStretch()
            ' The toggle runs only when the image is not already normalised, so repeated calls
            ' leave it on.
            If Not thumbneilTiff.InitialBaseLevelNormalized Then
                thumbneilTiff.BaseLevelOnOff()
                cropTiff.BaseLevelOnOff()
            End If
        End Sub

        Public Sub ApplyBaseStretch(ByVal refer As ThumbneilClass)
            Dim referTiff As cTiff = refer.thumbneilTiff

            ' If the copies are already on, they are turned off, given the reference's start and
            ' ratio, and turned back on. Both copies end up on with the reference's values.
            If thumbneilTiff.InitialBaseLevelNormalized Then
                thumbneilTiff.BaseLevelOnOff()
                cropTiff.BaseLevelOnOff()
            End If
            thumbneilTiff.SetInitialBaseLevel(referTiff.InitialBaseLevelStart, referTiff.InitialBaseLevelRatio)
            cropTiff.SetInitialBaseLevel(referTiff.InitialBaseLevelStart, referTiff.InitialBaseLevelRatio)

            thumbneilTiff.BaseLevelOnOff()
            cropTiff.BaseLevelOnOff()
        End Sub

        ''' <summary>
        ''' This is the default indexer. Reading uses the thumbnail only, while writing updates both
        ''' copies.
        ''' </summary>
        Default Public Property LevelMin(plane As Integer) As Single
            Get
                Return thumbneilTiff.LevelMin(plane)
            End Get
            Set(value As Single)
                thumbneilTiff.LevelMin(plane) = value
                cropTiff.LevelMin(plane) = value
            End Set
        End Property

        Public Property LevelMax(plane As Integer) As Single
            Get
                Return thumbneilTiff.LevelMax(plane)
            End Get
            Set(value As Single)
                thumbneilTiff.LevelMax(plane) = value
                cropTiff.LevelMax(plane) = value
            End Set
        End Property
    End Class

End Class
