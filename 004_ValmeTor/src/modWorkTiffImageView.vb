' Shows one page at a time of a multi-page document, where dicTiffFilePath maps each page number
' to an image file, in the form's ImageKit edit control, and applies edits to the loaded page.
' ViewTiffImage works out which page to load from the mode and the current page, applies the view
' and zoom options, loads the file and then records the page number, page count and bit depth.
' VisibleImage reads those values to enable the navigation and edit buttons. Overlapping view
' requests are settled through lstViewTask: each call appends a ticket and gives up once a newer
' ticket is last. The edit routines redisplay with the display mode the last view chose, and
' RemoveNoise and Rotation may save over the file before refreshing the page and file lists.
Option Strict On

Module modWorkTiffImageView

#Region " Enum "
    ''' <summary> 表示モード</summary>
    Public Enum numViewMode
        ''' <summary>先頭ページ</summary>
        FirstPage = 1
        ''' <summary>前ページ</summary>
        BeforePage = 2
        ''' <summary>次ページ</summary>
        NextPage = 3
        ''' <summary>更新</summary>
        Refresh = 4
        ''' <summary>再読込</summary>
        Reload = 5
    End Enum
    ''' <summary> 表示オプション</summary>
    Public Enum numViewOption
        ''' <summary>
        ''' With None, ViewTiffImage leaves objNowDisplayMode at whatever an earlier call set and
        ''' keeps the scale at the base value of 1.
        ''' </summary>
        None = 0
        ''' <summary>フィット表示</summary>
        ViewFit = 1
        ''' <summary>縦幅フィット表示</summary>
        ViewHeight = 2
        ''' <summary>横幅フィット表示</summary>
        ViewWidth = 3
        ''' <summary>拡大率表示(指定パーセント)</summary>
        ViewZoom = 4
    End Enum
    ''' <summary> 拡大オプション</summary>
    Public Enum numZoomOption
        ''' <summary>
        ''' With None, ViewTiffImage sets the display center to (0, 0).
        ''' </summary>
        None = 0
        ''' <summary>左上拡大</summary>
        LeftTop = 1
        ''' <summary>右上拡大</summary>
        RightTop = 2
        ''' <summary>左下拡大</summary>
        LeftBottom = 3
        ''' <summary>右下拡大</summary>
        RightBottom = 4
        ''' <summary>中央</summary>
        Center = 5
        ''' <summary>指定中央</summary>
        FocusPoint = 6
    End Enum
#End Region

#Region " メンバー変数宣言(Private) "
    ''' <summary>ビュータスクリスト</summary>
    Private lstViewTask As New List(Of Integer)
#End Region

