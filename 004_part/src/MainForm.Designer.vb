Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    Private _menuMain As System.Windows.Forms.MenuStrip
    Private _menufile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents _menuFileExit As System.Windows.Forms.ToolStripMenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me._menuMain = New System.Windows.Forms.MenuStrip()
        Me._menufile = New System.Windows.Forms.ToolStripMenuItem()
        Me.generatePDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pDFOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me._menuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        '_menuMain
        '
        Me._menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menufile, Me.toolsToolStripMenuItem, Me.aboutToolStripMenuItem})
        Me._menuMain.Location = New System.Drawing.Point(0, 0)
        Me._menuMain.Name = "_menuMain"
        Me._menuMain.Size = New System.Drawing.Size(733, 24)
        Me._menuMain.TabIndex = 1
        Me._menuMain.Text = "Main Menu"
        '
        '_menufile
        '
        Me._menufile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.generatePDFToolStripMenuItem, Me._menuFileExit})
        Me._menufile.Name = "_menufile"
        Me._menufile.Size = New System.Drawing.Size(35, 20)
        Me._menufile.Text = "&File"
        '
        'generatePDFToolStripMenuItem
        '
        Me.generatePDFToolStripMenuItem.Name = "generatePDFToolStripMenuItem"
        Me.generatePDFToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.generatePDFToolStripMenuItem.Text = "&Generate PDF"
        '
        '_menuFileExit
        '
        Me._menuFileExit.Name = "_menuFileExit"
        Me._menuFileExit.Size = New System.Drawing.Size(141, 22)
        Me._menuFileExit.Text = "E&xit"
        '
        'toolsToolStripMenuItem
        '
        Me.toolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pDFOptionsToolStripMenuItem})
        Me.toolsToolStripMenuItem.Name = "toolsToolStripMenuItem"
        Me.toolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.toolsToolStripMenuItem.Text = "Tools"
        '
        'pDFOptionsToolStripMenuItem
        '
        Me.pDFOptionsToolStripMenuItem.Name = "pDFOptionsToolStripMenuItem"
        Me.pDFOptionsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.pDFOptionsToolStripMenuItem.Text = "PDF Options.."
        '
        'aboutToolStripMenuItem
        '
        Me.aboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.aboutToolStripMenuItem1})
        Me.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem"
        Me.aboutToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.aboutToolStripMenuItem.Text = "&Help"
        '
        'aboutToolStripMenuItem1
        '
        Me.aboutToolStripMenuItem1.Name = "aboutToolStripMenuItem1"
        Me.aboutToolStripMenuItem1.Size = New System.Drawing.Size(151, 22)
        Me.aboutToolStripMenuItem1.Text = "&About Report..."
        '
        'panel1
        '
        Me.panel1.AutoScroll = True
        Me.panel1.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.panel1.AutoScrollMinSize = New System.Drawing.Size(100, 100)
        Me.panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel1.Location = New System.Drawing.Point(0, 24)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(733, 456)
        Me.panel1.TabIndex = 2
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(733, 480)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me._menuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me._menuMain
        Me.Name = "MainForm"
        Me.Text = "PDF Report VB Demo- Galderex Soft"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me._menuMain.ResumeLayout(False)
        Me._menuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents generatePDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private aboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents aboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Private toolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents pDFOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents panel1 As System.Windows.Forms.Panel
End Class
