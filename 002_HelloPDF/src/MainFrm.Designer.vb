Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Me.label1 = New System.Windows.Forms.Label
        Me.GeneratedTxt = New System.Windows.Forms.TextBox
        Me.Closebtn = New System.Windows.Forms.Button
        Me.GenerateBtn = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(28, 17)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(81, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Generated &text"
        '
        'GeneratedTxt
        '
        Me.GeneratedTxt.Location = New System.Drawing.Point(31, 33)
        Me.GeneratedTxt.Multiline = True
        Me.GeneratedTxt.Name = "GeneratedTxt"
        Me.GeneratedTxt.Size = New System.Drawing.Size(244, 106)
        Me.GeneratedTxt.TabIndex = 1
        Me.GeneratedTxt.Text = "Hello Galderex PDF"
        '
        'Closebtn
        '
        Me.Closebtn.Location = New System.Drawing.Point(162, 154)
        Me.Closebtn.Name = "Closebtn"
        Me.Closebtn.Size = New System.Drawing.Size(92, 23)
        Me.Closebtn.TabIndex = 2
        Me.Closebtn.Text = "&Close"
        Me.Closebtn.UseVisualStyleBackColor = True
        '
        'GenerateBtn
        '
        Me.GenerateBtn.Location = New System.Drawing.Point(46, 154)
        Me.GenerateBtn.Name = "GenerateBtn"
        Me.GenerateBtn.Size = New System.Drawing.Size(92, 23)
        Me.GenerateBtn.TabIndex = 3
        Me.GenerateBtn.Text = "&Generate PDF"
        Me.GenerateBtn.UseVisualStyleBackColor = True
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(296, 198)
        Me.Controls.Add(Me.GenerateBtn)
        Me.Controls.Add(Me.Closebtn)
        Me.Controls.Add(Me.GeneratedTxt)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(302, 230)
        Me.Name = "MainFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hello PDF VB Demo- Galderex Soft"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private label1 As System.Windows.Forms.Label
    Private GeneratedTxt As System.Windows.Forms.TextBox
    Private WithEvents Closebtn As System.Windows.Forms.Button
    Private WithEvents GenerateBtn As System.Windows.Forms.Button
End Class
