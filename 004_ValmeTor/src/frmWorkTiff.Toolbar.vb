' Handles the work form's toolbar buttons. They load TIFF, PDF, scanned or CSV input into the
' list, edit the key-title pattern, switch the list view, delete and restore files, group and
' split files, rename files and reorder rows. Every handler that loads or edits data calls ChkHasp
' first. The delete, group, view and move handlers do not. Most of the work is passed to shared
' helpers that receive this form as Me and share its state: lstWorkTiff, lstKeyTitle,
' lstNamePattern and the grid's DataSet. After a load, SelectTopFile runs before lstViewRefresh.
' Errors are caught in each handler and shown in a message box instead of being passed up.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Security.AccessControl
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.PdfRasterization
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Shell
Imports Hasp


Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

#Region "ファイル編集ボタンが押されたとき"
    ''' <summary>
    ''' タイプデータ編集ボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolPatternEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolPatternEdit.Click

        Try
            ' ChkHasp shows its own message when no license is found, so the handler only needs to
            ' exit here.
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            ' An open property list window is closed before the modal pattern editor opens. A
            ' window that exists but is hidden is left as it is.
            If frmPropList Is Nothing = False Then
                If frmPropList.Visible = True Then frmPropList.Close()
            End If

            ' The editor gets the current key titles, the name pattern and the bolImportSetting
            ' flag. The form keeps its own lists until the editor reports success.
            Dim frmPatternEdit As New frmNamePatternEdit(lstKeyTitle, lstNamePattern,
                                                         bolImportSetting)
            frmPatternEdit.ShowDialog()

            ' The edited lists are taken over only when the editor sets bolResult. Otherwise the
            ' list, the grid and the settings file stay unchanged and the dialog is simply
            ' disposed.
            If frmPatternEdit.bolResult = True Then
                lstKeyTitle = frmPatternEdit.lstKeyTitle
                lstNamePattern = frmPatternEdit.lstNamePattern

                '除去項目を空白にしてグリッドをクリア
                Dim wordClear As New List(Of String)
                ' Builds one empty string per key title so that each item's value list stays
                ' index-aligned with lstKeyTitle. For example, three titles give {"", "", ""}.
                For i As Integer = 0 To lstKeyTitle.Count - 1
                    wordClear.Add("")
                Next

                '変換されているアイテムをクリア
                For Each mItem As ListViewItem In lstWorkTiff.Items
                    Dim iIm As clsThumbnailImage = CType(mItem.Tag, clsThumbnailImage)

                    ' Each item gets a new list filled from the array, so no two items share one
                    ' value list. Any values entered under the old titles are dropped.
                    iIm.lstValue = New List(Of String)
                    iIm.lstValue.AddRange(wordClear.ToArray)
                    ' The second column holds the converted name, which no longer matches the new
                    ' pattern.
                    mItem.SubItems(1).Text = ""
                Next
                ' The grid is rebuilt with one row per key title, in title order. lstYesNoIndex is
                ' cleared first so that it holds only indexes of the new rows.
                Dim dataTable As DataTable = DataSet.Tables(0)
                dataTable.Rows.Clear()
                lstYesNoIndex.Clear()

                For Each iKey As clsKeyTitle In lstKeyTitle
                    Dim dataRow As DataRow = dataTable.Rows.Add

                    dataRow("clmTitle") = iKey.strTitle
                    ' Rows.Count - 1 is the index of the row just added. For example, titles
                    ' [text, yes/no, text] leave lstYesNoIndex = {1}.
                    If iKey.intType = clsKeyTitle.numDataType.TYPE_YESNO Then lstYesNoIndex.Add(dataTable.Rows.Count - 1)
                Next
                ' Clears the active cell so the grid does not keep a reference to a cell whose row
                ' was removed.
                grdWord.ActiveCell = Nothing

                If lstWorkTiff.SelectedItems.Count = 1 Then lstWorkTiff.SelectedItems(0).SubItems(1).Text = ""
                If lstWorkTiff.Items.Count > 0 Then lstWorkTiff.Items(0).Selected = True

                Dim strMsg As String = ""
                ' The new titles and pattern are saved with an empty first argument. If the save
                ' fails, the user is told, but the in-memory edits stay in effect.
                If WriteCommanfFile("", lstKeyTitle, lstNamePattern, strMsg) = False Then
                    MsgBox("編集内容を設定ファイルに保存できませんでした。" & vbNewLine & strMsg, MsgBoxStyle.Critical, Application.ProductName)
                End If

                '一括選択を解除
                For Each iItem As ListViewItem In lstWorkTiff.SelectedItems
                    iItem.Selected = False
                Next

                If lstWorkTiff.Items.Count > 0 Then lstWorkTiff.Items(0).Selected = True
            End If

            ' Disposal is reached only when nothing above throws; an error is shown instead.
            frmPatternEdit.Dispose()
            frmPatternEdit = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub
