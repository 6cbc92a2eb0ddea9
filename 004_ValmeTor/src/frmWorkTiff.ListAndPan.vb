Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

#Region "作業ファイル一覧の選択"
    Private Sub lstWorkTiff_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstWorkTiff.SelectedIndexChanged
        Try
            ' The grid follows the selection at once, because SetProperty writes grid edits back
            ' to the selected item. The pages are read by TimerList: moving the selection raises
            ' this once for the item left and once for the item chosen, and a shift-click or a
            ' held arrow key many times, and only the last selection is read.
            ViewProperty()
            TimerList.Enabled = False
            TimerList.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub TimerList_Tick(sender As Object, e As EventArgs) Handles TimerList.Tick
        Try
            ' The timer is stopped first, so the pages are read once per selection.
            TimerList.Enabled = False
            ThumbnailView(False, 0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "作業ファイル一覧のキー操作"
    Private Sub lstWorkTiff_KeyDown(sender As Object, e As KeyEventArgs) Handles lstWorkTiff.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    '削除
                    tolDelete.PerformClick()
                    e.Handled = True

                Case Keys.F2
                    'ファイル名の変更
                    ' lstWorkTiff_AfterLabelEdit renames the file and switches label editing off
                    ' after every attempt, so it is switched on here for each rename.
                    If lstWorkTiff.SelectedItems.Count <> 1 Then Exit Sub
                    If ChkHasp() = False Then Exit Sub
                    lstWorkTiff.LabelEdit = True
                    lstWorkTiff.SelectedItems(0).BeginEdit()
                    e.Handled = True
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "作業ファイル一覧へのドラッグアンドドロップ"
    Private Sub lstWorkTiff_DragDrop(sender As Object, e As DragEventArgs) Handles lstWorkTiff.DragDrop
        Try
            ' Dropped files are opened as with tolOpenFile_Click, behind the same licence check.
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()
            Me.Cursor = Cursors.WaitCursor

            Dim lstString() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            ' One answer to the same-name question carries to the next files, and Cancel stops the
            ' rest.
            Dim repFlg As MsgBoxResult = MsgBoxResult.No
            For Each strFilePath As String In lstString
                OpenWorkFile(Me, strFilePath, lstKeyTitle, repFlg)
                If repFlg = MsgBoxResult.Cancel Then Exit For
            Next

            SelectTopFile()
            lstViewRefresh()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lstWorkTiff_DragEnter(sender As Object, e As DragEventArgs) Handles lstWorkTiff.DragEnter
        Try
            ' The effect starts as None, so a rejection or an error leaves the drop refused.
            e.Effect = DragDropEffects.None
            If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then Exit Sub

            ' The types are those of the tolOpenFile dialog: TIFF while TIF is supported, PDF
            ' otherwise. One missing path, folder or other type refuses the whole drop.
            Dim bolTif As Boolean = lstSupportFileType.Contains("TIF")
            Dim lstString() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            For Each itemPath As String In lstString
                If System.IO.File.Exists(itemPath) = False Then Exit Sub
                Dim extNam As String = System.IO.Path.GetExtension(itemPath).ToUpper()
                If bolTif AndAlso extNam <> ".TIF" AndAlso extNam <> ".TIFF" Then Exit Sub
                If Not bolTif AndAlso extNam <> ".PDF" Then Exit Sub
            Next
            If lstString.Count() > 0 Then e.Effect = DragDropEffects.Copy

        Catch
            'ドロップ不可のまま
        End Try
    End Sub
#End Region

#Region "ページ編集"
    Private Sub btnThumbnailMove_Click(sender As Object, e As EventArgs) Handles btnThumbnailTop.Click, btnThumbnailUp.Click, btnThumbnailDown.Click, btnThumbnailLast.Click
        Try
            ' The selected pages move together; their page files are renamed into the new order.
            If sender Is btnThumbnailTop Then
                UpDownThumbnail(numUpDownType.Top)          '先頭
            ElseIf sender Is btnThumbnailUp Then
                UpDownThumbnail(numUpDownType.Up)           '上へ
            ElseIf sender Is btnThumbnailDown Then
                UpDownThumbnail(numUpDownType.Down)         '下へ
            Else
                UpDownThumbnail(numUpDownType.Last)         '末尾
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub optThumbnailSize_CheckedChanged(sender As Object, e As EventArgs) Handles optThumbnailLarge.CheckedChanged, optThumbnailMedium.CheckedChanged, optThumbnailSmall.CheckedChanged
        Try
            ' The button being cleared raises this too; only the one being set resizes.
            If CType(sender, RadioButton).Checked = False Then Exit Sub

            ' Same sizes as ThumbnailView: 256, 160 or 80 pixels.
            If optThumbnailLarge.Checked Then
                ChangeSizeThumbnail(Me, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
            ElseIf optThumbnailMedium.Checked Then
                ChangeSizeThumbnail(Me, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
            Else
                ChangeSizeThumbnail(Me, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "表示タブの切り替え"
    Private Sub tabImage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabImage.SelectedIndexChanged
        Try
            Me.Cursor = Cursors.WaitCursor

            ' A selection still waiting for TimerList is read first, so the tab never shows the
            ' pages of the file selected before.
            If TimerList.Enabled Then TimerList_Tick(TimerList, EventArgs.Empty)
            If lstWorkTiff.SelectedItems.Count <> 1 Then Exit Sub

            ' Each view loads only while its own tab is shown, so the page is read here. As in
            ' SelectTopFile, the page chosen in the page tab is shown; with none, 0 keeps the page
            ' each view showed last.
            Dim PageNum As Integer = 0
            If lstThumbnail.SelectedItems.Count > 0 Then
                PageNum = lstThumbnail.SelectedItems(0).Index + 1
            End If
            Select Case tabImage.SelectedIndex
                Case TAB_IK9
                    ViewIk9Image(Me, PageNum, numViewMode.Refresh)
                Case TAB_IKNET2
                    ViewTiffImage(Me, 0, PageNum, numViewMode.Refresh)
                Case TAB_THUMBNAIL
                    ' The page list and its selection stay; only thumbnails not yet made are read.
                    PageRefresh(Me, -1)
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "画像の回転"
    Private Sub btnRotate_Click(sender As Object, e As EventArgs) Handles btnRotate90.Click, btnRotate180.Click, btnRotate270.Click
        Try
            chkRotation.Checked = False

            ' Angles turn counter-clockwise, as in the straightening of Ik9Edit_MouseUpImage:
            ' btnRotate90 is 左90度 and btnRotate270 右90度. A quarter turn keeps the whole page, so
            ' it is not clipped. Only the straightening asks before saving; a turn can be undone by
            ' turning back, so it is saved at once.
            If sender Is btnRotate90 Then
                Rotation(Me, 90, False, False)
            ElseIf sender Is btnRotate180 Then
                Rotation(Me, 180, False, False)
            Else
                Rotation(Me, 270, False, False)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "パンウィンドウ"
    Private frmPan As Form = Nothing

    ' パンウィンドウを開く／閉じる：編集画面の表示範囲をページ全体の縮図上に示す
    Private Sub chkPan_CheckedChanged(sender As Object, e As EventArgs) Handles chkPan.CheckedChanged
        Try
            If chkPan.Checked Then
                frmPan = New Form With {.Text = chkPan.Text, .FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False,
                                        .StartPosition = FormStartPosition.Manual, .Location = New Point(intPanLeft, intPanTop),
                                        .ClientSize = New Size(My.Settings.TifPanSize, My.Settings.TifPanSize)}
                AddHandler frmPan.Paint, AddressOf frmPan_Paint
                AddHandler frmPan.MouseDown, AddressOf frmPan_MouseDown
                AddHandler frmPan.FormClosing, Sub() chkPan.Checked = False
                AddOwnedForm(frmPan)
                frmPan.Show()
                timPan.Enabled = True
            ElseIf frmPan IsNot Nothing Then
                timPan.Enabled = False
                intPanLeft = frmPan.Left
                intPanTop = frmPan.Top
                Dim frm As Form = frmPan
                frmPan = Nothing
                frm.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub timPan_Tick(sender As Object, e As EventArgs) Handles timPan.Tick
        If frmPan IsNot Nothing Then frmPan.Invalidate()
    End Sub

    ' ページ全体に対する縮尺
    Private Function PanRate() As Double
        If Ik9Edit.ImageWidth = 0 OrElse Ik9Edit.ImageHeight = 0 Then Return 0
        Return Math.Min(frmPan.ClientSize.Width / Ik9Edit.ImageWidth, frmPan.ClientSize.Height / Ik9Edit.ImageHeight)
    End Function

    Private Sub frmPan_Paint(sender As Object, e As PaintEventArgs)
        Dim dblRate As Double = PanRate()
        If dblRate = 0 Then Return
        e.Graphics.FillRectangle(Brushes.White, 0, 0, CInt(Ik9Edit.ImageWidth * dblRate), CInt(Ik9Edit.ImageHeight * dblRate))
        Dim dblW As Double = Ik9Edit.Width / Ik9Edit.DispScaleX * dblRate
        Dim dblH As Double = Ik9Edit.Height / Ik9Edit.DispScaleY * dblRate
        e.Graphics.DrawRectangle(Pens.Red, CInt(Ik9Edit.DispCenterX * dblRate - dblW / 2), CInt(Ik9Edit.DispCenterY * dblRate - dblH / 2), CInt(dblW), CInt(dblH))
    End Sub

    ' クリックした位置を表示の中心にする
    Private Sub frmPan_MouseDown(sender As Object, e As MouseEventArgs)
        Dim dblRate As Double = PanRate()
        If dblRate = 0 Then Return
        Ik9Edit.DispCenterX = CInt(e.X / dblRate)
        Ik9Edit.DispCenterY = CInt(e.Y / dblRate)
        Ik9Edit.DisplayImage()
        frmPan.Invalidate()
    End Sub
#End Region

End Class
