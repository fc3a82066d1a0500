Imports GaldaVan

Partial Public Class PdfOptionDlg
    Inherits Form

    Private _pdfOptions As GaldaVan.PdfOptions

    Public Sub New()
        InitializeComponent()
        _pdfOptions = New PdfOptions
        _edtTitlete.Text = "PDF Title"
        _edtSubject.Text = "PDF Subject"
        _edtAuther.Text = "John doe"
        _edtKeywords.Text = "PDF KEYWORDS"

        _chkImage.Checked = True
        _chkText.Checked = True
        _chkGraphics.Checked = True
        _chkCompressPDF.Checked = True
        _chkCompressJPG.Checked = True


        _chkToolbar.Checked = True
        _chkMenubar.Checked = True
        _chkWindowsUI.Checked = True

        _edtFirstpage.Text = "1"
        _edtCustomsize.Text = "100"
        _edtJpgQuality.Text = "100"
        'version
        _cmbVersion.Items.Add("PDF 1.3")
        _cmbVersion.Items.Add("PDF 1.4")
        _cmbVersion.Items.Add("PDF 1.5")
        _cmbVersion.Items.Add("PDF 1.6")
        ' Every combo must have an item selected before fillData runs, or a -1 index would be
        ' cast.
        _cmbVersion.SelectedIndex = 0

        _cmbPagemode.Items.Add("None")
        _cmbPagemode.Items.Add("Outlines")
        _cmbPagemode.Items.Add("Thumbs")
        _cmbPagemode.Items.Add("FullScreen")
        _cmbPagemode.SelectedIndex = 0

        _cmbPagelayout.Items.Add("Single")
        _cmbPagelayout.Items.Add("1 Column")
        _cmbPagelayout.Items.Add("2L Column")
        _cmbPagelayout.Items.Add("2R Column")
        _cmbPagelayout.SelectedIndex = 0

        _cmbMagification.Items.Add("Default")
        _cmbMagification.Items.Add("Fit Visible")
        _cmbMagification.Items.Add("Fit  Width")
        _cmbMagification.Items.Add("Fit Winodw")
        _cmbMagification.Items.Add("Custom")
        _cmbMagification.SelectedIndex = 0
        ' fill pdfoptions
        fillData(True)
    End Sub

    ''' <summary>
    ''' This holds the last confirmed settings, or the defaults if OK was never pressed.
    ''' </summary>
    Public ReadOnly Property Options() As PdfOptions
        Get
            Return _pdfOptions
        End Get
    End Property
    Private Sub PdfOptionDlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' True reads the controls into _pdfOptions. False writes _pdfOptions back into the controls.
    ''' </summary>
    Private Sub fillData(ByVal bFillControls As Boolean)
        Dim number As UInteger
        If bFillControls Then
            _pdfOptions.Title = _edtTitlete.Text
            _pdfOptions.Subject = _edtSubject.Text
            _pdfOptions.Author = _edtAuther.Text
            _pdfOptions.Keywords = _edtKeywords.Text

            _pdfOptions.Pdfcompress = _chkCompressPDF.Checked
            _pdfOptions.Jpgcompress = _chkCompressJPG.Checked
            ' Each number box is taken only when its text parses as an unsigned integer; empty,
            ' non-numeric or negative text is rejected and the option keeps its last value.
            If UInteger.TryParse(_edtJpgQuality.Text, number) Then _pdfOptions.JpgQuality = number

            _pdfOptions.PdfGenerateImage = _chkImage.Checked
            _pdfOptions.PdfGenerateText = _chkText.Checked
            _pdfOptions.PdfGenerateGraphics = _chkGraphics.Checked

            _pdfOptions.PdfShowToolbar = _chkToolbar.Checked
            _pdfOptions.PdfShowMenuBar = _chkMenubar.Checked
            _pdfOptions.PdfShowWindowUI = _chkWindowsUI.Checked

            If UInteger.TryParse(_edtFirstpage.Text, number) Then _pdfOptions.PageNo = number
            ' Each combo index is cast straight to its enum, so the item order in the constructor
            ' must match the enum member order.
            _pdfOptions.Version = CType(_cmbVersion.SelectedIndex, PdfVersion)
            _pdfOptions.Magnification = CType(_cmbMagification.SelectedIndex, PdfMagnification)
            If UInteger.TryParse(_edtCustomsize.Text, number) Then _pdfOptions.CustomMag = number
            _pdfOptions.PageMode = CType(_cmbPagemode.SelectedIndex, PdfPageMode)
            _pdfOptions.PageLayout = CType(_cmbPagelayout.SelectedIndex, PdfPageLayout)
        Else
            _edtTitlete.Text = _pdfOptions.Title
            _edtSubject.Text = _pdfOptions.Subject
            _edtAuther.Text = _pdfOptions.Author
            _edtKeywords.Text = _pdfOptions.Keywords

            _chkCompressPDF.Checked = _pdfOptions.Pdfcompress
            _chkCompressJPG.Checked = _pdfOptions.Jpgcompress
            ' Setting Checked raises no Click, so the quality box follows it here.
            _edtJpgQuality.Enabled = _chkCompressJPG.Checked
            _edtJpgQuality.Text = Convert.ToString(_pdfOptions.JpgQuality)

            _chkImage.Checked = _pdfOptions.PdfGenerateImage
            _chkText.Checked = _pdfOptions.PdfGenerateText
            _chkGraphics.Checked = _pdfOptions.PdfGenerateGraphics

            _chkToolbar.Checked = _pdfOptions.PdfShowToolbar
            _chkMenubar.Checked = _pdfOptions.PdfShowMenuBar
            _chkWindowsUI.Checked = _pdfOptions.PdfShowWindowUI

            _edtFirstpage.Text = Convert.ToString(_pdfOptions.PageNo)
            _cmbVersion.SelectedIndex = CType(_pdfOptions.Version, Integer)
            _cmbMagification.SelectedIndex = CType(_pdfOptions.Magnification, Integer)
            _edtCustomsize.Text = Convert.ToString(_pdfOptions.CustomMag)
            _cmbPagemode.SelectedIndex = CType(_pdfOptions.PageMode, Integer)
            _cmbPagelayout.SelectedIndex = CType(_pdfOptions.PageLayout, Integer)
        End If
    End Sub
    Private Sub Okbutton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bntOk.Click
        fillData(True)
        Me.Close()
    End Sub

    Private Sub Cancelbutton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bntCancel.Click
        ' This puts back the values from the last OK, or the constructor defaults, so edits made
        ' since then are thrown away. Esc comes here too because bntCancel is the CancelButton.
        fillData(False)
        Me.Close()
    End Sub
    Private Sub PdfOptionDlg_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is turned into hiding so that the same instance, and the options in it, survive
        ' and can be shown again. A user's close never disposes the form, so the owner must
        ' dispose it. ShowDialog's close keeps the form as it is; a modal close that is cancelled
        ' instead leaves the owner window blocked under Mono. An application exit or a shutdown
        ' is let through.
        If Me.Modal OrElse e.CloseReason <> CloseReason.UserClosing Then Return
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub PdfOptionDlg_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Each showing starts from the last OK values, so edits that a title-bar close left in the
        ' controls are dropped.
        If Me.Visible Then fillData(False)
    End Sub
    Private Sub _edtJpgQuality_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _edtJpgQuality.TextChanged
        Dim quality As UInteger
        ' Text that is empty or only partly typed is left alone here instead of throwing.
        If Not UInteger.TryParse(_edtJpgQuality.Text, quality) Then
            Return
        End If
        ' Out-of-range values are clamped to 1..100, for example "250" becomes "100". Setting Text
        ' runs this handler once more with a value already in range.
        If quality > 100 Then
            _edtJpgQuality.Text = "100"
            _edtJpgQuality.SelectAll()
        End If
        If quality < 1 Then
            _edtJpgQuality.Text = "1"
            _edtJpgQuality.SelectAll()
        End If
    End Sub
    Private Sub JpgCompressClicked(ByVal sender As Object, ByVal e As EventArgs) Handles _chkCompressJPG.Click
        _edtJpgQuality.Enabled = _chkCompressJPG.Checked
    End Sub
End Class