#End Region

#Region "ファイルをオープンするボタンが押されたとき（ツールバー）"
    ''' <summary>
    ''' ファイルをオープンするボタンが押されたとき（フォルダ指定）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolOpenFolder.Click

        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            'フォルダブラウザーを表示
            Dim foldDialog As New FolderBrowserDialog
            ' The folder dialog starts at the input path stored in the settings.
            foldDialog.SelectedPath = My.Settings.InPath
            ' Cancelling returns before the wait cursor is set, so nothing is loaded.
            If foldDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Repaints the form where the dialog was before the slow load begins.
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            Dim strPath As String = foldDialog.SelectedPath
            If strPath = "" Then Exit Sub

            ' OpenFolder loads the folder's files into this form using the current key titles.
            OpenFolder(Me, strPath, lstKeyTitle)

            ' The top file is selected before the list is refreshed. The load handlers below use
            ' the same order.
            SelectTopFile()
            lstViewRefresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            ' Finally resets the cursor on every exit, including the early Exit Sub lines inside
            ' the Try.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ファイルをオープンするボタンが押されたとき(ファイル指定）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolOpenFile.Click

        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            'ファイル選択ダイアログを表示
            Dim fDialog As New OpenFileDialog
            ' Starts in the folder of the last file opened here, or in My Documents when no folder
            ' has been stored yet.
            If My.Settings.OpenFolderPath = "" Then
                fDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Else
                fDialog.InitialDirectory = My.Settings.OpenFolderPath
            End If
            ' TIF takes precedence when both types are supported. If neither is in
            ' lstSupportFileType, no filter is set.
            If lstSupportFileType.Contains("TIF") = True Then
                fDialog.Filter = "TIF Files|*.tif;*.tiff"
            ElseIf lstSupportFileType.Contains("PDF") = True Then
                fDialog.Filter = "PDF Files|*.pdf"
            End If
            fDialog.Multiselect = True

            ' The dialog result is ignored. On cancel FileNames is empty, so the loop does nothing
            ' and File.Exists on the empty FileName is False.
            fDialog.ShowDialog()
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            ' One repFlg is shared by every selected file. If OpenWorkFile leaves it at Cancel,
            ' the remaining files are skipped. Files opened before that stay in the list.
            Dim repFlg As MsgBoxResult = MsgBoxResult.No
            For Each strFilePath As String In fDialog.FileNames
                OpenWorkFile(Me, strFilePath, lstKeyTitle, repFlg)
                If repFlg = MsgBoxResult.Cancel Then Exit For
            Next

            ' Remembers the folder of FileName, the first selected file, only when it exists, and
            ' saves the setting right away.
            If File.Exists(fDialog.FileName) = True Then
                My.Settings.OpenFolderPath = IO.Path.GetDirectoryName(fDialog.FileName)
                My.Settings.Save()
            End If

            SelectTopFile()
            lstViewRefresh()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' =ァイルをスキャンするボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolOpenScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolOpenScan.Click

        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            ' The wait cursor covers the scan. Finally restores it even when the scan fails and
            ' the handler exits early.
            Me.Cursor = Cursors.WaitCursor

            Dim strOutFolder As String = ""
            Dim strMsg As String = ""
            ' ScanTif returns False on failure with the reason in strMsg. On success it can still
            ' return an empty output folder.
            If ScanTif(True, strOutFolder, strMsg) = False Then
                MsgBox(strMsg, MsgBoxStyle.Critical, Application.ProductName)
                Exit Sub
            End If
            ' An empty output folder means no scan result, so the handler ends without a message.
            If strOutFolder = "" Then Exit Sub

            ' The scanned folder is loaded the same way as a folder the user picks. SelectTopFile
            ' runs while the files still exist.
            OpenFolder(Me, strOutFolder, lstKeyTitle)

            SelectTopFile()

            ' The scan output folder is removed only after it has been loaded into the list.
            DeleteFolderForce(strOutFolder)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "CSVファイルをオープンするボタンが押されたとき"
    ''' <summary>
    ''' CSVﾌｧｲﾙを一括読込するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolGetCsvList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolGetCsvList.Click

        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            Me.Cursor = Cursors.WaitCursor

            Dim fDialog As New OpenFileDialog
            ' The CSV dialog starts in the output path from the settings.
            fDialog.InitialDirectory = My.Settings.OutPath
            fDialog.Filter = "Csv Files|*.csv"
            fDialog.ShowDialog()
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            Dim strOpenFile As String = fDialog.FileName
            ' A cancelled dialog leaves FileName empty, so nothing is read.
            If strOpenFile = "" Then Exit Sub

            Dim cannotSpecOrder As Boolean
            Dim strMsg As String = ""
            ' On failure, cannotSpecOrder separates a mismatch between the CSV's attribute
            ' definitions and the current key titles from any other failure, which is reported
            ' with strMsg.
            If ReadCsvListFile(strOpenFile, cannotSpecOrder, strMsg) = False Then
                If cannotSpecOrder = True Then
                    Dim strDispMsg As String = "属性項目の定義が一致していません。" & vbNewLine & vbNewLine
                    strDispMsg += "対応する属性項目ファイルをインポートしてから、再度、一括読込を行ってください。" & vbNewLine
                    ' The warning that work will be cleared is added only when the list already
                    ' has items.
                    If lstWorkTiff.Items.Count > 0 Then
                        strDispMsg += "属性項目ファイルをインポートする場合は、作業中の登録ファイル名、属性情報はすべてクリアされます。" & vbNewLine
                    End If
                    strDispMsg += vbNewLine & "属性項目ファイルをインポートしますか？" & vbNewLine

                    ' DefaultButton2 makes No the default answer. The CSV is not read again after
                    ' the import, so the user has to run the bulk read a second time.
                    If MsgBox(strDispMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Yes Then
                        ' PerformClick raises tolTitleInfo's Click synchronously, so
                        ' bolImportSetting is True only while that handler runs and is False again
                        ' afterwards.
                        bolImportSetting = True
                        tolTitleInfo.PerformClick()
                        bolImportSetting = False
                    End If
                Else
                    MsgBox(strMsg, MsgBoxStyle.Information, Application.ProductName)
                End If
            Else
                ' The list is refreshed only after a successful read. Failure paths leave it as it
                ' was.
                SelectTopFile()
                lstViewRefresh()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' CSVﾌｧｲﾙを個別読込するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolGetCsvOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolGetCsvOne.Click

        ' Set when at least one file is read successfully, so the list is refreshed only if
        ' something changed.
        Dim bolChanged As Boolean = False
        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            Me.Cursor = Cursors.WaitCursor

            Dim fDialog As New OpenFileDialog
            fDialog.InitialDirectory = My.Settings.OutPath
            fDialog.Filter = "Csv Files|*.csv"
            fDialog.Multiselect = True
            fDialog.ShowDialog()
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            ' repFlg is shared across the selected files, in the same way as in the file-open
            ' handler.
            Dim repFlg As MsgBoxResult = MsgBoxResult.No
            ' Each CSV is handled on its own. A failed file shows its own message or import
            ' prompt, and the loop goes on to the next file.
            For Each strOpenFile As String In fDialog.FileNames
                Dim cannotSpecOrder As Boolean
                Dim strMsg As String = ""
                If ReadCsvOneFile(strOpenFile, cannotSpecOrder, strMsg, repFlg) = False Then
                    If cannotSpecOrder = True Then
                        Dim strDispMsg As String = "属性項目の定義が一致していません。" & vbNewLine & vbNewLine
                        strDispMsg += "対応する属性項目ファイルをインポートしてから、再度、個別読込を行ってください。" & vbNewLine
                        If lstWorkTiff.Items.Count > 0 Then
                            strDispMsg += "属性項目ファイルをインポートする場合は、作業中の登録ファイル名、属性情報はすべてクリアされます。" & vbNewLine
                        End If
                        strDispMsg += vbNewLine & "属性項目ファイルをインポートしますか？" & vbNewLine

                        If MsgBox(strDispMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Yes Then
                            bolImportSetting = True
                            tolTitleInfo.PerformClick()
                            bolImportSetting = False
                        End If
                    Else
                        MsgBox(strMsg, MsgBoxStyle.Information, Application.ProductName)
                    End If
                Else
                    ' Cancel is checked only after a successful read, and it stops the remaining
                    ' files.
                    If repFlg = MsgBoxResult.Cancel Then Exit For
                    bolChanged = True
                End If
            Next

            If bolChanged = True Then
                SelectTopFile()
                lstViewRefresh()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "サムネイルビューのタイプが選択されたとき"


    ''' <summary>
    ''' サムネイルビューのタイプが選択されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolSelectViewType_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolSelectViewType.ButtonClick

        lstWorkTiff.Focus()

        ' The main part of the split button applies the current mode stored in numListView again.
        ' Each thumbnail size is used for both width and height.
        Select Case numListView
            Case numListViewType.ThumbnailLarge
                ViewThumbnailList(Me, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE, numListViewType.ThumbnailLarge)
            Case numListViewType.ThumbnailMedium
                ViewThumbnailList(Me, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM, numListViewType.ThumbnailMedium)
            Case numListViewType.thumbnailSmall
                ViewThumbnailList(Me, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL, numListViewType.thumbnailSmall)
            Case numListViewType.List
                ViewFileList(Me)
        End Select
    End Sub

    ''' <summary>
    ''' リストビューへ表示方法を変更するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolListView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tolListView.Click

        lstWorkTiff.Focus()
        ' Switches to the plain file list. No license check is made for view changes.
        ViewFileList(Me)
    End Sub


    ''' <summary>
    ''' サムネイル（大）へ表示方法を変更するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolThumbnailLarge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolThumbnailLarge.Click

        lstWorkTiff.Focus()
        ViewThumbnailList(Me, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE, numListViewType.ThumbnailLarge)
    End Sub

    ''' <summary>
    ''' サムネイル（中）へ表示方法を変更するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolThumbnailMedium_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolThumbnailMedium.Click

        lstWorkTiff.Focus()
        ViewThumbnailList(Me, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM, numListViewType.ThumbnailMedium)
    End Sub

    ''' <summary>
    ''' サムネイル（小）へ表示方法を変更するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolThumbnailSmall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolThumbnailSmall.Click

        lstWorkTiff.Focus()
        ViewThumbnailList(Me, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL, numListViewType.thumbnailSmall)
    End Sub

#End Region

#Region "ファイルを削除するボタンが押されたとき"
    ''' <summary>
    ''' ファイル削除するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolDelete.Click

        Try
            lstWorkTiff.Focus()
            ' At least one selected file is required. FileDelete works on the current selection of
            ' this form.
            If lstWorkTiff.SelectedItems.Count < 1 Then
                MsgBox("ファイルを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            FileDelete(Me)
            ' After deletion, the thumbnail view and both preview panes are reset, so neither
            ' keeps showing a removed file.
            ThumbnailView(True, 0)
            ClearTiffImage(Me)
            ClearIk9Image(Me)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' 削除を元に戻すボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolUndoDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolUndoDelete.Click

        ' Undo is offered once. This handler disables the button and does not enable it again.
        UndoFileDelete(Me)
        tolUndoDelete.Enabled = False
    End Sub

#End Region

#Region "束ねる・解除するボタンが押されたとき"
    ''' <summary>
    ''' 束ねるボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolAllGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolAllGroup.Click

        Try
            lstWorkTiff.Focus()

            ' Grouping all files needs at least two items in the list.
            If lstWorkTiff.Items.Count < 2 Then
                MsgBox("束ねるファイルが２つ以上必要です。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            Dim intTif1 As Integer = 0
            Dim intTif2 As Integer = 0
            Dim intPdf As Integer = 0
            ' Counts the items by type. Anything that is not Tif or NextTiff is counted in intPdf.
            For Each iItem As ListViewItem In lstWorkTiff.Items
                Dim iImage As clsThumbnailImage = CType(iItem.Tag, clsThumbnailImage)

                Select Case iImage.FileType
                    Case clsThumbnailImage.numFileType.Tif
                        intTif1 += 1
                    Case clsThumbnailImage.numFileType.NextTiff
                        intTif2 += 1
                    Case Else
                        intPdf += 1
                End Select
            Next

            ' (intPdf <= 0) = False means intPdf > 0. The second test is True only when both TIFF
            ' kinds are present. So 3 Tif items pass, 2 Tif + 1 NextTiff fail, and any item
            ' counted in intPdf fails.
            If intPdf <= 0 = False OrElse (intTif1 <= 0 OrElse intTif2 <= 0) = False Then
                MsgBox("ファイルの種類が異なるためすべてのファイルを束ねることはできません。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            ' True groups every item in the list. The handler below passes False for the selection
            ' only.
            SetGroup(Me, True)

            lstViewRefresh()
            ' The list is refreshed before the thumbnail view is rebuilt from index 0.
            ThumbnailView(True, 0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' 束ねるボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolSetGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolSetGroup.Click

        Try
            lstWorkTiff.Focus()

            ' Needs two or more selected files. Only the selection is counted and checked.
            If lstWorkTiff.SelectedItems.Count < 2 Then
                MsgBox("２つ以上のファイルを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            Dim intTif1 As Integer = 0
            Dim intTif2 As Integer = 0
            Dim intPdf As Integer = 0
            For Each iItem As ListViewItem In lstWorkTiff.SelectedItems
                Dim iImage As clsThumbnailImage = CType(iItem.Tag, clsThumbnailImage)

                Select Case iImage.FileType
                    Case clsThumbnailImage.numFileType.Tif
                        intTif1 += 1
                    Case clsThumbnailImage.numFileType.NextTiff
                        intTif2 += 1
                    Case Else
                        intPdf += 1
                End Select
            Next

            ' Same test as for grouping all files, applied to the selection: an item counted in
            ' intPdf, or a mix of Tif and NextTiff, rejects the grouping.
            If intPdf <= 0 = False OrElse (intTif1 <= 0 OrElse intTif2 <= 0) = False Then
                MsgBox("同じ種類のファイルを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            SetGroup(Me, False)

            lstViewRefresh()
            ThumbnailView(True, 0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' 分解するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolClearGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolClearGroup.Click

        Try
            lstWorkTiff.Focus()

            ' Exactly one selected item is required, and that item's bolMulti must be set.
            If lstWorkTiff.SelectedItems.Count <> 1 Then
                MsgBox("分割するマルチファイルを1個選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            Dim iItem As ListViewItem = lstWorkTiff.SelectedItems(0)
            Dim iTiff As clsThumbnailImage = CType(iItem.Tag, clsThumbnailImage)
            If iTiff.bolMulti = False Then
                MsgBox("分割するマルチファイルを1個選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            ' ClearGroup splits the selected multi-file. It receives the key titles, which it uses
            ' for the new items.
            ClearGroup(Me, lstKeyTitle)

            lstViewRefresh()
            ThumbnailView(True, 0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "ファイル名をバッチ処理で変更するボタンが押されたとき"
    ''' <summary>
    ''' ファイル名をバッチ処理で変更するボタンが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolRename.Click

        Try
            If ChkHasp() = False Then Exit Sub

            lstWorkTiff.Focus()

            ' The rename dialog is opened only with exactly one file selected. frmRename gets this
            ' form and works on it directly.
            If lstWorkTiff.SelectedItems.Count <> 1 Then
                MsgBox("１個のファイルを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If

            Dim frmNameChange As New frmRename(Me)
            ' Modal. The dialog is disposed as soon as it closes.
            frmNameChange.ShowDialog()
            frmNameChange.Dispose()
            frmNameChange = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル名をバッチ処理で変更するボタンが押されたとき（元に戻す）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolUndoName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolUndoName.Click

        lstWorkTiff.Focus()
        ' The rename is undone once, then the button is disabled here.
        UndoDocName()
        tolUndoName.Enabled = False
    End Sub

#End Region

#Region "上へ・下へボタンが押された時"
    ''' <summary>
    ''' リストの上へ押された時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolUpList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolUpList.Click

        Try
            lstWorkTiff.Focus()

            ' SelectedItems is in index order, so the upper rows move first. For example, a
            ' selection at {2, 3} moves to {1, 2}.
            For Each iItem As ListViewItem In lstWorkTiff.SelectedItems
                Dim index As Integer = iItem.Index
                ' When the first selected row is already at the top, nothing moves, so the rows
                ' keep their order relative to each other.
                If index <= 0 Then Exit For

                ' Rows are not moved. Their Text, SubItems(1), ImageKey, Tag and Name (the
                ' thumbnail key) are swapped, and the selection is moved by hand. Any other column
                ' stays at its position.
                Dim text = lstWorkTiff.Items(index - 1).Text
                Dim strName = lstWorkTiff.Items(index - 1).Name
                Dim twainNo = lstWorkTiff.Items(index - 1).SubItems(1).Text
                Dim iKey = lstWorkTiff.Items(index - 1).ImageKey
                Dim iTiff As clsThumbnailImage = CType(lstWorkTiff.Items(index - 1).Tag, clsThumbnailImage)

                lstWorkTiff.Items(index - 1).Text = iItem.Text
                lstWorkTiff.Items(index - 1).SubItems(1).Text = iItem.SubItems(1).Text
                lstWorkTiff.Items(index - 1).ImageKey = iItem.ImageKey
                lstWorkTiff.Items(index - 1).Tag = iItem.Tag
                lstWorkTiff.Items(index - 1).Name = iItem.Name
                ' The selection moves with the content to the upper row and is removed from the
                ' row it left.
                lstWorkTiff.Items(index - 1).Selected = True

                lstWorkTiff.Items(index).Text = text
                lstWorkTiff.Items(index).SubItems(1).Text = twainNo
                lstWorkTiff.Items(index).ImageKey = iKey
                lstWorkTiff.Items(index).Tag = iTiff
                lstWorkTiff.Items(index).Name = strName
                lstWorkTiff.Items(index).Selected = False
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' リストの下へ押された時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolDownList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolDownList.Click

        Try
            lstWorkTiff.Focus()

            ' Walks the selection from the bottom up, so each moved row goes into a slot the next
            ' row does not need. For example, with 4 rows, the selection {1, 2} moves 2 to 3
            ' first, then 1 to 2.
            For i As Integer = lstWorkTiff.SelectedItems.Count - 1 To 0 Step -1
                Dim iItem As ListViewItem = lstWorkTiff.SelectedItems(i)

                Dim index As Integer = iItem.Index
                ' When the last selected row is already at the bottom, the loop stops and no
                ' selected row moves.
                If index >= lstWorkTiff.Items.Count - 1 Then Exit For

                ' The lower row's fields are saved before being overwritten, so the swap does not
                ' lose them.
                Dim text = lstWorkTiff.Items(index + 1).Text
                Dim strName = lstWorkTiff.Items(index + 1).Name
                Dim twainNo = lstWorkTiff.Items(index + 1).SubItems(1).Text
                Dim iKey = lstWorkTiff.Items(index + 1).ImageKey
                Dim iTiff As clsThumbnailImage = CType(lstWorkTiff.Items(index + 1).Tag, clsThumbnailImage)

                lstWorkTiff.Items(index + 1).Text = iItem.Text
                lstWorkTiff.Items(index + 1).SubItems(1).Text = iItem.SubItems(1).Text
                lstWorkTiff.Items(index + 1).ImageKey = iItem.ImageKey
                lstWorkTiff.Items(index + 1).Tag = iItem.Tag
                lstWorkTiff.Items(index + 1).Name = iItem.Name
                ' The selection follows the moved content down one row.
                lstWorkTiff.Items(index + 1).Selected = True

                lstWorkTiff.Items(index).Text = text
                lstWorkTiff.Items(index).SubItems(1).Text = twainNo
                lstWorkTiff.Items(index).ImageKey = iKey
                lstWorkTiff.Items(index).Tag = iTiff
                lstWorkTiff.Items(index).Name = strName
                lstWorkTiff.Items(index).Selected = False
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#End Region

#Region "ライセンスの確認"
    ''' <summary>
    ''' ライセンスの確認（ドングル、またはライセンス適用済みのパスワード）
    ''' </summary>
    ''' <returns>ライセンスがあるときTrue</returns>
    ''' <remarks></remarks>
    Private Function ChkHasp() As Boolean

        Try
            ' Opens a session with the default feature and the vendor code. bolDongleStatus is
            ' rewritten on every check, whether it passes or fails.
            Dim haspKey As New Hasp.Hasp(HaspFeature.Default)
            bolDongleStatus = (haspKey.Login(strVendorCode) = HaspStatus.StatusOk)
            ' Without the dongle the activation button is offered.
            tolActivate.Visible = Not bolDongleStatus
            If bolDongleStatus = True Then
                ' On success the session is closed at once, so no dongle session stays open
                ' between checks.
                haspKey.Logout()
                Return True
            End If

            ' Without the dongle, a password applied in frmActivate is checked instead.
            Dim strPass As String = frmActivate.GetPassword()
            ' An empty stored password skips CheckPassword, and the check then fails with the
            ' license message.
            If strPass <> "" AndAlso ImageEntryFunc.CheckPassword(strPass) = True Then Return True

            MsgBox("ライセンスが見つかりません。", MsgBoxStyle.Exclamation, Application.ProductName)
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            Return False
        End Try
    End Function
#End Region

End Class
