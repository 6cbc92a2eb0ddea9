' Builds the output folder for a batch of listed TIFF/PDF work items, and handles the buttons,
' list edits and viewer controls that fill and inspect that list. ImageEntry walks the list view
' and copies each plain item as it is. Page folders, and every item when PDF conversion is on, go
' to CreateMultiTiff. CreateMultiTiff writes a page list to a temp file, runs an external merge
' program through ExecuteSubPg, and reads back a five-line result file. The paths that were used
' up are handed back to the caller for later deletion. The other handlers scan or add files,
' rename or delete items, and keep the zoom slider in step with the IK9 viewer scale.
Imports System.IO
Imports ImageKit9Lib
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.WinControls
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Visible state decides whether a renamed list item is given a .pdf or a .tif extension in
    ''' lstWorkTiff_AfterLabelEdit.
    ''' </summary>
    Friend WithEvents lblPdf As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Returns False with strError set at the first failure, and True once every list item has a
    ''' file in the output folder. Nothing is deleted from the work folder here: the two ByRef lists
    ''' collect the used sources, the merged temp outputs and WorkFolder.info, and the caller
    ''' decides when to remove them. bolListClear empties the list view only after every item has
    ''' succeeded.
    ''' </summary>
    Private Function ImageEntry(bolListClear As Boolean, ByRef lstRemoveFiles As List(Of String), _
                               ByRef lstRemoveDirectorys As List(Of String), ByRef strError As String) As Boolean

        Try
            Cursor = Cursors.WaitCursor

            ' Both lists are replaced, not appended to. After a failure partway through, they name
            ' only the items handled before it.
            lstRemoveFiles = New List(Of String)
            lstRemoveDirectorys = New List(Of String)

            Dim strFolderPath As String = strOutSubFolderPath

            ' The output folder is rebuilt from empty because File.Copy below throws if a target
            ' file already exists.
            If Directory.Exists(strFolderPath) = True Then
                DeleteFolderForce(strFolderPath)
            End If
            IO.Directory.CreateDirectory(strFolderPath)

            Dim strInfoPath As String = strFolderPath & "\Property.csv"
            ' Property.csv is written before any image is copied, so a failure here leaves the new
            ' folder empty.
            If modWorkTiffFileList.SaveWorkInfo(lstKeyTitle, strInfoPath, strError) = False Then Return False

            For Each lstMember As ListViewItem In lstWorkTiff.Items

                ' Each item's Tag must be a clsThumbnailImage. Its strFileName names either a
                ' single file or, for multipage items, a folder of page files under strWorkFolder.
                Dim td As clsThumbnailImage = CType(lstMember.Tag, clsThumbnailImage)
                Dim strFileName As String = td.strFileName
                Dim strFromPath As String = strWorkFolder & "\" & strFileName
                Dim bolMulti As Boolean = td.bolMulti
                Dim numType As clsThumbnailImage.numFileType = td.FileType

                ' Page folders always go through the external merge. With bolPdfConvert set,
                ' single files go through it too, so that they come out converted.
                If bolMulti = True OrElse bolPdfConvert = True Then

                    ' マルチページTIFF化またはPDF化

                    Dim strSavePath As String = ""
                    If CreateMultiTiff(strFromPath, bolMulti, strSavePath, strError) = False Then Return False

                    ' An empty save path means CreateMultiTiff found no pages, so nothing is
                    ' copied for this item, but its source is still queued for removal.
                    If strSavePath <> "" Then
                        ' The copy keeps the name shown in the list, so a folder item "A.tif"
                        ' becomes a single file "A.tif" in the output folder.
                        Dim strCopyPath = strFolderPath & "\" & strFileName
                        File.Copy(strSavePath, strCopyPath)

                        ' The merged file made by the external program is a temporary output, so
                        ' it joins the removal list once it has been copied.
                        lstRemoveFiles.Add(strSavePath)
                    End If

                    If bolMulti = True Then
                        lstRemoveDirectorys.Add(strFromPath)
                    Else
                        lstRemoveFiles.Add(strFromPath)
                    End If

                Else

                    ' そのままコピー

                    Dim strCopyPath = strFolderPath & "\" & strFileName
                    File.Copy(strFromPath, strCopyPath)
                    lstRemoveFiles.Add(strFromPath)

                End If

            Next

            ' Added after the loop whether or not the file exists; the caller's removal step must
            ' cope with a missing path.
            lstRemoveFiles.Add(strWorkFolder & "\WorkFolder.info")
            If bolListClear Then lstWorkTiff.Items.Clear()

            Return True

        Catch ex As Exception

            ' Exceptions from File.Copy or the folder operations end here, and the Finally
            ' restores the cursor on every path.
            strError = ex.Message
            Return False

        Finally
            Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' strFolderPath is a page folder when bolMulti is True and a single file otherwise. The list
    ''' file holds an optional target .pdf path, then the page paths in order. The external program
    ''' is expected to write "&lt;list file&gt;.Result" with five lines: save path, extension, page
    ''' count, message, and "True" or "False". The fifth line becomes the return value, the first
    ''' becomes strSavePath and the fourth becomes strError.
    ''' </summary>
    Private Function CreateMultiTiff(strFolderPath As String, bolMulti As Boolean, ByRef strSavePath As String, ByRef strError As String) As Boolean
        Dim strResultPath As String = ""
        Try

            Dim lstTiffFiles As New List(Of String)
            Dim dicFiles As New Dictionary(Of Integer, String)
            Dim lstPgNum As New List(Of Integer)

            If bolMulti = True Then
                ' GetPageFiles fills dicFiles with page number to path, and the order of the
                ' returned numbers decides the page order written to the list.
                lstPgNum = GetPageFiles(strFolderPath, dicFiles)
            Else
                ' A single file is treated as a one-page document numbered 1.
                lstPgNum.Add(1)
                dicFiles.Add(1, strFolderPath)
            End If

            If bolPdfConvert = True Then
                If lstPgNum.Count > 0 Then
                    ' The target PDF is the first page's path with a .pdf extension. For example,
                    ' page "C:\w\A.tif\1.tif" gives "C:\w\A.tif\1.pdf", written as the first line
                    ' before the pages.
                    lstTiffFiles.Add(IO.Path.GetDirectoryName(dicFiles(lstPgNum(0))) & "\" _
                                     & IO.Path.GetFileNameWithoutExtension(dicFiles(lstPgNum(0))) & ".pdf")
                End If
            End If

            For Each PageNum As Integer In lstPgNum
                lstTiffFiles.Add(dicFiles(PageNum))
            Next

            ' With no pages the method returns True and an empty save path, and ImageEntry then
            ' skips the copy.
            If lstTiffFiles.Count > 0 Then

                ' GetTempFileName creates the file and returns its name. Setting strResultPath
                ' here lets the Finally delete both the list file and its ".Result" partner.
                strResultPath = System.IO.Path.GetTempFileName

                File.WriteAllLines(strResultPath, lstTiffFiles.ToArray(), System.Text.Encoding.Unicode)

                Dim strExportResult As String = strResultPath & ".Result"

                ' A leftover result file is removed so that it cannot be read as the output of
                ' this run.
                If System.IO.File.Exists(strExportResult) = True Then
                    DeleteFileForce(strExportResult)
                End If

                ' Tiff合成プログラム実行

                Dim strPath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, NAME_TIFFAPPENDPG)

                ' The merge program is looked for next to the application's executable.
                If File.Exists(strPath) = False Then
                    strError = "Tiff合成プログラムがありません。"
                    Return False
                End If

                ' The temp list path is the program's only argument, and the timeout from settings
                ' is in milliseconds.
                If ExecuteSubPg(strPath, strResultPath, My.Settings.TiffAppendTimeout, strError) = False Then
                    Return False
                End If
                ' Repaints the form after the UI thread has been blocked during the wait.
                Me.Refresh()

                If File.Exists(strExportResult) = False Then
                    strError = "Tiff合成処理が完了しませんでした。"
                    Return False
                End If

                Dim strResultList() As String = File.ReadAllLines(strExportResult, System.Text.Encoding.Unicode)

                ' Anything other than exactly five lines, or a non-numeric third line, is treated
                ' as an unfinished merge.
                If strResultList.Count <> 5 OrElse IsNumeric(strResultList(2)) = False Then
                    strError = "Tiff合成処理が完了しませんでした。"
                    Return False
                End If

                strSavePath = strResultList(0)
                Dim strExtension As String = strResultList(1)
                Dim intPageCount As Integer = strResultList(2)
                ' Line four is passed back even on success, so strError may hold text when True is
                ' returned.
                strError = strResultList(3)
                Dim bResult = False

                ' Only the exact, case-sensitive text "True" counts as success; otherwise False is
                ' returned with line four as the error.
                If strResultList(4) = "True" Then
                    bResult = True
                End If

                Return bResult

            Else

                ' 結合するファイルがない場合
                strSavePath = ""
                Return True

            End If

        Catch ex As Exception

            strError = ex.Message
            Return False

        Finally
            ' The temporary list and result files are removed on every path.
            If strResultPath <> "" Then
                DeleteFileForce(strResultPath)
                DeleteFileForce(strResultPath & ".Result")
            End If

        End Try
    End Function

    ''' <summary>
    ''' Blocks the calling UI thread until the program exits or intTimeOut milliseconds pass. On a
    ''' timeout it kills the process and returns False. The exit code is not examined;
    ''' CreateMultiTiff judges success from the result file alone.
    ''' </summary>
    Private Function ExecuteSubPg(strPgPath As String, ByVal strParameter As String, intTimeOut As Integer, _
                                  ByRef strError As String) As Boolean
        ' 外部プログラム実行

        Try
            ' プログラムをプロセスオブジェクトに
            Using p As System.Diagnostics.Process =
                        System.Diagnostics.Process.Start(strPgPath, strParameter)

                ' 指定時間が過ぎてもプログラムが終了しない場合 
                If p.WaitForExit(intTimeOut) = False Then
                    If p Is Nothing = True Then
                        strError = "TiffAppendの起動が確認できませんでした。"
                        Return False
                    Else
                        ' The process is killed before the timeout is reported, and Using then
                        ' releases the process handle.
                        p.Kill()
                        strError = "TiffAppendの処理がタイムアウトしました。"
                        Return False
                    End If
                End If
            End Using
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Removes each item's backing file, or its folder for multipage items, from the work folder,
    ''' then empties the list and resets the view. An exception stops the loop before the list is
    ''' cleared, so the remaining items stay listed.
    ''' </summary>
    Private Sub btnAllDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDelete.Click
        Try
            For Each item As ListViewItem In lstWorkTiff.Items
                Dim td As clsThumbnailImage = CType(item.Tag, clsThumbnailImage)
                If td.bolMulti = True Then
                    DeleteFolderForce(strWorkFolder & "\" & td.strFileName)
                Else
                    DeleteFileForce(strWorkFolder & "\" & td.strFileName)
                End If
            Next

            lstWorkTiff.Items.Clear()
            ClearList()

        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Blanks the list's Tag, switches the thumbnail view with ThumbnailView(False, 500), and
    ''' refreshes the property panel through ViewProperty.
    ''' </summary>
    Private Sub ClearList()
        Try
            lstWorkTiff.Tag = ""

            ' サムネイル切り替え
            ThumbnailView(False, 500)

            ' When "TIF" is a supported type nothing is cleared here. The PDF viewer and its
            ' thumbnails are cleared only when "PDF" is listed without "TIF".
            If lstSupportFileType.Contains("TIF") = True Then
            ElseIf lstSupportFileType.Contains("PDF") = True Then
                pdfViewer.Image = Nothing
                pdfThumbnail.Items.Clear()
            End If
            ViewProperty()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The add, scan, move and delete buttons are disabled whatever the argument is; only the three
    ''' thumbnail size options follow bolOption.
    ''' </summary>
    Public Sub SetPageViewBtnDisable(bolOption As Boolean)
        Try
            SetBtnEnable(btnAddThumbnailFile, False)
            SetBtnEnable(btnScanThumbnailFile, False)
            SetBtnEnable(btnThumbnailTop, False)
            SetBtnEnable(btnThumbnailUp, False)
            SetBtnEnable(btnThumbnailDown, False)
            SetBtnEnable(btnThumbnailLast, False)

            optThumbnailLarge.Enabled = bolOption
            optThumbnailMedium.Enabled = bolOption
            optThumbnailSmall.Enabled = bolOption

            SetBtnEnable(btnThumbnailDelete, False)


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Always lists the scan devices first, so a device-list failure returns False before any
    ''' folder is made. With bolScan False that check is all it does. With True, it creates a folder
    ''' named "_scan_" plus yyyyMMdd_HHmmss under the work folder and passes ScanExecute a base path
    ''' of HHmmss plus "scan" inside it.
    ''' </summary>
    Private Function ScanTif(bolScan As Boolean, ByRef strFolderPath As String, ByRef strError As String) As Boolean

        Dim clsScan As clsIK9Scan = Nothing

        Try

            ' Reset first so that the caller sees an empty path if anything fails before the
            ' folder exists.
            strFolderPath = ""
            clsScan = New clsIK9Scan(Me, AxIK9)
            Dim lstDevice As List(Of String) = Nothing
            If clsScan.GetScanDeviceList(lstDevice, strError) = False Then Return False

            If bolScan = True Then

                strFolderPath = strWorkFolder & "\_scan_" & Now.ToString("yyyyMMdd_HHmmss")

                If System.IO.Directory.Exists(strFolderPath) Then
                    modWorkTiffCommon.DeleteFolderForce(strFolderPath)
                End If
                IO.Directory.CreateDirectory(strFolderPath)

                Dim strSavePath As String = strFolderPath & "\" & Now.ToString("HHmmss") & "scan"

                ' The cursor goes back to default before ScanExecute, so the wait cursor is not
                ' shown while scanning.
                Cursor = Cursors.Default

                If clsScan.ScanExecute("", strSavePath, strError) = False Then Return False

            End If

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            ' Only the reference is dropped; no dispose call is made on the scanner wrapper.
            clsScan = Nothing
        End Try

    End Function
    ''' <summary>
    ''' The thumbnail edge length follows the checked size option, and Small is the fallback when
    ''' neither Large nor Medium is checked.
    ''' </summary>
    Private Sub btnAddThumbnailFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddThumbnailFile.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "TIF Files|*.tif;*.tiff"
            ofd.Multiselect = True
            ofd.ShowDialog()
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            Dim strFile As String = ofd.FileName
            ' Cancelling the dialog leaves FileName empty; Exit Sub still runs the Finally, which
            ' restores the cursor.
            If strFile = "" Then Exit Sub

            Dim lstFiles As List(Of String) = ofd.FileNames.ToList
            If optThumbnailLarge.Checked = True Then
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
            ElseIf optThumbnailMedium.Checked = True Then
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
            Else
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Every file in the scan folder is added. The folder is then deleted right after
    ''' AddFilesThumbnail returns, so that call is the only point where the scanned files are taken
    ''' in.
    ''' </summary>
    Private Sub btnScanThumbnailFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanThumbnailFile.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim strFolderPath As String = ""
            Dim strError As String = ""

            If ScanTif(True, strFolderPath, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Critical, Application.ProductName)
                Exit Sub
            End If

            If strFolderPath = "" Then Exit Sub

            Dim lstFiles As List(Of String) = Directory.GetFiles(strFolderPath).ToList
            If optThumbnailLarge.Checked = True Then
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
            ElseIf optThumbnailMedium.Checked = True Then
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
            Else
                AddFilesThumbnail(Me, lstFiles, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
            End If

            DeleteFolderForce(strFolderPath)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnThumbnailDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThumbnailDelete.Click
        Try
            Dim lstDelete As List(Of String) = Nothing
            Dim strError As String = ""
            ' DeleteThumbnailFile fills lstDelete. If it leaves the list Nothing, the For Each
            ' below throws and the Catch shows the message.
            DeleteThumbnailFile(Me, lstDelete, strError)

            For Each strF As String In lstDelete
                ' Each returned path goes back through AddFileList with the key titles, and the
                ' strError it sets is not examined.
                modWorkTiffFileList.AddFileList(Me, strF, strError, False, lstKeyTitle, Nothing, Nothing, "")
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the new label, adds the mode's extension, renames the file or page folder on disk,
    ''' then updates the item and the bitmap cache itself. Messages are stored and shown by
    ''' TimerNameEditMsg instead of inside this event.
    ''' </summary>
    Private Sub lstWorkTiff_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstWorkTiff.AfterLabelEdit
        Try

            ' WinForms passes Nothing when the user cancels the edit, so nothing is renamed.
            If e.Label Is Nothing Then Exit Sub

            ' ファイル名チェック
            Dim strMsg As String = ""
            If CheckFileName(e.Label, "ファイル名", strMsg) = False Then
                strNameEditMsg = strMsg
                TimerNameEditMsg.Enabled = True
                e.CancelEdit = True
                Exit Sub
            End If

            Dim strFile As String = ""
            Dim strCheckLabel As String = e.Label.ToUpper
            If lblPdf.Visible = False Then
                ' In TIFF mode "Scan01" becomes "Scan01.tif", while "a.TIFF" is kept as typed
                ' because the check is made on the upper-cased text.
                If strCheckLabel.EndsWith(".TIF") = True _
                 OrElse strCheckLabel.EndsWith(".TIFF") = True Then
                    strFile = e.Label
                Else
                    strFile = e.Label & ".tif"
                End If
            Else
                If strCheckLabel.EndsWith(".PDF") Then
                    strFile = e.Label
                Else
                    strFile = e.Label & ".pdf"
                End If
            End If

            Dim td As clsThumbnailImage = CType(lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
            ' The comparison is case-sensitive, and an unchanged name leaves both the disk and the
            ' list untouched.
            If td.strFileName = strFile Then
                e.CancelEdit = True
                Exit Sub
            End If

            Dim strRenamePath As String = strWorkFolder & "\" & strFile
            ' Both kinds are checked because multipage items are folders that share the work
            ' folder's namespace with single files.
            If System.IO.File.Exists(strRenamePath) = True _
                OrElse System.IO.Directory.Exists(strRenamePath) = True Then

                strNameEditMsg = "同名のファイル名が存在します。変更できません。"
                TimerNameEditMsg.Enabled = True
                e.CancelEdit = True
                Exit Sub
            End If

            Dim strFromPath As String = strWorkFolder & "\" & td.strFileName

            Dim strMoveFile As String = ""
            If td.bolMulti = False Then
                ' 単一TIF
                System.IO.File.Move(strFromPath, strRenamePath)
                strMoveFile = strRenamePath
            Else
                System.IO.Directory.Move(strFromPath, strRenamePath)
                ' For a multipage item, the item's Name points at the first page file "1.tif"
                ' inside the renamed folder.
                strMoveFile = strRenamePath & "\1.tif"
            End If

            td.strFileName = strFile
            lstWorkTiff.SelectedItems(0).Name = strMoveFile
            lstWorkTiff.SelectedItems(0).Text = strFile
            lstWorkTiff.SelectedItems(0).Tag = td

            ' Receives the item's old path and its new Name path, so that the cached bitmap
            ' follows the renamed file.
            dicFileBitmapMove(strFromPath, strMoveFile)

            lstViewRefresh()

            ' Text was already set with the added extension. Cancelling stops the ListView from
            ' then overwriting it with the raw label.
            e.CancelEdit = True

            Exit Sub

        Catch ex As Exception
            ' A failed move keeps the old name on screen and tells why, as the checks above do.
            strNameEditMsg = ex.Message
            TimerNameEditMsg.Enabled = True
            e.CancelEdit = True
        Finally
            ' LabelEdit is turned off on every exit, so each rename needs it set to True again
            ' first.
            lstWorkTiff.LabelEdit = False

        End Try

    End Sub

    Private Sub TimerNameEditMsg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerNameEditMsg.Tick
        Try
            ' Disabled first so that each stored message is shown only once.
            TimerNameEditMsg.Enabled = False
            If strNameEditMsg <> "" Then
                MsgBox(strNameEditMsg, MsgBoxStyle.Information, Application.ProductName)
                strNameEditMsg = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub optIk9Rect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIk9Rect.CheckedChanged
        Try

            ' Rectangle selection and image dragging are kept mutually exclusive.
            If optIk9Rect.Checked Then
                IK9.RectDraw = True
                IK9.MouseDragImage = False
            Else
                IK9.RectDraw = False
                IK9.MouseDragImage = True
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnIk9FitHeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIk9InitView.Click
        Try
            ' 画像全体がちょうどビューアに収まるような縮尺にする

            Dim dblWidthRate As Double = IK9.Width / IK9.ImageWidth
            Dim dblHeightRate As Double = IK9.Height / IK9.ImageHeight

            ' The smaller ratio fits both sides. For example, an 800x600 viewer with a 1600x900
            ' image gives 0.5 and 0.667, so the scale is 0.5.
            Dim dblFitRate As Double = dblWidthRate
            If dblHeightRate < dblWidthRate Then dblFitRate = dblHeightRate

            IK9.DispScaleX = dblFitRate
            IK9.DispScaleY = dblFitRate

            IK9.Display(ImageKit9Lib.DispModeConstants.DISP_ZOOM)

            SetScaleValue()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub IK9_MouseUpEvent(ByVal sender As Object, ByVal e As AxImageKit9Lib._IImageKitEvents_MouseUpEvent) Handles IK9.MouseUpEvent
        Try
            ' 選択範囲の中心が画像の中心に来るようにスクロールしてから、画像をビューアサイズに合わせて拡大

            Dim rcWidth As Integer = IK9.RectRight - IK9.RectLeft
            Dim rcHeight As Integer = IK9.RectBottom - IK9.RectTop

            ' A click without a drag leaves a zero-size rectangle and is ignored.
            If rcWidth <> 0 AndAlso rcHeight <> 0 Then

                IK9.DispCenterY = CInt((IK9.RectBottom + IK9.RectTop) / 2)
                IK9.DispCenterX = CInt((IK9.RectLeft + IK9.RectRight) / 2)

                Dim rateY As Double = Me.IK9.Size.Height / rcHeight    ' コントロール内に収まる倍率（高さ単位）
                Dim rateX As Double = Me.IK9.Size.Width / rcWidth      ' コントロール内に収まる倍率（幅単位）
                ' For example, an 800x600 control with a 200x100 selection gives rateX 4 and rateY
                ' 6, so the scale is 4.
                Dim rate As Double = Math.Min(rateX, rateY)         ' 小さいほうの倍率を取得

                IK9.DispScaleX = rate
                IK9.DispScaleY = rate

                ' 範囲をクリア
                IK9.RectLeft = 0
                IK9.RectTop = 0
                IK9.RectBottom = 0
                IK9.RectRight = 0

                IK9.DisplayImage()

                SetScaleValue()

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The slider holds the scale in percent, and CInt rounds, so 0.333 shows as 33. Only Maximum
    ''' is raised to fit; any exception from setting Value is absorbed by the empty Catch.
    ''' </summary>
    Public Sub SetScaleValue()
        Try
            Dim intScaleValue As Integer = CInt(IK9.DispScaleX * 100)
            If iK9Scale.Value <> intScaleValue Then
                If iK9Scale.Maximum < intScaleValue Then
                    iK9Scale.Maximum = intScaleValue
                End If
                iK9Scale.Value = intScaleValue
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub iK9Scale_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles iK9Scale.Scroll
        Try

            ' iK9Scaleは整数型
            ' IK9.DispScaleXは、0.25のような整数に切り捨てられない数値が取れる
            ' バー操作していないのにバーの値が変わることはない前提で動作させる

            If iK9Scale.Value <> IK9.DispScaleX * 100 Then
                ' A slider value of 150 gives a display scale of 1.5 on both axes.
                Dim dblScale As Double = iK9Scale.Value / 100.0
                IK9.DispScaleX = dblScale
                IK9.DispScaleY = dblScale
                IK9.DisplayImage()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnIk9Before_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIk9Before.Click
        Try

            Me.Cursor = Cursors.WaitCursor
            ' The 0 and the mode are passed through to ViewIk9Image, which moves to the previous
            ' page.
            ViewIk9Image(Me, 0, numViewMode.BeforePage)

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnIk9Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIk9Next.Click
        Try

            Me.Cursor = Cursors.WaitCursor
            ' The same call with NextPage moves forward one page.
            ViewIk9Image(Me, 0, numViewMode.NextPage)

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected item's values from index 1 onward into every other item and leaves index
    ''' 0 alone, as the prompt excludes the file name. Value i is shown in sub item i+1, so value 2
    ''' appears in SubItems(3) when that column exists. A target with fewer values throws, and the
    ''' empty Catch stops the copy there.
    ''' </summary>
    Private Sub btnPropertyAllFile_Click(sender As Object, e As EventArgs) Handles btnPropertyAllFile.Click
        Try

            If Not ChkHasp() Then Exit Sub

            If lstWorkTiff.Items.Count = 0 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count <> 1 Then Exit Sub
            If MsgBox("登録後のファイル名以外の入力した属性値をすべてのファイルに対して設定します。よろしいですか？", _
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim lstMsgLoad As ListViewItem = lstWorkTiff.SelectedItems(0)
            Dim td As clsThumbnailImage = CType(lstMsgLoad.Tag, clsThumbnailImage)
            Dim lstVal As List(Of String) = td.lstValue

            For Each lstMember As ListViewItem In lstWorkTiff.Items
                If lstMember.Selected = True Then Continue For
                Dim tdItem As clsThumbnailImage = CType(lstMember.Tag, clsThumbnailImage)

                For i As Integer = 1 To lstVal.Count - 1
                    tdItem.lstValue(i) = lstVal(i)
                    If lstMember.SubItems.Count > i + 1 Then
                        lstMember.SubItems(i + 1).Text = tdItem.lstValue(i)
                    End If
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub

End Class
