Imports System.Reflection
Imports BitMiracle.LibTiff.Classic

Public Class PageListTests
    Inherits WorkFolderTest

    ''' <summary>
    ''' Source folder the tests fill with files to open; the copies are then looked for in strWork,
    ''' so originals and copies stay apart.
    ''' </summary>
    Private ReadOnly strSrc As String = Path.Combine(strRoot, "src")

    <Fact>
    Public Sub OpenFolderCopiesAndListsPagesAndShowsTheSelectedOne()
        ' The folder holds a.tif and b.tif at its top, c.tif (120 wide) in a subfolder and a text
        ' file, so one open tests recursion, the TIFF filter and copying into the work folder
        ' together.
        Dim frm As frmWorkTiff = StartMainForm()
        MakeTiff(Path.Combine(strSrc, "a.tif"))
        MakeTiff(Path.Combine(strSrc, "b.tif"), 200, 100)
        Directory.CreateDirectory(Path.Combine(strSrc, "sub"))
        MakeTiff(Path.Combine(strSrc, "sub", "c.tif"), 120, 90)
        File.WriteAllText(Path.Combine(strSrc, "note.txt"), "x")

        OpenFolder(frm, strSrc, frm.lstKeyTitle)
        ' The top entry is selected and the list refreshed, then Wait lets the selected page be
        ' drawn before the viewer is checked.
        SelectTopFile()
        frm.lstViewRefresh()
        Wait(800)

        ' Subfolders are read first.
        Assert.Equal("c.tif", Texts(frm)(0))
        ' Past the first entry the order is the file system's, so the whole list is compared
        ' sorted.
        Assert.Equal({"a.tif", "b.tif", "c.tif"}, Texts(frm).OrderBy(Function(t) t).ToArray())
        Assert.True({"a.tif", "b.tif", "c.tif"}.All(Function(f) File.Exists(Path.Combine(strWork, f))))
        Assert.False(File.Exists(Path.Combine(strWork, "note.txt")))
        Assert.True(frm.IK9.Visible)
        ' c.tif was made 120 wide and b.tif 200, so this width ties the shown page to c.tif, the
        ' top entry.
        Assert.Equal(120, frm.IK9.ImageWidth)
        ' The scale control shows the viewer's scale as a percentage: a scale of 0.5 reads 50.
        Assert.Equal(CInt(frm.IK9.DispScaleX * 100), frm.iK9Scale.Value)
        Assert.Empty(lstMessages)

        ' A folder that is gone is refused.
        OpenFolder(frm, Path.Combine(strRoot, "gone"), frm.lstKeyTitle)
        Assert.Contains("選択したフォルダは見つかりませんでした。", Assert.Single(lstMessages))
        ' The refused open leaves the three entries from the first open in place.
        Assert.Equal(3, frm.lstWorkTiff.Items.Count)
    End Sub

    <Fact>
    Public Sub OpenFilesSplitsAMultiPageFileAndAsksAboutOneAlreadyListed()
        Dim frm As frmWorkTiff = StartMainForm()
        ' m.tif has three pages, 110, 120 and 130 wide; s.tif is a single page.
        Dim strMulti As String = MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 3)
        Dim strOne As String = MakeTiff(Path.Combine(strSrc, "s.tif"))
        ' repFlg starts at No and the same variable goes to every OpenWorkFile call, which may set
        ' it; its value after the third call shows how the question was answered.
        Dim repFlg As MsgBoxResult = MsgBoxResult.No

        OpenWorkFile(frm, strMulti, frm.lstKeyTitle, repFlg)
        OpenWorkFile(frm, strOne, frm.lstKeyTitle, repFlg)
        Assert.Equal({"m.tif", "s.tif"}, Texts(frm))
        ' A multi-page file is kept as a folder named after it, with one file per page, 1.tif to
        ' 3.tif, and its entry is flagged multi.
        Assert.True(Doc(frm, 0).bolMulti)
        Assert.Equal({"1.tif", "2.tif", "3.tif"}, Directory.GetFiles(Path.Combine(strWork, "m.tif")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        ' Page 3 of MakeMultiTiff is 100 + 10 × 3 = 130 wide, so this checks that the pages were
        ' split in order.
        Assert.Equal(130, TiffWidth(Path.Combine(strWork, "m.tif", "3.tif")))
        Assert.Empty(lstMessages)

        ' The same name again: refused with a question, answered Yes (skip the next ones too).
        OpenWorkFile(frm, strOne, frm.lstKeyTitle, repFlg)
        ' The second open of s.tif adds nothing, and the list stays at two.
        Assert.Equal(2, frm.lstWorkTiff.Items.Count)
        Assert.Equal(MsgBoxResult.Yes, repFlg)
        Assert.Contains("同一名のファイルがあります", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub DropTakesTiffFilesOnlyAndAddsPagesToTheShownDocument()
        Dim frm As frmWorkTiff = StartMainForm()
        ' A two-page document is opened and shown, so the dropped pages are added to its pages
        ' 1.tif and 2.tif.
        OpenWorkFile(frm, MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 2), frm.lstKeyTitle, MsgBoxResult.No)
        SelectTopFile()
        Wait(800)
        ' q.TIFF has an upper-case, four-letter extension and is still accepted below.
        Dim strPages() As String = {MakeTiff(Path.Combine(strSrc, "p.tif")), MakeTiff(Path.Combine(strSrc, "q.TIFF"))}
        Dim strText As String = Path.Combine(strSrc, "note.txt")
        File.WriteAllText(strText, "x")

        ' Drag returns the effect each DragEnter handler set: Copy when every dragged file is a
        ' TIFF, None as soon as one is not, on both lists.
        Assert.Equal(DragDropEffects.Copy, Drag(frm, "lstWorkTiff_DragEnter", frm.lstWorkTiff, strPages))
        Assert.Equal(DragDropEffects.None, Drag(frm, "lstWorkTiff_DragEnter", frm.lstWorkTiff, {strPages(0), strText}))
        Assert.Equal(DragDropEffects.None, Drag(frm, "lstThumbnail_DragEnter", frm.lstThumbnail, {strPages(0), strText}))
        Assert.Equal(DragDropEffects.Copy, Drag(frm, "lstThumbnail_DragEnter", frm.lstThumbnail, strPages))
        Drag(frm, "lstThumbnail_DragDrop", frm.lstThumbnail, strPages)

        ' The two dropped pages come after the two existing ones, so the page tab lists four pages
        ' and the document folder gains 4.tif.
        Assert.Equal({"ページ1", "ページ2", "ページ3", "ページ4"}, frm.lstThumbnail.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
        Assert.True(File.Exists(Path.Combine(strWork, "m.tif", "4.tif")))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub ScanAddsTheScannedPageToTheList()
        Dim frm As frmWorkTiff = StartMainForm()
        MakeTiff(Path.Combine(strSrc, "a.tif"))
        OpenFolder(frm, strSrc, frm.lstKeyTitle)
        ' The device list is read through a clsIK9Scan built on the form and its AxIK9 control,
        ' and it must name exactly one device.
        frm.tolSelectScaner.PerformClick()
        Dim lstDevice As List(Of String) = Nothing
        Assert.True(New clsIK9Scan(frm, frm.AxIK9).GetScanDeviceList(lstDevice, ""))
        Assert.Equal({"Scanner"}, lstDevice)

        ' ScanTif takes args by reference: args(1) receives the folder the scan was written to and
        ' args(2) an error text, used as the assertion message. Reflection copies both back into
        ' args.
        Dim args() As Object = {True, "", ""}
        Assert.True(CBool(Invoke(frm, "ScanTif", args)), CStr(args(2)))
        Dim strOut As String = CStr(args(1))
        ' The scan folder is opened like any other, which copies the page into the work folder, so
        ' the scan folder can be removed and the entry still checked.
        OpenFolder(frm, strOut, frm.lstKeyTitle)
        SelectTopFile()
        DeleteFolderForce(strOut)

        ' The scan is the second entry, after the a.tif opened earlier.
        Assert.Equal(2, frm.lstWorkTiff.Items.Count)
        Dim strScan As String = frm.lstWorkTiff.Items(1).Text
        Assert.Matches("^\d{6}scan0001\.tif$", strScan)
        Assert.Equal(1654, TiffWidth(Path.Combine(strWork, strScan)))
        Assert.False(Directory.Exists(strOut))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub ListAndThumbnailViewsShowRealThumbnailsInEachSize()
        Dim frm As frmWorkTiff = StartMainForm()
        ' a.tif is a single page and m.tif has two pages, which details view later marks with the
        ' image keys sngl and multi.
        OpenPages(frm, MakeTiff(Path.Combine(strSrc, "a.tif")), MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 2))
        SelectTopFile()
        Wait(800)

        frm.tolThumbnailLarge.PerformClick()
        ' Each item carries the key NoImage until its thumbnail is ready, so the test polls, for
        ' at most five seconds, until every key has changed.
        Assert.True(WaitFor(Function() frm.lstWorkTiff.Items.Cast(Of ListViewItem)().All(Function(i) i.ImageKey <> "NoImage")))
        Assert.Equal(View.LargeIcon, frm.lstWorkTiff.View)
        Assert.Equal(256, frm.imgWorkTiff.ImageSize.Width)
        ' HasInk on the stored thumbnail shows it was drawn from the page, whose top-left quarter
        ' is black.
        Assert.True(HasInk(frm.imgWorkTiff.Images(frm.lstWorkTiff.Items(0).ImageKey)))
        frm.tolThumbnailSmall.PerformClick()
        Assert.Equal(80, frm.imgWorkTiff.ImageSize.Width)
        Assert.True(frm.tolThumbnailSmall.Checked)
        frm.tolListView.PerformClick()
        Assert.Equal(View.Details, frm.lstWorkTiff.View)
        ' In details view the items drop their page thumbnails and take the sngl or multi key, by
        ' kind of document.
        Assert.Equal({"sngl", "multi"}, frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Select(Function(i) i.ImageKey).ToArray())

        ' The page tab of the selected document, its sizes by the option buttons.
        frm.lstWorkTiff.Items(0).Selected = False
        ' Selecting the second document and waiting lets the page tab load m.tif's two pages
        ' before the medium size is picked.
        frm.lstWorkTiff.Items(1).Selected = True
        Wait(800)
        frm.tabImage.SelectedIndex = TAB_THUMBNAIL
        frm.optThumbnailMedium.Checked = True
        Assert.True(WaitFor(Function() frm.lstThumbnail.Items.Cast(Of ListViewItem)().All(Function(i) i.ImageKey <> "NoImage")))
        Assert.Equal(2, frm.lstThumbnail.Items.Count)
        Assert.Equal(160, frm.imgThumbnail.ImageSize.Width)
        Assert.True(HasInk(frm.imgThumbnail.Images(frm.lstThumbnail.Items(1).ImageKey)))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub PageViewZoomsFitsAndTurnsPages()
        Dim frm As frmWorkTiff = StartMainForm()
        ' Scale 10 makes page n (100 + 10 n) × 10 wide and 800 high, so page 1 is 1100 wide.
        OpenWorkFile(frm, MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 3, 10), frm.lstKeyTitle, MsgBoxResult.No)
        SelectTopFile()
        Wait(800)
        ' Tab 1 of tabImage is the page view, which opens on the document's first page file.
        frm.tabImage.SelectedIndex = 1
        Assert.EndsWith("1.tif", frm.Ik9Edit.File.FileName)

        frm.optViewZoom.Checked = True
        ' Zoom 150 in the number box gives a display scale of 1.5. The scroll bar drives the same
        ' zoom, but setting its Value raises no Scroll event, so its handler is invoked by
        ' reflection, after which the box reads 200.
        frm.numZoom.Value = 150
        Wait(600)
        Assert.Equal(1.5, frm.Ik9Edit.DispScaleX)
        frm.barZoom.Value = 200
        Invoke(frm, "barZoom_Scroll", {frm.barZoom, EventArgs.Empty})
        Wait(600)
        Assert.Equal(200D, frm.numZoom.Value)
        Assert.Equal(2.0, frm.Ik9Edit.DispScaleX)
        Assert.True(frm.chkPan.Enabled)

        ' Pan: the zoom keeps the page centre (中央 is checked); a click on the pan window's far
        ' right brings the page's right edge into view.
        Assert.Equal(550, frm.Ik9Edit.DispCenterX)
        frm.chkPan.Checked = True
        ' Ticking chkPan opens the pan window as the form's only owned form; unticking it closes
        ' that window.
        Dim frmPan As Form = frm.OwnedForms.Single()
        ' Centre 550 is half of page 1's 1100 width. At scale 2 the viewer spans Width / 2 image
        ' pixels, so a centre Width \ 4 inside the right edge, 1100 - Width \ 4, puts that edge at
        ' the window's right; the range allows one pixel of rounding.
        Invoke(frm, "frmPan_MouseDown", {frmPan, New MouseEventArgs(MouseButtons.Left, 1, frmPan.ClientSize.Width - 1, 10, 0)})
        Assert.InRange(frm.Ik9Edit.DispCenterX, 1100 - frm.Ik9Edit.Width \ 4 - 1, 1100 - frm.Ik9Edit.Width \ 4 + 1)
        frm.chkPan.Checked = False
        Assert.Empty(frm.OwnedForms)

        frm.optViewWidth.Checked = True
        ' Fit to width and fit to height set the scale to the viewer's size over the page's,
        ' compared to three decimals; whole-page fit then turns panning off.
        Assert.Equal(frm.Ik9Edit.Width / frm.Ik9Edit.ImageWidth, frm.Ik9Edit.DispScaleX, 3)
        frm.optViewHeight.Checked = True
        Assert.Equal(frm.Ik9Edit.Height / frm.Ik9Edit.ImageHeight, frm.Ik9Edit.DispScaleX, 3)
        frm.optViewFit.Checked = True
        Assert.False(frm.chkPan.Enabled)

        ' Two Next clicks from page 1 reach page 3, the last, where Next is disabled.
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        Assert.EndsWith("3.tif", frm.Ik9Edit.File.FileName)
        Assert.False(frm.btnNext.Enabled)
        frm.btnBefore.PerformClick()
        Assert.EndsWith("2.tif", frm.Ik9Edit.File.FileName)

        ' Another document chosen while this view is hidden opens at its first page.
        frm.tabImage.SelectedIndex = 0
        ' The view tab is left before n.tif is opened and selected, so the document changes while
        ' the page view is hidden.
        OpenWorkFile(frm, MakeMultiTiff(Path.Combine(strSrc, "n.tif"), 2), frm.lstKeyTitle, MsgBoxResult.No)
        SelectOnly(frm, 1)
        Wait(800)
        frm.tabImage.SelectedIndex = 1
        ' Backslashes become slashes so the path compares the same with either separator.
        Assert.EndsWith("n.tif/1.tif", frm.Ik9Edit.File.FileName.Replace("\", "/"))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub ListOrderSelectionMovesDeleteUndoAndClear()
        Dim frm As frmWorkTiff = StartMainForm()
        ' Three one-page documents are opened in the order a, b, c, so the list starts a, b, c.
        OpenPages(frm, MakeTiff(Path.Combine(strSrc, "a.tif")), MakeTiff(Path.Combine(strSrc, "b.tif")), MakeTiff(Path.Combine(strSrc, "c.tif")))

        SelectOnly(frm, 2)
        ' Moving c up swaps it with b, and the selection follows it to index 1.
        frm.tolUpList.PerformClick()
        Assert.Equal({"a.tif", "c.tif", "b.tif"}, Texts(frm))
        Assert.Equal(1, frm.lstWorkTiff.SelectedIndices(0))
        ' After a move each item's Name still ends with its shown text, so file key and label
        ' moved together.
        Assert.True(frm.lstWorkTiff.Items.Cast(Of ListViewItem)().All(Function(i) i.Name.EndsWith(i.Text)))
        frm.tolDownList.PerformClick()
        Assert.Equal({"a.tif", "b.tif", "c.tif"}, Texts(frm))
        Assert.True(frm.lstWorkTiff.Items.Cast(Of ListViewItem)().All(Function(i) i.Name.EndsWith(i.Text)))

        ' UpUp and DownDown jump the selection to the first and the last entry; FileUp and
        ' FileDown step it by one.
        frm.tolUpUp.PerformClick()
        Assert.Equal(0, frm.lstWorkTiff.SelectedIndices(0))
        frm.tolDownDown.PerformClick()
        Assert.Equal(2, frm.lstWorkTiff.SelectedIndices(0))
        frm.tolFileUp.PerformClick()
        Assert.Equal(1, frm.lstWorkTiff.SelectedIndices(0))
        frm.tolFileDown.PerformClick()
        Assert.Equal(2, frm.lstWorkTiff.SelectedIndices(0))

        SelectOnly(frm, 0)
        ' Deleting a removes its entry and its work file. Undo brings both back, but adds the
        ' entry at the end of the list, and only one undo is allowed.
        frm.tolDelete.PerformClick()
        Assert.Equal({"b.tif", "c.tif"}, Texts(frm))
        Assert.False(File.Exists(Path.Combine(strWork, "a.tif")))
        frm.tolUndoDelete.PerformClick()
        Assert.Equal({"b.tif", "c.tif", "a.tif"}, Texts(frm))
        Assert.True(File.Exists(Path.Combine(strWork, "a.tif")))
        Assert.False(frm.tolUndoDelete.Enabled)

        ' All-delete empties the list and leaves no .tif file in the work folder.
        frm.btnAllDelete.PerformClick()
        Assert.Equal(0, frm.lstWorkTiff.Items.Count)
        Assert.Empty(Directory.GetFiles(strWork, "*.tif"))
        Assert.Empty(lstMessages)

        ' Deleting with nothing selected is refused.
        frm.tolDelete.PerformClick()
        Assert.Contains("ファイルを選択してください。", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub PageOrderButtonsRenameThePageFiles()
        Dim frm As frmWorkTiff = StartMainForm()
        ' m.tif's pages are 110, 120 and 130 wide, so PageWidths reads the page order from files
        ' 1.tif to 3.tif.
        OpenWorkFile(frm, MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 3), frm.lstKeyTitle, MsgBoxResult.No)
        SelectTopFile()
        Wait(800)
        frm.tabImage.SelectedIndex = TAB_THUMBNAIL
        Dim strDoc As String = Path.Combine(strWork, "m.tif")

        ' Page widths 110, 120, 130 tell the pages apart.
        frm.lstThumbnail.Items(2).Selected = True
        ' Each button moves the selected page and renames the page files to the new order: Top
        ' gives 130,110,120, Down 110,130,120, Last 110,120,130, Up 110,130,120, and the selection
        ' follows the page to index 1.
        frm.btnThumbnailTop.PerformClick()
        Assert.Equal({130, 110, 120}, PageWidths(strDoc, 3))
        frm.btnThumbnailDown.PerformClick()
        Assert.Equal({110, 130, 120}, PageWidths(strDoc, 3))
        frm.btnThumbnailLast.PerformClick()
        Assert.Equal({110, 120, 130}, PageWidths(strDoc, 3))
        frm.btnThumbnailUp.PerformClick()
        Assert.Equal({110, 130, 120}, PageWidths(strDoc, 3))
        Assert.Equal(1, frm.lstThumbnail.SelectedIndices(0))
        Assert.Empty(lstMessages)

        ' Moving with no page selected is refused.
        frm.lstThumbnail.SelectedItems.Clear()
        frm.btnThumbnailUp.PerformClick()
        Assert.Contains("移動する画像ページを選択してください。", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub GroupAllThenUngroupThenGroupTheSelected()
        Dim frm As frmWorkTiff = StartMainForm()
        ' Widths 110, 120 and 130 show where each single page went after grouping.
        OpenPages(frm, MakeTiff(Path.Combine(strSrc, "a.tif"), 110), MakeTiff(Path.Combine(strSrc, "b.tif"), 120), MakeTiff(Path.Combine(strSrc, "c.tif"), 130))

        ' All-group merges every listed document into the first one, a.tif, which becomes a
        ' multi-page folder with its pages in list order.
        frm.tolAllGroup.PerformClick()
        Assert.Equal({"a.tif"}, Texts(frm))
        Assert.True(Doc(frm, 0).bolMulti)
        Assert.Equal({110, 120, 130}, PageWidths(Path.Combine(strWork, "a.tif"), 3))

        SelectOnly(frm, 0)
        ' Ungrouping splits a.tif into a-1.tif to a-3.tif and removes its folder.
        frm.tolClearGroup.PerformClick()
        Assert.Equal({"a-1.tif", "a-2.tif", "a-3.tif"}, Texts(frm))
        Assert.False(Directory.Exists(Path.Combine(strWork, "a.tif")))

        SelectOnly(frm, 0)
        frm.lstWorkTiff.Items(2).Selected = True
        ' Grouping a-1 and a-3 keeps a-1's name, with pages 110 and 130, while a-2 stays listed
        ' alone.
        frm.tolSetGroup.PerformClick()
        Assert.Equal({"a-1.tif", "a-2.tif"}, Texts(frm))
        Assert.Equal({110, 130}, PageWidths(Path.Combine(strWork, "a-1.tif"), 2))

        ' A document of twelve pages grouped after the others keeps its page order.
        OpenPages(frm, MakeMultiTiff(Path.Combine(strSrc, "m.tif"), 12))
        frm.tolAllGroup.PerformClick()
        ' Twelve pages give page files 10.tif to 12.tif, which a text sort would put between 1.tif
        ' and 2.tif. The expected order is a-1's two pages, a-2's page, then m.tif's widths 110 to
        ' 220: 15 pages.
        Assert.Equal({110, 130, 120}.Concat(Enumerable.Range(1, 12).Select(Function(p) 100 + 10 * p)).ToArray(), PageWidths(Path.Combine(strWork, "a-1.tif"), 15))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub GroupingRefusesTooFewPagesAPdfOrASinglePageToUngroup()
        Dim frm As frmWorkTiff = StartMainForm()
        Dim repFlg As MsgBoxResult = MsgBoxResult.No
        ' a.tif is the only document, so the first all-group has too few files.
        OpenWorkFile(frm, MakeTiff(Path.Combine(strSrc, "a.tif")), frm.lstKeyTitle, repFlg)
        frm.tolAllGroup.PerformClick()
        File.WriteAllText(Path.Combine(strSrc, "d.pdf"), "%PDF-1.4")
        OpenWorkFile(frm, Path.Combine(strSrc, "d.pdf"), frm.lstKeyTitle, repFlg)
        SelectOnly(frm, 0)

        ' Set-group with one file selected, clear-group on a single page, all-group over a.tif and
        ' d.pdf, and set-group on both are each refused, giving the five messages in this order.
        frm.tolSetGroup.PerformClick()
        frm.tolClearGroup.PerformClick()
        frm.tolAllGroup.PerformClick()
        frm.lstWorkTiff.Items(1).Selected = True
        frm.tolSetGroup.PerformClick()

        Assert.Equal(5, lstMessages.Count)
        Assert.Contains("束ねるファイルが２つ以上必要です。", lstMessages(0))
        Assert.Contains("２つ以上のファイルを選択してください。", lstMessages(1))
        Assert.Contains("分割するマルチファイルを1個選択してください。", lstMessages(2))
        Assert.Contains("ファイルの種類が異なるため", lstMessages(3))
        Assert.Contains("同じ種類のファイルを選択してください。", lstMessages(4))
        ' After all the refusals the list and a.tif are unchanged.
        Assert.Equal({"a.tif", "d.pdf"}, Texts(frm))
        Assert.True(File.Exists(Path.Combine(strWork, "a.tif")))
    End Sub

    ' Writes a TIFF of several 1-bit pages, page n being (100 + 10 n) x 80 pixels times intScale.
    Private Function MakeMultiTiff(ByVal strPath As String, ByVal intPages As Integer, Optional ByVal intScale As Integer = 1) As String
        Using t As Tiff = Tiff.Open(strPath, "w")
            For p As Integer = 1 To intPages
                Dim intWidth As Integer = (100 + 10 * p) * intScale
                Dim intHeight As Integer = 80 * intScale
                t.SetField(TiffTag.IMAGEWIDTH, intWidth)
                t.SetField(TiffTag.IMAGELENGTH, intHeight)
                t.SetField(TiffTag.BITSPERSAMPLE, 1)
                t.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
                t.SetField(TiffTag.COMPRESSION, Compression.CCITTFAX4)
                ' One strip holds the whole page.
                t.SetField(TiffTag.ROWSPERSTRIP, intHeight)
                t.SetField(TiffTag.XRESOLUTION, 200.0F)
                t.SetField(TiffTag.YRESOLUTION, 200.0F)
                t.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH)
                ' Width 110 gives (110 + 7) \ 8 = 14 bytes per row. The first half of the bytes,
                ' in the top half of the rows, are 255, and under MINISWHITE a set bit is black,
                ' so the top-left quarter is black.
                Dim row((intWidth + 7) \ 8 - 1) As Byte
                For y As Integer = 0 To intHeight - 1
                    For x As Integer = 0 To row.Length - 1
                        row(x) = CByte(If(y < intHeight \ 2 AndAlso x < row.Length \ 2, 255, 0))
                    Next
                    t.WriteScanline(row, y)
                Next
                ' WriteDirectory ends the page, so the next pass of the loop starts a new page in
                ' the same file.
                t.WriteDirectory()
            Next
        End Using
        Return strPath
    End Function

    Private Function TiffWidth(ByVal strPath As String) As Integer
        Using t As Tiff = Tiff.Open(strPath, "r")
            ' Reads the width of the file's first page only.
            Return t.GetField(TiffTag.IMAGEWIDTH)(0).ToInt()
        End Using
    End Function

    ''' <summary>
    ''' A multi-page document is a folder of files 1.tif to n.tif; this returns their widths in page
    ''' order.
    ''' </summary>
    Private Function PageWidths(ByVal strDoc As String, ByVal intPages As Integer) As Integer()
        Return Enumerable.Range(1, intPages).Select(Function(p) TiffWidth(Path.Combine(strDoc, p & ".tif"))).ToArray()
    End Function

    ' Opens files in the given order (a folder's files come in the file system's order).
    Private Sub OpenPages(ByVal frm As frmWorkTiff, ByVal ParamArray strFiles() As String)
        For Each strFile As String In strFiles
            OpenWorkFile(frm, strFile, frm.lstKeyTitle, MsgBoxResult.No)
        Next
    End Sub

    Private Function Texts(ByVal frm As frmWorkTiff) As String()
        Return frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    Private Function Doc(ByVal frm As frmWorkTiff, ByVal intIndex As Integer) As clsThumbnailImage
        Return CType(frm.lstWorkTiff.Items(intIndex).Tag, clsThumbnailImage)
    End Function

    Private Sub SelectOnly(ByVal frm As frmWorkTiff, ByVal intIndex As Integer)
        ' Clearing first leaves exactly one item selected.
        frm.lstWorkTiff.SelectedItems.Clear()
        frm.lstWorkTiff.Items(intIndex).Selected = True
    End Sub

    ' A thumbnail shows the page's black quarter.
    Private Function HasInk(ByVal img As System.Drawing.Image) As Boolean
        Dim bmp As New System.Drawing.Bitmap(img)
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                ' A single pixel with brightness under 0.2 is enough to count as ink.
                If bmp.GetPixel(x, y).GetBrightness() < 0.2 Then Return True
            Next
        Next
        Return False
    End Function

    Private Function Invoke(ByVal frm As frmWorkTiff, ByVal strName As String, ByVal args() As Object) As Object
        ' Finds a non-public instance method of the form by name. Arguments taken by reference are
        ' written back into args, which ScanTif's caller relies on.
        Return GetType(frmWorkTiff).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

    ' Raises a drag event handler with the given files and returns the effect it set.
    Private Function Drag(ByVal frm As frmWorkTiff, ByVal strHandler As String, ByVal ctl As Control, ByVal strFiles() As String) As DragDropEffects
        ' The data object carries the paths in file-drop format, with Copy allowed and the effect
        ' starting at None, so a handler that refuses leaves None.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, strFiles), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Invoke(frm, strHandler, {ctl, e})
        Return e.Effect
    End Function

    ' Lets the form's timers and background work run.
    Private Sub Wait(ByVal intMs As Integer)
        ' The condition is never true, so this pumps messages for the whole time.
        WaitFor(Function() False, intMs)
    End Sub

    Private Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal intMs As Integer = 5000) As Boolean
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Do
            ' DoEvents runs the queued messages, timers included, before each check. The loop
            ' sleeps 20 ms between checks and gives False once intMs has passed.
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(20)
        Loop While sw.ElapsedMilliseconds < intMs
        Return False
    End Function

End Class
