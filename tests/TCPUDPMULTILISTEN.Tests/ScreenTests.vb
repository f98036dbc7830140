Imports System.Drawing.Printing

Public Class ScreenTests
    <Fact>
    Public Sub PrintPutsThePictureOfTheWindowOnThePage()
        ' SCREENSAVE=0 comes ahead of the default 1 and makes ToolStripButton2 print rather than
        ' save a JPG.
        WriteSettings(50140, "[SYSTEM]", "SCREENSAVE=0")
        Dim f As frmMain = ShowMain()
        Try
            ' Renders each page to an image instead of a printer, so the page can be inspected.
            Dim preview As New PreviewPrintController
            f.PrintDocument1.PrintController = preview
            ' Armed before the click: the dialog titled "Print" is accepted with its accept
            ' button.
            WhenShown(Function(d) d.Text = "Print", Sub(d) CType(d.AcceptButton, IButtonControl).PerformClick())
            f.ToolStripButton2.PerformClick()

            Dim pages() As PreviewPageInfo = preview.GetPreviewPageInfo()
            Assert.Single(pages)
            ' Mono draws a form's own background into the picture: the window's blue fills the
            ' top of the page, where a blank page is white.
            Dim page As Bitmap = CType(pages(0).Image, Bitmap)
            ' Samples every 8th pixel in both directions and needs at least a third to match
            ' BackColor exactly. For example, an 800×800 page gives 100×100 samples and needs
            ' 3333.
            Dim iSamples As Integer = 0
            Dim iBlue As Integer = 0
            For x As Integer = 0 To page.Width - 1 Step 8
                For y As Integer = 0 To page.Height - 1 Step 8
                    iSamples += 1
                    If page.GetPixel(x, y).ToArgb() = f.BackColor.ToArgb() Then iBlue += 1
                Next
            Next
            Assert.InRange(iBlue, iSamples \ 3, iSamples)
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub SaveWritesAJpgWhereTheDialogSaysAndCancelWritesNothing()
        WriteSettings(50210)
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "tcpudp-screens")
        ' A fresh folder makes exactly one file the expected result after the saved and the
        ' cancelled attempts.
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        Dim sFile As String = Path.Combine(sDir, "window.JPG")
        ' Counts the JPGs in the program's folder, to show that neither attempt writes there.
        Dim iAppDirJpgs As Integer = Directory.GetFiles(AppDir, "*.JPG").Length
        Dim f As frmMain = ShowMain()
        Try
            Dim shown As List(Of String) = Nothing
            WhenShown(Function(d) d.Text = "保存先のファイルを選択してください",
                      Sub(d)
                          ' Puts the temp path into the combo box that holds the proposed name
                          ' ending in Screen.JPG.
                          d.Controls.OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith("Screen.JPG")).Text = sFile
                          shown = AnswerMessage("OK")
                          d.AcceptButton.PerformClick()
                      End Sub)
            f.ToolStripButton2.PerformClick()
            Assert.Equal({sFile & vbCrLf & "ファイル保存が完了しました。"}, shown)
            ' FF D8 is the JPEG start-of-image marker.
            Assert.Equal(New Byte() {&HFF, &HD8}, File.ReadAllBytes(sFile).Take(2).ToArray())

            WhenShown(Function(d) d.Text = "保存先のファイルを選択してください", Sub(d) d.CancelButton.PerformClick())
            f.ToolStripButton2.PerformClick()
            Assert.Single(Directory.GetFiles(sDir))
            Assert.Equal(iAppDirJpgs, Directory.GetFiles(AppDir, "*.JPG").Length)
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
