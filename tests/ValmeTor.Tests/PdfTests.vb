''' <summary>
''' Drives the form's PDF handling: each test writes a three-page PDF whose pages differ in size,
''' opens it through the work-file routine and waits until the viewer holds an image. The viewer
''' draws a page at 96 dpi from its size in points, so a shown page can be told by its image width;
''' 180 points, for example, gives 240 pixels. The supported file types are set to PDF alone for the
''' life of each test instance and put back when it is disposed.
''' </summary>
Public Class PdfTests
    Inherits WorkFolderTest
    Implements IDisposable

    ' Page sizes in points; the viewer shows a page at 96 dpi, so each page has its own width.
    Private ReadOnly sizPages As Drawing.Size() = {New Drawing.Size(180, 240), New Drawing.Size(300, 200), New Drawing.Size(360, 360)}
    ''' <summary>
    ''' The field initializer runs before the constructor body replaces the list, so this holds the
    ''' list that was in use before the test.
    ''' </summary>
    Private ReadOnly lstOldTypes As List(Of String) = modValmeTor.lstSupportFileType

    Public Sub New()
        modValmeTor.lstSupportFileType = New List(Of String) From {"PDF"}
    End Sub

    Private Sub RestoreTypes() Implements IDisposable.Dispose
        ' Base disposal runs first, then the saved list is put back.
        MyBase.Dispose()
        modValmeTor.lstSupportFileType = lstOldTypes
    End Sub

    <Fact>
    Public Sub OpenedPdfIsListedWithItsPagesAsThumbnails()
        Dim frm As frmWorkTiff = OpenPdf()

        Assert.Equal(1, frm.lstWorkTiff.Items.Count)
        Assert.True(File.Exists(Path.Combine(strWork, "doc.pdf")))
        Assert.True(frm.tabPdf.Visible)
        Assert.False(frm.tabImage.Visible)
        Assert.Equal({"1", "2", "3"}, Enumerable.Range(0, frm.pdfThumbnail.Items.Count).Select(Function(i) frm.pdfThumbnail.Items(i).Text))
        Assert.Equal(PageWidth(0), frm.pdfViewer.Image.Width)
        Assert.False(frm.btnPdfPreviousPage.Enabled)
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub PdfPagesTurnZoomFitAndChangeModes()
        Dim frm As frmWorkTiff = OpenPdf()

        frm.btnPdfNextPage.PerformClick()
        Assert.Equal(PageWidth(1), frm.pdfViewer.Image.Width)
        frm.btnPdfNextPage.PerformClick()
        frm.btnPdfNextPage.PerformClick()   ' past the last page: the last page stays
        Assert.Equal(PageWidth(2), frm.pdfViewer.Image.Width)
        Assert.False(frm.btnPdfNextPage.Enabled)
        frm.btnPdfPreviousPage.PerformClick()
        Assert.Equal(PageWidth(1), frm.pdfViewer.Image.Width)

        ' A page picked in the page tab is shown on going back to the view tab.
        frm.tabPdf.SelectedIndex = 1
        frm.pdfThumbnail.SelectedIndices.Add(0)
        frm.tabPdf.SelectedIndex = 0
        Assert.Equal(PageWidth(0), frm.pdfViewer.Image.Width)

        ' Each zoom click moves the zoom by 0.1 from 1.0: one in gives 1.1, and two outs then give
        ' 0.9.
        frm.btnZoomIn.PerformClick()
        Assert.Equal(1.1, frm.pdfViewer.Zoom, 3)
        frm.btnZoomout.PerformClick()
        frm.btnZoomout.PerformClick()
        Assert.Equal(0.9, frm.pdfViewer.Zoom, 3)
        ' Fit-all takes the smaller of the width and height ratios, with page 1 at 240 by 320
        ' pixels; fit-width uses the width ratio alone.
        frm.btnAllFit.PerformClick()
        Assert.Equal(Math.Min(frm.pdfViewer.ClientSize.Width / PageWidth(0), frm.pdfViewer.ClientSize.Height / (sizPages(0).Height * 96 / 72.0)), frm.pdfViewer.Zoom, 3)
        frm.btnPdfViewFit.PerformClick()
        Assert.Equal(frm.pdfViewer.ClientSize.Width / PageWidth(0), frm.pdfViewer.Zoom, 3)

        frm.optPdfDrag.Checked = True
        Assert.Equal(Atalasoft.Imaging.WinControls.MouseToolType.Pan, frm.pdfViewer.MouseTool)
        frm.optPdfSelect.Checked = True
        Assert.Equal(Atalasoft.Imaging.WinControls.MouseToolType.Selection, frm.pdfViewer.MouseTool)
        frm.optPdfThumbSmall.Checked = True
        Assert.Equal(New Drawing.Size(80, 80), frm.pdfThumbnail.ThumbnailSize)
        frm.optPdfThumbBig.Checked = True
        Assert.Equal(New Drawing.Size(256, 256), frm.pdfThumbnail.ThumbnailSize)
        Assert.Empty(lstMessages)
    End Sub

    ' Opens a three-page PDF as the open buttons do after their licence check, and waits for its pages.
    Private Function OpenPdf() As frmWorkTiff
        Dim strPdf As String = Path.Combine(strRoot, "in", "doc.pdf")
        Using doc As New PdfSharp.Pdf.PdfDocument()
            For Each siz As Drawing.Size In sizPages
                Dim page As PdfSharp.Pdf.PdfPage = doc.AddPage()
                page.Width = PdfSharp.Drawing.XUnit.FromPoint(siz.Width)
                page.Height = PdfSharp.Drawing.XUnit.FromPoint(siz.Height)
            Next
            doc.Save(strPdf)
        End Using
        Dim frm As frmWorkTiff = StartMainForm()

        OpenWorkFile(frm, strPdf, frm.lstKeyTitle, MsgBoxResult.No)
        SelectTopFile()
        frm.lstViewRefresh()
        ' Polls for at most five seconds until the viewer holds a page image.
        Dim datEnd As Date = Now.AddSeconds(5)
        Do While frm.pdfViewer.Image Is Nothing AndAlso Now < datEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return frm
    End Function

    ''' <summary>
    ''' Converts points to pixels at 96 dpi: 300 points gives 400.
    ''' </summary>
    Private Function PageWidth(intPage As Integer) As Integer
        Return CInt(Math.Round(sizPages(intPage).Width * 96 / 72.0))
    End Function

End Class
