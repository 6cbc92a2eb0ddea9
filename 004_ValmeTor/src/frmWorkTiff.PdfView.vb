Imports System.IO
Imports Atalasoft.Imaging.WinControls
Imports Atalasoft.Imaging.PdfRasterization
Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>表示中のPDFファイルパス（未表示は空文字）</summary>
    Private strPdfPath As String = ""
    ''' <summary>表示中のPDFのページ数</summary>
    Private intPdfPageCount As Integer

#Region "サムネイル表示"
    ''' <summary>
    ''' 一覧で選択されたファイルのサムネイル表示
    ''' </summary>
    ''' <param name="bolReload">True:同じファイルでも読み直す</param>
    ''' <param name="intWait">サムネイル作成開始までの待ち時間(ミリ秒)</param>
    ''' <remarks></remarks>
    Public Sub ThumbnailView(ByVal bolReload As Boolean, ByVal intWait As Integer)
        Try
            If lstSupportFileType.Contains("TIF") = True Then
                ' Only one selected file has pages to show. With none or several, the page list is
                ' emptied and the size choices are disabled.
                If lstWorkTiff.SelectedItems.Count <> 1 Then
                    ClearThumNail(Me)
                    SetPageViewBtnDisable(False)
                    Exit Sub
                End If

                ' ViewThumbnail skips a file that is already shown. ClearThumNail forgets it, so
                ' the pages are read again after a delete or a group change.
                If bolReload = True Then ClearThumNail(Me)

                optThumbnailLarge.Enabled = True
                optThumbnailMedium.Enabled = True
                optThumbnailSmall.Enabled = True

                Dim td As clsThumbnailImage = CType(lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
                ' Thumbnails are square: 256, 160 or 80 pixels for large, medium and small.
                If optThumbnailLarge.Checked = True Then
                    ViewThumbnail(Me, td, intWait, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
                ElseIf optThumbnailMedium.Checked = True Then
                    ViewThumbnail(Me, td, intWait, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
                Else
                    ViewThumbnail(Me, td, intWait, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
                End If

            ElseIf lstSupportFileType.Contains("PDF") = True Then
                ' An empty path makes PdfView treat the selection as a new file: page 1 and the
                ' page thumbnails are filled again.
                If bolReload = True Then strPdfPath = ""
                PdfView()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "PDF表示"
    ''' <summary>
    ''' 一覧で選択されたPDFのページ表示（intPdfNowPageのページ）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PdfView()
        Try
            Me.Cursor = Cursors.WaitCursor

            If lstWorkTiff.SelectedItems.Count <> 1 Then
                pdfViewer.Image = Nothing
                pdfThumbnail.Items.Clear()
                strPdfPath = ""
                intPdfPageCount = 0
                SetBtnEnable(btnPdfPreviousPage, False)
                SetBtnEnable(btnPdfNextPage, False)
                Exit Sub
            End If

            Dim td As clsThumbnailImage = CType(lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
            Dim strPath As String = strWorkFolder & "\" & td.strFileName

            ' Another file starts at page 1, and its pages are listed in the page view tab with the
            ' page number as text, which pdfThumbnail_SelectedIndexChanged reads back.
            If strPath <> strPdfPath Then
                strPdfPath = strPath
                intPdfNowPage = 1
                Using fs As New FileStream(strPdfPath, FileMode.Open, FileAccess.Read)
                    intPdfPageCount = New PdfDecoder().GetFrameCount(fs)
                End Using
                pdfThumbnail.Items.Clear()
                For i As Integer = 0 To intPdfPageCount - 1
                    pdfThumbnail.Items.Add(strPdfPath, i, (i + 1).ToString)
                Next
            End If

            ' The page buttons change intPdfNowPage before calling here, so a step past either end
            ' is pulled back and the end page is shown again.
            If intPdfNowPage > intPdfPageCount Then intPdfNowPage = intPdfPageCount
            If intPdfNowPage < 1 Then intPdfNowPage = 1

            pdfViewer.Open(strPdfPath, intPdfNowPage - 1)
            PdfPosition()

            SetBtnEnable(btnPdfPreviousPage, intPdfNowPage > 1)
            SetBtnEnable(btnPdfNextPage, intPdfNowPage < intPdfPageCount)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' PDF表示の拡大・縮小
    ''' </summary>
    ''' <param name="intStep">1:拡大 -1:縮小（10%単位）</param>
    ''' <remarks></remarks>
    Private Sub PdfDisp(ByVal intStep As Integer)
        If pdfViewer.Image Is Nothing Then Exit Sub

        ' The step starts from the scale in use, which after a fit is the fitted one. The range
        ' is the same 10 to 300 percent as the TIFF zoom bar.
        intPdfZoomValue = CInt(pdfViewer.Zoom * 100) + intStep * 10
        If intPdfZoomValue < 10 Then intPdfZoomValue = 10
        If intPdfZoomValue > 300 Then intPdfZoomValue = 300

        pdfViewer.Zoom = intPdfZoomValue / 100
        PdfPosition()
    End Sub

    ''' <summary>
    ''' PDF表示のフィット
    ''' </summary>
    ''' <param name="intMode">1:横幅合わせ それ以外:全体表示</param>
    ''' <remarks></remarks>
    Private Sub PdfFit(ByVal intMode As Integer)
        Try
            ' The fit stays in force for later pages until a zoom step sets a scale.
            If intMode = 1 Then
                pdfViewer.AutoZoom = AutoZoomMode.FitToWidth
            Else
                pdfViewer.AutoZoom = AutoZoomMode.BestFit
            End If
            PdfPosition()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' PDF表示位置を表示基準（intPdfZoomOption）に合わせる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PdfPosition()
        ' Scroll ranges beyond the visible part; a page smaller than the view has none.
        Dim intX As Integer = Math.Max(0, pdfViewer.AutoScrollMinSize.Width - pdfViewer.ClientSize.Width)
        Dim intY As Integer = Math.Max(0, pdfViewer.AutoScrollMinSize.Height - pdfViewer.ClientSize.Height)

        ' None is the start value, while optPdfCC is checked at start, so it is shown centred.
        Select Case intPdfZoomOption
            Case numZoomOption.LeftTop        '左上
                pdfViewer.AutoScrollPosition = New Point(0, 0)
            Case numZoomOption.RightTop       '右上
                pdfViewer.AutoScrollPosition = New Point(intX, 0)
            Case numZoomOption.LeftBottom     '左下
                pdfViewer.AutoScrollPosition = New Point(0, intY)
            Case numZoomOption.RightBottom    '右下
                pdfViewer.AutoScrollPosition = New Point(intX, intY)
            Case Else                         '中央
                pdfViewer.AutoScrollPosition = New Point(intX \ 2, intY \ 2)
        End Select
    End Sub
#End Region

#Region "PDF表示の操作"
    Private Sub optPdfDrag_CheckedChanged(sender As Object, e As EventArgs) Handles optPdfDrag.CheckedChanged
        Try
            ' Drag scrolling and range selection are exclusive: exactly one is on.
            If optPdfDrag.Checked Then
                pdfViewer.MouseTool = MouseToolType.Pan
            Else
                pdfViewer.MouseTool = MouseToolType.Selection
            End If
        Catch ex As Exception
            Debug.Print("Exception - " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub optPdfThumb_CheckedChanged(sender As Object, e As EventArgs) Handles optPdfThumbBig.CheckedChanged, optPdfThumbMiddle.CheckedChanged, optPdfThumbSmall.CheckedChanged
        Try
            ' The button being cleared raises this too; only the one being set resizes.
            If CType(sender, RadioButton).Checked = False Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Same sizes as the TIFF page thumbnails: 256, 160 or 80 pixels.
            If optPdfThumbBig.Checked Then
                pdfThumbnail.ThumbnailSize = New Size(SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
            ElseIf optPdfThumbMiddle.Checked Then
                pdfThumbnail.ThumbnailSize = New Size(SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
            Else
                pdfThumbnail.ThumbnailSize = New Size(SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnPdfRotate_Click(sender As Object, e As EventArgs) Handles btnPdfRotate90.Click, btnPdfRotate180.Click, btnPdfRotate270.Click
        Try
            If pdfViewer.Image Is Nothing Then Exit Sub

            ' Only the shown page turns; the file is not changed, and the page comes back upright
            ' when it is shown again.
            If sender Is btnPdfRotate90 Then
                pdfViewer.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)      '右90度
            ElseIf sender Is btnPdfRotate180 Then
                pdfViewer.Image.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Else
                pdfViewer.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)     '左90度
            End If
            ' Setting the image again makes the viewer take the turned size.
            pdfViewer.Image = pdfViewer.Image
            PdfPosition()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub optPdfZoom_CheckedChanged(sender As Object, e As EventArgs) Handles optPdfLB.CheckedChanged, optPdfLT.CheckedChanged, optPdfRT.CheckedChanged, optPdfRB.CheckedChanged
        Try
            ' optPdfCC needs no handler: choosing it clears a corner button, which lands here.
            If optPdfLT.Checked Then
                '左上
                intPdfZoomOption = numZoomOption.LeftTop
            ElseIf optPdfRT.Checked Then
                '右上
                intPdfZoomOption = numZoomOption.RightTop
            ElseIf optPdfLB.Checked Then
                '左下
                intPdfZoomOption = numZoomOption.LeftBottom
            ElseIf optPdfRB.Checked Then
                '右下
                intPdfZoomOption = numZoomOption.RightBottom
            Else
                '中央
                intPdfZoomOption = numZoomOption.Center
            End If

            PdfPosition()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

End Class
