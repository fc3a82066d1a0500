' Draws a ten-page employee report, a cover page followed by nine table pages, both on a scrolling
' panel and into a PDF document, using one set of drawing routines for both. Main_Load creates the
' brushes and fonts, converts inch sizes to screen pixels, fixes the row count and fills the
' random records. The panel's Paint handler then draws the pages near the scroll position, shifted
' with screen offsets. The export handler runs every page through the same RepDrawCoverPage and
' RepDrawPage with the PDF flag, after recomputing the pixel sizes at that page's resolution. The
' pixel-size fields are shared state, so each drawing pass must call Repcalculation for its target
' before it draws.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports GaldaVan

Public Class MainForm
    ''' <summary>
    ''' Layout sizes in inches; Repcalculation turns them into pixels for whichever resolution is
    ''' being drawn.
    ''' </summary>
    Private Const vspace_btween_pages As Double = 0.6F
    Private Const x_page_offset As Double = 0.6F
    Private Const table_cell_height As Double = 0.27F
    Private Const table_cell_width As Double = 1.45F
    Private Const page_footer_height As Double = 0.37F
    Private Const page_header_height As Double = 0.6F
    Private Const x_table_offset As Double = 0.6F
    Private Const page_width_inch As Double = 8.5
    Private Const page_height_inch As Double = 11
    ''' <summary>
    ''' Flags for the drawing routines: the screen flag shifts each page to its place in the stacked
    ''' column, the PDF flag draws at the page origin.
    ''' </summary>
    Private Const draw_on_screen_dc = 1
    Private Const draw_on_pdf_dc = 2
    ''' <summary>
    ''' Length of each name list, used as the modulus when picking an entry.
    ''' </summary>
    Private Const list_random_number = 5
    ''' <summary>
    ''' Column indexes in table order, matching _tableFiledName; icon_col is also the last header
    ''' column drawn.
    ''' </summary>
    Private Const first_name_col = 0
    Private Const last_name_col = 1
    Private Const position_col = 2
    Private Const age_col = 3
    Private Const icon_col = 4
    ''' <summary>
    ''' Total page count, with the cover counted as page 1, for both the screen and the PDF.
    ''' </summary>
    Private Const _pagesNumber = 10

    ' Report Functions

    ' Report segments functions.
    ' draw Header
    ' draw Footer
    ' draw cover page
    ' draw page

    ' Structurs prototype.
    Structure EmployData
        Dim firstName As String
        Dim lastName As String
        Dim position As String
        ''' <summary>
        ''' age is generated in the range 20 to 59; iconID indexes _icons and stays in 0 to 3.
        ''' </summary>
        Dim age As Integer
        Dim iconID As Integer
    End Structure

    ' variables
    Private _vSpaceBtweenPages As Integer
    ''' <summary>
    ''' Pixel sizes at the resolution of the last Repcalculation call; they change between screen
    ''' painting and PDF export.
    ''' </summary>
    Private _xPageOffset As Integer
    Private _tableCellHeight As Integer
    Private _tableCellWidth As Integer
    Private _pageFooterHeight As Integer
    Private _pageHeaderHeight As Integer
    Private _xTableOffset As Integer

    ''' <summary>
    ''' Page bounds at the origin; the drawing routines offset a copy of it for each page.
    ''' </summary>
    Private _pageRectagle As Rectangle

    Private _CoverPageBrush As TextureBrush
    Private _backgroundBrush As SolidBrush
    Private _cellBrush As SolidBrush
    Private _headerCellBrush As SolidBrush
    Private _redBrush As SolidBrush
    Private _greenBrush As SolidBrush
    Private _blueBrush As SolidBrush
    Private _blackBrush As SolidBrush

    Private _coverPageFont As Font
    Private _pageFont As Font

    ''' <summary>
    ''' _rows counts table rows per page, including the header row. It is set once at load from the
    ''' screen resolution and never recomputed for the PDF, so both outputs show the same records on
    ''' each page.
    ''' </summary>
    Private _cols As Integer
    Private _rows As Integer

    ''' <summary>
    ''' Centers text horizontally only; text starts at the top of each rectangle it is drawn in.
    ''' </summary>
    Private _drawFormat As StringFormat
    Private _tableFiledName As String() = {"First Name", "Last Name", "Work Position", "Age", "Icon"}
    Private _firstNameList As String() = {"John", "Steven", "Catherine", "Marion", "John"}
    Private _lastNameList As String() = {"Smith", "Chandler", "Gear", "Mark", "Brian"}
    Private _positionList As String() = {"Manager", "Team Leader", "Senior", "Junior", "Developer"}
    ''' <summary>
    ''' Four icons, so iconID values 0 to 3 are all valid indexes.
    ''' </summary>
    Private _icons As System.Drawing.Icon() = {System.Drawing.SystemIcons.Error, System.Drawing.SystemIcons.Application, System.Drawing.SystemIcons.Information, System.Drawing.SystemIcons.Question}
    ''' <summary>
    ''' Holds a block of _rows records for each page; it is sized in RepFillDataRandomly.
    ''' </summary>
    Private _employeeData As EmployData()

    ' PDF Option Dialog.
    Private _pdfOptionDlg As PdfOptionDlg = New PdfOptionDlg

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        Me.Text = "PDF Report VB 32 Demo- Galderex Soft"
    End Sub    ' New

    ''' <summary>
    ''' Must run after _rows is set, because the array size depends on it. Random.Next() is never
    ''' negative, so each Mod result is a valid list index; at 37 rows this creates 370 records.
    ''' </summary>
    Private Sub RepFillDataRandomly()
        Dim randgenerator As System.Random
        Dim records As Integer = _rows * _pagesNumber

        ReDim _employeeData(records - 1)

        randgenerator = New Random
        Dim index As Integer = 0
        Do While index < records
            _employeeData(index).firstName = _firstNameList(randgenerator.Next() Mod (list_random_number))
            _employeeData(index).lastName = _lastNameList(randgenerator.Next() Mod (list_random_number))
            _employeeData(index).position = _positionList(randgenerator.Next() Mod (list_random_number))
            _employeeData(index).iconID = (randgenerator.Next() Mod (4))
            ' Mod binds tighter than +, so ages fall between 20 and 59.
            _employeeData(index).age = randgenerator.Next() Mod (40) + 20
            index = index + 1
        Loop
    End Sub ' RepFillDataRandomly

    ''' <summary>
    ''' Turns the inch sizes into pixels at the given resolution. At 96 dpi the gap between pages
    ''' is 58, the page bottom 1056 and a cell 139 wide, which leaves room for 37 rows.
    ''' </summary>
    Private Sub Repcalculation(ByVal dpiX As Double, ByVal dpiY As Double)
        ' Assigning the Double products to the Integer fields rounds each size to the nearest
        ' pixel.
        Me._vSpaceBtweenPages = vspace_btween_pages * dpiY
        Me._xPageOffset = x_page_offset * dpiX
        Me._tableCellHeight = table_cell_height * dpiY
        Me._tableCellWidth = table_cell_width * dpiX
        Me._pageFooterHeight = page_footer_height * dpiY
        Me._pageHeaderHeight = page_header_height * dpiY
        Me._xTableOffset = x_table_offset * dpiX
        Me._pageRectagle = New Rectangle(0, 0, page_width_inch * dpiX, page_height_inch * dpiY)
    End Sub ' Repcalculation

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' create resources
        Dim cover_bitmap As System.Drawing.Bitmap = New System.Drawing.Bitmap(Me.GetType(), "CoverBitmap.bmp")
        ' The bitmap is read from a resource embedded alongside the form's type and becomes the
        ' cover background.
        Me._CoverPageBrush = New TextureBrush(cover_bitmap)

        ' Creates the brushes
        Me._backgroundBrush = New SolidBrush(Color.FromArgb(217, 217, 255))
        Me._cellBrush = New SolidBrush(Color.FromArgb(192, 130, 255))
        Me._headerCellBrush = New SolidBrush(Color.FromArgb(157, 157, 255))
        Me._redBrush = New SolidBrush(Color.Red)
        Me._greenBrush = New SolidBrush(Color.Green)
        Me._blueBrush = New SolidBrush(Color.Blue)
        Me._blackBrush = New SolidBrush(Color.Black)

        ' Creates the fonts: table text fits a 0.27 inch cell.
        Me._pageFont = New Font("Arial", 10)
        Me._coverPageFont = New Font("Times New Roman", 24)

        Me._drawFormat = New StringFormat()
        Me._drawFormat.Alignment = StringAlignment.Center

        ' Calculations 
        Dim graphics As Graphics = Graphics.FromHwnd(IntPtr.Zero)

        ' Create Calculations according to monitor resolutions.
        Me.Repcalculation(graphics.DpiX, graphics.DpiY)

        ' The desktop Graphics is needed only for its resolution, so it is released right after
        ' the sizes are computed.
        graphics.Dispose()

        ' Internal variables. 
        Me._rows = ((Me._pageRectagle.Height - Me._pageHeaderHeight) - Me._pageFooterHeight) / Me._tableCellHeight
        ' With the 96 dpi sizes, the row count above is (1056 - 58 - 36) / 26 = 37, of which row 0
        ' is the table header. The five columns match the five field names.
        Me._cols = 5

        ' Set the auto-scroll 
        Dim pageScrollSize As Point = New Point(Me._pageRectagle.Width, Me._pageRectagle.Height)
        ' The scroll area holds all ten pages stacked with one gap each, plus a side margin on
        ' both edges. At 96 dpi that is 10 x 1056 + 10 x 58 = 11140 high and 816 + 2 x 58 = 932
        ' wide.
        pageScrollSize.Y = pageScrollSize.Y * _pagesNumber
        pageScrollSize.Y = pageScrollSize.Y + _pagesNumber * Me._vSpaceBtweenPages
        pageScrollSize.X = pageScrollSize.X + Me._xPageOffset * 2
        ' Set scrolling options
        Me.panel1.AutoScrollOffset = New Point(5, 5)
        Me.panel1.AutoScrollMinSize = New Size(pageScrollSize.X + 1, pageScrollSize.Y + 1)

        ' Runs after _rows is known, because the record count is _rows times the page count.
        RepFillDataRandomly()
        ' you can set you key here.

        Try
            ' buy
            Document.UnlockKey("reportdemo", "you need to buy key to get red of watermark")
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Maps a table column and row to a cell rectangle. At 96 dpi, column 2, row 3 starts 278
    ''' pixels right of and 78 below the table's corner and is 139 by 26.
    ''' </summary>
    Private Function RepGetRectangleAtTablePos(ByVal xPos As Integer, ByVal yPos As Integer, ByVal tableRectangle As Rectangle) As Rectangle
        Return New Rectangle() With {.X = tableRectangle.Left + xPos * Me._tableCellWidth, .Width = Me._tableCellWidth, .Y = tableRectangle.Top + yPos * Me._tableCellHeight, .Height = Me._tableCellHeight}
    End Function ' RepGetRectangleAtTablePos

    Private Sub RepDrawReoprt(ByVal graphics As Graphics)
        ' Get page Number according to scroll position
        Dim firstvisiblepagenumber As Integer = (-Me.panel1.AutoScrollPosition.Y) / (Me._pageRectagle.Height + Me._vSpaceBtweenPages)

        ' Restores the screen pixel sizes, which a PDF export leaves at the page's resolution; the
        ' paint Graphics supplies the DPI.
        Me.Repcalculation(graphics.DpiX, graphics.DpiY)

        ' draw cover page
        If (firstvisiblepagenumber <= 1) Then
            ' The cover is drawn only when the scroll position gives page 0 or 1.
            Me.RepDrawCoverPage(graphics, Me._pageRectagle, Me.draw_on_screen_dc)
        End If

        ' Table pages are numbered from 2 because page 1 is the cover.
        Dim pageNumbers = 2

        Do While pageNumbers <= _pagesNumber
            ' Only pages within two of the computed page are drawn. At 96 dpi a page plus its gap
            ' is 1114 pixels, so a scroll of 3000 gives 2.69, rounded to 3, and pages 2 to 5 are
            ' painted.
            If (pageNumbers >= firstvisiblepagenumber - 2) AndAlso (pageNumbers <= firstvisiblepagenumber + 2) Then
                ' draw page
                Me.RepDrawPage(graphics, Me._pageRectagle, pageNumbers, draw_on_screen_dc)

            End If
            pageNumbers = pageNumbers + 1
        Loop
    End Sub ' RepDrawReoprt

    ''' <summary>
    ''' Draws one table page: background, header text, table grid, cell text and footer, in that
    ''' order so that each later layer stays on top of the earlier ones.
    ''' </summary>
    Private Sub RepDrawPage(ByVal graphics As Graphics, ByVal pageRect As Rectangle, ByVal pageNumber As Integer, ByVal flags As Integer)

        Dim pageRectangle As Rectangle = pageRect
        Dim xPageOffset As Integer = 0
        Dim yPageOffset As Integer = 0
        Dim state As System.Drawing.Drawing2D.GraphicsState = graphics.Save

        Select Case flags
            Case Me.draw_on_screen_dc

                xPageOffset = Me._xPageOffset
                ' Page n sits below n gaps and n - 1 earlier pages. At 96 dpi, page 2 starts at 2
                ' x 58 + 1056 = 1172, one gap below the cover, which ends at 1114.
                yPageOffset = Me._vSpaceBtweenPages * (pageNumber) + ((pageNumber - 1) * (Me._pageRectagle.Bottom))

                pageRectangle.Offset(xPageOffset, yPageOffset)

            Case Me.draw_on_pdf_dc

                ' Nothing to be done

        End Select

        ' Fill with default background color
        graphics.FillRectangle(Me._backgroundBrush, pageRectangle)

        ' draw Header
        Dim rectangle As Rectangle
        rectangle = pageRectangle
        Me.RepDrawHeader(graphics, rectangle, pageNumber, flags)

        ' draw table
        Dim tableRectangle As Rectangle
        ' Create table Rectangle
        tableRectangle = pageRectangle
        ' The table keeps a left margin and starts below the header band;
        ' RepGetRectangleAtTablePos positions every cell from this corner.
        tableRectangle.X = tableRectangle.X + Me._xTableOffset

        ' Set up table vertical position
        tableRectangle.Y = tableRectangle.Y + Me._pageHeaderHeight

        ' Only the footer band is taken off the height; cell positions depend on the corner and
        ' _rows, not on this height.
        tableRectangle.Height = tableRectangle.Height - Me._pageFooterHeight
        ' draw Table Header 
        Me.RepDrawTableHeader(graphics, tableRectangle)
        ' draw Table 
        Me.RepDrawTable(graphics, tableRectangle)
        ' Passes pageNumber - 1, so page 2 reads the record block that starts at _rows and page 3
        ' the block at 2 x _rows. The text is drawn after RepDrawTable so the cell fill does not
        ' cover it.
        Me.FillTablesCells(graphics, tableRectangle, pageNumber - 1)
        ' draw Footer
        Dim footerRectangle As Rectangle = pageRectangle
        ' Places the footer band one footer height above the page bottom; its height stays the
        ' page height, and the text is drawn from the band's top.
        footerRectangle.Y = footerRectangle.Bottom - Me._pageFooterHeight

        Me.RepDrawFooter(graphics, footerRectangle, pageNumber, flags)

        ' restore grphics
        graphics.Restore(state)
    End Sub ' RepDrawPage

    Private Sub RepDrawHeader(ByVal graphics As Graphics, ByVal rectangle As Rectangle, ByVal pageNumber As Integer, ByVal flags As Integer)
        ' The title goes in a 30-pixel band that starts 10 pixels below the page top, 10 being the
        ' value of _pagesNumber.
        rectangle.Y = rectangle.Y + _pagesNumber
        rectangle.Height = 30
        Dim text As String = "Galderex Soft (www.pdfmaker.example)"
        graphics.DrawString(text, _pageFont, _blackBrush, rectangle, _drawFormat)
    End Sub ' RepDrawHeader

    Private Sub RepDrawFooter(ByVal graphics As Graphics, ByVal rectangle As Rectangle, ByVal pageNumber As Integer, ByVal flags As Integer)
        Dim text As String = String.Format("Page Number {0}", pageNumber)

        ' Shrinks the band by 6 pixels at the top and bottom, so the page number starts 6 pixels
        ' below the band's top.
        rectangle.Inflate(0, -6)
        graphics.DrawString(text, _pageFont, _blackBrush, rectangle, _drawFormat)
    End Sub ' RepDrawFooter

    ''' <summary>
    ''' Draws page 1: the bitmap background across the page with centered multi-line text; the
    ''' leading line feeds push the first line down.
    ''' </summary>
    Private Sub RepDrawCoverPage(ByVal graphics As Graphics, ByVal pageRectangle As Rectangle, ByVal flags As Integer)
        Dim rectangle As Rectangle = pageRectangle
        Dim poem As String = ControlChars.Lf + ControlChars.Lf + ControlChars.Lf + "This report is generated by:" + ControlChars.Lf _
            + ControlChars.Lf + ControlChars.Tab + " Galderex soft." + ControlChars.Lf _
            + ControlChars.Lf + ControlChars.Lf + "The easiest way to create " + ControlChars.Lf + "PDF programatically." + ControlChars.Lf _
            + ControlChars.Lf + ControlChars.Lf + "By Galderex Soft."

        Dim state As GraphicsState = graphics.Save()

        Select Case flags
            Case Me.draw_on_screen_dc

                ' On screen the cover sits one gap below the top, the same gap that page 2 leaves
                ' above itself.
                rectangle.Offset(Me._xPageOffset, Me._vSpaceBtweenPages)

            Case Me.draw_on_pdf_dc

                ' Nothing to be done

        End Select

        graphics.FillRectangle(Me._CoverPageBrush, rectangle)

        graphics.DrawString(poem, _coverPageFont, _blackBrush, rectangle, _drawFormat)

        ' restore grphics
        graphics.Restore(state)
    End Sub    'RepDrawCoverPage

    ''' <summary>
    ''' Draws header row 0 for all five columns, taking the labels from _tableFiledName.
    ''' </summary>
    Private Sub RepDrawTableHeader(ByVal graphics As Graphics, ByVal tableRectangle As Rectangle)
        Dim state As System.Drawing.Drawing2D.GraphicsState = graphics.Save
        'draw Table Header
        Dim pen As Pen = New Pen(Color.White)
        Dim cols As Integer = 0

        Do While cols <= icon_col
            Dim rectangle As Rectangle = Me.RepGetRectangleAtTablePos(cols, 0, tableRectangle)
            ' Growing each cell by one pixel on every side makes neighboring cells overlap, so no
            ' gap shows between them.
            rectangle.Inflate(1, 1)
            graphics.FillRectangle(Me._headerCellBrush, rectangle)
            graphics.DrawRectangle(pen, rectangle)
            ' Shrinks only the height, by 2 pixels at top and bottom, so the label sits just
            ' inside the border.
            rectangle.Inflate(0, -2)
            graphics.DrawString(Me._tableFiledName(cols), _pageFont, _blackBrush, rectangle, _drawFormat)
            cols = cols + 1
        Loop
        pen.Dispose()

        ' restore grphics
        graphics.Restore(state)
    End Sub    'RepDrawTableHeader

    ''' <summary>
    ''' Draws an icon scaled to rect through an offscreen bitmap that is filled with the cell color
    ''' first, so the icon's transparent parts show the cell color. The bitmap and its Graphics are
    ''' disposed once it is drawn.
    ''' </summary>
    Private Sub DrawIconImage(ByVal graphics As Graphics, ByVal icon As Icon, ByVal rect As Rectangle)
        ' This Bitmap constructor takes its resolution from the target Graphics.
        Dim iconBmp As New Bitmap(rect.Width, rect.Height, graphics)
        Dim iconGraphics As Graphics = graphics.FromImage(iconBmp)
        Dim rectz As New Rectangle(0, 0, rect.Width, rect.Height)

        iconGraphics.FillRectangle(_cellBrush, rectz)
        iconGraphics.DrawIcon(icon, rectz)
        graphics.DrawImage(iconBmp, rect)
        iconGraphics.Dispose()
        iconBmp.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the text and icons of data rows 1 to _rows - 1 for one page. The record index is
    ''' pageNumber x _rows + row, so at 37 rows, page index 1 (page 2) reads records 37 to 72.
    ''' </summary>
    Private Sub FillTablesCells(ByVal graphics As Graphics, ByVal tableRectangle As Rectangle, ByVal pageNumber As Integer)
        Dim rows As Integer = 0
        Dim rectangle As Rectangle

        Do While rows < (Me._rows - 1)
            rectangle = Me.RepGetRectangleAtTablePos(first_name_col, rows + 1, tableRectangle)
            graphics.DrawString(_employeeData(pageNumber * Me._rows + rows).firstName, _pageFont, _blackBrush, rectangle, _drawFormat)

            ' draw second Cell
            rectangle = Me.RepGetRectangleAtTablePos(last_name_col, rows + 1, tableRectangle)
            graphics.DrawString(_employeeData(pageNumber * Me._rows + rows).lastName, _pageFont, _blackBrush, rectangle, _drawFormat)

            ' draw third Cell
            rectangle = Me.RepGetRectangleAtTablePos(position_col, rows + 1, tableRectangle)
            graphics.DrawString(_employeeData(pageNumber * Me._rows + rows).position, _pageFont, _blackBrush, rectangle, _drawFormat)

            ' draw fourth Cell
            Dim Age As String = String.Format("{0}", _employeeData(pageNumber * Me._rows + rows).age)
            rectangle = Me.RepGetRectangleAtTablePos(age_col, rows + 1, tableRectangle)
            graphics.DrawString(Age, _pageFont, _blackBrush, rectangle, _drawFormat)

            ' draw fifith Cell
            rectangle = Me.RepGetRectangleAtTablePos(icon_col, rows + 1, tableRectangle)
            ' Narrows the icon cell by a third of its width on each side and 2 pixels vertically.
            ' At 96 dpi, 139 / 3 rounds to 46, which leaves a 47 by 22 icon area.
            rectangle.Inflate(-(rectangle.Width / 3), -2)

            ' iconID is between 0 and 3 from RepFillDataRandomly, matching the four icons.
            DrawIconImage(graphics, _icons(_employeeData(pageNumber * Me._rows + rows).iconID), rectangle)

            rows = rows + 1
        Loop

    End Sub ' FillTablesCells

    ''' <summary>
    ''' Fills the body grid, rows 1 to _rows - 1 and columns 0 to _cols - 1, and leaves row 0 to
    ''' RepDrawTableHeader. Cells are grown by one pixel like the header cells.
    ''' </summary>
    Private Sub RepDrawTable(ByVal graphics As Graphics, ByVal rect As Rectangle)
        Dim row As Integer
        Dim state As Drawing2D.GraphicsState = graphics.Save

        'draw Table cells
        Dim pen As Pen = New Pen(Color.White, 1)
        row = 1
        Do While row < (Me._rows)
            Dim cols As Integer = 0
            Do While cols < (Me._cols)
                Dim rectangle As Rectangle = Me.RepGetRectangleAtTablePos(cols, row, rect)
                rectangle.Inflate(1, 1)

                graphics.FillRectangle(Me._cellBrush, rectangle)
                graphics.DrawRectangle(pen, rectangle)
                cols = cols + 1
            Loop
            row = row + 1
        Loop
        pen.Dispose()

        ' restore grphics
        graphics.Restore(state)
    End Sub

    ' event handlers
    Private Sub panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel1.Paint
        Dim graphics As System.Drawing.Graphics = e.Graphics

        ' The matrix shifts all drawing by the scroll position, so the report routines can work in
        ' document coordinates measured from the top of the scroll area.
        Dim translateMatrix As Matrix = New Matrix
        translateMatrix.Translate(Me.panel1.AutoScrollPosition.X, _
                                  Me.panel1.AutoScrollPosition.Y, _
                                  MatrixOrder.Prepend)

        ' Assigning Transform replaces the Graphics' current transform with this translation.
        graphics.Transform = translateMatrix

        'From the paint handler we can conclude that the x or the y coordinates for'
        ' AutoScrollPosition will always be negative.
        Me.RepDrawReoprt(graphics)

    End Sub

    ''' <summary>
    ''' Writes all ten pages to a PDF file. Each page is started in inches, and the document fills
    ''' pageInfo with the page's resolution and Graphics. The pixel sizes are then recomputed for
    ''' that resolution and the shared drawing routines run with the PDF flag, so nothing is offset.
    ''' </summary>
    Private Sub generatePDFToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles generatePDFToolStripMenuItem.Click
        Dim dlg As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog

        dlg.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
        dlg.RestoreDirectory = True

        ' Cancelling the save dialog ends the export before any document is created.
        If (dlg.ShowDialog() <> Windows.Forms.DialogResult.OK) Then
            Return
        End If

        ' create document object
        Dim document As GaldaVan.Document = New GaldaVan.Document
        ' Set only when GeneratePDF returns without an exception; it decides whether the file is
        ' opened afterwards.
        Dim generated As Boolean = False
        Try
            Dim progressDlg As ProgressDlg = New ProgressDlg

            ' The document's progress events go to the progress dialog, which is shown only during
            ' the generation step.
            AddHandler document.Progress, AddressOf progressDlg.Progress

            document.CreateDocument()

            Dim pageNumber As Integer = 1

            Do While pageNumber <= (Me._pagesNumber)
                ' Page info Object
                Dim pageInfo As PageInfo = New PageInfo

                ' The page is sized in inches; pageInfo receives the page's resolution and the
                ' Graphics to draw on.
                Dim pageStarted As Boolean = document.StartPage(System.UInteger.MaxValue, page_width_inch, page_height_inch, pageInfo, 0)

                ' Debug.Assert checks only in debug builds; a release build continues with the
                ' page.
                Debug.Assert(pageStarted, "Internal error")

                ' Page bounds in the page's own pixels, placed at the origin because PDF pages are
                ' drawn without the screen offsets.
                Dim pageRectangle As Rectangle = New Rectangle(0, 0, (page_width_inch * pageInfo.xDPI + 0.5), (page_height_inch * pageInfo.yDPI + 0.5))

                ' Calculations according to the page resolution.
                Me.Repcalculation(pageInfo.xDPI, pageInfo.yDPI)


                ' the first page is the cover page.
                If pageNumber = 1 Then
                    ' Page 1 is the cover; later pages pass their own number, so their record
                    ' block and footer match the screen.
                    Me.RepDrawCoverPage(pageInfo.PageGraphics, pageRectangle, Me.draw_on_pdf_dc)

                Else
                    Me.RepDrawPage(pageInfo.PageGraphics, pageRectangle, pageNumber, Me.draw_on_pdf_dc)

                End If
                ' end current Page
                document.EndCurrentPage()

                pageNumber = pageNumber + 1
            Loop

            ' generate PDF document
            document.CloseDocument()

            ' generate PDF document
            ' save to file
            Me.Enabled = False
            ' The form stays disabled while the progress dialog is shown and GeneratePDF runs.
            progressDlg.Show()

            Try
                ' The options come from the single options dialog kept in a field, so settings
                ' chosen earlier apply to every export.
                document.GeneratePDF(dlg.FileName, Me._pdfOptionDlg.Options)
                generated = True
            Catch ex As GaldaVan.DocumentException
                ' A generation failure is reported here and leaves generated False, so no viewer
                ' is launched.
                MessageBox.Show(ex.Descreption, "Error")
            End Try

            progressDlg.Close()
            Me.Enabled = True

            ' Runs both after success and after a generation failure caught above.
            document.DeleteDocument()
        Catch ex As GaldaVan.DocumentException
            ' Dispose closes and deletes the document that the error left behind.
            document.Dispose()
            MessageBox.Show(ex.Descreption, "Error")
        End Try

        ' open viewer
        Try
            ' Only a file that this export wrote is opened, with its associated application. A
            ' file that cannot be opened shows the message below.
            If generated Then System.Diagnostics.Process.Start(dlg.FileName)
        Catch
            Dim s As String = String.Format("Can't open {0}", dlg.FileName)

            MessageBox.Show(s, "Report")
        End Try
        ' Re-enables the form on every path, including the outer error path that skips the inner
        ' re-enable.
        Me.Enabled = True
    End Sub

    Private Sub pDFOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pDFOptionsToolStripMenuItem.Click
        ' Shows the options dialog modally; its result is not checked, and the chosen options are
        ' read from this same instance at export time.
        Me._pdfOptionDlg.ShowDialog()
    End Sub

    Private Sub _menuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _menuFileExit.Click
        Me.Close()
    End Sub


    Private Sub aboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aboutToolStripMenuItem1.Click

        Dim dlg As AboutBox = New AboutBox

        dlg.ShowDialog()

    End Sub
End Class
