Partial Class PdfOptionDlg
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
        Me._edtTitlete = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me._edtSubject = New System.Windows.Forms.TextBox()
        Me._edtAuther = New System.Windows.Forms.TextBox()
        Me._edtKeywords = New System.Windows.Forms.TextBox()
        Me._cmbVersion = New System.Windows.Forms.ComboBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me._edtJpgQuality = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me._chkGraphics = New System.Windows.Forms.CheckBox()
        Me._chkText = New System.Windows.Forms.CheckBox()
        Me._chkImage = New System.Windows.Forms.CheckBox()
        Me._chkCompressJPG = New System.Windows.Forms.CheckBox()
        Me._chkCompressPDF = New System.Windows.Forms.CheckBox()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me._edtFirstpage = New System.Windows.Forms.TextBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me._edtCustomsize = New System.Windows.Forms.TextBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me._chkWindowsUI = New System.Windows.Forms.CheckBox()
        Me._chkMenubar = New System.Windows.Forms.CheckBox()
        Me._chkToolbar = New System.Windows.Forms.CheckBox()
        Me._cmbMagification = New System.Windows.Forms.ComboBox()
        Me._cmbPagelayout = New System.Windows.Forms.ComboBox()
        Me._cmbPagemode = New System.Windows.Forms.ComboBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.bntOk = New System.Windows.Forms.Button()
        Me.bntCancel = New System.Windows.Forms.Button()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        '_edtTitlete
        '
        Me._edtTitlete.Location = New System.Drawing.Point(88, 18)
        Me._edtTitlete.Name = "_edtTitlete"
        Me._edtTitlete.Size = New System.Drawing.Size(246, 20)
        Me._edtTitlete.TabIndex = 1
        Me._edtTitlete.Text = "PDF Title"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(13, 18)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(27, 20)
        Me.label1.TabIndex = 0
        Me.label1.Text = "&Title"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(11, 49)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(43, 13)
        Me.label2.TabIndex = 2
        Me.label2.Text = "&Subject"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(12, 74)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(38, 13)
        Me.label3.TabIndex = 4
        Me.label3.Text = "&Auther"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(12, 97)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(53, 13)
        Me.label4.TabIndex = 6
        Me.label4.Text = "&Keywords"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(13, 128)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(42, 13)
        Me.label5.TabIndex = 8
        Me.label5.Text = "&Version"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_edtSubject
        '
        Me._edtSubject.Location = New System.Drawing.Point(88, 47)
        Me._edtSubject.Name = "_edtSubject"
        Me._edtSubject.Size = New System.Drawing.Size(246, 20)
        Me._edtSubject.TabIndex = 3
        Me._edtSubject.Text = "PDF Subject"
        '
        '_edtAuther
        '
        Me._edtAuther.Location = New System.Drawing.Point(88, 72)
        Me._edtAuther.Name = "_edtAuther"
        Me._edtAuther.Size = New System.Drawing.Size(246, 20)
        Me._edtAuther.TabIndex = 5
        Me._edtAuther.Text = "John Doe"
        '
        '_edtKeywords
        '
        Me._edtKeywords.Location = New System.Drawing.Point(88, 98)
        Me._edtKeywords.Name = "_edtKeywords"
        Me._edtKeywords.Size = New System.Drawing.Size(246, 20)
        Me._edtKeywords.TabIndex = 7
        Me._edtKeywords.Text = "PDF KEYWORDS"
        '
        '_cmbVersion
        '
        Me._cmbVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbVersion.FormattingEnabled = True
        Me._cmbVersion.Location = New System.Drawing.Point(88, 125)
        Me._cmbVersion.Name = "_cmbVersion"
        Me._cmbVersion.Size = New System.Drawing.Size(246, 21)
        Me._cmbVersion.TabIndex = 9
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me._edtJpgQuality)
        Me.groupBox1.Controls.Add(Me.Label9)
        Me.groupBox1.Controls.Add(Me.groupBox2)
        Me.groupBox1.Controls.Add(Me._cmbVersion)
        Me.groupBox1.Controls.Add(Me._edtKeywords)
        Me.groupBox1.Controls.Add(Me._edtAuther)
        Me.groupBox1.Controls.Add(Me._chkCompressJPG)
        Me.groupBox1.Controls.Add(Me._edtSubject)
        Me.groupBox1.Controls.Add(Me._chkCompressPDF)
        Me.groupBox1.Controls.Add(Me.label5)
        Me.groupBox1.Controls.Add(Me.label4)
        Me.groupBox1.Controls.Add(Me.label3)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me._edtTitlete)
        Me.groupBox1.Location = New System.Drawing.Point(14, 23)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(454, 186)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Pdf Document Options"
        '
        '_edtJpgQuality
        '
        Me._edtJpgQuality.Location = New System.Drawing.Point(88, 152)
        Me._edtJpgQuality.Name = "_edtJpgQuality"
        Me._edtJpgQuality.Size = New System.Drawing.Size(78, 20)
        Me._edtJpgQuality.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 153)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "JPG &Quality"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me._chkGraphics)
        Me.groupBox2.Controls.Add(Me._chkText)
        Me.groupBox2.Controls.Add(Me._chkImage)
        Me.groupBox2.Location = New System.Drawing.Point(346, 12)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(96, 106)
        Me.groupBox2.TabIndex = 12
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "&General"
        '
        '_chkGraphics
        '
        Me._chkGraphics.AutoSize = True
        Me._chkGraphics.Location = New System.Drawing.Point(11, 78)
        Me._chkGraphics.Name = "_chkGraphics"
        Me._chkGraphics.Size = New System.Drawing.Size(67, 17)
        Me._chkGraphics.TabIndex = 2
        Me._chkGraphics.Text = "&Graphics"
        Me._chkGraphics.UseVisualStyleBackColor = True
        '
        '_chkText
        '
        Me._chkText.AutoSize = True
        Me._chkText.Location = New System.Drawing.Point(11, 52)
        Me._chkText.Name = "_chkText"
        Me._chkText.Size = New System.Drawing.Size(48, 17)
        Me._chkText.TabIndex = 1
        Me._chkText.Text = "T&ext"
        Me._chkText.UseVisualStyleBackColor = True
        '
        '_chkImage
        '
        Me._chkImage.AutoSize = True
        Me._chkImage.Location = New System.Drawing.Point(10, 26)
        Me._chkImage.Name = "_chkImage"
        Me._chkImage.Size = New System.Drawing.Size(56, 17)
        Me._chkImage.TabIndex = 0
        Me._chkImage.Text = "&Image"
        Me._chkImage.UseVisualStyleBackColor = True
        '
        '_chkCompressJPG
        '
        Me._chkCompressJPG.AutoSize = True
        Me._chkCompressJPG.Location = New System.Drawing.Point(346, 149)
        Me._chkCompressJPG.Name = "_chkCompressJPG"
        Me._chkCompressJPG.Size = New System.Drawing.Size(94, 17)
        Me._chkCompressJPG.TabIndex = 11
        Me._chkCompressJPG.Text = "Compress &JPG"
        Me._chkCompressJPG.UseVisualStyleBackColor = True
        '
        '_chkCompressPDF
        '
        Me._chkCompressPDF.AutoSize = True
        Me._chkCompressPDF.Location = New System.Drawing.Point(346, 124)
        Me._chkCompressPDF.Name = "_chkCompressPDF"
        Me._chkCompressPDF.Size = New System.Drawing.Size(95, 17)
        Me._chkCompressPDF.TabIndex = 10
        Me._chkCompressPDF.Text = "Compress &PDF"
        Me._chkCompressPDF.UseVisualStyleBackColor = True
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me._edtFirstpage)
        Me.groupBox3.Controls.Add(Me.label11)
        Me.groupBox3.Controls.Add(Me._edtCustomsize)
        Me.groupBox3.Controls.Add(Me.label10)
        Me.groupBox3.Controls.Add(Me.groupBox4)
        Me.groupBox3.Controls.Add(Me._cmbMagification)
        Me.groupBox3.Controls.Add(Me._cmbPagelayout)
        Me.groupBox3.Controls.Add(Me._cmbPagemode)
        Me.groupBox3.Controls.Add(Me.label8)
        Me.groupBox3.Controls.Add(Me.label7)
        Me.groupBox3.Controls.Add(Me.label6)
        Me.groupBox3.Location = New System.Drawing.Point(19, 224)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(449, 168)
        Me.groupBox3.TabIndex = 2
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Open PDF Option"
        '
        '_edtFirstpage
        '
        Me._edtFirstpage.Location = New System.Drawing.Point(275, 137)
        Me._edtFirstpage.Name = "_edtFirstpage"
        Me._edtFirstpage.Size = New System.Drawing.Size(60, 20)
        Me._edtFirstpage.TabIndex = 9
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(216, 140)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(53, 13)
        Me.label11.TabIndex = 8
        Me.label11.Text = "&First page"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_edtCustomsize
        '
        Me._edtCustomsize.Location = New System.Drawing.Point(83, 137)
        Me._edtCustomsize.Name = "_edtCustomsize"
        Me._edtCustomsize.Size = New System.Drawing.Size(67, 20)
        Me._edtCustomsize.TabIndex = 7
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(6, 137)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(65, 17)
        Me.label10.TabIndex = 6
        Me.label10.Text = "C&ustom Size"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me._chkWindowsUI)
        Me.groupBox4.Controls.Add(Me._chkMenubar)
        Me.groupBox4.Controls.Add(Me._chkToolbar)
        Me.groupBox4.Location = New System.Drawing.Point(341, 24)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(96, 96)
        Me.groupBox4.TabIndex = 10
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "I&nterface"
        '
        '_chkWindowsUI
        '
        Me._chkWindowsUI.AutoSize = True
        Me._chkWindowsUI.Location = New System.Drawing.Point(10, 76)
        Me._chkWindowsUI.Name = "_chkWindowsUI"
        Me._chkWindowsUI.Size = New System.Drawing.Size(75, 17)
        Me._chkWindowsUI.TabIndex = 2
        Me._chkWindowsUI.Text = "&WindowUI"
        Me._chkWindowsUI.UseVisualStyleBackColor = True
        '
        '_chkMenubar
        '
        Me._chkMenubar.AutoSize = True
        Me._chkMenubar.Location = New System.Drawing.Point(11, 46)
        Me._chkMenubar.Name = "_chkMenubar"
        Me._chkMenubar.Size = New System.Drawing.Size(71, 17)
        Me._chkMenubar.TabIndex = 1
        Me._chkMenubar.Text = "Menu &Bar"
        Me._chkMenubar.UseVisualStyleBackColor = True
        '
        '_chkToolbar
        '
        Me._chkToolbar.AutoSize = True
        Me._chkToolbar.Location = New System.Drawing.Point(10, 16)
        Me._chkToolbar.Name = "_chkToolbar"
        Me._chkToolbar.Size = New System.Drawing.Size(62, 17)
        Me._chkToolbar.TabIndex = 0
        Me._chkToolbar.Text = "Toolba&r"
        Me._chkToolbar.UseVisualStyleBackColor = True
        '
        '_cmbMagification
        '
        Me._cmbMagification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbMagification.FormattingEnabled = True
        Me._cmbMagification.Location = New System.Drawing.Point(83, 99)
        Me._cmbMagification.Name = "_cmbMagification"
        Me._cmbMagification.Size = New System.Drawing.Size(252, 21)
        Me._cmbMagification.TabIndex = 5
        '
        '_cmbPagelayout
        '
        Me._cmbPagelayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbPagelayout.FormattingEnabled = True
        Me._cmbPagelayout.Location = New System.Drawing.Point(83, 65)
        Me._cmbPagelayout.Name = "_cmbPagelayout"
        Me._cmbPagelayout.Size = New System.Drawing.Size(252, 21)
        Me._cmbPagelayout.TabIndex = 3
        '
        '_cmbPagemode
        '
        Me._cmbPagemode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbPagemode.FormattingEnabled = True
        Me._cmbPagemode.Location = New System.Drawing.Point(83, 31)
        Me._cmbPagemode.Name = "_cmbPagemode"
        Me._cmbPagemode.Size = New System.Drawing.Size(252, 21)
        Me._cmbPagemode.TabIndex = 1
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(6, 102)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(70, 13)
        Me.label8.TabIndex = 4
        Me.label8.Text = "Magnificatio&n"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(6, 68)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(63, 13)
        Me.label7.TabIndex = 2
        Me.label7.Text = "Page &layout"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(6, 34)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(62, 13)
        Me.label6.TabIndex = 0
        Me.label6.Text = "Page &Mode"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bntOk
        '
        Me.bntOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bntOk.Location = New System.Drawing.Point(131, 405)
        Me.bntOk.Name = "bntOk"
        Me.bntOk.Size = New System.Drawing.Size(98, 25)
        Me.bntOk.TabIndex = 3
        Me.bntOk.Text = "&Ok"
        Me.bntOk.UseVisualStyleBackColor = True
        '
        'bntCancel
        '
        Me.bntCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bntCancel.Location = New System.Drawing.Point(261, 405)
        Me.bntCancel.Name = "bntCancel"
        Me.bntCancel.Size = New System.Drawing.Size(98, 25)
        Me.bntCancel.TabIndex = 4
        Me.bntCancel.Text = "Cancel"
        Me.bntCancel.UseVisualStyleBackColor = True
        '
        'PdfOptionDlg
        '
        Me.AcceptButton = Me.bntOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bntCancel
        Me.ClientSize = New System.Drawing.Size(490, 435)
        Me.Controls.Add(Me.bntCancel)
        Me.Controls.Add(Me.bntOk)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PdfOptionDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF Option Dialog"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private _edtTitlete As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private label5 As System.Windows.Forms.Label
    Private _edtSubject As System.Windows.Forms.TextBox
    Private _edtAuther As System.Windows.Forms.TextBox
    Private _edtKeywords As System.Windows.Forms.TextBox
    Private _cmbVersion As System.Windows.Forms.ComboBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private _chkCompressPDF As System.Windows.Forms.CheckBox
    Private WithEvents _chkCompressJPG As System.Windows.Forms.CheckBox
    Private groupBox3 As System.Windows.Forms.GroupBox
    Private _cmbPagemode As System.Windows.Forms.ComboBox
    Private label8 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Private groupBox4 As System.Windows.Forms.GroupBox
    Private _chkWindowsUI As System.Windows.Forms.CheckBox
    Private _chkMenubar As System.Windows.Forms.CheckBox
    Private _chkToolbar As System.Windows.Forms.CheckBox
    Private WithEvents _cmbMagification As System.Windows.Forms.ComboBox
    Private _cmbPagelayout As System.Windows.Forms.ComboBox
    Private _edtFirstpage As System.Windows.Forms.TextBox
    Private label11 As System.Windows.Forms.Label
    Private _edtCustomsize As System.Windows.Forms.TextBox
    Private label10 As System.Windows.Forms.Label
    Private WithEvents bntOk As System.Windows.Forms.Button
    Private WithEvents bntCancel As System.Windows.Forms.Button
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private _chkGraphics As System.Windows.Forms.CheckBox
    Private _chkText As System.Windows.Forms.CheckBox
    Private _chkImage As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents _edtJpgQuality As System.Windows.Forms.TextBox

End Class
