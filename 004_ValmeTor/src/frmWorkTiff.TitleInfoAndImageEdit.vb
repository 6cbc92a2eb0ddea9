' Partial form code that loads the title definition file into item titles and file-name patterns,
' undoes document renames, drives on-screen image editing, saves scanned pages and applies the
' title-settings dialog. ReadCommandFile rebuilds the title and pattern lists and resets the
' shared dicReviseKeyword and strReviseYotoPath. tolTitleInfo_Click swaps in edited lists,
' rebuilds the thumbnails' value lists and the grid rows, then writes the file back. Image editing
' is a two-state cycle: btnImageEdit_Click turns editing on and shows a toolbar. Closing that
' toolbar (OFFMODE in Ik9Edit_EditToolBar) turns editing off again and restores the buttons.
' btnImageUpdate_Click commits and saves the edit, then refreshes the page and the file.
Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed unchanged to the frmTitleInfo constructor when the title dialog opens; nothing here
    ''' assigns it.
    ''' </summary>
    Private bolImportSetting As Boolean

    '--------------------------------------------------------------------------------
    '　機能：テキストファイルから指示書のタイトル行を読み込む
    '　引数：(OUT)lstTitle        : タイトルリスト
    '　　　：(OUT)lstNamePattern  : ファイル名リスト
    '　　　：(I/O)strError        : エラー時のメッセージ
    '　戻値：成功時：True、失敗時：False
    '　備考：
    '--------------------------------------------------------------------------------
    Public Function ReadCommandFile(ByRef lstTitle As List(Of clsKeyTitle), ByRef lstNamePattern As List(Of clsNamePattern), ByRef strError As String) As Boolean

        Try

            lstTitle = New List(Of clsKeyTitle)
            lstNamePattern = New List(Of clsNamePattern)

            '登録ファイル名は項目番号０番にて定義
            Dim cls0 As New clsKeyTitle
            ' Item zero is the registration file name entry, with length 100, and is added before
            ' the file is checked. The result therefore always has this entry first, even when no
            ' definition file exists.
            cls0.intType = clsKeyTitle.numDataType.TYPE_FILENAME
            cls0.intLength1 = 100
            cls0.strTitle = "登録ファイル名"
            cls0.lstInput = New List(Of String)
            lstTitle.Add(cls0)

            Dim strFileName As String = ""
            strFileName = strWorkRoot & "\Title.info"
            ' A missing Title.info is not an error: the call succeeds with only item zero and an
            ' empty pattern list.
            If Not IO.File.Exists(strFileName) Then
                '指示ファイルが無い場合、出力
                Return True
            End If
            '指示ファイル名にダブルクォーテーションがある場合、除去する
            If strFileName.StartsWith("""") AndAlso strFileName.EndsWith("""") Then
                strFileName = strFileName.Substring(1, strFileName.Length - 2)
            End If
            If Not IO.File.Exists(strFileName) Then
                strError = "指示ファイルが存在しません。"
                Return False
            End If

            Dim strWork() As String
            Dim strLine() As String = IO.File.ReadAllLines(strFileName, System.Text.Encoding.GetEncoding("shift_jis"))

            ' Shared state is cleared here, so keyword values from an earlier load cannot survive
            ' a reload.
            strReviseYotoPath = ""
            dicReviseKeyword = New Dictionary(Of String, String)

            ' These three act as a section mode. A header line sets one of them and blanks the
            ' other two. Every later non-header line then belongs to that section until another
            ' header appears, so item definition lines must come before any list section.
            Dim strInputListTitle As String = ""
            Dim strPresetListTitle As String = ""
            Dim strPresetListDefaultTitle As String = ""

            '順番に行を見て、情報を取得する
            For Each strBuff As String In strLine

                'ファイル名パターンの行の場合
                If strBuff.StartsWith(TYPE_NAMEPATTERNDEF) Then
                    Dim strPattern As String = strBuff.Substring(TYPE_NAMEPATTERNDEF.Length)
                    'カンマで分割し、個数チェック
                    strWork = strPattern.Split(New Char() {","c}, 3)
                    'カンマが２つの場合Ｏ。それ以外ならパターン解析せず次行へ
                    If strWork.Count = 3 Then
                        '財務省領収書対応 - STRAT - 2020/09/29
                        Dim strPatterns(3) As String
                        strPatterns(0) = strWork(0)
                        strPatterns(1) = strWork(1)
                        ' Reversing the third part and splitting once splits it at its last comma.
                        ' For example, "T,4,Client,Name,-" gives parts T, 4 and "Client,Name,-".
                        ' The reversed text "-,emaN,tneilC" splits into "-" and "emaN,tneilC".
                        ' This yields property "Client,Name" and separator "-", so the property
                        ' may contain commas but the separator may not.
                        strWork(2) = StrReverse(strWork(2))
                        Dim strDiv() As String = strWork(2).Split(New Char() {","c}, 2)
                        If strDiv.Count = 2 Then
                            strPatterns(2) = StrReverse(strDiv(1))
                            strPatterns(3) = StrReverse(strDiv(0))
                            ' Only the three listed pattern kinds are stored; a line with any
                            ' other type code is silently ignored.
                            Select Case strPatterns(0)
                                '空白以外、「番号」「西暦」「和暦」なら
                                Case clsNamePattern.numType.SelectedProperty, clsNamePattern.numType.Separater, clsNamePattern.numType.AutoNumber
                                    Dim cls As New clsNamePattern
                                    cls.intType = strPatterns(0)
                                    '数値ならば桁数を設定する
                                    If IsNumeric(strPatterns(1)) Then
                                        ' A non-numeric digit field becomes 0 rather than failing
                                        ' the line.
                                        cls.intNumberLength = strPatterns(1)
                                    Else
                                        cls.intNumberLength = 0
                                    End If
                                    cls.strProperty = strPatterns(2)
                                    cls.strSeparater = strPatterns(3)
                                    lstNamePattern.Add(cls)
                            End Select
                        End If
                        '財務省領収書対応 - E N D - 2020/09/29 
                    End If
                ElseIf strBuff.StartsWith(TYPE_INPUTLIST) Then
                    strInputListTitle = strBuff.Substring(TYPE_INPUTLIST.Length)
                    strPresetListTitle = ""
                    strPresetListDefaultTitle = ""
                ElseIf strBuff.StartsWith(TYPE_PRESETLIST) Then
                    strInputListTitle = ""
                    strPresetListTitle = strBuff.Substring(TYPE_PRESETLIST.Length)
                    strPresetListDefaultTitle = ""
                ElseIf strBuff.StartsWith(TYPE_PRESETDEFAULTLIST) Then
                    strInputListTitle = ""
                    strPresetListTitle = ""
                    strPresetListDefaultTitle = strBuff.Substring(TYPE_PRESETDEFAULTLIST.Length)
                ElseIf strInputListTitle <> "" Then
                    '登録タイトル設定中ならば
                    '空でないなら
                    If strBuff.Trim <> "" Then
                        ' The value goes to the first entry in lstKeyTitle whose title matches.
                        ' Lines for an unknown title are dropped, and duplicate values are stored
                        ' only once.
                        For Each cls As clsKeyTitle In lstKeyTitle
                            If cls.strTitle = strInputListTitle Then
                                '値リストに入力リスト文字列を設定する
                                If Not cls.lstInput.Contains(strBuff) Then
                                    cls.lstInput.Add(strBuff)
                                End If
                                Exit For
                            End If
                        Next
                    End If

                ElseIf strPresetListTitle <> "" Then
                    '選択リスト設定中ならば
                    '空でないなら
                    If strBuff.Trim <> "" Then
                        For Each cls As clsKeyTitle In lstKeyTitle
                            If cls.strTitle = strPresetListTitle Then
                                '値リストに入力リスト文字列を設定する
                                If cls.lstPreset Is Nothing Then
                                    cls.lstPreset = New List(Of String)
                                End If
                                If Not cls.lstPreset.Contains(strBuff) Then
                                    cls.lstPreset.Add(strBuff)
                                End If
                                Exit For
                            End If
                        Next
                    End If
                ElseIf strPresetListDefaultTitle <> "" Then
                    '選択リスト初期選択中ならば
                    '空でないなら
                    If strBuff.Trim <> "" Then
                        For Each cls As clsKeyTitle In lstKeyTitle
                            If cls.strTitle = strPresetListDefaultTitle Then
                                '値リストに入力リスト文字列を設定する
                                If cls.lstPresetDefault Is Nothing Then
                                    cls.lstPresetDefault = New List(Of String)
                                End If
                                If Not cls.lstPresetDefault.Contains(strBuff) Then
                                    cls.lstPresetDefault.Add(strBuff)
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Else
                    'SG対応
                    SplitCont1.SplitterDistance = SplitCont1.Panel1MinSize
                    ' A line of the form "key=value" is first checked as a keyword override. It
                    ' only applies when the key is a title already defined by an earlier line,
                    ' because titles enter dicReviseKeyword at the Add below. Otherwise the line
                    ' is still tried as an item definition.
                    Dim lstAtai() As String = strBuff.Split(New Char() {"="c}, 2)
                    If lstAtai.Count = 2 Then
                        Dim strKey As String = lstAtai(0).Trim
                        If dicReviseKeyword.ContainsKey(strKey) Then
                            dicReviseKeyword(strKey) = lstAtai(1).Trim
                            Continue For
                        End If
                    End If

                    '項目定義の行の場合
                    strWork = strBuff.Split(New Char() {","c}, 3)
                    'カンマが２つの場合Ｏ。それ以外ならタイトル解析せず次行へ
                    If strWork.Count = 3 Then
                        Dim cls As New clsKeyTitle
                        '先頭をTypeに
                        Select Case strWork(0).Trim
                            Case TYPE_DATE, TYPE_DATE_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_DATE
                            Case TYPE_DATETIME, TYPE_DATETIME_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_DATETIME
                            Case TYPE_NUMBER, TYPE_NUMBER_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_NUMBER
                            Case TYPE_STRING, TYPE_STRING_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_STRING
                            Case TYPE_STRINGIMEOFF, TYPE_STRINGIMEOFF_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                            Case TYPE_YESNO, TYPE_YESNO_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_YESNO
                            Case TYPE_LIST, TYPE_LIST_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_LIST
                            Case TYPE_CHKBOX, TYPE_CHKBOX_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_CHKBOX
                            Case TYPE_TODAY, TYPE_TODAY_N
                                cls.intType = clsKeyTitle.numDataType.TYPE_TODAY
                        End Select
                        '必須項目なら（末尾が"|n"なら）
                        cls.bolNecessary = strWork(0).Trim.EndsWith(TYPE_NECESURY)
                        '２番目の要素をピリオドで分割（最大２個）して入れる
                        Dim strWork2() As String = strWork(1).Trim.Split(New Char() {"."c}, 2)
                        '第１要素が数値ならば
                        If 1 <= strWork2.Length AndAlso IsNumeric(strWork2(0).Trim) Then
                            cls.intLength1 = strWork2(0).Trim
                        Else
                            cls.intLength1 = 0
                        End If
                        '第２要素が数値ならば
                        If 2 <= strWork2.Length AndAlso IsNumeric(strWork2(1).Trim) Then
                            cls.intLength2 = strWork2(1).Trim
                        Else
                            cls.intLength2 = 0
                        End If
                        '３番目の要素が項目名なので、空を取り除く
                        cls.strTitle = strWork(2).Trim
                        ' Adding a title that is already in the dictionary throws. The Catch then
                        ' turns that into a False return with the exception message, and lstTitle
                        ' stays partly filled.
                        dicReviseKeyword.Add(cls.strTitle, "")
                        cls.lstInput = New List(Of String)
                        lstTitle.Add(cls)
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try

    End Function

    Private Sub UndoDocName()

        Try

            Dim dicDocNameUndo As Generic.Dictionary(Of String, clsDocNameUndo)
            ' The undo data maps each original image name to its before and after names from the
            ' last naming run.
            dicDocNameUndo = datUndo.GetDocAfterNameDic

            For intWork As Integer = 0 To lstWorkTiff.Items.Count - 1

                Dim strOrgImageName As String = lstWorkTiff.Items(intWork).SubItems(0).Text
                Dim strAfterName As String = lstWorkTiff.Items(intWork).SubItems(1).Text

                ' A row is reverted only if its current name still equals the recorded after name,
                ' so rows renamed again since then keep their new name.
                If dicDocNameUndo.ContainsKey(strOrgImageName) Then
                    Dim clsUndo As clsDocNameUndo = dicDocNameUndo.Item(strOrgImageName)
                    If clsUndo.strAfterName = strAfterName Then

                        Dim cls As clsThumbnailImage = CType(lstWorkTiff.Items(intWork).Tag, clsThumbnailImage)
                        cls.lstValue(0) = clsUndo.strBeforeName
                        lstWorkTiff.Items(intWork).SubItems(1).Text = clsUndo.strBeforeName
                        If lstWorkTiff.Items(intWork).Selected Then
                            ' For the selected row, the restored name is also written into the
                            ' grid's first row, second column, which holds the file name item.
                            DataSet.Tables(0).Rows(0).Item(1) = cls.lstValue(0)
                        End If

                    End If
                End If

            Next

            ' The undo list is cleared after the pass whether or not any row was reverted, so the
            ' undo can run only once.
            datUndo.ClearDocNameList()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try

    End Sub

#Region "編集ボタン"

    '**************************************************************
    '機能：編集ボタン押下処理。
    '引数：sender	: 呼び出し元オブジェクト
    '　　：e		: イベント引数
    '戻値：
    '備考：
    '**************************************************************
    Private Sub btnImageEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageEdit.Click

        Try

            chkRotation.Checked = False

            ' With no image loaded on a binary image there is nothing to edit, so the handler
            ' leaves before changing any state.
            If Ik9Edit.ImageHandle = 0 And Ik9Edit.ImageKind = ImageKit9Lib.ImageKindConstants.BINARY_IMAGE Then
                Exit Sub
            End If

            ' Holding Ctrl while clicking opens the stamp dialog before the toolbar is set up.
            If My.Computer.Keyboard.CtrlKeyDown Then
                frmStampBmp.ShowDialog()
            End If

            Ik9Edit.StretchMode =
                ImageKit9Lib.StretchModeConstants.ELLIPSESTRETCH

            ' The edit and update buttons are toggled as a pair. Ik9Edit_EditToolBar reverses this
            ' when the toolbar closes.
            Ik9Edit.Edit.EditEnable = True
            SetBtnEnable(btnImageEdit, False)
            SetBtnEnable(btnImageUpdate, True)

            ' Colour images get the palette toolbar with black-on-white drawing, a 36-point font
            ' and the stamp bitmap from settings. Other images only get the rectangle toolbar.
            If Ik9Edit.ImageKind = ImageKit9Lib.ImageKindConstants.COLOR_IMAGE Then
                Ik9Edit.Edit.ToolBarTop = 0
                Ik9Edit.Edit.ToolBarLeft = 0
                Ik9Edit.Edit.ToolBarCloseBox = True
                Ik9Edit.Edit.ToolBarCaption = "編集"
                Ik9Edit.Edit.AirBrushSize5 = 50
                Ik9Edit.Edit.ForeColor = Convert.ToUInt32(0)
                Ik9Edit.Edit.BackColor = Convert.ToUInt32(&HFFFFFF)
                Ik9Edit.Edit.FontName = "ＭＳ 明朝"
                Ik9Edit.Edit.FontBold = False
                Ik9Edit.Edit.FontItalic = False
                Ik9Edit.Edit.FontSize = 36
                Ik9Edit.Edit.FontStrikeOut = False
                Ik9Edit.Edit.FontUnderline = False
                Ik9Edit.Edit.StampBmpFile =
                    My.Settings.StampBmpFile
                Ik9Edit.Edit.ShowToolBar(ImageKit9Lib.EditToolBarModeConstants.PALETTEMODE)
            Else
                Ik9Edit.Edit.ShowToolBar(ImageKit9Lib.EditToolBarModeConstants.RECTMODE)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try

    End Sub

    '**************************************************************
    '機能：更新ボタン押下処理。
    '引数：sender	: 呼び出し元オブジェクト
    '　　：e		: イベント引数
    '戻値：
    '備考：
    '**************************************************************
    Private Sub btnImageUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageUpdate.Click

        Try

            ' Modify applies the pending edits to the image before the toolbar closes and the file
            ' is saved as extended TIFF.
            Ik9Edit.Edit.Modify()
            Ik9Edit.Edit.ShowToolBar(ImageKit9Lib.EditToolBarModeConstants.OFFMODE)
            Ik9Edit.File.SaveFile(ImageKit9Lib.SaveFileConstants.TIFF_EXTENDED, Ik9Edit.ImageHandle)
            ' ページ更新
            PageRefresh(Me, intNowPage - 1)
            ' ファイル更新
            FileRefresh(Me)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try

    End Sub

    '********************************************************************************
    '機能：イメージキットの編集ツールバーのボタン押下イベント
    '引数：sender	    : 呼び出し元オブジェクト
    '　　：e             : イベント引数
    '戻値：なし
    '備考：なし
    '********************************************************************************
    Private Sub Ik9Edit_EditToolBar(ByVal sender As Object,
                                    ByVal e As AxImageKit9Lib._IImageKitEvents_EditToolBarEvent) Handles Ik9Edit.EditToolBar

        Try

            ' Only the OFFMODE notification is handled. It ends editing, returns to fit-to-size
            ' display and restores the button states set in btnImageEdit_Click.
            If e.mode = ImageKit9Lib.EditToolBarModeConstants.OFFMODE Then
                Ik9Edit.Edit.EditEnable = False
                Ik9Edit.StretchMode =
                    ImageKit9Lib.StretchModeConstants.FITTOSIZESTRETCH
                SetBtnEnable(btnImageEdit, True)
                SetBtnEnable(btnImageUpdate, False)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try

    End Sub

#End Region

    Private Sub AxIK9_AfterScan(ByVal sender As Object,
                      ByVal e As AxImageKit9Lib._IImageKitEvents_AfterScanEvent) Handles AxIK9.AfterScan

        Try

            ' The control's Tag is used as the path prefix and the scan count as a four-digit
            ' suffix. For example, Tag "C:\scan\img" and count 7 give "C:\scan\img0007.tif".
            Dim strFileName As String = AxIK9.Tag & e.imageCount.ToString("0000") & ".tif"
            AxIK9.DisplayMode = 1
            ' The scanned bitmap is copied into the control's own image before saving.
            AxIK9.ImageHandle = AxIK9.CopyImage(e.dibHandle)
            AxIK9.File.FileName = strFileName

            ' One-bit images are saved with MMR compression; any other bit depth uses the extended
            ' TIFF format.
            If AxIK9.BitCount = 1 Then
                AxIK9.File.SaveFile(ImageKit9Lib.SaveFileConstants.TIFF_EXTENDEDMMR, AxIK9.ImageHandle)
            Else
                AxIK9.File.SaveFile(ImageKit9Lib.SaveFileConstants.TIFF_EXTENDED, AxIK9.ImageHandle)
            End If

        Catch ex As Exception
            '表示中のTiffが削除されており、スキャンデータが変換できない場合、登録するＴｉｆｆがなくなる

            '20211115 Added Start
            Return
            '20211115 Added Start

        End Try

    End Sub
    ''' <summary>
    ''' Any exception in this handler ends it silently, with no message.
    ''' </summary>
    Private Sub tolTitleInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolTitleInfo.Click
        Try

            ' Nothing is done unless ChkHasp returns True.
            If Not ChkHasp() Then
                Return
            End If

            '取り込みタイトルリストの存在を調査し、存在する場合はそれまでの内容を入れておく

            lstWorkTiff.Focus()

            'プロパティ表示中なら閉じる
            If frmPropList IsNot Nothing AndAlso frmPropList.Visible Then
                frmPropList.Close()
            End If

            Dim frmTitle As New frmTitleInfo(lstKeyTitle, lstNamePattern, bolImportSetting)

            frmTitle.ShowDialog()
            '変更を適用する場合
            If frmTitle.bolResult Then
                lstKeyTitle = frmTitle.lstKeyTitle
                lstNamePattern = frmTitle.lstNamePattern
                '空の値リストを作る
                Dim lstInputHeaderStnadard As New List(Of String)
                For intWork As Integer = 0 To lstKeyTitle.Count - 1
                    lstInputHeaderStnadard.Add("")
                Next
                '項目リストの初期化
                For Each lstview As ListViewItem In lstWorkTiff.Items

                    Dim cls As clsThumbnailImage = CType(lstview.Tag, clsThumbnailImage)
                    cls.lstValue = New List(Of String)
                    cls.lstValue.AddRange(lstInputHeaderStnadard.ToArray)

                    '2015/1/23 アクティブセル画像名付け直しバグ他　START
                    'サムネイル下の文字を書き換える
                    lstview.SubItems(1).Text = ""
                    '2015/1/23 アクティブセル画像名付け直しバグ他　E N D
                Next

                Dim dtb As DataTable = DataSet.Tables(0)
                '行を取り消してから
                Dim lstSetDefault As New List(Of Integer)
                ' The grid is rebuilt with one row per title, in list order. Row index equals
                ' title index, which the YesNo and required-item indices rely on.
                dtb.Rows.Clear()
                lstYesNoIndex.Clear()

                '項目リストの初期化
                Dim intIndex As Integer = 0
                For Each cls As clsKeyTitle In lstKeyTitle
                    Dim drw As DataRow = dtb.Rows.Add()
                    drw.Item("clmTitle") = cls.strTitle
                    If cls.intType = clsKeyTitle.numDataType.TYPE_YESNO Then lstYesNoIndex.Add(intIndex)
                    '必須入力項目なら
                    If cls.bolNecessary Then
                        lstSetDefault.Add(intIndex)
                    End If
                    intIndex += 1
                Next

                '2015/1/23 アクティブセル画像名付け直しバグ他　START
                grdWord.ActiveCell = Nothing
                '2015/1/23 アクティブセル画像名付け直しバグ他　E N D

                '2015/1/23 アクティブセル画像名付け直しバグ他　START
                '「（TIFF）」、またはGrid上の項目変更でハングの修正
                'サムネイルデータを取り込みデータへ転送
                If lstWorkTiff.SelectedItems.Count = 1 Then
                    lstWorkTiff.SelectedItems(0).SubItems(1).Text = ""
                End If
                '2015/1/23 アクティブセル画像名付け直しバグ他　E N D

                '先頭の行を選択
                If lstWorkTiff.Items.Count > 0 Then
                    lstWorkTiff.Items(0).Selected = True
                End If

                '必須入力フィールドの色を変更
                For Each intCnt As Integer In lstSetDefault
                    '全スコープ
                    grdWord.Rows(intCnt).Cells(0).Appearance.BackColor = System.Drawing.Color.LemonChiffon
                Next

                'タイトルをファイルに保存
                Dim strError As String = ""
                ' The path argument passed is an empty string. A failed save is reported, but the
                ' new titles stay in use for this session.
                If Not WriteCommanfFile("", lstKeyTitle, lstNamePattern, strError) Then
                    MsgBox("編集内容を設定ファイルに保存できませんでした。" & vbCrLf & strError, MsgBoxStyle.Critical, Application.ProductName)
                End If

                ' All selected items are deselected and the first is selected again. The first
                ' item is selected earlier too, so this ends with a fresh selection of item zero.
                For Each lstview As ListViewItem In lstWorkTiff.SelectedItems
                    lstview.Selected = False
                Next
                '先頭の行を選択
                If lstWorkTiff.Items.Count > 0 Then
                    lstWorkTiff.Items(0).Selected = True
                End If
            End If
            frmTitle.Dispose()
            frmTitle = Nothing
        Catch ex As Exception

        End Try

    End Sub


End Class
