' Keeps a thumbnail list view for a TIFF document in the work folder, with one row per page file
' and thumbnails drawn by a background worker. ViewThumbnail loads a document's page files into
' rows keyed by zero-based row index in dicPageFilePath and dicPageImage. ViewThumbnailImage then
' starts the worker, which fetches each missing shell thumbnail and reports the row index back so
' UpdateList can draw it on the UI thread. Reordering and deleting rename the page files on disk
' to match the new row order, permute the cached bitmaps and image keys, and restart the worker if
' it had been running. The routines that change the dictionaries stop the worker first.
Option Explicit On

Imports Microsoft.WindowsAPICodePack.Shell
Imports System.ComponentModel    'BackgroundWorker用
Module modWorkTiffThumbnail
    'サムネイル関連
    Private bgwThumbnail As BackgroundWorker
    ''' <summary>
    ''' Full path of the document being shown; ViewThumbnail compares against it to skip reloading
    ''' the same document, and the delete routine takes the backup file names and the returned
    ''' extension from it.
    ''' </summary>
    Private strSelectedPath As String           '選択されているフォルダパス
    ''' <summary>
    ''' Running counter used as the key of each bitmap put into imgThumbnail, so every added image
    ''' gets a fresh key; it is reset to 0 wherever the image list is cleared.
    ''' </summary>
    Private intThumbnailCnt As Integer          'サムネイル作成数
    ''' <summary>
    ''' Maps a zero-based list row index to its page file path; the keys stay 0..Count-1 because
    ''' rows are only appended or removed from the end.
    ''' </summary>
    Private dicPageFilePath As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Cached full-size shell thumbnail per row index, Nothing until the worker loads it; it
    ''' survives worker restarts, so only missing pages are fetched again.
    ''' </summary>
    Private dicPageImage As Dictionary(Of Integer, Bitmap)

    '*************************************
    ' 機能  : サムネイル情報クリア
    '*************************************
    Public Sub ClearThumNail(ByVal frmTarget As frmWorkTiff)
        Try
            CloseThumbnail()                                        'サムネイル作成中なら終了待ち
            frmTarget.lstThumbnail.Items.Clear()
            frmTarget.imgThumbnail.Images.Clear()
            intThumbnailCnt = 0
            ' Clearing the path means a later ViewThumbnail call for the same document is not
            ' skipped by its equality check.
            strSelectedPath = ""
            ClearTiffImage(frmTarget)                               'TIFF画像クリア処理
            ClearIk9Image(frmTarget)                                '中間ファイル画像クリア処理
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    '*************************************
    ' 機能  : サムネイル作成処理終了
    '*************************************
    Public Sub CloseThumbnail()
        Try
            ' CancelAsync is only a request that the worker sees at its next CancellationPending
            ' check, so the method has to wait for it.
            If Not bgwThumbnail Is Nothing AndAlso bgwThumbnail.IsBusy Then
                bgwThumbnail.CancelAsync()
                '終了するまでループ
                Do Until False
                    ' Do Until False ends only through Exit Do. Sleep and DoEvents keep the UI
                    ' thread pumping messages, which lets the worker's queued progress and
                    ' completion callbacks run on it; the loop relies on that to see IsBusy turn
                    ' false.
                    Threading.Thread.Sleep(100)
                    Windows.Forms.Application.DoEvents()
                    If Not bgwThumbnail.IsBusy Then Exit Do
                Loop
            End If
        Catch ex As Exception
        End Try
    End Sub

    '*************************************
    ' 機能  : フォルダ内のファイルをサムネイル化
    '*************************************
    Public Sub ViewThumbnail(ByVal frmTarget As frmWorkTiff, ByVal objImage As clsThumbnailImage, ByVal dblWait As Double, ByVal intWidth As Integer, ByVal intHeight As Integer)
        Try
            frmTarget.Cursor = Cursors.WaitCursor
            ' The local shadows the module field of the same name, hence the module-qualified name
            ' on the next lines.
            Dim strSelectedPath As String = strWorkFolder & "\" & objImage.strFileName
            ' Choosing the document already shown returns at once and leaves the list and cached
            ' thumbnails as they are; the Finally block still restores the cursor.
            If strSelectedPath = modWorkTiffThumbnail.strSelectedPath Then Exit Sub
            modWorkTiffThumbnail.strSelectedPath = strSelectedPath
            ' The worker of the previous document is stopped before its dictionaries are replaced.
            CloseThumbnail()

            frmTarget.lstThumbnail.Items.Clear()
            frmTarget.imgThumbnail.Images.Clear()
            frmTarget.imgThumbnail.ImageSize = New System.Drawing.Size(intWidth, intHeight)
            Try
                ' The placeholder is registered under "NoImage" at the new size, because AddList
                ' gives every new row that key until the worker delivers its thumbnail.
                frmTarget.imgThumbnail.Images.Add("NoImage", frmTarget.picNoImage.Image)
            Catch ex As Exception
            End Try

            ' Fresh dictionaries for the new document, replaced only after the worker was stopped
            ' above so it never reads them half-built.
            dicPageFilePath = New Dictionary(Of Integer, String)
            dicPageImage = New Dictionary(Of Integer, Bitmap)
            intThumbnailCnt = 0

            ' dicTiffFilePath is keyed by one-based page number, unlike the zero-based row keys of
            ' the two dictionaries above.
            dicTiffFilePath = New Dictionary(Of Integer, String)
            Dim lstPagePoints As New List(Of Integer)
            If objImage.bolMulti = True Then
                ' For a multi-page document GetPageFiles fills dicTiffFilePath and returns the
                ' page numbers in list order; the page editing buttons are enabled only in this
                ' branch.
                lstPagePoints = GetPageFiles(strSelectedPath, dicTiffFilePath)
                SetBtnEnable(frmTarget.btnAddThumbnailFile, True)
                SetBtnEnable(frmTarget.btnScanThumbnailFile, True)
                SetBtnEnable(frmTarget.btnThumbnailUp, True)
                SetBtnEnable(frmTarget.btnThumbnailTop, True)
                SetBtnEnable(frmTarget.btnThumbnailDown, True)
                SetBtnEnable(frmTarget.btnThumbnailLast, True)
                SetBtnEnable(frmTarget.btnThumbnailDelete, True)
            Else
                ' A single-file document is shown as page 1 whose file is the document itself,
                ' with page editing disabled.
                lstPagePoints.Add(1)
                dicTiffFilePath.Add(1, strSelectedPath)
                SetBtnEnable(frmTarget.btnAddThumbnailFile, False)
                SetBtnEnable(frmTarget.btnScanThumbnailFile, False)
                SetBtnEnable(frmTarget.btnThumbnailUp, False)
                SetBtnEnable(frmTarget.btnThumbnailTop, False)
                SetBtnEnable(frmTarget.btnThumbnailDown, False)
                SetBtnEnable(frmTarget.btnThumbnailLast, False)
                SetBtnEnable(frmTarget.btnThumbnailDelete, False)
            End If

            ' Rows are appended in lstPagePoints order, so row i gets key i in both row
            ' dictionaries and is labelled with its page number.
            For i As Integer = 0 To lstPagePoints.Count - 1
                Dim strFilePath As String = dicTiffFilePath(lstPagePoints(i))
                Dim strItemName As String = "ページ" & lstPagePoints(i)
                AddList(strItemName, strFilePath, intWidth, intHeight)
            Next
            ' Thumbnails are filled in asynchronously after dblWait milliseconds, while the first
            ' page is shown in both viewers right away.
            ViewThumbnailImage(frmTarget, dblWait, intWidth, intHeight)         'サムネイル表示の開始

            '先頭をTiff、中間ファイルに表示
            ViewTiffImage(frmTarget, dblWait, 0, numViewMode.FirstPage)
            ViewIk9Image(frmTarget, 0, numViewMode.FirstPage)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmTarget.Cursor = Cursors.Default
        End Try
    End Sub

    '*************************************
    ' 機能  : サムネイル表示
    '*************************************
    Private Sub ViewThumbnailImage(ByVal frmTarget As frmWorkTiff, ByVal dblWait As Double, ByVal intWidth As Integer, ByVal intHeight As Integer)
        CloseThumbnail()                                        'サムネイル作成中なら終了待ち
        ' The worker starts only while the thumbnail tab is selected; otherwise rows keep the
        ' placeholder until a later ChangeSizeThumbnail or PageRefresh call starts it.
        If frmTarget.tabImage.SelectedIndex <> TAB_THUMBNAIL Then Exit Sub
        'BackgroundWorkerの作成
        bgwThumbnail = New BackgroundWorker()
        AddHandler bgwThumbnail.DoWork, AddressOf bgWorker_DoWork
        AddHandler bgwThumbnail.ProgressChanged, AddressOf bgWorker_ProgressChanged
        AddHandler bgwThumbnail.RunWorkerCompleted, AddressOf bgWorker_RunWorkerCompleted
        'キャンセル可にする
        bgwThumbnail.WorkerSupportsCancellation = True
        '進捗状況の報告をする
        bgwThumbnail.WorkerReportsProgress = True
        ' Argument layout read by bgWorker_DoWork: element 0 is the wait in milliseconds, element
        ' 1 is the width and height pair passed unchanged with every progress report.
        bgwThumbnail.RunWorkerAsync(New Object() {dblWait, New Object() {intWidth, intHeight}})
    End Sub

    '#### サムネイルイメージ作成 Start ####
    Private Sub bgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bgwSender As BackgroundWorker = CType(sender, BackgroundWorker)
            '待機時間がある場合
            Dim dblWait As Double = CDbl(e.Argument(0))
            Dim dtmStart As Date
            Dim dtmDiff As TimeSpan
            ' The delay is a polling loop on the clock that still honours cancellation, so
            ' switching quickly to another document stops the worker before any thumbnail is
            ' fetched.
            If dblWait > 0 Then
                dtmStart = Now
                Do
                    If bgwSender.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    dtmDiff = Now - dtmStart
                Loop Until dtmDiff.TotalMilliseconds > dblWait
            End If
            ' Walks rows 0 to Count-1 and indexes the dictionary by i, which depends on the keys
            ' being exactly 0..Count-1.
            For i As Integer = 0 To dicPageImage.Keys.Count - 1
                '中断指示があるか
                If bgwSender.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' Rows that already have a cached bitmap are not fetched again, so a restart after
                ' a resize or reorder only redraws them.
                If dicPageImage(i) Is Nothing Then
                    ' A page that cannot be read keeps its placeholder, and the later pages go on.
                    Try
                        Using file As ShellFile = ShellFile.FromFilePath(dicPageFilePath(i))
                            ' The extra-large shell thumbnail is cached and later scaled to the
                            ' list's image size by CreateThumbnail in UpdateList.
                            dicPageImage(i) = file.Thumbnail.ExtraLargeBitmap
                        End Using
                    Catch ex As Exception
                    End Try
                End If
                ' ProgressPercentage carries the row index rather than a percentage; the report is
                ' handled on the UI thread, where bgWorker_ProgressChanged reads the bitmap just
                ' stored.
                bgwSender.ReportProgress(i, e.Argument(1))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the thread that started the worker, so the ListView can be updated here; errors
    ''' are swallowed so one bad row does not stop the reports after it.
    ''' </summary>
    Private Sub bgWorker_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Try
            Dim Args As Object() = CType(e.UserState, Object())
            Dim Index As Integer = e.ProgressPercentage
            UpdateList(Index, dicPageImage(Index), CInt(Args(0)), CInt(Args(1)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is done on completion; CloseThumbnail and the restart logic only look at IsBusy.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
    End Sub

    '*************************************
    ' 機能  : サムネイルサイズ変更
    '*************************************
    Public Sub ChangeSizeThumbnail(ByVal frmTarget As frmWorkTiff, ByVal intWidth As Integer, ByVal intHeight As Integer)
        Try
            frmWorkTiff.Cursor = Cursors.WaitCursor
            ' Changing size drops every scaled image but keeps the cached bitmaps, so the restart
            ' with no wait only rescales and redraws each row; rows keep stale image keys until
            ' UpdateList assigns new ones.
            frmWorkTiff.imgThumbnail.Images.Clear()
            frmWorkTiff.imgThumbnail.ImageSize = New System.Drawing.Size(intWidth, intHeight)
            frmWorkTiff.imgThumbnail.Images.Add("NoImage", frmWorkTiff.picNoImage.Image)
            ' The counter restarts because the image list is now empty.
            intThumbnailCnt = 0
            ViewThumbnailImage(frmTarget, 0, intWidth, intHeight)       'サムネイル表示の開始
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmWorkTiff.Cursor = Cursors.Default
        End Try
    End Sub

    '*************************************
    ' 機能  : サムネイルリスト追加
    '*************************************
    Private Sub AddList(ByVal strName As String, ByVal strPath As String, ByVal intWidth As Integer, ByVal intHeight As Integer)
        ' The overload is (key, text, imageKey): the page name is both the item key and its
        ' caption, and the row starts on the placeholder. Its Index, the end of the list, becomes
        ' the dictionary key; the size arguments are not used here.
        Dim lstAdd As ListViewItem = frmWorkTiff.lstThumbnail.Items.Add(strName, strName, "NoImage")
        dicPageFilePath.Add(lstAdd.Index, strPath)
        dicPageImage.Add(lstAdd.Index, Nothing)
    End Sub

    '*************************************
    ' 機能  : サムネイルリスト更新
    '*************************************
    Private Sub UpdateList(ByVal Index As Integer, ByVal imgFile As Bitmap, ByVal intWidth As Integer, ByVal intHeight As Integer)
        Try
            ' The counter rises even when nothing is drawn below, so every key stays unique.
            intThumbnailCnt += 1
            Dim lstUpdate As ListViewItem = frmWorkTiff.lstThumbnail.Items(Index)
            Dim imgValue As Bitmap
            ' With no new bitmap the row falls back to the one stored in its Tag earlier; if
            ' neither exists the row keeps its current image.
            If imgFile Is Nothing Then
                imgValue = CType(lstUpdate.Tag, Bitmap)
            Else
                imgValue = imgFile
            End If
            If imgValue Is Nothing Then Exit Sub
            ' Each redraw adds a new image under a new key rather than replacing the row's old
            ' one.
            frmWorkTiff.imgThumbnail.Images.Add(intThumbnailCnt.ToString, CreateThumbnail(frmWorkTiff, imgValue, intWidth, intHeight, numListViewType.NoMark))
            lstUpdate.ImageKey = intThumbnailCnt.ToString
            lstUpdate.Tag = imgFile
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Move kinds for UpDownThumbnail; Top and Last shift the whole selected block so its first row
    ''' reaches row 1 or its last row reaches the end.
    ''' </summary>
    Enum numUpDownType
        Up = 1
        Down = 2
        Top = 3
        Last = 4
    End Enum
    '*************************************
    ' 機能  : サムネイル矢印ボタン
    '*************************************
    Public Sub UpDownThumbnail(ByVal intUpDownType As numUpDownType)
        ' Remembers whether the worker was running so the Finally block restarts it only in that
        ' case.
        Dim bolMulti As Boolean             '切り替え中判定
        Try
            frmWorkTiff.Cursor = Cursors.WaitCursor
            bolMulti = False
            If Not bgwThumbnail Is Nothing Then
                bolMulti = bgwThumbnail.IsBusy
                If bolMulti = True Then CloseThumbnail()        'サムネイル作成中なら終了待ち
            End If
            Dim lstMoveKey As New List(Of Integer)          '選択されている行番号
            For Each itmTarget As ListViewItem In frmWorkTiff.lstThumbnail.SelectedItems
                ' Positions are one-based; the step below takes element 0 as the topmost selected
                ' row and the last element as the bottom one, relying on SelectedItems being in
                ' row order.
                lstMoveKey.Add(itmTarget.Index + 1)
            Next
            If lstMoveKey.Count = 0 Then
                MsgBox("移動する画像ページを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            Dim intMoveStep As Integer = 0                  '移動数
            Select Case intUpDownType
                Case numUpDownType.Up
                    intMoveStep = -1            '1つ前
                Case numUpDownType.Down
                    intMoveStep = 1             '1つ後
                Case numUpDownType.Top
                    ' Example Top with rows 3 and 4 of five selected: step is 1 - 3 = -2, so 3
                    ' goes to 1 and 4 to 2.
                    intMoveStep = 1 - lstMoveKey(0)                                         '先頭に移動
                Case numUpDownType.Last
                    ' Example Last with rows 2 and 3 of five selected: step is 5 - 3 = 2.
                    intMoveStep = frmWorkTiff.lstThumbnail.Items.Count - lstMoveKey(lstMoveKey.Count - 1)       '最後尾に移動
            End Select
            If intMoveStep = 0 Then Exit Sub                '位置が変わらない場合
            Dim dicMoveMotoLast As New Dictionary(Of Integer, Integer)          '移動元_移動後
            For i As Integer = 0 To lstMoveKey.Count - 1
                '移動先座標をチェック
                If Not (lstMoveKey(i) + intMoveStep >= 1 AndAlso lstMoveKey(i) + intMoveStep <= frmWorkTiff.lstThumbnail.Items.Count) Then
                    Exit Sub
                End If
                dicMoveMotoLast.Add(lstMoveKey(i), lstMoveKey(i) + intMoveStep)
            Next
            ' Unselected rows keep their relative order and fill the lowest slots the selected
            ' rows did not claim. Example, five rows with 2 and 4 selected and Up: 2→1 and 4→3,
            ' then 1→2, 3→4 and 5→5.
            Dim intMoveLastNo As Integer = 1                        '移動不可の位置検索_開始No
            For i As Integer = 0 To frmWorkTiff.lstThumbnail.Items.Count - 1
                If lstMoveKey.Contains(i + 1) = False Then
                    Do
                        If Not dicMoveMotoLast.Values.Contains(intMoveLastNo) Then Exit Do
                        intMoveLastNo += 1
                    Loop
                    dicMoveMotoLast.Add(i + 1, intMoveLastNo)
                    intMoveLastNo += 1
                End If
            Next

            Dim lstChangeNo As New List(Of Integer)             '変更行リスト
            Dim dicLastMotoNo As New Dictionary(Of Integer, Integer)          '移動後_移動元
            ' Only rows that change place are kept, re-keyed by destination so they can be sorted
            ' by it.
            For Each kvpTarget As KeyValuePair(Of Integer, Integer) In dicMoveMotoLast
                Dim intMotoNo As Integer = kvpTarget.Key
                Dim intLastNo As Integer = kvpTarget.Value
                If intMotoNo <> intLastNo Then
                    lstChangeNo.Add(intLastNo)
                    dicLastMotoNo.Add(intLastNo, intMotoNo)
                End If
            Next
            lstChangeNo.Sort()
            Dim dicSortMotoLast As New Dictionary(Of Integer, Integer)          '移動後_移動元（行順）
            ' Builds source→destination pairs in destination order; the loops below read them by
            ' position, relying on the dictionary enumerating in insertion order. In the example
            ' the order is 2→1, 1→2, 4→3, 3→4.
            For Each intLast As Integer In lstChangeNo
                dicSortMotoLast.Add(dicLastMotoNo(intLast), intLast)
            Next

            '画像ファイルの変更(1パス目：ファイル名を移動）
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                ' Pass 1 moves each source file to its destination name plus "_work_"; moving
                ' straight to the destination name would collide with a file that has not moved
                ' out yet, as when rows 1 and 2 swap.
                Dim strFrom As String = dicPageFilePath(dicSortMotoLast.Keys(i) - 1)
                Dim strTo As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1) & "_work_"
                System.IO.File.Move(strFrom, strTo)
            Next
            '2パス目
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                ' Pass 2 strips the suffix, so each row's file name stays fixed while the page
                ' content moves, and dicPageFilePath needs no change.
                Dim strFrom As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1) & "_work_"
                Dim strTo As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1)
                System.IO.File.Move(strFrom, strTo)
            Next

            'リスト情報を順入れ替え
            Dim dicTmpImage As New Dictionary(Of Integer, Bitmap)
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                ' Bitmaps go through a temporary map so a destination overwritten early is still
                ' read correctly as a source.
                dicTmpImage.Add(dicSortMotoLast.Values(i) - 1, dicPageImage(dicSortMotoLast.Keys(i) - 1))
            Next
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                dicPageImage(dicSortMotoLast.Values(i) - 1) = dicTmpImage(dicSortMotoLast.Values(i) - 1)
            Next

            Dim lstImageKey As New List(Of String)
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                ' Image keys follow the bitmaps, while captions stay with their positions, so page
                ' labels keep their numbers.
                lstImageKey.Add(frmWorkTiff.lstThumbnail.Items(dicSortMotoLast.Keys(i) - 1).ImageKey)
            Next
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                frmWorkTiff.lstThumbnail.Items(dicSortMotoLast.Values(i) - 1).ImageKey = lstImageKey(i)
            Next
            frmWorkTiff.lstThumbnail.Refresh()

            '選択状態に
            Dim lstSelect As New List(Of Integer)
            For Each itmTarget As ListViewItem In frmWorkTiff.lstThumbnail.SelectedItems
                itmTarget.Selected = False
                ' Every selected row moved by the same non-zero step, so each has an entry giving
                ' its new position.
                lstSelect.Add(dicSortMotoLast(itmTarget.Index + 1) - 1)
            Next
            For Each intTar As Integer In lstSelect
                frmWorkTiff.lstThumbnail.Items(intTar).Selected = True
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            '表示されていないかを確認、なければ再表示(移動しなかった場合も)
            If bolMulti = True Then
                ' Restarts with no wait, redrawing from the permuted cache and resuming any
                ' fetches that were cut short.
                ViewThumbnailImage(frmWorkTiff, 0, frmWorkTiff.imgThumbnail.ImageSize.Width, frmWorkTiff.imgThumbnail.ImageSize.Height)
            End If
            frmWorkTiff.Cursor = Cursors.Default
        End Try
    End Sub

    '*************************************
    ' 機能  : サムネイル画像ファイルを削除
    ' 引数     I/O      型         内容
    ' frmTarget            I       Form        表示対象
    ' lstFilePath          O       List(Of String)     削除されたファイルのパス
    ' strExt               O       String      削除されたファイルの拡張子
    '*************************************
    Public Sub DeleteThumbnailFile(ByVal frmTarget As frmWorkTiff, ByRef lstFilePath As List(Of String), ByRef strExt As String)
        Dim bolMulti As Boolean = False                     '切り替え中判定
        Try
            frmTarget.Cursor = Cursors.WaitCursor
            lstFilePath = New List(Of String)
            If Not bgwThumbnail Is Nothing Then
                bolMulti = bgwThumbnail.IsBusy
                If bolMulti = True Then CloseThumbnail()        'サムネイル作成中なら終了待ち
            End If
            Dim lstMoveKey As New List(Of Integer)          '選択されている行番号
            For Each itmTarget As ListViewItem In frmTarget.lstThumbnail.SelectedItems
                lstMoveKey.Add(itmTarget.Index + 1)
            Next
            If lstMoveKey.Count = 0 Then
                MsgBox(frmTarget.btnThumbnailDelete.Text & "する画像ページを選択してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            ' Deletion first moves the selected rows to the end with the same renaming scheme,
            ' then removes them from the tail. Example, five rows with 2 and 4 selected: start is
            ' 4, so 2→4 and 4→5, while 1→1, 3→2 and 5→3.
            Dim intDeleteStartPoint As Integer = frmTarget.lstThumbnail.Items.Count - lstMoveKey.Count + 1
            Dim dicMoveMotoLast As New Dictionary(Of Integer, Integer)          '移動元_移動後
            For i As Integer = 0 To lstMoveKey.Count - 1
                dicMoveMotoLast.Add(lstMoveKey(i), intDeleteStartPoint + i)
            Next
            Dim intMoveLastNo As Integer = 1                        '移動不可の位置検索_開始No
            For i As Integer = 0 To frmTarget.lstThumbnail.Items.Count - 1
                If lstMoveKey.Contains(i + 1) = False Then
                    Do
                        If Not dicMoveMotoLast.Values.Contains(intMoveLastNo) Then Exit Do
                        intMoveLastNo += 1
                    Loop
                    dicMoveMotoLast.Add(i + 1, intMoveLastNo)
                    intMoveLastNo += 1
                End If
            Next

            Dim lstChangeNo As New List(Of Integer)             '変更行リスト
            Dim dicLastMotoNo As New Dictionary(Of Integer, Integer)          '移動後_移動元
            For Each kvpTarget As KeyValuePair(Of Integer, Integer) In dicMoveMotoLast
                Dim intMotoNo As Integer = kvpTarget.Key
                Dim intLastNo As Integer = kvpTarget.Value
                If intMotoNo <> intLastNo Then
                    lstChangeNo.Add(intLastNo)
                    dicLastMotoNo.Add(intLastNo, intMotoNo)
                End If
            Next
            lstChangeNo.Sort()
            Dim dicSortMotoLast As New Dictionary(Of Integer, Integer)          '移動後_移動元（行順）
            For Each intLast As Integer In lstChangeNo
                dicSortMotoLast.Add(dicLastMotoNo(intLast), intLast)
            Next

            '画像ファイルの変更(1パス目：ファイル名を移動）
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                Dim strFrom As String = dicPageFilePath(dicSortMotoLast.Keys(i) - 1)
                Dim strTo As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1) & "_work_"
                System.IO.File.Move(strFrom, strTo)
            Next
            '2パス目
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                Dim strFrom As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1) & "_work_"
                Dim strTo As String = dicPageFilePath(dicSortMotoLast.Values(i) - 1)
                System.IO.File.Move(strFrom, strTo)
            Next

            'リスト情報を順入れ替え
            Dim dicTmpImage As New Dictionary(Of Integer, Bitmap)
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                dicTmpImage.Add(dicSortMotoLast.Values(i) - 1, dicPageImage(dicSortMotoLast.Keys(i) - 1))
            Next
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                dicPageImage(dicSortMotoLast.Values(i) - 1) = dicTmpImage(dicSortMotoLast.Values(i) - 1)
            Next

            Dim lstImageKey As New List(Of String)
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                lstImageKey.Add(frmTarget.lstThumbnail.Items(dicSortMotoLast.Keys(i) - 1).ImageKey)
            Next
            For i As Integer = 0 To dicSortMotoLast.Count - 1
                frmTarget.lstThumbnail.Items(dicSortMotoLast.Values(i) - 1).ImageKey = lstImageKey(i)
            Next
            frmTarget.lstThumbnail.Refresh()

            '選択状態に
            Dim lstDeletePoints As New List(Of Integer)
            For Each itmTarget As ListViewItem In frmTarget.lstThumbnail.SelectedItems
                itmTarget.Selected = False
                ' A selected row already in its final slot, such as row 5 selected alone, has no
                ' entry and keeps its index.
                If dicSortMotoLast.ContainsKey(itmTarget.Index + 1) Then
                    lstDeletePoints.Add(dicSortMotoLast(itmTarget.Index + 1) - 1)
                Else
                    lstDeletePoints.Add(itmTarget.Index)
                End If
            Next

            '対象ファイルを削除
            strExt = System.IO.Path.GetExtension(strSelectedPath)
            Dim intIdx As Integer = 0
            ' Rows are removed from the last, so each one is the current last row, and the highest
            ' keys dropped below (Count in the one-based dicTiffFilePath, Count - 1 in the
            ' zero-based ones) are its own.
            For i As Integer = lstDeletePoints.Count - 1 To 0 Step -1
                Dim intTarget As Integer = lstDeletePoints(i)
                Dim strName As String = System.IO.Path.GetFileNameWithoutExtension(strSelectedPath)
                '上書き時のgomiファイル名作成
                Dim strNewFile As String = ""
                ' The page file is not erased but moved to the first free name of the form
                ' documentname-N.ext in the work folder, with N counting up from 1 across the
                ' whole call; these paths are returned in lstFilePath.
                Do
                    intIdx += 1
                    strNewFile = strWorkFolder & "\" & strName & "-" & intIdx.ToString & strExt
                    If Not System.IO.File.Exists(strNewFile) Then Exit Do
                Loop
                System.IO.File.Move(dicPageFilePath(intTarget), strNewFile)         'ファイルを移動
                lstFilePath.Add(strNewFile)                                         '削除ファイル追加
                frmTarget.lstThumbnail.Items.RemoveAt(intTarget)                    '削除行
                dicTiffFilePath.Remove(dicTiffFilePath.Count)
                dicPageFilePath.Remove(dicPageFilePath.Count - 1)
                dicPageImage.Remove(dicPageImage.Count - 1)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            '表示されていないかを確認、なければ再表示(削除しなかった場合も)
            If bolMulti = True Then
                ' Restarts with no wait so the remaining rows are redrawn from the cache.
                ViewThumbnailImage(frmTarget, 0, frmTarget.imgThumbnail.ImageSize.Width, frmTarget.imgThumbnail.ImageSize.Height)
            End If
            frmTarget.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub AddFilesThumbnail(ByVal frmTarget As frmWorkTiff, ByVal lstFilePath As List(Of String), ByVal intWidth As Integer, ByVal intHeight As Integer)
        Try
            frmWorkTiff.Cursor = Cursors.WaitCursor
            Dim bolMulti As Boolean = False                     '切り替え中判定
            If Not bgwThumbnail Is Nothing Then
                bolMulti = bgwThumbnail.IsBusy
                If bolMulti = True Then CloseThumbnail()        'サムネイル作成中なら終了待ち
            End If

            ' New pages are numbered after the existing ones and copied into strSelectedPath, used
            ' here as the folder holding the page files, as n.tif. File.Copy throws if the name
            ' already exists, which ends the loop with a message and keeps the pages added so far.
            Dim intIdx As Integer = dicTiffFilePath.Count + 1
            For Each strTarget As String In lstFilePath
                Dim strNewFile As String = strSelectedPath & "\" & intIdx & ".tif"
                Dim strName As String = "ページ" & intIdx.ToString
                System.IO.File.Copy(strTarget, strNewFile)
                AddList(strName, strNewFile, intWidth, intHeight)
                dicTiffFilePath.Add(intIdx, strNewFile)
                intIdx += 1
            Next
            ' With -1 PageRefresh clears no cached bitmap and restarts the worker, so only the new
            ' rows are fetched.
            PageRefresh(frmTarget, -1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmWorkTiff.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub PageRefresh(ByVal frmTarget As frmWorkTiff, ByVal Index As Integer)
        Try
            frmWorkTiff.Cursor = Cursors.WaitCursor
            CloseThumbnail()
            ' Index is a zero-based row; clearing its bitmap and returning it to the placeholder
            ' makes the worker fetch that page again.
            If Index <> -1 Then
                dicPageImage(Index) = Nothing
                frmTarget.lstThumbnail.Items(Index).ImageKey = "NoImage"
            End If
            ' The restart is skipped when the thumbnail tab is not selected, as in every
            ' ViewThumbnailImage call.
            ViewThumbnailImage(frmTarget, 0, frmTarget.imgThumbnail.ImageSize.Width, frmTarget.imgThumbnail.ImageSize.Height)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmWorkTiff.Cursor = Cursors.Default
        End Try
    End Sub

End Module
