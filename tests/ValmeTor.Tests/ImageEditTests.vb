Imports System.Drawing
Imports System.Reflection
Imports BitMiracle.LibTiff.Classic

''' <summary>
''' Editing a page on the edit tab (編集画面表示): edit and update, straightening and quarter
''' turns, noise removal, and the selection rectangle and zoom options. Each job works on a page
''' of a two-page document and is checked in the saved page files.
''' </summary>
Public Class ImageEditTests
    Inherits WorkFolderTest

    <Fact>
    Public Sub EditAndUpdateSavesPageAndThumbnailFollows()
        Dim frm As frmWorkTiff = OpenDoc(False)
        frm.tabImage.SelectedIndex = TAB_THUMBNAIL
        WaitFor(Function() frm.lstThumbnail.Items(1).Tag IsNot Nothing)
        frm.tabImage.SelectedIndex = TAB_IKNET2
        frm.btnNext.PerformClick()

        ' Ctrl+編集 first asks for the stamp bitmap, which the edit tool bar takes.
        Dim strBmp As String = Path.Combine(strRoot, "src", "stamp.bmp")
        File.WriteAllBytes(strBmp, {0})
        ChooseStamp(strBmp)
        frm.btnImageEdit.PerformClick()
        Assert.Equal(strBmp, frm.Ik9Edit.Edit.StampBmpFile)

        ' The stand-in control has no drawing tools: the edit is made through its effects.
        frm.Ik9Edit.Effect.Rotation(18000, False, False, True, 255, 255, 255, False)
        frm.btnImageUpdate.PerformClick()

        Assert.True(IsBlack(ReadPage(2), 300, 220))
        Assert.False(IsBlack(ReadPage(2), 10, 10))
        Assert.True(IsBlack(ReadPage(1), 10, 10))
        Assert.True(frm.btnImageEdit.Enabled)
        frm.tabImage.SelectedIndex = TAB_THUMBNAIL
        WaitFor(Function() frm.lstThumbnail.Items(1).Tag IsNot Nothing AndAlso Not IsBlack(CType(frm.lstThumbnail.Items(1).Tag, Bitmap), 20, 20))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub StampBitmapMissingIsRefused()
        StartMainForm()
        Global.ValmeTor.My.MySettings.Default.StampBmpFile = ""
        ChooseStamp(Path.Combine(strRoot, "none.bmp"))

        Assert.Contains(lstMessages, Function(m) m.Contains("ファイルが存在しません。"))
        Assert.Equal("", Global.ValmeTor.My.MySettings.Default.StampBmpFile)
    End Sub

    <Fact>
    Public Sub StraightenAndQuarterTurnsRotatePages()
        Dim frm As frmWorkTiff = OpenDoc(True)

        ' A line from (20,40) to (120,50) leans about 5.7 degrees: page 1 turns back by that much
        ' within its size, so its black top left corner turns white.
        frm.chkRotation.Checked = True
        ClickImage(frm, 20, 40)
        ClickImage(frm, 120, 50)
        Assert.Contains(lstMessages, Function(m) m.Contains("画像を保存しますか？"))
        Assert.Equal(New Size(320, 240), ReadPage(1).Size)
        Assert.False(IsBlack(ReadPage(1), 0, 0))
        Assert.True(IsBlack(ReadPage(1), 40, 60))
        Assert.False(frm.chkRotation.Checked)

        ' Page 2: 左90度 puts the black top left quarter at the bottom left, 180 and 270 more at the
        ' bottom right.
        frm.btnNext.PerformClick()
        frm.btnRotate90.PerformClick()
        Assert.Equal(New Size(240, 320), ReadPage(2).Size)
        Assert.True(IsBlack(ReadPage(2), 10, 310))
        frm.btnRotate180.PerformClick()
        frm.btnRotate270.PerformClick()
        Assert.Equal(New Size(320, 240), ReadPage(2).Size)
        Assert.True(IsBlack(ReadPage(2), 300, 220))
        Assert.False(IsBlack(ReadPage(2), 10, 10))
    End Sub

    <Fact>
    Public Sub StraightenWaitsOnVerticalLine()
        Dim frm As frmWorkTiff = OpenDoc(True)
        Dim bytPage() As Byte = File.ReadAllBytes(PagePath(1))

        ' A second click straight below the first gives no angle: the page stays and the mode waits
        ' for another point.
        frm.chkRotation.Checked = True
        ClickImage(frm, 20, 40)
        ClickImage(frm, 20, 90)

        Assert.Empty(lstMessages)
        Assert.True(frm.chkRotation.Checked)
        Assert.Equal(bytPage, File.ReadAllBytes(PagePath(1)))
    End Sub

    <Fact>
    Public Sub RemoveNoiseClearsSpecksOfPage()
        Dim frm As frmWorkTiff = OpenDoc(True)
        frm.btnNext.PerformClick()

        ' Level 10 removes the 2 x 2 speck near the bottom right corner but not the black quarter.
        OnDialog(Of frmRemoveNoise)(Sub(dlg)
                                        dlg.numLevel.Value = 10
                                        dlg.btnExecute.PerformClick()
                                        dlg.btnSave.PerformClick()
                                    End Sub)
        frm.btnNoiseClear.PerformClick()

        Assert.False(IsBlack(ReadPage(2), 317, 237))
        Assert.True(IsBlack(ReadPage(2), 10, 10))
        Assert.True(IsBlack(ReadPage(1), 317, 237))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub RemoveNoiseCancelledKeepsPage()
        Dim frm As frmWorkTiff = OpenDoc(True)
        Dim bytPage() As Byte = File.ReadAllBytes(PagePath(1))

        OnDialog(Of frmRemoveNoise)(Sub(dlg)
                                        dlg.btnExecute.PerformClick()
                                        dlg.btnCancel.PerformClick()
                                    End Sub)
        frm.btnNoiseClear.PerformClick()

        Assert.Equal(bytPage, File.ReadAllBytes(PagePath(1)))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub SelectionRectangleAndZoomCornersMoveViewOnly()
        Dim frm As frmWorkTiff = OpenDoc(True)
        Dim bytPages()() As Byte = {File.ReadAllBytes(PagePath(1)), File.ReadAllBytes(PagePath(2))}

        ' Edit tab at 300%: 中央 (the default) centres page 2, 右下 shows its bottom right corner.
        frm.btnNext.PerformClick()
        frm.optViewZoom.Checked = True
        frm.numZoom.Value = 300
        WaitFor(Function() frm.Ik9Edit.DispScaleX = 3)
        Assert.Equal(New Point(160, 120), New Point(frm.Ik9Edit.DispCenterX, frm.Ik9Edit.DispCenterY))
        frm.optRigthBottom.Checked = True
        Assert.True(frm.Ik9Edit.DispCenterX > 160 AndAlso frm.Ik9Edit.DispCenterY > 120)
        frm.optCenter.Checked = True
        Assert.Equal(New Point(160, 120), New Point(frm.Ik9Edit.DispCenterX, frm.Ik9Edit.DispCenterY))

        ' Whole view: a rectangle dragged on page 2 is zoomed into, 全体表示 fits the page again.
        frm.tabImage.SelectedIndex = TAB_IK9
        frm.btnIk9Next.PerformClick()
        Dim dblFit As Double = frm.IK9.DispScaleX
        Dim pntMid As New Point(frm.IK9.Width \ 2, frm.IK9.Height \ 2)
        Mouse(frm.IK9, "OnMouseDown", pntMid)
        Mouse(frm.IK9, "OnMouseMove", pntMid + New Size(40, 40))
        Mouse(frm.IK9, "OnMouseUp", pntMid + New Size(40, 40))
        Assert.True(frm.IK9.DispScaleX > dblFit)
        Assert.Equal(CInt(frm.IK9.DispScaleX * 100), frm.iK9Scale.Value)
        frm.btnIk9InitView.PerformClick()
        Assert.Equal(dblFit, frm.IK9.DispScaleX)

        Assert.Equal(bytPages(0), File.ReadAllBytes(PagePath(1)))
        Assert.Equal(bytPages(1), File.ReadAllBytes(PagePath(2)))
        Assert.Empty(lstMessages)
    End Sub

    ''' <summary>Opens in\doc.tif as the program does, on the edit tab: two 320 x 240 pages, each a
    ''' MakeTiff page (black top left quarter) with a 2 x 2 speck near the bottom right corner, in
    ''' 1 bit or (as MakeTiff writes colour pages without a planar configuration) copied to RGB.</summary>
    Private Function OpenDoc(ByVal bolMono As Boolean) As frmWorkTiff
        Dim frm As frmWorkTiff = StartMainForm()
        ' Loading the form sets the zoom box, whose timer refreshes the edit view once: it runs
        ' here, before a page is open, not in the middle of a job.
        WaitFor(Function() Not frm.TimerIKEdit.Enabled)
        Using doc As Tiff = Tiff.Open(Path.Combine(strRoot, "in", "doc.tif"), "w")
            For i As Integer = 1 To 2
                Using pg As Tiff = Tiff.Open(MakeTiff(Path.Combine(strRoot, "src", i & ".tif"), 320, 240), "r")
                    For Each tag As TiffTag In {TiffTag.IMAGEWIDTH, TiffTag.IMAGELENGTH, TiffTag.XRESOLUTION, TiffTag.YRESOLUTION, TiffTag.RESOLUTIONUNIT,
                                                TiffTag.ROWSPERSTRIP, TiffTag.BITSPERSAMPLE, TiffTag.SAMPLESPERPIXEL, TiffTag.PHOTOMETRIC, TiffTag.COMPRESSION}
                        doc.SetField(tag, pg.GetField(tag)(0).Value)
                    Next
                    If Not bolMono Then
                        doc.SetField(TiffTag.BITSPERSAMPLE, 8)
                        doc.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                        doc.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                        doc.SetField(TiffTag.COMPRESSION, Compression.NONE)
                        doc.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                    End If
                    Dim row(39) As Byte, rgb(959) As Byte
                    For y As Integer = 0 To 239
                        pg.ReadScanline(row, y)
                        If y = 237 OrElse y = 238 Then row(39) = row(39) Or CByte(&H6)
                        For x As Integer = 0 To rgb.Length - 1
                            rgb(x) = CByte(If((row(x \ 24) And (&H80 >> (x \ 3 Mod 8))) = 0, 255, 0))
                        Next
                        doc.WriteScanline(If(bolMono, row, rgb), y)
                    Next
                End Using
                doc.WriteDirectory()
            Next
        End Using
        OpenFolder(frm, Path.Combine(strRoot, "in"), frm.lstKeyTitle)
        SelectTopFile()
        frm.tabImage.SelectedIndex = TAB_IKNET2
        Return frm
    End Function

    Private Function PagePath(ByVal intPage As Integer) As String
        Return Path.Combine(strWork, "doc.tif", intPage & ".tif")
    End Function

    Private Function ReadPage(ByVal intPage As Integer) As Bitmap
        Using fs As New FileStream(PagePath(intPage), FileMode.Open, FileAccess.Read), img As Image = Image.FromStream(fs)
            Return New Bitmap(img)
        End Using
    End Function

    Private Shared Function IsBlack(ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return bmp.GetPixel(x, y).GetBrightness() < 0.5
    End Function

    ''' <summary>A click on the edit view at an image point: the view's press and release.</summary>
    Private Sub ClickImage(ByVal frm As frmWorkTiff, ByVal x As Integer, ByVal y As Integer)
        For Each strName As String In {"Ik9Edit_MouseDownImage", "Ik9Edit_MouseUpImage"}
            Dim mth As MethodInfo = GetType(frmWorkTiff).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
            mth.Invoke(frm, {frm.Ik9Edit, Activator.CreateInstance(mth.GetParameters()(1).ParameterType, x, y)})
        Next
    End Sub

    ''' <summary>A left mouse action on a control at a client point.</summary>
    Private Shared Sub Mouse(ByVal ctl As Control, ByVal strOn As String, ByVal pnt As Point)
        GetType(Control).GetMethod(strOn, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, pnt.X, pnt.Y, 0)})
    End Sub

    ''' <summary>Chooses the stamp bitmap in frmStampBmp, shown as Ctrl+編集 shows it. The dialog is
    ''' disposed after: left to the finalizer, its text box fails there under Mono.</summary>
    Private Shared Sub ChooseStamp(ByVal strFile As String)
        OnDialog(Of frmStampBmp)(Sub(dlg)
                                     dlg.txtStampBmpFile.Text = strFile
                                     dlg.btnOK.PerformClick()
                                     dlg.Close()
                                 End Sub)
        Global.ValmeTor.My.MyProject.Forms.frmStampBmp.ShowDialog()
        Global.ValmeTor.My.MyProject.Forms.frmStampBmp = Nothing
    End Sub

    ''' <summary>Runs act on the next dialog of type T shown (a modal dialog blocks the test).</summary>
    Private Shared Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        Dim tim As New Timer With {.Interval = 50}
        AddHandler tim.Tick, Sub()
                                 Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If dlg Is Nothing Then Return
                                 tim.Stop()
                                 act(dlg)
                             End Sub
        tim.Start()
    End Sub

    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean))
        Dim dtmEnd As DateTime = Now.AddSeconds(10)
        While Not cond() AndAlso Now < dtmEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(cond())
    End Sub

End Class
