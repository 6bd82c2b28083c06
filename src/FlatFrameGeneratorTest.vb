''' <summary>
''' Builds a pseudo flat frame from a source TIFF and uses it to flat-field correct that image,
''' logging timing and memory along the way. The constructor stores the source image, which
''' ProcessAstronomicalImageFast needs for its size and file name. That method first samples
''' background points, then asks FlatFrameGenerator for the flat, saves it, and applies the
''' correction. The results are kept in pseudoFlatTiff and correctedTiff.
''' </summary>
Public Class FlatFrameGeneratorTest
    ''' <summary>
    ''' 背景座標リスト
    ''' </summary>
    Public backgroundCoordinates As New List(Of Point)

    ''' <summary>
    ''' フラットフィールド補正の対象となるTIFF画像
    ''' </summary>
    Public originalTiff As cTiff
    ''' <summary>
    ''' 補正先の画像
    ''' </summary>
    Public correctedTiff As cTiff
    ''' <summary>
    ''' 作成した疑似フラットフレーム
    ''' </summary>
    Public pseudoFlatTiff As cTiff

    ''' <summary>
    ''' テストでの使用用TIFFを登録
    ''' </summary>
    ''' <param name="tiff">登録するTIFF</param>
    Public Sub New(tiff As cTiff)
        Me.originalTiff = tiff
        ' リスト初期化時に重複を防ぐ
        backgroundCoordinates.Clear()
    End Sub

    Public Sub ProcessAstronomicalImageFast()
        ' Any exception is caught here and only shown in a message box, so the result fields may
        ' be left partly set.
        Try
            Dim stopwatch As New Stopwatch()
            stopwatch.Start()

            ' 背景座標の生成（星座標なし時）
            If backgroundCoordinates.Count = 0 Then
                ' 処理速度を上げるため、背景座標数を少なくする
                For y As Integer = 100 To originalTiff.ImageLength - 100 Step 400
                    ' The grid is built only when the list is empty, so points added beforehand
                    ' are kept. For example, a width of 1000 gives x = 100, 500, 900. A width
                    ' under 200 adds no points.
                    For x As Integer = 100 To originalTiff.ImageWidth - 100 Step 400
                        backgroundCoordinates.Add(New Point(x, y))
                    Next
                Next
            End If

            Console.WriteLine($"背景点数: {backgroundCoordinates.Count}")
            Console.WriteLine($"画像サイズ: {originalTiff.ImageWidth} x {originalTiff.ImageLength}")
            Console.WriteLine($"プレーン数: {originalTiff.SamplesPerPixel}")

            Dim flatGenerator As New FlatFrameGenerator()

            ' 高速疑似フラットフレーム作成
            pseudoFlatTiff = flatGenerator.CreatePseudoFlatFrameFast(originalTiff, backgroundCoordinates, 50)

            ' 保存
            Dim outputPath = System.IO.Path.GetDirectoryName(originalTiff.FileName) & "\" &
                           System.IO.Path.GetFileNameWithoutExtension(originalTiff.FileName) &
                           "_GeneratedFlat" & System.IO.Path.GetExtension(originalTiff.FileName)
            ' For example, C:\img\m31.tif is saved as C:\img\m31_GeneratedFlat.tif.
            pseudoFlatTiff.Save(outputPath)

            ' 高速コントラスト補正適用
            Dim applyStopwatch As New Stopwatch()
            applyStopwatch.Start()
            ' applyStopwatch times only the correction, while the outer stopwatch also covers grid
            ' building, flat creation and saving.
            correctedTiff = flatGenerator.ApplyFlatFieldCorrectionFast(originalTiff, pseudoFlatTiff)
            applyStopwatch.Stop()

            stopwatch.Stop()

            Console.WriteLine($"フラットフィールド補正時間: {applyStopwatch.ElapsedMilliseconds}ms")
            Console.WriteLine($"総処理時間: {stopwatch.ElapsedMilliseconds}ms")

            ' メモリ使用量確認
            GC.Collect()
            ' Collecting and waiting for finalizers first makes the reported figure mostly reflect
            ' live objects.
            GC.WaitForPendingFinalizers()
            Dim memoryAfter = GC.GetTotalMemory(False)
            Console.WriteLine($"メモリ使用量: {memoryAfter / 1024.0 / 1024.0:F1} MB")

            MessageBox.Show($"高速疑似フラットフレーム補正完了！{vbCrLf}" &
                          $"処理時間: {stopwatch.ElapsedMilliseconds}ms")

        Catch ex As Exception
            MessageBox.Show($"エラーが発生しました: {ex.Message}")
        End Try
    End Sub

End Class
