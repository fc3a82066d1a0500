Option Explicit On 
Option Strict On
Imports GaldaVan
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Public Class MainFrm
    Private Sub Closebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Closebtn.Click
        Me.Close()
    End Sub
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.Text = "Hello PDF VB 64 Demo- Galderex Soft"

    End Sub
    Private Sub MainFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MaximizeBox = False
    End Sub
	Private Sub DrawSimplieString(ByVal graphics As Graphics, ByVal rectangle As Rectangle)
		Dim state As GraphicsState = graphics.Save()
		Dim font As Font = New Font("Times New Roman", 14, FontStyle.Italic Or FontStyle.Bold)
		Dim stringFormat As StringFormat = New StringFormat()
		stringFormat.Alignment = StringAlignment.Center
		' Shrinks the height by 60, taking 30 off the top and 30 off the bottom, and keeps the
		' full width so the text centres horizontally.
		rectangle.Inflate(0, -30)
        graphics.DrawString(GeneratedTxt.Text, font, Brushes.Black _
         , rectangle, stringFormat)
		font.Dispose()
		stringFormat.Dispose()
		graphics.Restore(state)
	End Sub
	Private Sub GenerateBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateBtn.Click
		Dim fileDialog As SaveFileDialog = New SaveFileDialog()
		fileDialog.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
		fileDialog.RestoreDirectory = True
		If fileDialog.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		Dim doc As Document = New Document()
		Dim generated As Boolean = False
		Try
			doc.CreateDocument()

			Dim pageInfo = New PageInfo()
			doc.StartPage(UInteger.MaxValue, 8.5, 11, pageInfo, 0)

			' Full page in device units, for example 612 by 792 at 72 DPI.
			Dim printRectangle = New Rectangle(0, 0, CType(8.5 * pageInfo.xDPI, Integer), CType(11 * pageInfo.yDPI, Integer))
			DrawSimplieString(pageInfo.PageGraphics, printRectangle)

			doc.EndCurrentPage()
			doc.CloseDocument()
			Try
				doc.GeneratePDF(fileDialog.FileName, Nothing)
				generated = True
			Catch e1 As DocumentException
                MessageBox.Show(e1.Descreption, "Error")
			End Try

			' Runs even when GeneratePDF fails, because that error is caught just above.
			doc.DeleteDocument()
		Catch e1 As DocumentException
			' Dispose closes and deletes the document that the error left behind.
			doc.Dispose()
			MessageBox.Show(e1.Descreption, "Error")
		End Try

		' Only a file that this click wrote is opened; after a caught error nothing is.
		Try
			If generated Then System.Diagnostics.Process.Start(fileDialog.FileName)
		Catch
			Dim message As String = String.Format("Can't open {0}", fileDialog.FileName)
			MessageBox.Show(message, "Hello PDF")
		End Try

	End Sub
End Class
