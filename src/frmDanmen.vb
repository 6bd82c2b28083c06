''' <summary>
''' Prints pixel values along one image row, one per line, over a window centred on the typed X. The
''' properties parse the text boxes into the window bounds and the row, and the click handler clamps
''' and walks them.
''' </summary>
Public Class frmDanmen
    Public RefTiff As cTiff = Nothing

    Private Sub btnSokutei_Click(sender As Object, e As EventArgs) Handles btnSokutei.Click
        If RefTiff Is Nothing Then
            MsgBox("参照画像が未設定")
            Return
        End If
        txtResult.Clear()
        Dim ypos = Me.YPos
        ' The window is clamped to the image columns, so X 100 with length 5 visits x = 98 to 102.
        For x = Math.Max(StartX, 0) To Math.Min(EndX, RefTiff.Width - 1)
            If cgkApplyBaseLevel.Checked = True Then
                txtResult.AppendText($"{RefTiff.Img(x, ypos)}" & vbCrLf)
            Else
                ' This is the buffer offset of the pixel's first interleaved sample: width 10, row
                ' 2, x 3 and 3 samples give (20 + 3) * 3 = 69.
                Dim adr = (RefTiff.Width * ypos + x) * RefTiff.SamplesPerPixel
                txtResult.AppendText($"{RefTiff.ImgBuf(adr)}" & vbCrLf)
            End If
        Next


    End Sub
    Public ReadOnly Property Len As Integer
        Get
            If Integer.TryParse(txtLen.Text, Nothing) Then
                Return Integer.Parse(txtLen.Text)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Integer division gives lengths 4 and 5 the same half-width of 2, and unparsable text in any
    ''' box falls back to 0.
    ''' </summary>
    Public ReadOnly Property StartX As Integer
        Get
            If Integer.TryParse(txtXPos.Text, Nothing) Then
                Return Integer.Parse(txtXPos.Text) - Me.Len \ 2
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property EndX As Integer
        Get
            If Integer.TryParse(txtXPos.Text, Nothing) Then
                Return Integer.Parse(txtXPos.Text) + Me.Len \ 2
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property YPos As Integer
        Get
            If Integer.TryParse(txtYPos.Text, Nothing) Then
                Return Integer.Parse(txtYPos.Text)
            Else
                Return 0
            End If
        End Get
    End Property

End Class
