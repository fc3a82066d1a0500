''' <summary>
''' Shows progress of a paged document job: Progress handles each page event by updating two bars
''' and a label, then hands back the cancel flag that the Cancel button sets.
''' </summary>
Public Class ProgressDlg
    Private _cancel As Boolean

    Public Sub New()
        ' This call is required by the Windows Form Designer. 
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 
        _cancel = False
    End Sub


    Public Function Canceled() As Boolean
        Return _cancel
    End Function

    Public Overloads Sub Progress(ByVal sender As Object, ByVal e As GaldaVan.DocumentProgressEventArgs)
        progressBarCurrentPage.Value = e.CurrentPageProgress
        ' Overall percent from the page count, e.g. page 3 of 12 gives 25.
        progressBarTotalPages.Value = CInt(e.CurrentPage * 100 / e.TotalPage)

        Dim progress As String = String.Format("Page : {0} of {1} ", e.CurrentPage, e.TotalPage)
        lblprogressInfo.Text = progress
        ' Pumps pending messages so a Cancel click is processed during the job.
        Application.DoEvents()
        ' Returns the cancel request to the event's sender.
        e.Cancel = _cancel
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _cancel = True
        Me.Close()
    End Sub
End Class
