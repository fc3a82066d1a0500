<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressDlg
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.progressBarTotalPages = New System.Windows.Forms.ProgressBar()
        Me.progressBarCurrentPage = New System.Windows.Forms.ProgressBar()
        Me.lblprogressInfo = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'progressBarTotalPages
        '
        Me.progressBarTotalPages.Location = New System.Drawing.Point(30, 23)
        Me.progressBarTotalPages.Name = "progressBarTotalPages"
        Me.progressBarTotalPages.Size = New System.Drawing.Size(248, 10)
        Me.progressBarTotalPages.TabIndex = 0
        '
        'progressBarCurrentPage
        '
        Me.progressBarCurrentPage.Location = New System.Drawing.Point(30, 43)
        Me.progressBarCurrentPage.Name = "progressBarCurrentPage"
        Me.progressBarCurrentPage.Size = New System.Drawing.Size(248, 10)
        Me.progressBarCurrentPage.TabIndex = 1
        '
        'lblprogressInfo
        '
        Me.lblprogressInfo.AutoSize = True
        Me.lblprogressInfo.Location = New System.Drawing.Point(27, 70)
        Me.lblprogressInfo.Name = "lblprogressInfo"
        Me.lblprogressInfo.Size = New System.Drawing.Size(185, 13)
        Me.lblprogressInfo.TabIndex = 4
        Me.lblprogressInfo.Text = "add page progress information here  "
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(86, 95)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(107, 20)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ProgressDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(297, 127)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblprogressInfo)
        Me.Controls.Add(Me.progressBarCurrentPage)
        Me.Controls.Add(Me.progressBarTotalPages)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generate PDF file "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Private progressBarTotalPages As System.Windows.Forms.ProgressBar
    Private progressBarCurrentPage As System.Windows.Forms.ProgressBar
    Private lblprogressInfo As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