#Region " メンバー変数宣言 "
    ''' <summary>補助</summary>
    Public dicTiffFilePath As New Dictionary(Of Integer, String)
    ''' <summary>ティフファイルページ数(30ページ）のように値を保持する</summary>
    Private intTiffFilePageNum As Integer

    ''' <summary>表示中ページ番号</summary>
    Public intNowPage As Integer
    ''' <summary>表示中ページのビットCOUNT</summary>
    Private intImageBit As Integer

    ''' <summary>表示オプション</summary>
    Public intViewOption As numViewOption = numViewOption.None
    ''' <summary>拡大オプション</summary>
    Public intZoomOption As numZoomOption = numZoomOption.None
    Public intPdfZoomOption As numZoomOption = numZoomOption.None
    ''' <summary>現在の拡大率</summary>
    Public intZoomValue As Integer
    Public intPdfZoomValue As Integer
    ''' <summary>現在の表示モード(表示ファイルにも反映)</summary>
    Private objNowDisplayMode As ImageKit9Lib.DispModeConstants
#End Region

#Region " TIFF画像の表示 "
    ''' <summary>
    ''' TIFF画像の表示
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <param name="dblWait">待ち時間[ms]</param>
    ''' <param name="intSelectPage">表示ページ番号</param>
    ''' <param name="intMode">表示モード</param>
    ''' <remarks></remarks>
    Public Sub ViewTiffImage(ByVal frmTarget As frmWorkTiff, ByVal dblWait As Double, _
                             ByVal intSelectPage As Integer, ByVal intMode As numViewMode)
        ' Scale used for every view option except ViewZoom, which replaces it with intZoomValue /
        ' 100.
        Const c_cntBaseMag As Integer = 1
        Try
            ' ファイル一覧選択中件数
            If frmTarget.lstWorkTiff.SelectedItems.Count = 0 Then
                Return
            End If

            ' 画像初期化
            frmTarget.Ik9Edit.Tag = "Init"

            'フラグクリア
            frmTarget.chkRotation.Checked = False

            ' Only the image tab loads a page. Tag and the rotation check are reset even when this
            ' returns, and a new document is remembered at its first page for when the tab is shown.
            If Not frmTarget.tabImage.SelectedIndex = TAB_IKNET2 Then
                If intMode = numViewMode.FirstPage Then intNowPage = 1
                Return
            End If

            ' ツールバー非表示
            frmTarget.Ik9Edit.Edit.ShowToolBar(ImageKit9Lib.EditToolBarModeConstants.EDITBAR_NONE)

            'ビュータスクリスト追加
            Dim intTaskValue As Integer = lstViewTask.Count
            ' The ticket is the list's count, so each new ticket is larger than any before it. The
            ' list only grows here and is never cleared, so Last is always the newest request.
            lstViewTask.Add(intTaskValue)

            ' DoEvents lets queued clicks run, and a reentrant ViewTiffImage call appends a newer
            ' ticket, which ends this wait at once. Otherwise the wait times out after dblWait ms.
            ' Example: two quick Next clicks with dblWait 300. The first call takes ticket 0, the
            ' second adds ticket 1 while the first is waiting, the first returns at the check
            ' below, and only the second loads a page.
            If dblWait > 0 Then ' 待ちあり
                Dim dtmStartTime As DateTime = Now
                While lstViewTask.Last = intTaskValue
                    Dim dtmDiff As TimeSpan = Now - dtmStartTime
                    If dtmDiff.TotalMilliseconds > dblWait Then
                        Exit While
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End While
            End If

            ' ビュータスク確認
            If Not lstViewTask.Last = intTaskValue Then
                Return
            End If

            Dim intReadPage As Integer
            ' Example: on page 3, NextPage asks for page 4. If the dictionary holds only 3 pages,
            ' the check below falls back to page 1. BeforePage on page 1 asks for page 0, which is
            ' also not a key and likewise gives page 1.
            Select Case intMode
                Case numViewMode.NextPage
                    intReadPage = intNowPage + 1 'intNowPageは表示しているページ数
                Case numViewMode.BeforePage
                    intReadPage = intNowPage - 1
                Case numViewMode.FirstPage
                    intReadPage = 1
                Case Else ' numViewMode.Refresh numViewMode.Reload
                    ' A zero intSelectPage means the current page is shown again. Any other value
                    ' jumps to that page.
                    If intSelectPage = 0 Then
                        intReadPage = intNowPage
                    Else
                        intReadPage = intSelectPage
                    End If
            End Select
            If Not dicTiffFilePath.ContainsKey(intReadPage) Then
                intReadPage = 1
            End If

            ' Reached only when page 1 is missing too, for example an empty dictionary. In that
            ' case the control and intNowPage stay unchanged.
            If Not dicTiffFilePath.ContainsKey(intReadPage) Then
                Return
            End If

            ' ズーム倍率
            Dim dblZoom As Double
            dblZoom = c_cntBaseMag ' 倍率

            ' 表示オプション
            Select Case intViewOption
                Case numViewOption.ViewFit        ' フィット表示
                    objNowDisplayMode = ImageKit9Lib.DispModeConstants.DISP_FIT
                Case numViewOption.ViewHeight     ' 縦幅フィット表示
                    objNowDisplayMode = ImageKit9Lib.DispModeConstants.DISP_1TO1_FITHEIGHT
                Case numViewOption.ViewWidth      ' 横幅フィット表示
                    objNowDisplayMode = ImageKit9Lib.DispModeConstants.DISP_1TO1_FITWIDTH
                Case numViewOption.ViewZoom       ' 拡大率表示(倍率指定)
                    objNowDisplayMode = ImageKit9Lib.DispModeConstants.DISP_ZOOM
                    ' "/" yields a Double, so an intZoomValue of 150 gives a scale of 1.5.
                    dblZoom = intZoomValue / 100 ' 拡大倍率（％）
            End Select

            'ビュー取得
            Dim TiffView As String = dicTiffFilePath(intReadPage)

            'intTiffFilePageNumを作成する
            intTiffFilePageNum = dicTiffFilePath.Count

            'Fileの名前を指定する
            frmTarget.Ik9Edit.File.FileName = TiffView

            ' ビュータスク確認
            If Not lstViewTask.Last = intTaskValue Then
                ' The ticket is checked again after each step that can let other events run, so a
                ' superseded request stops before doing more work.
                Return
            End If

            ' Gives a newer request a chance to register before the file load, which is the slow
            ' step.
            Application.DoEvents()
            ' ファイルを読み込む
            If Not frmTarget.Ik9Edit.File.LoadFile(ImageKit9Lib.LoadFileConstants.ikLoad) Then
                ' When the load fails, intNowPage keeps the previous page. The Finally block still
                ' clears Tag.
                Return
            End If

            ' ビュータスク確認
            If Not lstViewTask.Last = intTaskValue Then
                Return
            End If

            'リロード以外を設定する
            If intMode <> numViewMode.Reload Then

                ' Scale and center are set only outside Reload, so a reload after an edit leaves
                ' the control's current zoom and position as they are.
                frmTarget.Ik9Edit.DispScaleX = dblZoom
                frmTarget.Ik9Edit.DispScaleY = dblZoom

                Dim dispCenterX As Integer = 0
                Dim dispCenterY As Integer = 0
                ' Centers are image pixel coordinates, with 1 used as the near edge. Example: for
                ' a 2000×3000 image, Center gives (1000, 1500). FocusPoint with settings 0.25 and
                ' 0.5 gives (500, 1500). CInt rounds halves to even, so a width of 1001 gives 500.
                Select Case intZoomOption
                    Case numZoomOption.LeftTop        '左上拡大
                        dispCenterX = 1
                        dispCenterY = 1
                    Case numZoomOption.LeftBottom     '左下拡大
                        dispCenterX = 1
                        dispCenterY = frmTarget.Ik9Edit.ImageHeight
                    Case numZoomOption.RightBottom    '右下拡大
                        dispCenterX = frmTarget.Ik9Edit.ImageWidth
                        dispCenterY = frmTarget.Ik9Edit.ImageHeight
                    Case numZoomOption.RightTop       '右上拡大
                        dispCenterX = frmTarget.Ik9Edit.ImageWidth
                        dispCenterY = 1
                    Case numZoomOption.Center         '中央
                        dispCenterX = CInt(frmTarget.Ik9Edit.ImageWidth / 2)
                        dispCenterY = CInt(frmTarget.Ik9Edit.ImageHeight / 2)
                    Case numZoomOption.FocusPoint       '指定中央
                        dispCenterX = CInt(frmTarget.Ik9Edit.ImageWidth * My.Settings.IK9CenterX)
                        dispCenterY = CInt(frmTarget.Ik9Edit.ImageHeight * My.Settings.IK9CenterY)
                End Select

                frmTarget.Ik9Edit.DispCenterX = dispCenterX
                frmTarget.Ik9Edit.DispCenterY = dispCenterY
            End If

            ' Tag holds "Init" while a page loads. It is cleared here before Display and again in
            ' Finally, so every exit leaves it empty.
            frmTarget.Ik9Edit.Tag = ""
            frmTarget.Ik9Edit.Display(objNowDisplayMode)
            ' Bit count and page number must be stored before VisibleImage runs, because it reads
            ' them to enable the edit, Before and Next buttons.
            intImageBit = frmTarget.Ik9Edit.BitCount
            ' 現在表示中ページ保持
            intNowPage = intReadPage
            ' ボタン更新
            VisibleImage(frmTarget, True)
            frmTarget.Ik9Edit.Visible = True
            ' フレームを表示
            frmTarget.Ik9Edit.ScrollBar = True

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so callers continue as if the view
            ' finished.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmTarget.Ik9Edit.Tag = ""
        End Try

    End Sub

    ''' <summary>
    ''' TIFF画像のクリア
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <remarks></remarks>
    Public Sub ClearTiffImage(ByVal frmTarget As frmWorkTiff)
        Try
            ' ボタン更新
            VisibleImage(frmTarget, False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub
#End Region

#Region " 画像の編集 "

    ''' <summary>
    ''' ごみ取り
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <remarks></remarks>
    Public Sub RemoveNoise(ByVal frmTarget As frmWorkTiff)
        Try
            ' The wait cursor is restored in Finally, including when the dialog or a refresh
            ' throws.
            frmTarget.Cursor = Cursors.WaitCursor
            Dim intSetXY(2) As Integer
            Dim intSetSize(2) As Integer

            frmTarget.Ik9Edit.Effect.SelectMode = ImageKit9Lib.AreaSelectModeConstants.SELECT_AREA
            frmTarget.Ik9Edit.Effect.RemoveNoise(intSetXY(0), intSetSize(0), 0, ImageKit9Lib.RemoveNoiseModeConstants.NOISE_INCREASE, 50)
            frmTarget.Ik9Edit.Display(objNowDisplayMode)

            ' DefaultButton2 makes No the default. Both branches refresh the lists using the
            ' zero-based index intNowPage - 1. Only the No branch reloads the page from disk,
            ' which replaces the cleaned image on screen with the file contents.
            If MsgBox("ごみ取りをしました。保存しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Yes Then
                ' Writes the cleaned page back over the loaded file as LZW-compressed TIFF.
                frmTarget.Ik9Edit.File.SaveFile(ImageKit9Lib.SaveFileConstants.ikSaveTIFFLZW, 0) '下書き保存
                ' ページ更新
                PageRefresh(frmTarget, intNowPage - 1)
                ' ファイル更新
                FileRefresh(frmTarget)
            Else
                ' ページ更新
                PageRefresh(frmTarget, intNowPage - 1)
                ' ファイル更新
                FileRefresh(frmTarget)
                ViewTiffImage(frmTarget, 0, 0, numViewMode.Reload)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmTarget.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' ごみ取り(保存無し)
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <param name="strError">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Public Function RemoveNoiseNotSave(ByVal frmTarget As frmWorkTiff, ByVal intLevelValue As Integer, ByRef strError As String) As Boolean
        ' Applies the effect to the displayed image only. The caller decides about saving and gets
        ' failures through strError and a False result.
        Try
            frmTarget.Cursor = Cursors.WaitCursor
            Dim intSetXY(2) As Integer
            Dim intSetSize(2) As Integer

            frmTarget.Ik9Edit.Effect.SelectMode = ImageKit9Lib.AreaSelectModeConstants.SELECT_AREA
            ' CShort throws OverflowException for levels outside the Short range. That exception
            ' is caught below and reported as False.
            frmTarget.Ik9Edit.Effect.RemoveNoise(intSetXY(0), intSetSize(0), 0, ImageKit9Lib.RemoveNoiseModeConstants.NOISE_INCREASE, CShort(intLevelValue))
            frmTarget.Ik9Edit.Display(objNowDisplayMode)

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False

        Finally
            frmTarget.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' 色数変換
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <param name="strError">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Public Function ConvertColorNotSave(ByVal frmTarget As frmWorkTiff, _
                                        ByVal bolDither As Boolean, _
                                        ByVal intLevelValue As Integer, _
                                        ByRef strError As String) As Boolean
        Try
            frmTarget.Cursor = Cursors.WaitCursor
            frmTarget.Ik9Edit.Effect.SelectMode = ImageKit9Lib.AreaSelectModeConstants.SELECT_AREA
            ' As in RemoveNoiseNotSave, a level outside the Short range throws and ends in a False
            ' result with the message.
            frmTarget.Ik9Edit.Effect.ConvertColor(1, False, bolDither, CType(intLevelValue, Short))
            frmTarget.Ik9Edit.Display(objNowDisplayMode)

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False

        Finally
            frmTarget.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' 画像の回転
    ''' </summary>
    ''' <param name="frmTarget">画面フォーム</param>
    ''' <param name="dblAngle">回転角度</param>
    ''' <param name="bolClip">切り抜き</param>
    ''' <remarks></remarks>
    Public Sub Rotation(ByVal frmTarget As frmWorkTiff, ByVal dblAngle As Double, ByVal bolClip As Boolean, ByVal bolSaveMsg As Boolean)
        Try
            frmTarget.Cursor = Cursors.WaitCursor
            ' The angle is passed in hundredths of a degree. Example: 90 becomes 9000, and 0.125
            ' becomes 12.5, which CInt rounds to 12.
            frmTarget.Ik9Edit.Effect.Rotation(CInt(dblAngle * 100), False, False, True, 255, 255, 255, bolClip)
            frmTarget.Ik9Edit.Display(objNowDisplayMode)

            ' When bolSaveMsg is False the rotated page is saved without asking. The prompt only
            ' decides between saving and reloading the file.
            If bolSaveMsg Then
                If MsgBox("画像を保存しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.No Then
                    ' ページ更新
                    PageRefresh(frmTarget, intNowPage - 1)
                    ' ファイル更新
                    FileRefresh(frmTarget)
                    ViewTiffImage(frmTarget, 0, 0, numViewMode.Reload)
                Else
                    frmTarget.Ik9Edit.File.SaveFile(ImageKit9Lib.SaveFileConstants.ikSaveTIFFLZW, 0) '下書き保存
                    ' ページ更新
                    PageRefresh(frmTarget, intNowPage - 1)
                    ' ファイル更新
                    FileRefresh(frmTarget)
                End If
            Else
                frmTarget.Ik9Edit.File.SaveFile(ImageKit9Lib.SaveFileConstants.ikSaveTIFFLZW, 0) '下書き保存
                ' ページ更新
                PageRefresh(frmTarget, intNowPage - 1)
                ' ファイル更新
                FileRefresh(frmTarget)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmTarget.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " 画面変更処理(Private) "
    ''' <summary>
    ''' ボタン状態変更処理
    ''' </summary>
    ''' <param name="frmTarget">判定基準ボタン</param>
    ''' <param name="bolEnable">True：イメージ、ツールバー押下操作可     False：イメージ、ツールバー押下不可状態</param>
    ''' <remarks></remarks>
    Private Sub VisibleImage(ByVal frmTarget As frmWorkTiff, ByVal bolEnable As Boolean)
        Try
            ' イメージ作成可能
            Dim bolImageCreate As Boolean = frmTarget.btnImageUpdate.Enabled
            frmTarget.Ik9Edit.Visible = bolEnable
            '枠の削除ボタン
            If bolEnable AndAlso intImageBit <= 32 AndAlso Not bolImageCreate Then
                SetBtnEnable(frmTarget.btnNoiseClear, True)
                SetBtnEnable(frmTarget.btnRotate90, True)
                SetBtnEnable(frmTarget.btnRotate270, True)
                SetBtnEnable(frmTarget.btnRotate180, True)
                ' The rotation check is cleared in both branches, so it never stays on after the
                ' buttons are refreshed.
                frmTarget.chkRotation.Checked = False
                frmTarget.chkRotation.Enabled = True
            Else
                SetBtnEnable(frmTarget.btnNoiseClear, False)
                SetBtnEnable(frmTarget.btnRotate90, False)
                SetBtnEnable(frmTarget.btnRotate270, False)
                SetBtnEnable(frmTarget.btnRotate180, False)
                frmTarget.chkRotation.Checked = False
                frmTarget.chkRotation.Enabled = False
            End If

            ' 前ページ
            If bolEnable AndAlso intNowPage > 1 AndAlso Not bolImageCreate Then
                SetBtnEnable(frmTarget.btnBefore, True)
            Else
                SetBtnEnable(frmTarget.btnBefore, False)
            End If
            ' 次ページ
            If bolEnable AndAlso intNowPage < intTiffFilePageNum AndAlso Not bolImageCreate Then
                SetBtnEnable(frmTarget.btnNext, True)
            Else
                SetBtnEnable(frmTarget.btnNext, False)
            End If

            ' Tiff用表示オプション
            frmTarget.grpViewOption.Enabled = bolEnable
            '縦横感覚の固定
            If bolEnable AndAlso Not frmTarget.optViewFit.Checked Then
                frmTarget.chkPan.Enabled = True
            Else
                frmTarget.chkPan.Enabled = False
            End If

            '手動作成中
            If bolEnable AndAlso bolImageCreate Then
            Else
            End If

            ' The edit button follows bolEnable alone, even while btnImageUpdate is enabled.
            SetBtnEnable(frmTarget.btnImageEdit, bolEnable)


        Catch ex As Exception
            ' Any failure while updating the buttons is shown in a message box and not passed on
            ' to the caller.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub
#End Region

End Module
