''' <summary>
''' Tests that ShowPreview shows a shell icon for a text file and the picture for a PNG, that
''' getFileSize picks its unit under the invariant culture, and that the built program, run under
''' mono with a missing file, exits cleanly.
''' </summary>
Public Class SmartPreviewTests

    <Fact()> Sub ShowPreviewShowsNameTypeSizeAndIconOfTextFile()
        Dim Datei As String = Path.Combine(Path.GetTempPath(), "SmartPreview.txt")
        File.WriteAllText(Datei, "Hallo")
        Using frm As New frmSmartPreview
            frm.ShowPreview(Datei, False)
            Assert.Equal("SmartPreview.txt", frm.Text)
            Assert.Equal("SmartPreview.txt" & vbNewLine & "TXT File" & vbNewLine & getFileSize(5), frm.lblInfo.Text)
            ' The five-byte text is no image, so Image.FromFile fails and the 32 by 32 large shell
            ' icon is shown instead.
            Assert.Equal(New Size(32, 32), frm.picPreview.Image.Size)
        End Using
    End Sub

    <Fact()> Sub ShowPreviewShowsPictureOfImageFile()
        Dim Datei As String = Path.Combine(Path.GetTempPath(), "SmartPreview.png")
        Using bmp As New Bitmap(3, 2)
            bmp.SetPixel(2, 1, Color.Red)
            bmp.Save(Datei, Imaging.ImageFormat.Png)
        End Using
        Using frm As New frmSmartPreview
            frm.ShowPreview(Datei, False)
            ' Red at (2,1) proves the PNG itself was loaded and not its icon.
            Assert.Equal(Color.Red.ToArgb, CType(frm.picPreview.Image, Bitmap).GetPixel(2, 1).ToArgb)
        End Using
    End Sub

    <Fact()> Sub getFileSizeChoosesUnit()
        Dim Kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Invariant culture fixes the comma grouping and point decimals in the expected strings,
        ' and Finally restores the caller's culture.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            Assert.Equal("1,023.00 Bytes", getFileSize(1023))
            Assert.Equal("1.00 KB", getFileSize(1024))
            Assert.Equal("1.50 KB", getFileSize(1536))
            Assert.Equal("1.00 MB", getFileSize(1024 ^ 2))
            Assert.Equal("1.00 GB", getFileSize(1024 ^ 3))
            ' 5 times 1024^4 still shows as 5,120.00 GB, so GB is the largest unit.
            Assert.Equal("5,120.00 GB", getFileSize(5 * 1024 ^ 4))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Kultur
        End Try
    End Sub

    ''' <summary>
    ''' Without an existing file Sub Main opens no window: the program ends at once, with no MessageBox.
    ''' </summary>
    <Fact()> Sub MainWithoutFileOpensNoWindow()
        ' The -file: argument names a path that does not exist.
        Dim p As Process = Process.Start("mono", """" & GetType(frmSmartPreview).Assembly.Location & """ -file:/keine/Datei.txt")
        Assert.True(p.WaitForExit(30000))
        Assert.Equal(0, p.ExitCode)
    End Sub

End Class
