''' <summary>
''' Tests of the report window. The constructor gives each test its own temp folder and a shown
''' MainForm, and Dispose removes both. The tests call private menu handlers through ModalDriver,
''' which answers the dialogs those handlers open. They then check the options the form keeps, the
''' captions of the dialogs met, or the written PDF. The PDF is checked as text and by pixels
''' rendered with pdftoppm. The options dialog is read through reflection from the form's private
''' field, so its state can be checked between openings.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly _form As New MainForm()

    Public Sub New()
        Directory.CreateDirectory(_dir)
        _form.WindowState = FormWindowState.Normal
        _form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
        Directory.Delete(_dir, True)
    End Sub

    Private ReadOnly Property OptionDlg As PdfOptionDlg
        Get
            ' The form keeps one options dialog in this field and reuses it, so values set in one
            ' opening can be read after it closes.
            Return CType(GetType(MainForm).GetField("_pdfOptionDlg", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_form), PdfOptionDlg)
        End Get
    End Property

    Private Shared Function Edit(ByVal name As String, ByVal text As String) As Action(Of Form)
        ' The search covers nested containers and takes the first match. An unknown name throws
        ' instead of passing silently.
        Return Sub(dialog) dialog.Controls.Find(name, True)(0).Text = text
    End Function

    ''' <summary>A user's click: a check box toggles, then raises Click.</summary>
    Private Shared Sub ClickControl(ByVal target As Control)
        ' Check boxes have no PerformClick, so the protected OnClick is invoked by reflection. It
        ' works for any control.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Private Function Render(ByVal pdfFile As String, ByVal page As Integer) As Bitmap
        Dim output = Path.Combine(_dir, "page")
        ' Giving the same page to -f and -l with -singlefile writes exactly page.png. The low 24
        ' dpi keeps the pixel scans short. The returned Bitmap holds the file until the caller
        ' disposes it.
        Process.Start(New ProcessStartInfo("pdftoppm", String.Format("-png -r 24 -f {0} -l {0} -singlefile {1} {2}", page, pdfFile, output)) With {.UseShellExecute = False}).WaitForExit()
        Return New Bitmap(output & ".png")
    End Function

    <Fact>
    Public Sub PreviewDrawsTheCoverPageAfterLoad()
        Dim panel = CType(_form.Controls("panel1"), Panel)
        ' Ten pages of 1056 pixels and their gaps of 58, at 96 dpi.
        Assert.Equal(New Size(816 + 2 * 58 + 1, 10 * (1056 + 58) + 1), panel.AutoScrollMinSize)
        ' The checks expect the ControlDark surround at (20,20), inside the 58-pixel gap, and the
        ' white cover page at (100,100).
        Using shot As New Bitmap(panel.Width, panel.Height)
            panel.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
            Assert.Equal(Color.White.ToArgb(), shot.GetPixel(100, 100).ToArgb())
            Assert.Equal(SystemColors.ControlDark.ToArgb(), shot.GetPixel(20, 20).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub GeneratePdfWritesTenPagesWithTheDialogsOptions()
        Dim pdfFile = Path.Combine(_dir, "report.pdf")
        Call New ModalDriver(Sub(dialog)
                                 Edit("_edtTitlete", "Staff")(dialog)
                                 ClickControl(dialog.Controls.Find("_chkCompressJPG", True)(0))
                                 ModalDriver.Press("Ok")(dialog)
                             End Sub).Click(_form, "pDFOptionsToolStripMenuItem_Click")

        ' Nothing leaves the progress dialog alone so the export can finish by itself. Any later
        ' form is closed.
        Dim driver As New ModalDriver(ModalDriver.SaveAs(pdfFile), Nothing)
        driver.Click(_form, "generatePDFToolStripMenuItem_Click")
        ' Captions(0) is the save dialog. The progress dialog's caption ends with a space.
        Assert.Equal("Generate PDF file ", driver.Captions(1))
        Assert.DoesNotContain("Error", driver.Captions)
        Assert.True(_form.Enabled)

        Dim text = File.ReadAllText(pdfFile)
        Assert.Contains("/Count 10 ", text)
        ' The title typed in the options dialog is written as a UTF-16 hex string, after the FEFF
        ' byte-order mark.
        Assert.Contains("/Title <FEFF00530074006100660066>", text)
        ' The single click turned JPEG compression off, as the options test shows, so no image
        ' uses the DCTDecode filter.
        Assert.DoesNotContain("/DCTDecode", text)
        ' Page 2 is a table page: header cells and body cells in their colours.
        Using page = Render(pdfFile, 2)
            ' Every pixel of the rendered page is collected. At 24 dpi the header and body cell
            ' fills still show up as exact colours.
            Dim colours = Enumerable.Range(0, page.Width).SelectMany(Function(x) Enumerable.Range(0, page.Height).Select(Function(y) page.GetPixel(x, y).ToArgb())).ToList()
            Assert.Contains(Color.FromArgb(157, 157, 255).ToArgb(), colours)
            Assert.Contains(Color.FromArgb(192, 130, 255).ToArgb(), colours)
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheProgressDialogStopsTheExport()
        Dim pdfFile = Path.Combine(_dir, "cancelled.pdf")
        Dim driver As New ModalDriver(ModalDriver.SaveAs(pdfFile), ModalDriver.Press("Cancel"))
        driver.Click(_form, "generatePDFToolStripMenuItem_Click")
        ' Pressing Cancel in the progress dialog leads to a form captioned Error, and no file is
        ' left behind.
        Assert.Equal({"Generate PDF file ", "Error"}, driver.Captions.Skip(1))
        Assert.False(File.Exists(pdfFile))
        Assert.True(_form.Enabled)
    End Sub

    <Fact>
    Public Sub OptionsDialogKeepsOkValuesRestoresOnCancelAndClampsQuality()
        Dim quality As New List(Of String)
        Dim qualityEnabled As Boolean = True
        Call New ModalDriver(Sub(dialog)
                                 Dim box = dialog.Controls.Find("_edtJpgQuality", True)(0)
                                 ' The quality box clamps what is typed. 250 reads back as 100 and
                                 ' 0 as 1.
                                 box.Text = "250"
                                 quality.Add(box.Text)
                                 box.Text = "0"
                                 quality.Add(box.Text)
                                 ' Turning compression off disables the quality box.
                                 ClickControl(dialog.Controls.Find("_chkCompressJPG", True)(0))
                                 qualityEnabled = box.Enabled
                                 Edit("_edtTitlete", "Kept")(dialog)
                                 ModalDriver.Press("Ok")(dialog)
                             End Sub).Click(_form, "pDFOptionsToolStripMenuItem_Click")
        ' Closed, the dialog leaves the report window usable.
        Assert.True(_form.Enabled)
        Assert.Equal({"100", "1"}, quality)
        Assert.False(qualityEnabled)
        Assert.Equal("Kept", OptionDlg.Options.Title)
        ' The clamped 1 is what OK stores.
        Assert.Equal(1UI, OptionDlg.Options.JpgQuality)
        Assert.False(OptionDlg.Options.Jpgcompress)

        Call New ModalDriver(Sub(dialog)
                                 Edit("_edtTitlete", "Dropped")(dialog)
                                 ModalDriver.Press("Cancel")(dialog)
                             End Sub).Click(_form, "pDFOptionsToolStripMenuItem_Click")
        ' Cancel throws away the edit in both the stored options and the text box. The dialog is
        ' only hidden, ready for its next opening.
        Assert.Equal("Kept", OptionDlg.Options.Title)
        Assert.Equal("Kept", OptionDlg.Controls.Find("_edtTitlete", True)(0).Text)
        Assert.False(OptionDlg.Visible)

        ' Empty number boxes are rejected on OK: the options keep their last values.
        Call New ModalDriver(Sub(dialog)
                                 ClickControl(dialog.Controls.Find("_chkCompressJPG", True)(0))
                                 ' The second click turns compression back on, so the emptied
                                 ' quality box is enabled again.
                                 For Each name In {"_edtJpgQuality", "_edtFirstpage", "_edtCustomsize"}
                                     Edit(name, "")(dialog)
                                 Next
                                 ModalDriver.Press("Ok")(dialog)
                             End Sub).Click(_form, "pDFOptionsToolStripMenuItem_Click")
        ' Quality keeps the 1 stored above, while page number and magnification keep their
        ' starting 1 and 100.
        Assert.Equal({1UI, 1UI, 100UI}, {OptionDlg.Options.JpgQuality, OptionDlg.Options.PageNo, OptionDlg.Options.CustomMag})

        ' The hidden dialog lets an application exit through.
        Dim exitArgs As New FormClosingEventArgs(CloseReason.ApplicationExitCall, False)
        GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(OptionDlg, {exitArgs})
        ' Cancel stays False, so the hidden dialog never blocks the application from exiting.
        Assert.False(exitArgs.Cancel)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsTitle()
        Dim driver As New ModalDriver(ModalDriver.Press("OK"))
        driver.Click(_form, "aboutToolStripMenuItem1_Click")
        ' Only the About box appears, and its caption comes from the assembly title.
        Assert.Equal({"About Report"}, driver.Captions)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        ' With no answers, any form the handler shows would be closed. The handler itself closes
        ' and disposes the window.
        Call New ModalDriver().Click(_form, "_menuFileExit_Click")
        Assert.True(_form.IsDisposed)
    End Sub
End Class
