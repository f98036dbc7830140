Imports System.Drawing.Printing

Public Class ScreenTests
    <Fact>
    Public Sub PrintPutsThePictureOfTheWindowOnThePage()
        WriteSettings(50140, "[SYSTEM]", "SCREENSAVE=0")
        Dim f As frmMain = ShowMain()
        Try
            Dim preview As New PreviewPrintController
            f.PrintDocument1.PrintController = preview
            WhenShown(Function(d) d.Text = "Print", Sub(d) CType(d.AcceptButton, IButtonControl).PerformClick())
            f.ToolStripButton2.PerformClick()

            Dim pages() As PreviewPageInfo = preview.GetPreviewPageInfo()
            Assert.Single(pages)
            ' Mono draws a form's own background into the picture: the window's blue fills the
            ' top of the page, where a blank page is white.
            Dim page As Bitmap = CType(pages(0).Image, Bitmap)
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
End Class
