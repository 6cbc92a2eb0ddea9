' Manages the list view of TIFF and PDF items in the work folder. It checks that the folder
' settings exist, then fills the list from the saved WorkFolder.info and from the TIFF/PDF files
' and folders found in the work path. It imports new files, splitting multi-page TIFFs into
' folders of numbered single-page files, and it merges, splits, deletes and restores items. Each
' list item carries a clsThumbnailImage in Tag and uses its file key as Name: the file itself, or
' the "\1.tif" inside a multi folder. dicFileBitmap holds one bitmap slot per key. Thumbnail views
' start a BackgroundWorker that fills those slots and reports each key back to the UI thread,
' which adds the image to imgWorkTiff. The grouping, delete, undo and refresh operations stop that
' worker first through CloseWorkTiffFileList.
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.IO
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Threading
Imports ImageKit9Lib

Module modWorkTiffFileList
    ''' <summary>
    ''' The worker for the current thumbnail pass. ViewWorkTiffFile replaces it with a new instance
    ''' each time, and it stays Nothing until the first thumbnail view, which is why callers test
    ''' for Nothing before reading IsBusy.
    ''' </summary>
    Private bgwWorkTiffFileList As BackgroundWorker
    ''' <summary>
    ''' Keyed by the same string stored as each ListViewItem.Name; a Nothing value means the worker
    ''' still has to make that thumbnail. InitList and CreateList recreate it empty, AddFileList,
    ''' UpdateFileList and dicFileBitmapMove add keys, and ViewWorkTiffFile drops keys whose file no
    ''' longer exists.
    ''' </summary>
    Private dicFileBitmap As Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' When non-empty, CreateList lists this folder instead of the path it is given, first runs
    ''' PrepareYotoFiles on it and also makes it the global work folder.
    ''' </summary>
    Public strReviseYotoPath As String
    ''' <summary>
    ''' Title-to-value pairs used only in that mode; pairs with an empty value are skipped and the
    ''' rest become starting values for key titles of the same name. It must not be Nothing while
    ''' strReviseYotoPath is set, because CreateList reads its Count.
    ''' </summary>
    Public dicReviseKeyword As Dictionary(Of String, String)

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダパス設定
    '------------------------------------------------------------------------------------------------------------
    Public Function SetWorkFoderlPath(ByVal frmTarget As frmWorkTiff) As Boolean
        ' Returns True only when CheckSetting passes, possibly after the user fills in the folder
        ' dialog, and the product-named subfolder of the work folder exists or has been created.
        Try
            ' The first failed check shows a welcome message and opens the folder dialog once; if
            ' the settings are still incomplete after that, the method returns False so the caller
            ' can stop instead of looping.
            If CheckSetting() = False Then
                Dim frmFolder As frmWorkFolder
                Dim strMsg As String = Application.ProductName & "をご利用いただきありがとうございます。" & vbCr & vbCr
                strMsg = strMsg & "最初に作業フォルダを作成する場所、CSV取込フォルダ、CSV出力先フォルダを設定する必要があります。"
                MsgBox(strMsg, MsgBoxStyle.Information, Application.ProductName)

                ' The dialog is disposed as soon as it closes; its result is read back from
                ' My.Settings through the second CheckSetting.
                frmFolder = New frmWorkFolder(True)
                frmFolder.ShowDialog()
                frmFolder.Dispose()
                frmFolder = Nothing

                If CheckSetting() = False Then
                    Return False
                End If
            End If

            ' Example: WorkFolder "D:\Data" with product name "App" gives "D:\Data\App".
            ' SetNewWorkFile, SetGroup, ClearGroup, UndoFileDelete and the WorkFolder.info code
            ' all build their paths on this global.
            strWorkFolder = My.Settings.WorkFolder & "\" & Application.ProductName
            If Directory.Exists(strWorkFolder) = False Then Directory.CreateDirectory(strWorkFolder)

            Return True

        Catch ex As Exception
            ' Any error, such as a folder that cannot be created, is shown and reported as False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The required settings depend on OutKobetsuSelect: 2 needs InPath and OutPath, 1 needs
    ''' InPath, OutPath and OutCsvName, and any other value needs OutPath and OutCsvName. WorkFolder
    ''' is required in every case, and an exception while reading the settings counts as not
    ''' configured.
    ''' </summary>
    Private Function CheckSetting() As Boolean
        Try
            If My.Settings.WorkFolder = "" Then Return False
            If My.Settings.OutKobetsuSelect = 2 Then
                If My.Settings.InPath = "" Then Return False
                If My.Settings.OutPath = "" Then Return False
            ElseIf My.Settings.OutKobetsuSelect = 1 Then
                If My.Settings.InPath = "" Then Return False
                If My.Settings.OutPath = "" Then Return False
                If My.Settings.OutCsvName = "" Then Return False
            Else
                If My.Settings.OutPath = "" Then Return False
                If My.Settings.OutCsvName = "" Then Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧画面終了
    '------------------------------------------------------------------------------------------------------------
    Public Sub CloseWorkTiffFileList()
        Try
            ' CancelAsync only raises a flag. IsBusy turns False only after the worker's
            ' completion has been processed on the UI thread, so the DoEvents in this loop is what
            ' lets it end. The 100 ms sleep keeps the wait from spinning. Every exception is
            ' swallowed so that closing never fails.
            If Not bgwWorkTiffFileList Is Nothing AndAlso bgwWorkTiffFileList.IsBusy = True Then
                bgwWorkTiffFileList.CancelAsync()
                Do
                    Thread.Sleep(100)
                    Application.DoEvents()
                    If bgwWorkTiffFileList.IsBusy = False Then Exit Do
                Loop
            End If
        Catch ex As Exception

        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧ファイル追加
    '------------------------------------------------------------------------------------------------------------
    Public Sub InitList(ByVal frmTarget As frmWorkTiff)
        Try
            ' Resets to the details view, empties the list and the bitmap dictionary, and restarts
            ' intFileListIndex at 0, the counter that AddFileList and UpdateList use for thumbnail
            ' indexes and image keys.
            frmTarget.lstWorkTiff.View = View.Details
            frmTarget.lstWorkTiff.Items.Clear()

            dicFileBitmap = New Dictionary(Of String, Bitmap)

            intFileListIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧リスト作成
    '------------------------------------------------------------------------------------------------------------
    Public Function CreateList(ByVal frmTarget As frmWorkTiff, ByVal strPath As String, ByVal lstKeyTitle As List(Of clsKeyTitle), _
                ByRef strError As String) As Boolean
        ' Rebuilds the list from scratch in three passes. First come the entries recorded in
        ' WorkFolder.info, in their saved order and with their saved values. Then come the
        ' subfolders of strPath, and then its files, whose names end in .TIF, .TIFF or .PDF and
        ' are not already named in WorkFolder.info. lstTitle and lstKeyword feed the second and
        ' third passes and are filled only when strReviseYotoPath is set; otherwise they stay
        ' empty, so every value starts from the key titles' defaults.
        Dim lstKeyword As New List(Of String)
        Dim lstTitle As New List(Of String)

        Try
            Dim strFileList As List(Of String)
            Dim strPageList As List(Of List(Of String))
            Dim bolFolderList As List(Of Boolean)
            Dim lstKeyTitleSetDefault As List(Of String)
            Dim strFileName As String
            Dim batchFolders() As String, batchFiles() As String
            Dim strFolder As String, strData As String, strExt As String
            Dim batchData As KeyValuePair(Of String, String)
            Dim strFolderName As String, strFileePath As String
            Dim strFileName2 As String, strExt2 As String

            ' Stays empty unless PrepareYotoFiles fills it; it is handed to AddFileList as
            ' strDefaultFileName.
            strFileName = ""
            If strReviseYotoPath <> "" Then
                Dim strReviseFileName As String = ""
                ' In this mode the TIFFs in the folder are turned into page folders before
                ' listing. The folder then becomes both the listing path and the global work
                ' folder, so ReadWorkInfo below reads that folder's own WorkFolder.info.
                If PrepareYotoFiles(frmTarget, strReviseYotoPath, strFileName, strError) = False Then Return False
                strWorkFolder = strReviseYotoPath
                strPath = strReviseYotoPath

                ' Only titles with a non-empty value are added, and both lists grow together. This
                ' keeps them the same length and index-aligned for AddFileList's IndexOf lookup.
                If dicReviseKeyword.Count > 0 Then
                    For Each batchData In dicReviseKeyword
                        If batchData.Value <> "" Then
                            lstTitle.Add(batchData.Key)
                            lstKeyword.Add(batchData.Value)
                        End If
                    Next
                End If


            End If

            frmTarget.lstWorkTiff.View = View.Details
            frmTarget.lstWorkTiff.Items.Clear()

            ' Items and cached bitmaps from any previous listing are discarded here; every key is
            ' added again by AddFileList below.
            dicFileBitmap = New Dictionary(Of String, Bitmap)
            intFileListIndex = 0

            ' The directory is read after PrepareYotoFiles has run, so the listing already shows
            ' the page folders it created.
            batchFolders = Directory.GetDirectories(strPath)
            batchFiles = Directory.GetFiles(strPath)

            strFileList = Nothing
            bolFolderList = Nothing
            lstKeyTitleSetDefault = Nothing
            strPageList = Nothing
            ' ReadWorkInfo returns parallel lists with one name, one multi flag and one value list
            ' per saved row; lstKeyTitleSetDefault holds the saved column titles and serves as
            ' lstTitle for these rows. When the info file is missing, the name list comes back
            ' empty, so this loop does nothing. Saved entries whose file or folder has gone are
            ' skipped.
            If ReadWorkInfo(strFileList, bolFolderList, lstKeyTitleSetDefault, strPageList) = True Then
                For idx As Integer = 0 To strFileList.Count - 1
                    strFileePath = strPath & "\" & strFileList(idx)
                    If bolFolderList(idx) = True Then
                        If Directory.Exists(strFileePath) = False Then Continue For
                    Else
                        If File.Exists(strFileePath) = False Then Continue For
                    End If
                    strExt = Path.GetExtension(strFileePath).ToUpper
                    AddFileList(frmTarget, strFileePath, strExt, bolFolderList(idx), lstKeyTitle, lstKeyTitleSetDefault, strPageList(idx), "")
                Next
            End If

            ' A folder is kept only when its own name ends in .TIF, .TIFF or .PDF, which is the
            ' form of a multi item: a folder named like the original file that holds numbered
            ' pages. Such folders are added with bolMult True.
            For Each strFolder In batchFolders
                strFolderName = System.IO.Path.GetFileName(strFolder)
                strExt = Path.GetExtension(strFolder).ToUpper
                If strExt <> ".TIF" AndAlso strExt <> ".TIFF" AndAlso strExt <> ".PDF" Then Continue For
                ' A name already restored from WorkFolder.info is skipped here, so it does not
                ' appear twice.
                If strFileList.Contains(strFolderName) = True Then Continue For
                AddFileList(frmTarget, strFolder, strExt, True, lstKeyTitle, lstTitle, lstKeyword, strFileName)
            Next

            ' Plain files become single items. The final order is the info entries, then the
            ' folders, then the files, each in the order the directory listing returns them.
            For Each strData In batchFiles
                strFileName2 = System.IO.Path.GetFileName(strData)
                strExt2 = Path.GetExtension(strData).ToUpper
                If strExt2 <> ".TIF" AndAlso strExt2 <> ".TIFF" AndAlso strExt2 <> ".PDF" Then Continue For
                If strFileList.Contains(strFileName2) = True Then Continue For
                AddFileList(frmTarget, strData, strExt2, False, lstKeyTitle, lstTitle, lstKeyword, strFileName)
            Next

            ' After a rebuild the view is reported as list mode, so SetViewTypeStatus ticks the
            ' list button; the top item is selected only once every item is in place.
            numListView = numListViewType.List
            SetViewTypeStatus(frmTarget)

            SelectTopFile()

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            lstKeyword = Nothing
            lstTitle = Nothing
        End Try


    End Function

    ''' <summary>
    ''' Allows at most one TIFF in strPath, counting folders and files with a TIFF extension
    ''' together: one folder "a.tif" plus one file "b.tif" fails at "b.tif". A single TIFF file is
    ''' split page by page into a temporary "_work_" folder; the original is then deleted and the
    ''' folder renamed to the file's name, so even a one-page TIFF becomes a multi item. strFileName
    ''' returns the name of that TIFF, or "newfile.tif" when there was none.
    ''' </summary>
    Private Function PrepareYotoFiles(ByVal frmTarget As frmWorkTiff, ByVal strPath As String, ByRef strFileName As String, ByRef strError As String) As Boolean
        Try
            Dim batchFolders() As String
            Dim batchFiles() As String
            Dim strFolder As String
            Dim strData As String
            Dim strPath1 As String
            Dim strExt As String

            Dim intFileNum As Integer

            batchFolders = Directory.GetDirectories(strPath)
            strFileName = ""

            intFileNum = 0
            For Each strFolder In batchFolders
                strExt = Path.GetExtension(strFolder).ToUpper
                ' PDFs and other files are ignored here; only TIFF extensions count toward the
                ' one-file limit.
                If strExt <> ".TIF" AndAlso strExt <> ".TIFF" Then Continue For

                If intFileNum > 0 Then
                    strError = "複数ファイルに対する処理はできません。"
                    Return False
                End If
                ' The counter is shared by the folder and file loops, so a folder found above
                ' already uses up the single allowed TIFF.
                intFileNum = intFileNum + 1

                If strFileName = "" Then
                    strFileName = System.IO.Path.GetFileName(strFolder)
                End If
            Next

            batchFiles = Directory.GetFiles(strPath)
            For Each strData In batchFiles
                strExt = System.IO.Path.GetExtension(strData).ToUpper
                If strExt <> ".TIF" AndAlso strExt <> ".TIFF" Then Continue For

                If intFileNum > 0 Then
                    strError = "複数ファイルに対する処理はできません。"
                    Return False
                End If
                intFileNum = intFileNum + 1

                If strFileName = "" Then
                    strFileName = System.IO.Path.GetFileName(strData)
                End If

                ' CreateDirectory does nothing if "_work_" already exists. An existing page file
                ' inside it makes the method fail instead of overwriting that file.
                strPath1 = strPath & "\_work_"
                Directory.CreateDirectory(strPath1)

                frmTarget.AxIK9.File.FileName = strData
                frmTarget.AxIK9.File.LoadPage = 0
                ' With LoadPage 0 set, GetImageFileType makes FileMaxPage give the page count that
                ' bounds the loop.
                frmTarget.AxIK9.File.GetImageFileType()
                For i As Integer = 0 To frmTarget.AxIK9.File.FileMaxPage - 1

                    ' FileName has to be set back to the source for every page, because the save
                    ' below leaves it pointing at the output file.
                    frmTarget.AxIK9.File.FileName = strData
                    frmTarget.AxIK9.File.LoadPage = i
                    If frmTarget.AxIK9.File.LoadFile() = False Then
                        strError = "画像ファイルの読み取り中にエラーが発生しました。"
                        Return False
                    End If
                    ' Pages are numbered from 1: index 0 is saved as "1.tif" and index 2 as
                    ' "3.tif", which matches the "\1.tif" key that AddFileList uses for multi
                    ' items.
                    frmTarget.AxIK9.File.FileName = strPath1 & "\" & (i + 1).ToString & ".tif"
                    If File.Exists(frmTarget.AxIK9.File.FileName) = False Then
                        If frmTarget.AxIK9.File.SaveFile(SaveFileConstants.PreferredTIFFFormat, frmTarget.AxIK9.ImageHandle) = False Then
                            strError = "画像ファイルの読み取り中にエラーが発生しました。"
                            Return False
                        End If
                    Else
                        strError = "作業フォルダに同名のファイルが存在するためコピーできません。" & vbNewLine & frmTarget.AxIK9.File.FileName
                        Return False
                    End If

                    ' Pumping messages between pages keeps the window responsive while a long file
                    ' is converted.
                    Application.DoEvents()
                Next

                ' The order matters: the source file must be gone before Directory.Move can give
                ' the folder that same name.
                DeleteFileForce(strData)
                Directory.Move(strPath1, strData)
            Next

            ' A folder with no TIFF at all gets an empty "newfile.tif" folder, so the listing that
            ' follows still shows one multi item.
            If strFileName = "" Then
                strFileName = "newfile.tif"
                Directory.CreateDirectory(strPath & "\" & strFileName)
            End If

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧ファイル追加
    '------------------------------------------------------------------------------------------------------------
    Public Sub AddFileList(ByVal frmTarget As frmWorkTiff, ByVal strPath As String, ByVal strExt As String, _
                ByVal bolMult As Boolean, ByVal lstKeyTitle As List(Of clsKeyTitle), ByVal lstTitle As List(Of String), _
                ByVal lstKeyword As List(Of String), ByVal strDefaultFileName As String)
        ' Appends one list item and its thumbnail record. The item's Name is the file key, which
        ' for a multi folder is the path of its "1.tif". Its image key selects the "multi" or
        ' "sngl" icon, and its Tag holds a clsThumbnailImage with the file name, type, page 1 and
        ' one value per key title. The key is registered in dicFileBitmap with no bitmap, so the
        ' next thumbnail pass builds it.
        Dim intType As clsThumbnailImage.numFileType = clsThumbnailImage.numFileType.None
        Dim imgItem As ListViewItem

        ' The counter is shared with UpdateList and reset by InitList, CreateList and
        ' ViewThumbnailList. Index therefore records the order in which items were added since the
        ' last reset.
        intFileListIndex = intFileListIndex + 1

        ' Any other extension leaves the type as None.
        Select Case strExt.ToUpper
            Case ".TIF", ".TIFF"
                intType = clsThumbnailImage.numFileType.Tif
            Case ".PDF"
                intType = clsThumbnailImage.numFileType.Pdf
        End Select

        Dim imgKey As String = ""
        Dim strKey As String = ""
        If bolMult Then
            strKey = strPath & "\1.tif"
            imgKey = "multi"
        Else
            strKey = strPath
            imgKey = "sngl"
        End If

        '------------------------------------------------------------------------------------------------------------
        '   サムネイル追加
        '------------------------------------------------------------------------------------------------------------
        Dim clsThumb As New clsThumbnailImage
        clsThumb.bolMulti = bolMult
        clsThumb.FileType = intType
        clsThumb.Index = intFileListIndex
        clsThumb.strFileName = Path.GetFileName(strPath)
        clsThumb.intPageNo = 1

        Dim hinban As String
        Dim strList As New List(Of String)     ' 一覧値
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' One value is built per key title, in lstKeyTitle order, so lstValue lines up with the
        ' columns SaveWorkInfo writes.
        For Each keyTitle As clsKeyTitle In lstKeyTitle
            hinban = ""
            ' The starting value comes from the caller's pair whose title matches. lstTitle may be
            ' Nothing, and then every value starts empty. lstKeyword must be at least as long as
            ' lstTitle, because the index found in one is used in the other.
            If Not lstTitle Is Nothing AndAlso lstTitle.Contains(keyTitle.strTitle) Then
                hinban = lstKeyword(lstTitle.IndexOf(keyTitle.strTitle))
            End If

            Dim intLength As Integer
            Dim strText As String = ""
            Dim strPattern As String = ""
            Dim strSample As String = ""
            ' When DataPattern yields a pattern, CheckPropertyString blanks a value that fails it.
            ' For the two string types with a positive length, the value is then cut to fit that
            ' many Shift_JIS bytes.
            If DataPattern(keyTitle, strText, intLength, strPattern, strSample) Then
                hinban = CheckPropertyString(hinban, strPattern)
                If keyTitle.intType = clsKeyTitle.numDataType.TYPE_STRING OrElse _
                        keyTitle.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF Then
                    If intLength > 0 Then
                        ' Characters are added one at a time while the encoded size still fits, so
                        ' no character is split. With intLength 5, "ABあい" (1+1+2+2 bytes) becomes
                        ' "ABあ", 4 bytes, because adding "い" would make 6.
                        If enc.GetByteCount(hinban) > intLength Then
                            Dim strWork As String = ""
                            For ix As Integer = 0 To hinban.Length - 1
                                If enc.GetByteCount(strWork & hinban(ix)) <= intLength Then
                                    strWork = strWork & hinban(ix)
                                Else
                                    Exit For
                                End If
                            Next
                            hinban = strWork
                        End If

                    End If
                End If
            End If

            ' An empty value falls back to the key title's preset defaults joined by commas, so
            ' {"A","B"} gives "A,B".
            If hinban = "" AndAlso Not keyTitle.lstPresetDefault Is Nothing Then
                Dim strWork As String = ""
                For Each batchWork As String In keyTitle.lstPresetDefault
                    If strWork <> "" Then strWork = strWork & ","
                    strWork = strWork & batchWork
                Next
                hinban = strWork
            End If

            ' TYPE_TODAY overrides everything above and always takes the current date as
            ' yyyy/MM/dd.
            If keyTitle.intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                Dim dtNow As DateTime = Now
                hinban = dtNow.ToString("yyyy/MM/dd")
            End If
            strList.Add(hinban)
        Next
        clsThumb.lstValue = strList

        ' Only the first value appears as a subitem in the details view; the full list stays in
        ' the Tag for SaveWorkInfo.
        imgItem = frmTarget.lstWorkTiff.Items.Add(System.IO.Path.GetFileName(strPath), imgKey)
        imgItem.Tag = clsThumb
        imgItem.Name = strKey
        If strList.Count > 0 Then
            imgItem.SubItems.Add(strList(0))
        End If
        ' A key that is already present has its bitmap cleared instead of raising a duplicate-key
        ' error, so a re-added path gets a fresh thumbnail.
        If dicFileBitmap.ContainsKey(strKey) Then
            dicFileBitmap(strKey) = Nothing
        Else
            dicFileBitmap.Add(strKey, Nothing)
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧ファイル更新
    '------------------------------------------------------------------------------------------------------------
    Public Sub UpdateFileList(ByVal frmTarget As frmWorkTiff, ByVal Index As Integer, ByVal strPath As String, ByVal strExt As String, _
                ByVal bolMult As Boolean)
        ' Repoints an existing item, found by list index, to a new path and multi flag, keeping
        ' its Tag object and values. SetGroup uses it so that the surviving item of a merge
        ' becomes a multi folder. Only the new key is added to dicFileBitmap; ViewWorkTiffFile
        ' later drops the old key once its file no longer exists.
        Dim intType As clsThumbnailImage.numFileType = clsThumbnailImage.numFileType.None
        Dim imgItem As ListViewItem
        Dim clsThumb As clsThumbnailImage

        Select Case strExt.ToUpper
            Case ".TIF", ".TIFF"
                intType = clsThumbnailImage.numFileType.Tif
            Case ".PDF"
                intType = clsThumbnailImage.numFileType.Pdf
        End Select

        Dim imgKey As String = ""
        Dim strKey As String = ""
        ' Same key rule as AddFileList, so ProgressChanged can find this item by Name when the
        ' worker reports the key.
        If bolMult Then
            strKey = strPath & "\1.tif"
            imgKey = "multi"
        Else
            strKey = strPath
            imgKey = "sngl"
        End If

        imgItem = frmTarget.lstWorkTiff.Items(Index)
        clsThumb = CType(imgItem.Tag, clsThumbnailImage)
        clsThumb.bolMulti = bolMult
        clsThumb.FileType = intType
        clsThumb.Index = intFileListIndex
        clsThumb.strFileName = System.IO.Path.GetFileName(strPath)
        clsThumb.intPageNo = 1

        imgItem.Text = System.IO.Path.GetFileName(strPath)
        imgItem.ImageKey = imgKey
        imgItem.Tag = clsThumb
        imgItem.Name = strKey

        If dicFileBitmap.ContainsKey(strKey) = False Then
            dicFileBitmap.Add(strKey, Nothing)
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   フォルダ内ファイル一覧
    '------------------------------------------------------------------------------------------------------------
    Public Sub OpenFolder(ByVal frmTarget As frmWorkTiff, ByVal strFolder As String, ByVal lstKeyTitle As List(Of clsKeyTitle))
        ' Imports every supported file found under strFolder, subfolders included, through
        ' SetNewWorkFile. An empty path, a missing folder, a listing error or an empty result ends
        ' the call before anything is copied.
        Try
            If strFolder = "" Then Return

            If Directory.Exists(strFolder) = False Then
                MsgBox("選択したフォルダは見つかりませんでした。", MsgBoxStyle.Information, Application.ProductName)
                Return
            End If

            Dim lstFilePath As New List(Of String)
            Dim strError As String = ""
            If GetTiffFiles(strFolder, lstFilePath, strError) = False Then
                MsgBox("フォルダ内のTIFファイル一覧取得でエラーが発生しました。" & vbCrLf & strError, MsgBoxStyle.Critical, Application.ProductName)
                Return
            End If
            If lstFilePath.Count = 0 Then Return

            ' A running thumbnail pass is stopped before importing, and blnOpen remembers that one
            ' was running so a pass can be started again afterwards.
            Dim blnOpen As Boolean = False
            If Not bgwWorkTiffFileList Is Nothing Then
                blnOpen = bgwWorkTiffFileList.IsBusy
                If blnOpen = True Then
                    CloseWorkTiffFileList()
                End If
            End If

            ' optMsg starts as No, so the first duplicate asks the user. A Yes answer then skips
            ' later duplicates without asking, and Cancel ends the loop.
            Dim optMsg As MsgBoxResult = MsgBoxResult.No

            For Each strNewFile As String In lstFilePath
                SetNewWorkFile(strNewFile, lstKeyTitle, Nothing, Nothing, "", optMsg)
                If optMsg = MsgBoxResult.Cancel Then Exit For
            Next

            ' Thumbnails are rebuilt when a pass had been running or the list is in an icon view,
            ' so the newly added keys get images at imgWorkTiff's current size.
            If blnOpen = True OrElse frmTarget.lstWorkTiff.View <> View.Details Then
                Dim optSize As Size = frmTarget.imgWorkTiff.ImageSize
                ViewWorkTiffFile(optSize.Width, optSize.Height)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Collects paths depth-first: each subfolder is walked before the folder's own files, and the
    ''' first failure anywhere stops the walk with its message in strError. lstFilePath must already
    ''' exist, because results are appended to it.
    ''' </summary>
    Public Function GetTiffFiles(ByVal strPath As String, ByRef lstFilePath As List(Of String), ByRef strError As String) As Boolean
        Try
            Dim strFiles() As String
            Dim strFolders() As String
            Dim strFolder As String
            Dim strFile As String
            Dim strExt As String
            Dim strPdfFile As String
            Dim strPdfExt As String
            strFolders = Directory.GetDirectories(strPath)
            For Each strFolder In strFolders
                If GetTiffFiles(strFolder, lstFilePath, strError) = False Then
                    Return False
                End If
            Next

            strFiles = Directory.GetFiles(strPath)
            ' When TIF is in lstSupportFileType, only .TIF and .TIFF files are taken. PDFs are
            ' taken only when TIF is not listed and PDF is.
            If modValmeTor.lstSupportFileType.Contains("TIF") Then
                For Each strFile In strFiles
                    strExt = Path.GetExtension(strFile).ToUpper
                    If strExt = ".TIF" OrElse strExt = ".TIFF" Then
                        lstFilePath.Add(strFile)
                    End If
                Next
            ElseIf modValmeTor.lstSupportFileType.Contains("PDF") Then
                For Each strPdfFile In strFiles
                    strPdfExt = Path.GetExtension(strPdfFile).ToUpper
                    If strPdfExt = ".PDF" Then
                        lstFilePath.Add(strPdfFile)
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル追加
    '------------------------------------------------------------------------------------------------------------
    Public Sub OpenWorkFile(ByVal frmTarget As frmWorkTiff, ByVal strNewFile As String, ByVal lstKeyTitle As List(Of clsKeyTitle), _
                ByRef optMsg As MsgBoxResult)
        ' Single-file counterpart of OpenFolder. It stops a running pass, imports through
        ' SetNewWorkFile with the caller's optMsg so a series of calls shares one duplicate
        ' answer, and then restarts thumbnails under the same condition.
        Try
            Dim blnOpen As Boolean = False
            If Not bgwWorkTiffFileList Is Nothing Then
                blnOpen = bgwWorkTiffFileList.IsBusy
                If blnOpen = True Then
                    CloseWorkTiffFileList()
                End If
            End If
            SetNewWorkFile(strNewFile, lstKeyTitle, Nothing, Nothing, "", optMsg)

            If blnOpen = True OrElse frmTarget.lstWorkTiff.View <> View.Details Then
                Dim optSize As Size = frmTarget.imgWorkTiff.ImageSize
                ViewWorkTiffFile(optSize.Width, optSize.Height)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Public Sub SetNewWorkFile(ByVal strNewFile As String, ByVal lstKeyTitle As List(Of clsKeyTitle), ByVal lstTitle As List(Of String), _
                ByVal lstKeyword As List(Of String), ByVal strDefaultFileName As String, _
                ByRef optMsg As MsgBoxResult)
        ' Copies one file into the work folder under its own name and lists it. A TIFF with more
        ' than one page becomes a folder named like the file, holding 1.tif, 2.tif and so on; a
        ' one-page TIFF or a PDF is copied as it is. A name already used in the work folder is not
        ' imported, and optMsg is updated through DuplicateMsg instead. File types missing from
        ' lstSupportFileType, and other extensions, are ignored.
        Try
            Dim extFile As String
            Dim nameFile As String
            Dim pathTarget As String
            extFile = Path.GetExtension(strNewFile).ToUpper
            nameFile = Path.GetFileName(strNewFile)
            ' Example: "C:\in\a.TIF" with work folder "W" gives the target "W\a.TIF" and extFile
            ' ".TIF".
            pathTarget = strWorkFolder & "\" & nameFile

            Select Case extFile
                Case ".TIFF", ".TIF"

                    If modValmeTor.lstSupportFileType.Contains("TIF") = False Then Exit Sub
                    modValmeTor.frmTarget.AxIK9.File.FileName = strNewFile
                    modValmeTor.frmTarget.AxIK9.File.LoadPage = 0
                    ' The page count comes from the AxIK9 control on modValmeTor.frmTarget, which
                    ' is also the form the new item is added to.
                    modValmeTor.frmTarget.AxIK9.File.GetImageFileType()
                    If modValmeTor.frmTarget.AxIK9.File.FileMaxPage > 1 Then
                        ' Either a file or a folder with that name counts as a duplicate, since
                        ' both would clash with the page folder about to be created.
                        If Directory.Exists(pathTarget) = True OrElse File.Exists(pathTarget) = True Then
                            optMsg = DuplicateMsg(modValmeTor.frmTarget.AxIK9.File.FileName, optMsg)
                            Return
                        End If
                        Directory.CreateDirectory(pathTarget)

                        For i As Integer = 0 To modValmeTor.frmTarget.AxIK9.File.FileMaxPage - 1

                            modValmeTor.frmTarget.AxIK9.File.FileName = strNewFile
                            modValmeTor.frmTarget.AxIK9.File.LoadPage = i
                            If modValmeTor.frmTarget.AxIK9.File.LoadFile() = False Then
                                MsgBox("画像ファイルの読み取り中にエラーが発生しました。" & vbNewLine & modValmeTor.frmTarget.AxIK9.File.FileName, MsgBoxStyle.Information, Application.ProductName)
                                ' An incomplete page folder is not listed.
                                DeleteFolderForce(pathTarget)
                                Return
                            End If
                            ' Same numbering as PrepareYotoFiles: page index i is written as
                            ' "(i+1).tif". An existing page file ends the import through
                            ' DuplicateMsg.
                            modValmeTor.frmTarget.AxIK9.File.FileName = pathTarget & "\" & (i + 1).ToString & ".tif"
                            If File.Exists(modValmeTor.frmTarget.AxIK9.File.FileName) = False Then
                                If modValmeTor.frmTarget.AxIK9.File.SaveFile(SaveFileConstants.PreferredTIFFFormat, modValmeTor.frmTarget.AxIK9.ImageHandle) = False Then
                                    MsgBox("画像ファイルの読み取り中にエラーが発生しました。" & vbNewLine & modValmeTor.frmTarget.AxIK9.File.FileName, MsgBoxStyle.Information, Application.ProductName)
                                    DeleteFolderForce(pathTarget)
                                    Return
                                End If
                            Else
                                optMsg = DuplicateMsg(modValmeTor.frmTarget.AxIK9.File.FileName, optMsg)
                                Return
                            End If

                            ' Pumping messages between pages keeps the form responsive during a
                            ' long split.
                            Application.DoEvents()
                        Next

                        ' The item is listed only after every page is written, using the folder
                        ' path, so its key becomes the folder's "\1.tif".
                        AddFileList(modValmeTor.frmTarget, pathTarget, extFile, True, lstKeyTitle, lstTitle, lstKeyword, strDefaultFileName)
                    Else
                        If File.Exists(pathTarget) = False Then
                            ' File.Copy does not overwrite; the existence check before it turns a
                            ' clash into a DuplicateMsg prompt instead of an IOException.
                            File.Copy(strNewFile, pathTarget)
                            AddFileList(modValmeTor.frmTarget, pathTarget, extFile, False, lstKeyTitle, lstTitle, lstKeyword, strDefaultFileName)
                        Else
                            optMsg = DuplicateMsg(pathTarget, optMsg)
                            Return
                        End If
                        Application.DoEvents()
                    End If

                Case ".PDF"
                    If modValmeTor.lstSupportFileType.Contains("PDF") = False Then Exit Sub
                    ' PDFs are never split, whatever their page count, and follow the same
                    ' duplicate rule as single TIFFs.
                    If File.Exists(pathTarget) = False Then
                        File.Copy(strNewFile, pathTarget)
                        AddFileList(modValmeTor.frmTarget, pathTarget, extFile, False, lstKeyTitle, lstTitle, lstKeyword, strDefaultFileName)
                    Else
                        optMsg = DuplicateMsg(pathTarget, optMsg)
                        Return
                    End If
                    Application.DoEvents()

                Case Else
            End Select

        Catch ex As Exception
            ' Exceptions are shown and swallowed, so a caller's loop carries on with optMsg
            ' unchanged.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Asks only while the stored answer is No. Yes or Cancel is returned unchanged without showing
    ''' anything, so Yes skips later duplicates silently and Cancel is kept for the caller to stop
    ''' on. The dialog's default is the second button, No.
    ''' </summary>
    Private Function DuplicateMsg(strPath As String, ByVal optMsg As MsgBoxResult) As MsgBoxResult
        If optMsg = MsgBoxResult.No Then
            Dim strMsg As String = "同一名のファイルがあります。読込できません。" & vbNewLine
            strMsg = strMsg & strPath & vbNewLine & vbNewLine
            strMsg = strMsg & "以後、同名ファイルがある場合はスキップしますか？" & vbNewLine & vbNewLine
            strMsg = strMsg & "はい：処理を続行し同名のファイルがある場合はスキップします" & vbNewLine
            strMsg = strMsg & "いいえ：継続して同名ファイルがある場合はメッセージを表示します" & vbNewLine
            strMsg = strMsg & "キャンセル：処理自体を中断します" & vbNewLine
            DuplicateMsg = MsgBox(strMsg, MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2, _
                                Application.ProductName)
        Else
            DuplicateMsg = optMsg
        End If
    End Function

    ''' <summary>
    ''' Same answer-remembering rule as DuplicateMsg, with the caller's message placed in front of
    ''' the fixed choice text.
    ''' </summary>
    Public Function FileOpenErrorMsg(ByVal strMsg As String, ByVal optMsg As MsgBoxResult) As MsgBoxResult
        If optMsg = MsgBoxResult.No Then
            Dim msg As String = strMsg & vbNewLine & vbNewLine
            msg = msg & "以後、ファイル読込エラーはスキップしますか？" & vbNewLine & vbNewLine
            msg = msg & "はい：処理を続行しファイル読込エラーはスキップします" & vbNewLine
            msg = msg & "いいえ：継続してエラーの場合はメッセージを表示します" & vbNewLine
            msg = msg & "キャンセル：処理自体を中断します" & vbNewLine
            FileOpenErrorMsg = MsgBox(msg, MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2, _
                                Application.ProductName)
        Else
            FileOpenErrorMsg = optMsg

        End If

    End Function

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧表示（詳細）
    '------------------------------------------------------------------------------------------------------------
    Public Sub ViewFileList(ByVal frmTarget As frmWorkTiff)
        ' Switches to the details view and puts each item back on its "multi" or "sngl" icon,
        ' because thumbnail views had set the image keys to numbers or "NoImage". The bitmap cache
        ' is kept, so a later thumbnail view builds only missing images.
        Try
            Dim intCnt As Integer
            Dim clsThumb As clsThumbnailImage

            frmTarget.lstWorkTiff.View = View.Details
            For intCnt = 0 To frmTarget.lstWorkTiff.Items.Count - 1
                clsThumb = CType(frmTarget.lstWorkTiff.Items(intCnt).Tag, clsThumbnailImage)
                If clsThumb.bolMulti = True Then
                    frmTarget.lstWorkTiff.Items(intCnt).ImageKey = "multi"
                Else
                    frmTarget.lstWorkTiff.Items(intCnt).ImageKey = "sngl"
                End If
            Next

            numListView = numListViewType.List
            SetViewTypeStatus(frmTarget)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧表示（サムネイル）
    '------------------------------------------------------------------------------------------------------------
    Public Sub ViewThumbnailList(ByVal frmTarget As frmWorkTiff, ByVal intWidth As Integer, ByVal intHeight As Integer, _
                ByVal intMulti As numListViewType)
        ' Switches to the large-icon view at the given size. The image list is emptied, resized
        ' and seeded with the "NoImage" placeholder, which throws away every earlier thumbnail
        ' image. intFileListIndex restarts at 0, so UpdateList's numeric image keys begin again at
        ' 1.
        Try
            Dim intCnt As Integer
            Dim clsThumb As clsThumbnailImage
            Dim intSet As numListViewType

            frmTarget.lstWorkTiff.View = View.LargeIcon
            frmTarget.imgWorkTiff.Images.Clear()
            frmTarget.imgWorkTiff.ImageSize = New Size(intWidth, intHeight)
            ' The placeholder is added before any item points at it.
            frmTarget.imgWorkTiff.Images.Add("NoImage", frmTarget.picNoImage.Image)

            intFileListIndex = 0
            For intCnt = 0 To frmTarget.lstWorkTiff.Items.Count - 1
                clsThumb = CType(frmTarget.lstWorkTiff.Items(intCnt).Tag, clsThumbnailImage)
                intSet = numListViewType.List
                If clsThumb.bolMulti = True Then
                    intSet = intMulti
                End If
                ' Every item starts on the placeholder, and UpdateList swaps in its numbered image
                ' as reports arrive.
                frmTarget.lstWorkTiff.Items(intCnt).ImageKey = "NoImage"
            Next
            ' numListView takes the chosen thumbnail mode, so SetViewTypeStatus ticks the matching
            ' toolbar button.
            numListView = intMulti
            SetViewTypeStatus(frmTarget)

            ViewWorkTiffFile(intWidth, intHeight)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new thumbnail pass. Any earlier worker is stopped first, because both would write
    ''' dicFileBitmap and imgWorkTiff. Keys whose file no longer exists are collected first and
    ''' removed afterwards, since removing entries while enumerating Keys would throw.
    ''' </summary>
    Private Sub ViewWorkTiffFile(ByVal intWidth As Integer, ByVal intHeight As Integer)
        CloseWorkTiffFileList()

        Dim batchRemove As New List(Of String)
        For Each strKey As String In dicFileBitmap.Keys
            If File.Exists(strKey) = False Then
                batchRemove.Add(strKey)
            End If
        Next
        For Each strKey As String In batchRemove
            dicFileBitmap.Remove(strKey)
        Next
        bgwWorkTiffFileList = New BackgroundWorker
        AddHandler bgwWorkTiffFileList.DoWork, New DoWorkEventHandler(AddressOf bgWorker_DoWork)
        AddHandler bgwWorkTiffFileList.ProgressChanged, New ProgressChangedEventHandler(AddressOf bgWorker_ProgressChanged)
        AddHandler bgwWorkTiffFileList.RunWorkerCompleted, New RunWorkerCompletedEventHandler(AddressOf bgWorker_RunWorkerCompleted)
        bgwWorkTiffFileList.WorkerReportsProgress = True
        bgwWorkTiffFileList.WorkerSupportsCancellation = True
        ' Width and height travel as an object array, and the worker passes them back unchanged in
        ' each progress report.
        bgwWorkTiffFileList.RunWorkerAsync(New Object() {intWidth, intHeight})   ' バックグラウンド起動
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. It visits the dictionary entries by position and fills only empty
    ''' slots, using the Shell's extra-large thumbnail. It reports every entry, cached or new,
    ''' because the image list was cleared and needs each image again. Cancellation is checked once
    ''' per entry.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim batchWorker As BackgroundWorker = DirectCast(sender, BackgroundWorker)
            For i As Integer = 0 To dicFileBitmap.Keys.Count - 1
                If batchWorker.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If
                Dim strKey As String = dicFileBitmap.Keys(i)
                Dim imgWork As Bitmap = dicFileBitmap(strKey)
                If imgWork Is Nothing Then
                    ' A file whose thumbnail cannot be made stays Nothing until the next pass,
                    ' and the later entries go on.
                    Try
                        ' The key is either a single file or a multi item's "1.tif", so the Shell
                        ' always gets a real file path. Using disposes the ShellFile once the
                        ' bitmap has been taken.
                        Using fileImage As ShellFile = ShellFile.FromFilePath(strKey)
                            dicFileBitmap(strKey) = fileImage.Thumbnail.ExtraLargeBitmap
                        End Using
                    Catch ex As Exception
                    End Try
                End If
                ' The key travels with the width and height, so ProgressChanged does not walk
                ' dicFileBitmap.Keys while this thread sets its values.
                batchWorker.ReportProgress(i, New Object() {e.Argument(0), e.Argument(1), strKey})
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It finds the item whose Name equals the reported key and hands it the
    ''' cached bitmap and the size; a key with no matching item is ignored, as is any exception.
    ''' </summary>
    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Try
            Dim userState As Object() = DirectCast(e.UserState, Object())
            Dim strKey As String = CStr(userState(2))
            For Each item As ListViewItem In frmWorkTiff.lstWorkTiff.Items
                If item.Name = strKey Then
                    UpdateList(frmWorkTiff, item, dicFileBitmap(strKey), CInt(userState(0)), CInt(userState(1)))
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each report adds a new image whose key is the next intFileListIndex, so image keys run 1, 2,
    ''' 3… in report order. For multi items, the ListType passed to CreateThumbnail depends on the
    ''' width: at least SIZE_THUMBNAIL_LARGE gives large, then medium, then small, and anything
    ''' below small gives NoMark. Single items always get NoMark. imgFile is Nothing when the Shell
    ''' gave no thumbnail and is passed on as it is.
    ''' </summary>
    Private Sub UpdateList(ByVal frmTarget As frmWorkTiff, ByVal item As ListViewItem, ByVal imgFile As Bitmap, ByVal intWidth As Integer, ByVal intHeight As Integer)
        intFileListIndex = intFileListIndex + 1

        Dim clsThumb As clsThumbnailImage
        Dim ListType As numListViewType
        clsThumb = CType(item.Tag, clsThumbnailImage)

        If clsThumb.bolMulti = True Then
            If intWidth >= SIZE_THUMBNAIL_LARGE Then
                ListType = numListViewType.ThumbnailLarge
            ElseIf intWidth >= SIZE_THUMBNAIL_MEDIUM Then
                ListType = numListViewType.ThumbnailMedium
            ElseIf intWidth >= SIZE_THUMBNAIL_SMALL Then
                ListType = numListViewType.thumbnailSmall
            Else
                ListType = numListViewType.NoMark
            End If
        Else
            ListType = numListViewType.NoMark
        End If

        frmTarget.imgWorkTiff.Images.Add(intFileListIndex.ToString, CreateThumbnail(frmTarget, imgFile, intWidth, intHeight, ListType))
        ' The icon is switched only outside the details view, so a report arriving after a switch
        ' to details leaves the "multi" or "sngl" icon in place.
        If frmTarget.lstWorkTiff.View <> View.Details Then
            item.ImageKey = intFileListIndex.ToString
        End If
    End Sub

    ''' <summary>
    ''' The handler is empty, so finishing, cancelling or failing a pass changes nothing on screen;
    ''' its completion is still what lets IsBusy turn False for CloseWorkTiffFileList.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

    End Sub

    ''' <summary>
    ''' Clears all four view buttons and then ticks the one matching numListView; NoMark or any
    ''' other value leaves all four unchecked.
    ''' </summary>
    Public Sub SetViewTypeStatus(ByVal frmTarget As frmWorkTiff)
        frmTarget.tolListView.Checked = False
        frmTarget.tolThumbnailLarge.Checked = False
        frmTarget.tolThumbnailMedium.Checked = False
        frmTarget.tolThumbnailSmall.Checked = False

        Select Case numListView
            Case numListViewType.List
                frmTarget.tolListView.Checked = True
            Case numListViewType.ThumbnailLarge
                frmTarget.tolThumbnailLarge.Checked = True
            Case numListViewType.ThumbnailMedium
                frmTarget.tolThumbnailMedium.Checked = True
            Case numListViewType.thumbnailSmall
                frmTarget.tolThumbnailSmall.Checked = True
        End Select
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   マルチ／シングル一括切り替え
    '------------------------------------------------------------------------------------------------------------
    Public Sub SetGroup(ByVal frmTarget As frmWorkTiff, ByVal bolAllItem As Boolean)
        ' Merges items into one multi folder named after the first of them: the first selected
        ' item when bolAllItem is False, otherwise the first list item. Each further item's pages,
        ' or its single file, are moved in and numbered after the current highest page. The first
        ' item is then repointed with UpdateFileList and the others are removed from the list.
        ' With nothing selected, SelectedItems(0) throws and the error is shown.
        Try
            Dim intIndex As Integer
            CloseWorkTiffFileList()

            intIndex = 0
            Dim clsThumb As clsThumbnailImage
            Dim strFileName As String
            Dim strFileNameWithoutExt As String
            Dim strExt As String
            Dim intPageNum As Integer
            If bolAllItem = False Then
                ' The pages follow the order of SelectedItems, and the first selected item keeps
                ' its list position.
                intIndex = frmTarget.lstWorkTiff.SelectedItems(0).Index
                clsThumb = CType(frmTarget.lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
                intPageNum = frmTarget.lstWorkTiff.SelectedItems.Count
            Else
                clsThumb = CType(frmTarget.lstWorkTiff.Items(0).Tag, clsThumbnailImage)
                intPageNum = frmTarget.lstWorkTiff.Items.Count
            End If
            strFileName = clsThumb.strFileName
            ' The first item's extension is applied to every moved page, so merging "a.tif" with
            ' "b.tiff" names b's page "2.tif".
            strExt = Path.GetExtension(strWorkFolder & "\" & strFileName)
            Dim batchFiles() As String
            Dim strWorkFile As String
            Dim strWorkFolder2 As String
            Dim currentNo As Integer = 0
            If clsThumb.bolMulti = True Then
                ' Merging into an existing multi item continues its numbering: with pages 1 to 3
                ' present, the next page becomes 4.
                currentNo = GetPageNum(strWorkFolder & "\" & strFileName)
            Else
                ' A single file cannot turn into a folder of the same name in place, so it goes
                ' through "<name>_work_". That folder is created, the file is moved in as
                ' "1<ext>", and the folder is renamed to the file's name. A leftover folder of
                ' that name is deleted first.
                strWorkFolder2 = strFileName & "_work_"
                If Directory.Exists(strWorkFolder & "\" & strWorkFolder2) = True Then
                    DeleteFolderForce(strWorkFolder & "\" & strWorkFolder2)
                End If

                Directory.CreateDirectory(strWorkFolder & "\" & strWorkFolder2)
                File.Move(strWorkFolder & "\" & strFileName, strWorkFolder & "\" & strWorkFolder2 & "\" & "1" & strExt)
                Directory.Move(strWorkFolder & "\" & strWorkFolder2, strWorkFolder & "\" & strFileName)
                currentNo = 1
            End If

            For i As Integer = 1 To intPageNum - 1
                If bolAllItem = False Then
                    clsThumb = CType(frmTarget.lstWorkTiff.SelectedItems(i).Tag, clsThumbnailImage)
                Else
                    clsThumb = CType(frmTarget.lstWorkTiff.Items(i).Tag, clsThumbnailImage)
                End If
                If clsThumb.bolMulti = True Then
                    Dim dicPageFile As Dictionary(Of Integer, String) = Nothing
                    ' GetPageFiles returns page numbers, and each one is mapped through the
                    ' dictionary it fills to a path, so batchFiles is in page order.
                    batchFiles = GetPageFiles(strWorkFolder & "\" & clsThumb.strFileName, dicPageFile).Select(Function(intPage) dicPageFile(intPage)).ToArray()
                    ' The pages of a merged folder are renamed in page-number order and take the
                    ' target's extension.
                    For Each strWorkFile In batchFiles
                        strFileNameWithoutExt = System.IO.Path.GetFileNameWithoutExtension(strWorkFile)
                        currentNo = currentNo + 1
                        ' Example: a target with pages 1 and 2 plus a source folder with pages 1
                        ' to 3 ends up with pages 1 to 5.
                        File.Move(strWorkFile, strWorkFolder & "\" & strFileName & "\" &
                                currentNo.ToString & strExt)
                    Next
                    ' The source folder is deleted once all its pages have been moved out.
                    DeleteFolderForce(strWorkFolder & "\" & clsThumb.strFileName)
                Else
                    currentNo = currentNo + 1
                    File.Move(strWorkFolder & "\" & clsThumb.strFileName, strWorkFolder & "\" & strFileName & "\" &
                            currentNo.ToString & strExt)
                End If
            Next
            UpdateFileList(frmTarget, intIndex, strWorkFolder & "\" & strFileName, strExt, True)

            ' Items are removed from the end, so the indexes still to be used do not shift.
            ' Removing a later item leaves the earlier entries of SelectedItems in place.
            For i As Integer = intPageNum - 1 To 1 Step -1
                If bolAllItem = False Then
                    frmTarget.lstWorkTiff.Items.RemoveAt(frmTarget.lstWorkTiff.SelectedItems(i).Index)
                Else
                    frmTarget.lstWorkTiff.Items.RemoveAt(frmTarget.lstWorkTiff.Items(i).Index)
                End If
            Next


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧削除
    '------------------------------------------------------------------------------------------------------------
    Public Sub FileDelete(ByVal frmTarget As frmWorkTiff)
        ' Only one delete can be undone: ClearDeleteList forgets the previous one before each
        ' selected item is handed to datUndo.MoveTiffFile with its name, multi flag and
        ' ListViewItem. UndoFileDelete later moves these entries back from datUndo.strUndoPath.
        Try
            '------------------------------------------------------------------------------------------------------------
            '   Undoリストの消去
            '------------------------------------------------------------------------------------------------------------

            CloseWorkTiffFileList()
            datUndo.ClearDeleteList()

            Dim intCount As Integer
            Dim clsThumb As clsThumbnailImage

            For intCount = 0 To frmTarget.lstWorkTiff.SelectedItems.Count - 1
                clsThumb = CType(frmTarget.lstWorkTiff.SelectedItems(intCount).Tag, clsThumbnailImage)
                datUndo.MoveTiffFile(clsThumb.strFileName, clsThumb.bolMulti, frmTarget.lstWorkTiff.SelectedItems(intCount))
                frmTarget.tolUndoDelete.Enabled = True
            Next

            ' Items are removed from the last selected to the first, so the indexes of those still
            ' to go stay valid.
            For intCount = frmTarget.lstWorkTiff.SelectedItems.Count() - 1 To 0 Step -1
                frmTarget.lstWorkTiff.Items.RemoveAt(frmTarget.lstWorkTiff.SelectedItems(intCount).Index)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Public Sub UndoFileDelete(ByVal frmTarget As frmWorkTiff)
        ' Restores the entries of the last delete. Each folder or file is moved from
        ' datUndo.strUndoPath back into the work folder under its name, and its saved ListViewItem
        ' is appended at the end of the list instead of its old position. The undo list is then
        ' cleared.
        Try
            Dim lstDelete As List(Of clsDeleteUndo)
            Dim clsDelete As clsDeleteUndo

            CloseWorkTiffFileList()
            lstDelete = datUndo.GetDeleteList()

            For Each clsDelete In lstDelete
                If clsDelete.bolMulti = True Then
                    Directory.Move(datUndo.strUndoPath & "\" & clsDelete.strName, strWorkFolder & "\" & clsDelete.strName)
                Else
                    File.Move(datUndo.strUndoPath & "\" & clsDelete.strName, strWorkFolder & "\" & clsDelete.strName)
                End If
                frmTarget.lstWorkTiff.Items.Add(clsDelete.item)
            Next

            datUndo.ClearDeleteList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル一覧解除
    '------------------------------------------------------------------------------------------------------------
    Private Function GetPageNum(ByVal strPath As String) As Integer
        ' Returns the highest numeric base name among a page folder's files, or 0 when there is
        ' none; names that are not numeric are ignored. For example, 1.tif, 2.tif, 5.tif and x.tif
        ' give 5.
        Dim batchFiles() As String
        Dim strFile As String
        Dim strFileNameWithoutExt As String
        Dim intNo As Integer
        batchFiles = Directory.GetFiles(strPath)
        GetPageNum = 0
        For Each strFile In batchFiles
            strFileNameWithoutExt = System.IO.Path.GetFileNameWithoutExtension(strFile)
            If IsNumeric(strFileNameWithoutExt) Then
                intNo = CInt(strFileNameWithoutExt)
                If intNo > GetPageNum Then
                    GetPageNum = intNo
                End If
            End If
        Next

    End Function
    Public Sub ClearGroup(ByVal frmTarget As frmWorkTiff, ByVal lstKeyTitle As List(Of clsKeyTitle))
        ' Splits the selected multi item back into single files in the work folder. Pages are
        ' taken in page order, and each is moved to "<base>-<n><ext>", where n is the lowest free
        ' number counting from 1. Three-page "a.tif" gives a-1.tif, a-2.tif and a-3.tif unless
        ' some of those already exist. The page folder is deleted, the item is removed, and one
        ' new item per page is added at the end with values built from the key titles' defaults
        ' only.
        Try
            CloseWorkTiffFileList()

            Dim clsThumb As clsThumbnailImage
            Dim strFileName As String
            Dim strFileNameWithoutExt As String
            Dim strExt As String
            Dim intIndex As Integer = frmTarget.lstWorkTiff.SelectedItems(0).Index

            clsThumb = CType(frmTarget.lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
            strFileName = clsThumb.strFileName
            strFileNameWithoutExt = Path.GetFileNameWithoutExtension(strWorkFolder & "\" & strFileName)
            strExt = Path.GetExtension(strWorkFolder & "\" & strFileName)

            ' A single item has nothing to split, so the call ends with no change.
            If clsThumb.bolMulti = False Then Exit Sub
            Dim dicMovedFile As Dictionary(Of Integer, String) = Nothing
            Dim lstPageNo As List(Of Integer) = GetPageFiles(strWorkFolder & "\" & strFileName, dicMovedFile)
            Dim lstFileName As New List(Of String)
            Dim strNewFile As String
            Dim intCnt As Integer
            Dim intPageNo As Integer
            For i As Integer = 0 To lstPageNo.Count - 1
                strNewFile = ""
                intPageNo = lstPageNo(i)
                intCnt = 0
                Do While True
                    intCnt = intCnt + 1
                    strNewFile = strWorkFolder & "\" & strFileNameWithoutExt & "-" & intCnt.ToString & strExt
                    If File.Exists(strNewFile) = False Then Exit Do
                Loop

                ' The dictionary from GetPageFiles maps each page number to its current path.
                File.Move(dicMovedFile(intPageNo), strNewFile)
                lstFileName.Add(strNewFile)
            Next

            ' A failure to delete the folder is reported but does not stop the list update,
            ' because the pages have already been moved.
            Try
                DeleteFolderForce(strWorkFolder & "\" & strFileName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            End Try

            frmTarget.lstWorkTiff.Items.RemoveAt(intIndex)
            For i As Integer = 0 To lstFileName.Count - 1
                AddFileList(frmTarget, lstFileName(i), strExt, False, lstKeyTitle, Nothing, Nothing, "")

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   作業フォルダファイル表示更新
    '------------------------------------------------------------------------------------------------------------
    Public Sub FileRefresh(ByVal frmTarget As frmWorkTiff)
        ' Rebuilds the thumbnail of the first selected item only. Clearing its dictionary slot
        ' makes the next pass fetch it again, and the item shows "NoImage" in the meantime. In the
        ' details view nothing happens.
        Try
            frmWorkTiff.Cursor = Cursors.WaitCursor

            If frmTarget.lstWorkTiff.View <> View.Details Then
                CloseWorkTiffFileList()
                frmTarget.lstWorkTiff.SelectedItems(0).ImageKey = "NoImage"
                dicFileBitmap(frmTarget.lstWorkTiff.SelectedItems(0).Name) = Nothing

                ViewWorkTiffFile(frmTarget.imgThumbnail.ImageSize.Width, frmTarget.imgThumbnail.ImageSize.Height)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmWorkTiff.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves a key to a new path: the old slot is dropped and the new one starts empty, so the next
    ''' pass makes its thumbnail. Add throws if strToPath is already a key.
    ''' </summary>
    Public Sub dicFileBitmapMove(strFromPath As String, strToPath As String)
        If dicFileBitmap.ContainsKey(strFromPath) = True Then
            dicFileBitmap.Remove(strFromPath)
        End If
        dicFileBitmap.Add(strToPath, Nothing)
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   ファイル情報保存
    '------------------------------------------------------------------------------------------------------------
    Public Function SaveWorkInfo(ByVal lstKeyTitle As List(Of clsKeyTitle), ByVal strFilePath As String, ByRef strError As String) As Boolean
        ' Writes the list to WorkFolder.info in Shift_JIS, in list order. A header row has two
        ' fixed column names followed by every key title, and then one row per item holds the
        ' quoted name, the multi flag and the quoted values. ReadWorkInfo reads this layout back,
        ' so CreateList can restore order, grouping and values.
        Try
            Dim lstText As New List(Of String)
            Dim strData As String
            strData = "ファイル名,マルチ区分"
            For Each clsTitle As clsKeyTitle In lstKeyTitle
                strData = strData & "," & clsTitle.strTitle
            Next
            lstText.Add(strData)

            Dim clsThumb As clsThumbnailImage
            For Each imgItem As ListViewItem In frmWorkTiff.lstWorkTiff.Items
                clsThumb = CType(imgItem.Tag, clsThumbnailImage)
                ' The multi flag is the second field and is left blank for single items;
                ' ReadWorkInfo trims the fields it reads.
                strData = """" & clsThumb.strFileName & """, "
                If clsThumb.bolMulti = True Then
                    strData = strData & """multi"""
                End If
                For Each strTarget As String In clsThumb.lstValue
                    strData = strData & ",""" & ConvCsvString(strTarget) & """"
                Next
                lstText.Add(strData)
            Next

            ' An empty path means the work folder's own WorkFolder.info, the file that
            ' ReadWorkInfo and CreateList read.
            If strFilePath = "" Then strFilePath = strWorkFolder & "\WorkFolder.info"
            System.IO.File.WriteAllLines(strFilePath, lstText.ToArray, System.Text.Encoding.GetEncoding("shift_jis"))

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    Private Function ConvCsvString(ByVal strWork As String) As String
        ' Inner quotes are doubled, so He said "hi" is written as He said ""hi"" and the
        ' quoted-field parser reads it back unchanged.
        Dim strConv As String = strWork.Replace("""", """""")
        ConvCsvString = strConv
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   ファイル情報読取
    '------------------------------------------------------------------------------------------------------------
    Public Function ReadWorkInfo(ByRef lstFileName As List(Of String), ByRef lstMulti As List(Of Boolean), ByRef lstTitle As List(Of String), ByRef lstKeyword As List(Of List(Of String))) As Boolean
        Dim csv As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim strFilePath As String
        ' Parses WorkFolder.info as quoted comma-separated fields in Shift_JIS. The first row's
        ' fields from the third onward become lstTitle. Every later row with at least two fields
        ' adds a trimmed name and a multi flag, and every later row adds a value list sized to the
        ' title count. A missing file returns True with empty name and flag lists. Errors are
        ' shown in a message box and return False.
        Try
            lstFileName = New List(Of String)
            lstMulti = New List(Of Boolean)
            strFilePath = strWorkFolder & "\WorkFolder.info"
            If File.Exists(strFilePath) = False Then
                Return True
            End If
            csv = New Microsoft.VisualBasic.FileIO.TextFieldParser(strFilePath, System.Text.Encoding.GetEncoding("shift_jis"))
            csv.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            csv.SetDelimiters(",")
            csv.HasFieldsEnclosedInQuotes = True
            ' Trimming is left off in the parser and applied to each field below instead.
            csv.TrimWhiteSpace = False

            lstTitle = New List(Of String)
            Dim values() As String
            If csv.EndOfData = False Then
                values = csv.ReadFields()
                For i As Integer = 2 To values.Count - 1
                    lstTitle.Add(values(i))
                Next
            End If

            lstKeyword = New List(Of List(Of String))

            While csv.EndOfData = False
                values = csv.ReadFields()
                If values.Count >= 2 Then
                    lstFileName.Add(values(0).Trim)
                    ' Only the text "multi", after trimming, marks a folder item.
                    If values(1).Trim = "multi" Then
                        lstMulti.Add(True)
                    Else
                        lstMulti.Add(False)
                    End If
                End If
                Dim lstHinban As New List(Of String)
                ' Example: with titles A and B, the row "x.tif","","v1" yields {"v1",""}, because
                ' the missing fourth field becomes an empty string. Fields beyond the title count
                ' are dropped.
                For i As Integer = 2 To lstTitle.Count + 2 - 1
                    If values.Count >= i + 1 Then
                        lstHinban.Add(values(i).Trim)
                    Else
                        lstHinban.Add("")
                    End If
                Next
                lstKeyword.Add(lstHinban)
            End While

            csv.Close()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text unchanged when the pattern matches anywhere in it under ECMAScript rules,
    ''' otherwise an empty string. A pattern has to be anchored to check the whole value.
    ''' </summary>
    Public Function CheckPropertyString(ByVal strText As String, ByVal strPattern As String) As String
        If Regex.IsMatch(strText, strPattern, RegexOptions.ECMAScript) = True Then
            CheckPropertyString = strText
        Else
            CheckPropertyString = ""
        End If

    End Function

End Module
