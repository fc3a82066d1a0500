Imports System.IO

Public Class MainFrmTests
    <Fact>
    Public Sub GeneratePdfWritesTheTypedTextCentredOnOnePage()
        ' A unique folder under the temp path keeps parallel or repeated runs from sharing a file.
        ' It is deleted at the end only when every assertion has passed.
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim pdfFile = Path.Combine(dir, "hello.pdf")
        Using form As New HelloPDF.MainFrm()
            form.Show()
            form.Controls("GeneratedTxt").Text = "Hello test"
            ' The only answer fills in the save dialog. Any form shown after it finds no answer
            ' left and is closed.
            Dim driver As New ModalDriver(ModalDriver.SaveAs(pdfFile))
            driver.Click(form, "GenerateBtn_Click")
            ' The save dialog, then at most the "Can't open" message of a machine with no viewer.
            Assert.InRange(driver.Captions.Count, 1, 2)
            Assert.All(driver.Captions.Skip(1), Sub(caption) Assert.Equal("Hello PDF", caption))
        End Using

        Assert.Contains("/Count 1 ", File.ReadAllText(pdfFile))
        ' The text's ink lies in the middle of the page's width, near its top.
        Process.Start(New ProcessStartInfo("pdftoppm", "-png -r 24 -singlefile " & pdfFile & " " & Path.Combine(dir, "page")) With {.UseShellExecute = False}).WaitForExit()
        Using page As New Bitmap(Path.Combine(dir, "page.png"))
            ' A pixel counts as ink when its red channel is below 128, which holds for dark text
            ' on a white page.
            Dim ink = Function(x As Integer, y As Integer) page.GetPixel(x, y).R < 128
            Dim columns = Enumerable.Range(0, page.Width).Where(Function(x) Enumerable.Range(0, page.Height).Any(Function(y) ink(x, y))).ToList()
            Dim rows = Enumerable.Range(0, page.Height).Where(Function(y) Enumerable.Range(0, page.Width).Any(Function(x) ink(x, y))).ToList()
            ' Centred ink puts first plus last column near the width. For example, width 200 with
            ' ink from column 80 to 121 gives 201, inside 197 to 203.
            Assert.InRange(columns.First() + columns.Last(), page.Width - 3, page.Width + 3)
            ' The lowest inked row must lie in the top quarter of the page.
            Assert.InRange(rows.Last(), 0, page.Height \ 4)
        End Using
        Directory.Delete(dir, True)
    End Sub
End Class
