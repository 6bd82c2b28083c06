Public Class LicenseAndToolsTests

    Private Shared Function NewTempFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "lic_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' Help ▸ シリアル入力...: the number typed into frmAuthorize goes to SerealClass.Sereal, and
    ' Authorized decides the message (MainForm.6.vb tsmInputSereal_Click).
    <Theory>
    <InlineData("ABCD-EFGH-JKLM-NPQR")>
    <InlineData("")>
    Public Sub SerialNumberFromTheDialogIsRefused(number As String)
        Using frm As New frmAuthorize
            frm.SerealNumber = SerealClass.Sereal
            AddHandler frm.Shown, Sub()
                                      frm.txtSereal.Text = number
                                      frm.btnOK.PerformClick()
                                  End Sub
            Assert.Equal(DialogResult.OK, frm.ShowDialog())
            SerealClass.Sereal = frm.SerealNumber
        End Using
        Assert.Equal(number, SerealClass.Sereal)
        Assert.Equal(eLicense.Invalid, SerealClass.Authorized)
        Assert.False(SerealClass.IsAdmin())
    End Sub

    ' その他 ▸ ホット・クールピクセル除去ツール on a folder with one made frame.
    <Fact>
    Public Sub HotPixelToolClearsASingleHotPixel()
        Dim inFolder = NewTempFolder(), outFolder = NewTempFolder()
        Dim tiff As New cTiff(7, 7, 16, 1)
        For y = 0 To 6
            For x = 0 To 6
                tiff.ImgBuf(y * 7 + x) = 1000 + 10 * ((x + 2 * y) Mod 3)
            Next
        Next
        tiff.ImgBuf(3 * 7 + 3) = 30000
        Dim expected = DirectCast(tiff.ImgBuf.Clone, Single())
        ' The neighbours of (3,3) sorted are 1000,1000,1010,1010,1010,1020,1020,1020;
        ' the middle pair averages 1010.
        expected(3 * 7 + 3) = 1010
        Assert.False(tiff.Save(Path.Combine(inFolder, "light.fit")))

        Using frm As New frmRemoveHotAndCoolPixel
            frm.txtFolder.Text = inFolder
            frm.txtOutputFolder.Text = outFolder
            frm.chkHotPixel.Checked = True
            frm.chkCoolPixel.Checked = False
            frm.nudHotThreshold.Value = 2000
            frm.nudIteration.Value = 1
            frm.cboProcessingFlow.SelectedIndex = 0
            Assert.Equal(1, frm.ProcessFolder())
        End Using

        Dim result As New cTiff(Path.Combine(outFolder, "light.fit"), True, False)
        Assert.Equal(expected, result.ImgBuf)
    End Sub

    ' その他 ▸ ファイル名連番一括変更: name order, start number and digits; a new name may be the old
    ' name of another listed file.
    <Fact>
    Public Sub RenameGivesTheSequence()
        Dim folder = NewTempFolder()
        For Each f In {"b.txt", "M42_005.txt", "a.txt"}
            File.WriteAllText(Path.Combine(folder, f), f)
        Next
        Using frm As New frmRenameFile
            frm.txtFolder.Text = folder
            frm.txtPattern.Text = "*.txt"
            frm.txtBaseName.Text = "M42_"
            frm.nudStart.Value = 5
            frm.nudDigits.Value = 3
            Dim msg As String = ""
            Assert.Equal(3, frm.RenameFiles(msg))
            Assert.Equal("", msg)
        End Using
        Assert.Equal({"M42_005.txt", "M42_006.txt", "M42_007.txt"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        Assert.Equal("a.txt", File.ReadAllText(Path.Combine(folder, "M42_005.txt")))
        Assert.Equal("b.txt", File.ReadAllText(Path.Combine(folder, "M42_006.txt")))
        Assert.Equal("M42_005.txt", File.ReadAllText(Path.Combine(folder, "M42_007.txt")))
    End Sub

    ' A new name that belongs to a file outside the list stops the whole rename.
    <Fact>
    Public Sub RenameRefusesToOverwriteAnUnlistedFile()
        Dim folder = NewTempFolder()
        For Each f In {"a1.txt", "a2.txt", "M42_002.txt"}
            File.WriteAllText(Path.Combine(folder, f), f)
        Next
        Using frm As New frmRenameFile
            frm.txtFolder.Text = folder
            frm.txtPattern.Text = "a*"
            frm.txtBaseName.Text = "M42_"
            frm.nudStart.Value = 1
            frm.nudDigits.Value = 3
            Dim msg As String = ""
            Assert.Equal(0, frm.RenameFiles(msg))
            Assert.Contains("M42_002.txt", msg)
        End Using
        Assert.Equal({"M42_002.txt", "a1.txt", "a2.txt"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray)
    End Sub

    ' The scales the hidden HSV items use: H in degrees, S a fraction, V the largest channel.
    <Fact>
    Public Sub HsvConversionKeepsTheCallersScales()
        Dim h, s, v, r, g, b As Double
        clsHSV.ToHSV(65280, 32640, 0, h, s, v)
        Assert.Equal(30.0, h, 6)
        Assert.Equal(1.0, s, 6)
        Assert.Equal(65280.0, v, 6)
        clsHSV.ToRGB(h, s, v, r, g, b)
        Assert.Equal({65280.0, 32640.0, 0.0}, {r, g, b})
    End Sub
End Class
