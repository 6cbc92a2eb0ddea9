' Holds shared constants, settings and helpers for the frmWorkTiff screen: tab and thumbnail size
' values, the keywords of the Title.info attribute-definition file, output settings and the work
' folders. ReadTitleSettingFile and WriteCommanfFile convert between that file and lists of
' clsKeyTitle and clsNamePattern. DataPattern turns one clsKeyTitle into an input prompt, a
' regular expression and a length limit. GetPageFiles and CreateThumbnail feed the page and
' thumbnail views, and SelectTopFile selects and redraws the first listed file. GetFileEncode
' guesses a file's text encoding from its bytes and falls back to Shift_JIS.
Imports System.IO

Module modWorkTiffCommon

#Region "定数"

    'TAB
    Public Const TAB_IK9 As Integer = 0
    ''' <summary>
    ''' Together with TAB_IK9 above, these values are compared with
    ''' frmWorkTiff.tabImage.SelectedIndex in SelectTopFile, so they must match the order of the tab
    ''' pages.
    ''' </summary>
    Public Const TAB_IKNET2 As Integer = 1
    Public Const TAB_THUMBNAIL As Integer = 2

    'サムネール表示のサイズ
    Public Const SIZE_THUMBNAIL_LARGE As Integer = 256
    ''' <summary>
    ''' These are the pixel edges of the square thumbnails and match the three thumbnail members of
    ''' numListViewType; CreateThumbnail scales its page-mark offset in the same 256:160:80 ratio.
    ''' </summary>
    Public Const SIZE_THUMBNAIL_MEDIUM As Integer = 160
    Public Const SIZE_THUMBNAIL_SMALL As Integer = 80

    '作業情報ファイル名
    Public Const strWorkInfoFileName As String = "WorkFolder.info"

    '属性項目情報ファイル名
    Public Const strTitleInfoFileName As String = "Title.info"

    '属性情報ファイル名
    Public Const strPropertyFileName As String = "Property.csv"

    '下位フォルダ
    Public Const strOutFolderName As String = "out"

    '作業フォルダnameパターン
    Public Const strOutWorkName As String = "_work_"

    '作業フォルダnameパターン
    Public Const strScanWorkName As String = "_scan_"

    'スキャンファイル名
    Public Const strScanFileName As String = "scan"

    'TiffAppendコマンド名
    Public Const NAME_TIFFAPPENDPG As String = "TiffAppend.exe"

    'Title.info用パターン
    'ファイル名パターン
    Public Const TYPE_NAMEPATTERNDEF As String = "NAME_PATTERN:"
    '項目タイプ
    Public Const TYPE_DATE As String = "TYPE_DATE"
    Public Const TYPE_DATETIME As String = "TYPE_DATETIME"
    Public Const TYPE_NUMBER As String = "TYPE_NUMBER"
    Public Const TYPE_STRING As String = "TYPE_STRING"
    Public Const TYPE_STRINGIMEOFF As String = "TYPE_STRINGIMEOFF"
    Public Const TYPE_YESNO As String = "TYPE_YESNO"
    ''' <summary>
    ''' TYPE_LIST is spelled TYPE_PRESET in the file, so preset-list title lines start with that
    ''' word; ReadTitleSettingFile matches these keywords exactly after trimming.
    ''' </summary>
    Public Const TYPE_LIST As String = "TYPE_PRESET"
    Public Const TYPE_CHKBOX As String = "TYPE_CHKBOX"
    Public Const TYPE_TODAY As String = "TYPE_TODAY"
    '必須パターン
    Public Const TYPE_NECESURY As String = "|n"
    ''' <summary>
    ''' Appending the suffix marks an item as required, so TYPE_DATE_N reads TYPE_DATE|n. The reader
    ''' sets bolNecessary from this suffix, and the writer appends it when bolNecessary is True.
    ''' </summary>
    Public Const TYPE_DATE_N As String = TYPE_DATE & TYPE_NECESURY
    Public Const TYPE_DATETIME_N As String = TYPE_DATETIME & TYPE_NECESURY
    Public Const TYPE_NUMBER_N As String = TYPE_NUMBER & TYPE_NECESURY
    Public Const TYPE_STRING_N As String = TYPE_STRING & TYPE_NECESURY
    Public Const TYPE_STRINGIMEOFF_N As String = TYPE_STRINGIMEOFF & TYPE_NECESURY
    Public Const TYPE_YESNO_N As String = TYPE_YESNO & TYPE_NECESURY
    Public Const TYPE_LIST_N As String = TYPE_LIST & TYPE_NECESURY
    Public Const TYPE_CHKBOX_N As String = TYPE_CHKBOX & TYPE_NECESURY
    Public Const TYPE_TODAY_N As String = TYPE_TODAY & TYPE_NECESURY

    '入力リストタイプ(見出し名を伴う)
    Public Const TYPE_INPUTLIST As String = "INPUT_LIST:"

    'プリセットリストタイプ(見出し名を伴う)
    Public Const TYPE_PRESETLIST As String = "PRESET_LIST:"

    'チェックボックスリストタイプ(見出し名を伴う)
    Public Const TYPE_PRESETDEFAULTLIST As String = "PRESETDEFAULT_LIST:"

#End Region

#Region "変数・構造体"

    'サムネール表示のための図形関連
    Public imgMultiLargeMark As Bitmap
    ''' <summary>
    ''' CreateThumbnail draws these marks onto thumbnails and needs them loaded first. A mark that
    ''' is Nothing makes the drawing fail, and CreateThumbnail then returns Nothing.
    ''' </summary>
    Public imgMultiMediumMark As Bitmap
    Public imgMultiSmallMark As Bitmap

    'ファイル一覧上の行番号
    Public intFileListIndex As Integer

    '出力ファイルのバージョン表記
    Public Const OUTFILEVERSION As String = "ValmeTor Ver2.00"

    '出力関連の設定
    Public strOutSubFolderPath As String
    Public strEachSubFolderPath As String
    Public bolOutPgVersion As Boolean
    Public encOut As System.Text.Encoding
    Public bolPdfConvert As Boolean
    Public bolOutExtention As Boolean

    '元に戻す情報
    Public datUndo As clsUndo

    '一覧の表示形式
    Public numListView As numListViewType
    Public numListView_Back As numListViewType

#End Region

#Region "列挙体"
    ''' <summary>
    ''' Values 1 to 3 select both the thumbnail size and which page mark CreateThumbnail draws; List
    ''' and NoMark draw no mark.
    ''' </summary>
    Public Enum numListViewType
        List = 0                'リスト形式
        ThumbnailLarge = 1      'サムネールラージ(256ピクセル)
        ThumbnailMedium = 2     'サムネールミディアム(160ピクセル)
        thumbnailSmall = 3      'サムネールスモール(80ピクセル)
        NoMark = 9
    End Enum
#End Region

#Region "共通処理"
    ''' <summary>
    ''' 一覧への初期選択
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectTopFile()
        'カーソル操作
        Try
            ' The wait cursor covers the whole step, and the Finally block restores the default
            ' cursor even when the Catch leaves the Sub early.
            frmWorkTiff.Cursor = Cursors.WaitCursor

            ' The Sub acts only when the list has items and none is selected, so an existing
            ' selection is never replaced and an empty list does nothing.
            If frmWorkTiff.lstWorkTiff.SelectedItems.Count = 0 AndAlso frmWorkTiff.lstWorkTiff.Items.Count > 0 Then
                'イベント誘発
                frmWorkTiff.lstWorkTiff.Items(0).Selected = True

                ' After the first item is selected, the view of the active tab is redrawn in
                ' Refresh mode; any other tab index skips the redraw.
                Select Case frmWorkTiff.tabImage.SelectedIndex
                    Case TAB_THUMBNAIL
                        'サムネール表示
                        Call frmWorkTiff.ThumbnailView(True, 0)
                    Case TAB_IK9
                        '表示イメージ番号（不明な場合は0）
                        Dim PageNum As Integer = 0
                        ' The page number is one-based: a selected thumbnail at index 2 gives page
                        ' 3, and 0 is passed when no thumbnail is selected.
                        If frmWorkTiff.lstThumbnail.SelectedItems.Count > 0 Then
                            '元サムネールで選択されたイメージ番号
                            PageNum = frmWorkTiff.lstThumbnail.SelectedItems(0).Index + 1
                        End If
                        'イメージ表示処理
                        Call modWorkIk9ImageView.ViewIk9Image(frmWorkTiff, PageNum, modWorkTiffImageView.numViewMode.Refresh)
                    ' This case uses the same page rule as TAB_IK9, but the image is drawn through
                    ' ViewTiffImage with 0 as its second argument.
                    Case TAB_IKNET2
                        '表示イメージ番号（不明な場合は0）
                        Dim PageNum As Integer = 0
                        If frmWorkTiff.lstThumbnail.SelectedItems.Count > 0 Then
                            '元サムネールで選択されたイメージ番号
                            PageNum = frmWorkTiff.lstThumbnail.SelectedItems(0).Index + 1
                        End If
                        'イメージ表示処理
                        Call modWorkTiffImageView.ViewTiffImage(frmWorkTiff, 0, PageNum, modWorkTiffImageView.numViewMode.Refresh)
                End Select

            End If

        Catch ex As Exception
            ' Errors are swallowed, so a failed redraw leaves the new selection in place and shows
            ' no message.
            Exit Sub
        Finally
            frmWorkTiff.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>ページ付きファイル一覧情報抽出</summary>
    ''' <param name="strPath"></param>
    ''' <param name="dicFilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPageFiles(ByVal strPath As String, ByRef dicFilePath As Dictionary(Of Integer, String)) As List(Of Integer)
        ' The function returns the page numbers found directly in strPath in ascending order and
        ' fills dicFilePath with the full path for each. For 1.tif, 10.tif, 3.tif and cover.tif
        ' the result is 1, 3, 10, and cover.tif is ignored.
        Dim lstPage As New List(Of Integer)
        ' dicFilePath is replaced with a new dictionary on every call, so whatever the caller
        ' passed in is discarded.
        dicFilePath = New Dictionary(Of Integer, String)

        Dim files As String() = Directory.GetFiles(strPath)

        Dim file As String
        Dim withoutExt As String
        Dim intPage As Integer

        For Each file In files

            withoutExt = Path.GetFileNameWithoutExtension(file)

            '拡張子無しのファイル名が数字？
            If IsNumeric(withoutExt) Then
                intPage = CType(withoutExt, Integer)
                lstPage.Add(intPage)
                ' Two files whose names give the same number, such as 1.tif and 1.jpg, make Add
                ' throw, and the exception reaches the caller.
                dicFilePath.Add(intPage, file)
            End If

        Next

        ' Sorting numbers rather than names puts 10 after 3, not after 1.
        lstPage.Sort()

        Return lstPage

    End Function
    ''' <summary>サムネールイメージ作成</summary>
    ''' <param name="frmTarget"></param>
    ''' <param name="imgTarget"></param>
    ''' <param name="intWidth"></param>
    ''' <param name="intHeight"></param>
    ''' <remarks></remarks>
    Public Function CreateThumbnail(frmTarget As frmWorkTiff, imgTarget As Image, intWidth As Integer, intHeight As Integer, intMulti As numListViewType) As Image
        Dim bmp As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Try
            ' The function builds a new intWidth by intHeight canvas with a white background and
            ' draws imgTarget on it scaled to fit, centred and with its aspect ratio kept. The
            ' returned bitmap belongs to the caller.
            bmp = New Bitmap(intWidth, intHeight)
            g = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.White, 0, 0, intWidth, intHeight)

            '表示倍率の計算
            Dim dRateW As Double = intWidth / imgTarget.Width
            Dim dRateH As Double = intHeight / imgTarget.Height
            ' Taking the smaller ratio makes the whole image fit. A 1000 by 2000 page in a 256
            ' square gives ratios 0.256 and 0.128, so 0.128 is used and the image is drawn 128 by
            ' 256 at x offset 64 and y offset 0.
            Dim dRate As Double = Math.Min(dRateW, dRateH)

            '縮小率
            Dim intImgWidth As Integer = imgTarget.Width * dRate
            ' Assigning the Double products to Integer rounds them to whole pixels.
            Dim intImgHeight As Integer = imgTarget.Height * dRate

            'イメージの描画
            g.DrawImage(imgTarget, (intWidth - intImgWidth) \ 2, (intHeight - intImgHeight) \ 2, intImgWidth, intImgHeight)

            '透過設定
            Dim cm As New System.Drawing.Imaging.ColorMatrix()

            'ページ表示情報(マルチ表示)
            Select Case intMulti
                ' The mark is placed at the lower-left of the drawn image. For the 128 by 256
                ' example above it is drawn at (64, 204), 52 pixels up from the bottom of the
                ' image.
                Case numListViewType.ThumbnailLarge
                    g.DrawImage(imgMultiLargeMark, New Point((intWidth - intImgWidth) \ 2, (intHeight - intImgHeight) \ 2 + intImgHeight - 52))
                Case numListViewType.ThumbnailMedium
                    ' The offsets 32.5 and 16.25 are 52 scaled by 160/256 and 80/256; the
                    ' fractional y is rounded to a whole pixel when the Point is built.
                    g.DrawImage(imgMultiMediumMark, New Point((intWidth - intImgWidth) \ 2, (intHeight - intImgHeight) \ 2 + intImgHeight - 32.5))
                Case numListViewType.thumbnailSmall
                    g.DrawImage(imgMultiSmallMark, New Point((intWidth - intImgWidth) \ 2, (intHeight - intImgHeight) \ 2 + intImgHeight - 16.25))
            End Select

            ' Only the Graphics is disposed on success; bmp is returned undisposed for the caller
            ' to own.
            g.Dispose()

            Return bmp

        Catch ex As Exception
            ' On any failure both objects are released, the message is shown and Nothing is
            ' returned, so callers have to check for Nothing.
            If g IsNot Nothing Then g.Dispose()
            If bmp IsNot Nothing Then bmp.Dispose()
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            Return Nothing

        End Try

    End Function
#End Region

#Region "ウィンドウ間共有のための変数"
    ''' <summary>
    ''' WriteCommanfFile writes Title.info directly under this folder when it is called with an
    ''' empty save path.
    ''' </summary>
    Public strWorkRoot As String = ""           'フォルダ選択画面経由のルートフォルダ
    Public strWorkFolder As String = ""         '作業対象下位フォルダ
#End Region

#Region "ファイル名チェック処理"
    ''' <summary>
    ''' ファイル名チェック
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <param name="strType"></param>
    ''' <param name="strMsg"></param>
    ''' <returns>True - エラーなし, False - エラー</returns>
    ''' <remarks></remarks>
    Public Function CheckFileName(ByVal strFileName As String, ByVal strType As String, ByRef strMsg As String) As Boolean

        '値必須チェック
        If strFileName = "" Then
            ' strType is only the label placed in front of the message, and an empty name fails
            ' before the character test. On success strMsg is left unchanged.
            strMsg = strType & "が正しくありません。"
            Return False
        End If

        '使用できない文字のチェック
        If strFileName = "" OrElse strFileName.Contains("\") OrElse _
               strFileName.Contains("/") OrElse _
               strFileName.Contains(":") OrElse _
               strFileName.Contains("*") OrElse _
               strFileName.Contains("?") OrElse _
               strFileName.Contains("""") OrElse _
               strFileName.Contains("<") OrElse _
               strFileName.Contains(">") OrElse _
               strFileName.Contains("|") Then
            ' Any one of the nine characters \ / : * ? " < > | fails the check, and the message
            ' shows the list after a line break.
            strMsg = strType & "に次の文字は使用できません。" & vbCrLf & "\ / : * ? "" <> |"
            Return False
        End If

        Return True

    End Function
#End Region

#Region "属性項目リストの作成用"

    ''' <summary>
    ''' 属性項目設定ファイル読込
    ''' </summary>
    ''' <param name="strFilePath"></param>
    ''' <param name="lstTitle"></param>
    ''' <returns>True - 読込成功, False - 読込失敗</returns>
    ''' <remarks></remarks>
    Public Function ReadTitleSettingFile(ByVal strFilePath As String, ByRef lstTitle As List(Of clsKeyTitle), ByRef lstPattern As List(Of clsNamePattern), ByRef strError As String) As Boolean
        ' Both output lists are replaced first, so even when the file is missing lstTitle already
        ' holds the file-name title and lstPattern is empty.
        Try
            lstTitle = New List(Of clsKeyTitle)
            lstPattern = New List(Of clsNamePattern)

            '一先ず、ファイル名タイトルを追加
            Dim datFileNameTitle As New clsKeyTitle
            ' The file-name item always sits first at index 0 with length 100. WriteCommanfFile
            ' starts at index 1, so this item never goes into the file.
            With datFileNameTitle
                .intType = clsKeyTitle.numDataType.TYPE_FILENAME
                .intLength1 = 100
                .strTitle = "登録ファイル名"
            End With
            lstTitle.Add(datFileNameTitle)


            '設定ファイルが無いんですけども？
            If Not System.IO.File.Exists(strFilePath) Then
                strError = "属性項目設定ファイルが存在しません。"
                Return False
            End If

            '設定ファイル読込
            Dim astrLine() As String = System.IO.File.ReadAllLines(strFilePath, System.Text.Encoding.GetEncoding("shift_jis"))

            ' The three section titles act as state: at most one is non-empty, set by the last
            ' INPUT_LIST:, PRESET_LIST: or PRESETDEFAULT_LIST: header. Every later line that is
            ' not a header or a name pattern counts as an item of that section, so title
            ' definitions must come before the first header.
            Dim strInputListTitle As String = ""    'リストタイトル
            Dim strPresetListTitle As String = ""
            Dim strPresetDefaultListTitle As String = ""

            For Each line As String In astrLine

                ' Name-pattern lines are recognised wherever they appear, even inside a list
                ' section, because this test runs first.
                If line.StartsWith(TYPE_NAMEPATTERNDEF) Then
                    'ファイル名パターン

                    '先頭タイプを削除
                    Dim strValue As String = line.Substring(TYPE_NAMEPATTERNDEF.Length)

                    '文字列分割
                    Dim astrValueList() As String = strValue.Split(New Char() {","c}, 4)

                    ' Splitting into at most four parts keeps any further commas in the separator.
                    ' NAME_PATTERN:1,3,Customer,_,x gives type 1, length 3, property Customer and
                    ' separator _,x.
                    If astrValueList.Count = 4 Then
                        'ファイル名パターンとして認識できる場合、保存

                        Dim strType As String = astrValueList(0)
                        ' Only types 1, 2 and 3 are accepted; lines with another type or with
                        ' fewer than four parts are skipped without error.
                        If strType = 3.ToString OrElse strType = 1.ToString OrElse strType = 2.ToString Then
                            '引数のタイプ定義を確認

                            Dim datNamePatern As New clsNamePattern
                            datNamePatern.intType = CInt(strType)
                            ' A non-numeric number length is stored as 0.
                            If IsNumeric(astrValueList(1)) Then
                                datNamePatern.intNumberLength = CInt(astrValueList(1))
                            Else
                                datNamePatern.intNumberLength = 0
                            End If
                            datNamePatern.strProperty = astrValueList(2)
                            datNamePatern.strSeparater = astrValueList(3)
                            lstPattern.Add(datNamePatern)

                        End If

                    End If



                ElseIf line.StartsWith(TYPE_INPUTLIST) Then
                    '入力リスト

                    strInputListTitle = line.Substring(TYPE_INPUTLIST.Length)
                    strPresetListTitle = ""
                    strPresetDefaultListTitle = ""


                ElseIf line.StartsWith(TYPE_PRESETLIST) Then
                    'プリセットリスト

                    strInputListTitle = ""
                    strPresetListTitle = line.Substring(TYPE_PRESETLIST.Length)
                    strPresetDefaultListTitle = ""


                ElseIf line.StartsWith(TYPE_PRESETDEFAULTLIST) Then
                    'チェックボックスリスト

                    strInputListTitle = ""
                    strPresetListTitle = ""
                    strPresetDefaultListTitle = line.Substring(TYPE_PRESETDEFAULTLIST.Length)


                Else

                    ' Items of an input list are read and skipped, so lstInput written by
                    ' WriteCommanfFile is not restored here.
                    If strInputListTitle <> "" Then
                        '入力リストに接続中

                    ElseIf strPresetListTitle <> "" Then
                        '空白以外を読込 
                        If line.Trim <> "" Then
                            'タイトル設定に追加
                            For Each datTitle As clsKeyTitle In lstTitle
                                ' Items attach to the first title already read with the same text.
                                ' A header that names an unknown title drops its items, repeated
                                ' items are stored once, and each item is stored untrimmed.
                                If datTitle.strTitle = strPresetListTitle Then
                                    'タイトルが一致
                                    If datTitle.lstPreset Is Nothing Then
                                        datTitle.lstPreset = New List(Of String)
                                    End If
                                    If Not datTitle.lstPreset.Contains(line) Then
                                        '初登場
                                        datTitle.lstPreset.Add(line)
                                    End If
                                    Exit For
                                End If
                            Next
                        End If

                    ElseIf strPresetDefaultListTitle <> "" Then
                        '空白以外を読込 
                        If line.Trim <> "" Then
                            'タイトル設定に追加
                            For Each datTitle As clsKeyTitle In lstTitle
                                If datTitle.strTitle = strPresetDefaultListTitle Then
                                    'タイトルが一致
                                    If datTitle.lstPresetDefault Is Nothing Then
                                        datTitle.lstPresetDefault = New List(Of String)
                                    End If
                                    If Not datTitle.lstPresetDefault.Contains(line) Then
                                        '初登場
                                        datTitle.lstPresetDefault.Add(line)
                                    End If
                                    Exit For
                                End If
                            Next
                        End If

                    Else
                        '通常のタイトル定義
                        Dim strValue() As String = line.Split(New Char() {","c}, 3)

                        ' A title line has the form type,length,title and is split into at most
                        ' three parts, so the title may itself contain commas; lines with fewer
                        ' parts are skipped. TYPE_NUMBER|n,5.2,Amount gives a required number item
                        ' of length 5 with 2 decimals, titled Amount.
                        If strValue.Count = 3 Then
                            'タイトル定義として読込

                            Dim datNewTitle As New clsKeyTitle

                            'データタイプ
                            Select Case strValue(0).Trim
                                Case TYPE_DATE, TYPE_DATE_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_DATE
                                Case TYPE_DATETIME, TYPE_DATETIME_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_DATETIME
                                Case TYPE_NUMBER, TYPE_NUMBER_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_NUMBER
                                Case TYPE_STRING, TYPE_STRING_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_STRING
                                Case TYPE_STRINGIMEOFF, TYPE_STRINGIMEOFF_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                                Case TYPE_YESNO, TYPE_YESNO_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_YESNO
                                Case TYPE_LIST, TYPE_LIST_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_LIST
                                Case TYPE_CHKBOX, TYPE_CHKBOX_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_CHKBOX
                                Case TYPE_TODAY, TYPE_TODAY_N
                                    datNewTitle.intType = clsKeyTitle.numDataType.TYPE_TODAY
                                ' An unknown type keyword skips the whole line.
                                Case Else
                                    'わかりませんでした。
                                    Continue For
                            End Select

                            '必須かどうか
                            datNewTitle.bolNecessary = strValue(0).Trim.EndsWith(TYPE_NECESURY)

                            'データ長
                            Dim strValueLength() As String = strValue(1).Trim.Split(New Char() {"."c}, 2)

                            ' The length field is split at the first dot, and a missing or
                            ' non-numeric part becomes 0. So 10 gives lengths 10 and 0, and an
                            ' empty field gives 0 and 0.
                            If strValueLength.Length >= 1 AndAlso IsNumeric(strValueLength(0).Trim) Then
                                datNewTitle.intLength1 = CInt(strValueLength(0).Trim)
                            Else
                                datNewTitle.intLength1 = 0
                            End If

                            If strValueLength.Length >= 2 AndAlso IsNumeric(strValueLength(1).Trim) Then
                                datNewTitle.intLength2 = CInt(strValueLength(1).Trim)
                            Else
                                datNewTitle.intLength2 = 0
                            End If

                            'タイトル
                            datNewTitle.strTitle = strValue(2).Trim

                            'リストに追加
                            lstTitle.Add(datNewTitle)

                        End If
                    End If

                End If

            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False

        End Try

    End Function
    ''' <summary>
    ''' 属性項目設定ファイル書込
    ''' </summary>
    ''' <param name="strSavePath"></param>
    ''' <param name="lstTitle"></param>
    ''' <param name="lstNamePattern"></param>
    ''' <param name="strError"></param>
    ''' <returns>True - OK, False - NG</returns>
    ''' <remarks></remarks>
    Public Function WriteCommanfFile(ByVal strSavePath As String, ByVal lstTitle As List(Of clsKeyTitle), ByVal lstNamePattern As List(Of clsNamePattern), ByRef strError As String) As Boolean

        Try

            ' Lines are written in a fixed order: title definitions, then name patterns, then the
            ' input, preset and checkbox list sections. ReadTitleSettingFile depends on this
            ' order, because once it reads a section header it takes every plain line as a list
            ' item.
            Dim lstLine As New List(Of String)

            '開始インデックスの設定
            Dim intIndex As Integer = 1

            Dim strType, strLength, strTitle As String
            ' The loop starts at 1 to leave out the file-name title that ReadTitleSettingFile
            ' always puts at index 0; a list holding only that item writes no title lines.
            For index As Integer = intIndex To lstTitle.Count - 1

                strType = ""
                ' Types without a length setting are written with length 0. TYPE_NUMBER writes
                ' both lengths, so 5 and 2 become 5.2, the form the reader splits at the dot.
                strLength = "0"
                Select Case lstTitle(index).intType
                    Case clsKeyTitle.numDataType.TYPE_DATE
                        strType = TYPE_DATE
                    Case clsKeyTitle.numDataType.TYPE_DATETIME
                        strType = TYPE_DATETIME
                    Case clsKeyTitle.numDataType.TYPE_NUMBER
                        strType = TYPE_NUMBER
                        strLength = lstTitle(index).intLength1.ToString & "." & lstTitle(index).intLength2.ToString
                    Case clsKeyTitle.numDataType.TYPE_STRING
                        strType = TYPE_STRING
                        strLength = lstTitle(index).intLength1.ToString
                    Case clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                        strType = TYPE_STRINGIMEOFF
                        strLength = lstTitle(index).intLength1.ToString
                    Case clsKeyTitle.numDataType.TYPE_YESNO
                        strType = TYPE_YESNO
                    Case clsKeyTitle.numDataType.TYPE_LIST
                        strType = TYPE_LIST
                    Case clsKeyTitle.numDataType.TYPE_CHKBOX
                        strType = TYPE_CHKBOX
                    Case clsKeyTitle.numDataType.TYPE_TODAY
                        strType = TYPE_TODAY
                End Select

                '必須かどうか
                If lstTitle(index).bolNecessary Then
                    strType &= TYPE_NECESURY
                End If

                strTitle = lstTitle(index).strTitle
                ' A type not matched above leaves strType empty, and the line is still written;
                ' the reader then skips it as unknown.
                lstLine.Add(strType & "," & strLength & "," & strTitle)

            Next index

            For Each datPattern As clsNamePattern In lstNamePattern
                Dim strPattern As String = TYPE_NAMEPATTERNDEF
                ' The line takes the four-part form NAME_PATTERN:type,length,property,separator
                ' that the reader expects.
                strPattern &= CInt(datPattern.intType).ToString
                strPattern &= "," & datPattern.intNumberLength.ToString
                strPattern &= "," & datPattern.strProperty
                strPattern &= "," & datPattern.strSeparater
                lstLine.Add(strPattern)
            Next

            '入力リスト
            For Each datTitle As clsKeyTitle In lstTitle

                ' Input lists are written whenever they exist, even when empty. Preset and
                ' checkbox lists below are written only when they have items.
                If Not datTitle.lstInput Is Nothing Then
                    '入力リストタイプの場合

                    'タイトルの書込
                    Dim strTitleTitle As String = TYPE_INPUTLIST & datTitle.strTitle
                    lstLine.Add(strTitleTitle)

                    'リストの書込
                    For Each strDefault As String In datTitle.lstInput
                        lstLine.Add(strDefault)
                    Next

                End If

            Next

            'プリセットリスト
            For Each datTitle As clsKeyTitle In lstTitle

                If Not datTitle.lstPreset Is Nothing AndAlso datTitle.lstPreset.Count > 0 Then
                    'プリセットリストがある場合

                    'タイトルの書込
                    Dim strTitleTitle As String = TYPE_PRESETLIST & datTitle.strTitle
                    lstLine.Add(strTitleTitle)

                    'リストの書込
                    For Each strDefault As String In datTitle.lstPreset
                        lstLine.Add(strDefault)
                    Next

                End If

            Next


            'チェックボックスリスト
            For Each datTitle As clsKeyTitle In lstTitle

                If Not datTitle.lstPresetDefault Is Nothing AndAlso datTitle.lstPresetDefault.Count > 0 Then
                    'チェックボックスリストがある場合

                    'タイトルの書込
                    Dim strTitleTitle As String = TYPE_PRESETDEFAULTLIST & datTitle.strTitle
                    lstLine.Add(strTitleTitle)

                    'リストの書込
                    For Each strDefault As String In datTitle.lstPresetDefault
                        lstLine.Add(strDefault)
                    Next

                End If

            Next

            Dim strSavePathAdd As String = strSavePath
            ' An empty strSavePath falls back to Title.info under strWorkRoot.
            If strSavePathAdd = "" Then
                strSavePathAdd = strWorkRoot & "\" & strTitleInfoFileName
            End If


            ' The file is overwritten in Shift_JIS, the same encoding ReadTitleSettingFile reads
            ' it with. A write error is returned through strError instead of being thrown.
            System.IO.File.WriteAllLines(strSavePathAdd, lstLine.ToArray, System.Text.Encoding.GetEncoding("shift_jis"))


            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False

        End Try

    End Function

#End Region

#Region "コンポーネント制御"
    ''' <summary>
    ''' The text colour is set together with Enabled, so a disabled button shows light gray text;
    ''' any exception is ignored.
    ''' </summary>
    Public Sub SetBtnEnable(Button As Button, bolEnable As Boolean)

        Try

            If bolEnable Then
                'true->使用可
                Button.ForeColor = Color.Black
                Button.Enabled = True
            Else
                Button.ForeColor = Color.LightGray
                Button.Enabled = False

            End If


        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ファイル・フォルダ操作"
    ''' <summary>
    ''' フォルダごと削除
    ''' </summary>
    ''' <param name="strPath"></param>
    ''' <remarks></remarks>
    Public Sub DeleteFolderForce(ByVal strPath As String)

        Try

            ' The folder and its contents are deleted permanently, bypassing the recycle bin. A
            ' dialog appears only on error, a user cancel does nothing, and exceptions are
            ' swallowed, so callers cannot tell whether the folder is gone.
            My.Computer.FileSystem.DeleteDirectory(strPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' ファイル削除
    ''' </summary>
    ''' <param name="strPath"></param>
    ''' <remarks></remarks>
    Public Sub DeleteFileForce(ByVal strPath As String)
        Try
            ' A single file gets the same behaviour: permanent deletion, error dialogs only, and
            ' failures ignored.
            My.Computer.FileSystem.DeleteFile(strPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ユーザー登録ログ用"
    ''' <summary>
    ''' For one attribute item the function fills strMsg with the input prompt, strPattern with the
    ''' regular expression a value must match, and intMaxLength with a length limit. It returns
    ''' False with strError set only for an unknown item type or an exception.
    ''' </summary>
    Public Function DataPattern(ByVal datEditTitle As clsKeyTitle, ByRef strMsg As String, ByRef intMaxLength As Integer, ByRef strPattern As String, ByRef strError As String) As Boolean

        Try

            Select Case datEditTitle.intType
                Case clsKeyTitle.numDataType.TYPE_DATE  '日付

                    strMsg = "日付をyyyy/mm/ddの形式で入力してください。"
                    strPattern = "^(\d{4})/(0?[1-9]|1[0-2])/(0?[1-9]|[12][0-9]|3[01])$"
                    ' Month and day may have one or two digits, while month 13 or day 32 fail; the
                    ' day is not checked against the month, so day 31 passes for any month.
                    intMaxLength = 10

                Case clsKeyTitle.numDataType.TYPE_DATETIME    '日時
                    strMsg = "日時をyyyy/mm/dd HH:MM:SSの形式で入力してください。"
                    strPattern = "^(\d{4})/(0?[1-9]|1[0-2])/(0?[1-9]|[12][0-9]|3[01]) (0?[0-9]|1[0-9]|2[0-3]):(0?[0-9]|[1-5][0-9]):(0?[0-9]|[1-5][0-9])$"
                    intMaxLength = 19

                Case clsKeyTitle.numDataType.TYPE_NUMBER    '数値

                    '小数桁があるか？
                    If datEditTitle.intLength2 = 0 Then

                        ' Without decimals the number may have 1 to intLength1 digits; with
                        ' intLength1 of 5 the pattern is ^(\d{1,5})$.
                        strMsg = "最大" & datEditTitle.intLength1.ToString & "桁の数値を入力してください。"
                        intMaxLength = datEditTitle.intLength1
                        strPattern = "^(\d{1," & datEditTitle.intLength1.ToString & "})$"

                    Else
                        ' intLength1 is the total digit count with decimals included, so lengths 5
                        ' and 2 ask for 3 integer and 2 decimal digits.
                        strMsg = "整数部" & (datEditTitle.intLength1 - datEditTitle.intLength2).ToString & "桁、小数部" & datEditTitle.intLength2.ToString & "桁までの数値を入力してください。"
                        '整数部に桁があるか？
                        If datEditTitle.intLength1 - datEditTitle.intLength2 <= 0 Then
                            ' When the decimals use up the total, as with lengths 2 and 2, only a
                            ' zero integer part is allowed, such as 0 or 0.25.
                            strPattern = "^0(\.\d{1," & datEditTitle.intLength2.ToString & "})?$"
                        Else
                            ' Lengths 5 and 2 build ^(\d{1,3})(\.\d{1,2})?$, so 123.45 and 7 match
                            ' and 1234 does not. No sign is allowed, so negative values never
                            ' match.
                            strPattern = "^(\d{1," & (datEditTitle.intLength1 - datEditTitle.intLength2).ToString & "})(\.\d{1," & datEditTitle.intLength2.ToString & "})?$"
                        End If

                    End If

                    ' Numbers get 0 for intMaxLength, so their length is limited only through the
                    ' pattern.
                    intMaxLength = 0


                Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF    '文字列

                    strMsg = "文字列を最大" & datEditTitle.intLength1.ToString & "バイトで入力してください。"
                    ' Strings accept any text, and only intMaxLength carries the byte limit.
                    strPattern = "^.*$"
                    intMaxLength = datEditTitle.intLength1

                Case clsKeyTitle.numDataType.TYPE_FILENAME '登録ファイル名
                    strMsg = "ファイル名を最大" & datEditTitle.intLength1.ToString & "バイトで入力してください(\/:*?""<>|以外)。"
                    strPattern = "^[^(\\|/|:|\*|?|\""|<|>|\|)]*$"
                    intMaxLength = datEditTitle.intLength1

                Case clsKeyTitle.numDataType.TYPE_YESNO '真偽値

                    strMsg = "YESまたはNOを入力してください。"
                    strPattern = "YES|NO"
                    intMaxLength = 3

                Case clsKeyTitle.numDataType.TYPE_LIST  'プリセットリスト
                    strMsg = "プリセットデータから選択してください。"
                    strPattern = "^.*$"
                    intMaxLength = 0

                Case clsKeyTitle.numDataType.TYPE_CHKBOX  'チェックボックス
                    strMsg = "チェックボックスから選択してください。"
                    strPattern = "^.*$"
                    intMaxLength = 0

                Case clsKeyTitle.numDataType.TYPE_TODAY  '現在日付
                    strMsg = "現在日付"
                    ' TYPE_TODAY uses the same date pattern and 10-character limit as TYPE_DATE.
                    strPattern = "^(\d{4})/(0?[1-9]|1[0-2])/(0?[1-9]|[12][0-9]|3[01])$"
                    intMaxLength = 10

                Case Else
                    ' TYPE_FILENAME is handled above, so only a type outside the listed cases
                    ' reaches here.
                    strError = "未知のデータ定義"
                    Return False

            End Select

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try

    End Function
#End Region

#Region "文字コード取得処理"
    ''' <summary>
    ''' The function reads the whole file and asks GetCode for its encoding. It returns Shift_JIS
    ''' when the file is missing, cannot be read, or GetCode returns Nothing.
    ''' </summary>
    Public Function GetFileEncode(ByVal strPath As String) As System.Text.Encoding

        '自動判定が無理だったときのデフォルトの文字コードを設定する
        Dim Default_Encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

        Try

            If Not File.Exists(strPath) Then
                'ファイルがない
                Return Default_Encoding
            End If

            Dim fsSrc As New System.IO.FileStream(strPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' The upper bound Length - 1 turns an empty file into a zero-length array, which
            ' GetCode reports as ASCII because no byte fails its ASCII test. A file too long for
            ' CInt makes it throw, and the Catch returns the default.
            Dim byteSrc(CInt(fsSrc.Length - 1)) As Byte
            fsSrc.Read(byteSrc, 0, byteSrc.Length)
            fsSrc.Close()
            Dim encCode As System.Text.Encoding = GetCode(byteSrc)
            If Not encCode Is Nothing Then
                Default_Encoding = encCode
            End If
            Return Default_Encoding

        Catch ex As Exception
            Return Default_Encoding
        End Try


    End Function

    ''' <summary>
    ''' 文字コードを判定する
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' 
    ''' Jcode.pmのgetcodeメソッドを移植したものです。
    ''' 
    ''' </remarks>
    ''' 
    Private Function GetCode(ByVal bytes As Byte()) As System.Text.Encoding
        ' The bytes are tested in a fixed order and the first decision is returned: UTF-16, no
        ' decision, ASCII, JIS escape sequences, then a score contest between Shift_JIS, EUC and
        ' UTF-8. Nothing means no decision, and GetFileEncode then keeps Shift_JIS.
        Dim len As Integer = bytes.Length
        Dim b1, b2, b3, b4 As Byte

        'Unicodeか調べる
        Dim isUnicode As Boolean = False
        Dim i As Integer
        For i = 0 To len - 1
            b1 = bytes(i)
            ' Bytes 0x00 to 0x06, 0x7F or 0xFF mark the data as not plain Japanese text. A marked
            ' zero byte followed by a byte up to 0x7F returns Encoding.Unicode at once, so for 41
            ' 00 42 00 the zero at index 1 is followed by 0x42 and UTF-16 is chosen.
            If b1 <= &H6 OrElse b1 = &H7F OrElse b1 = &HFF Then
                '０x00-06、0x7F、0xFFは、UnicodeのBOMに使用されていて日本語のコードにはないので
                isUnicode = True
                If (b1 = &H0) AndAlso (i < len - 1) AndAlso (bytes(i + 1) <= &H7F) Then
                    'もしかしするとUnicodeかも？
                    '0x0000-0x007FはUnicodeではascii
                    Return System.Text.Encoding.Unicode
                End If
            End If
        Next

        ' Marked bytes with no such zero pair, for example a lone 0xFF, end the test with no
        ' encoding.
        If (isUnicode) Then
            Return Nothing
        End If

        'ISO-2022-JP (JIS)コードに日本語には使われないバイト値があった時は、ASCIIにする
        Dim isAscii As Boolean = True
        For i = 0 To len - 1
            b1 = bytes(i)
            ' Data with no ESC byte and no byte of 128 or more is plain ASCII; ESC is excluded
            ' because it starts the JIS sequences tested next.
            If b1 = &H1B OrElse 128 <= b1 Then
                isAscii = False
                Exit For
            End If
        Next

        If (isAscii) Then
            Return System.Text.Encoding.ASCII
        End If

        'JISコードか調べる
        For i = 0 To len - 3
            ' Each ESC is checked for the three-byte JIS shift sequences ESC $ @, ESC $ B, ESC (
            ' B, ESC ( J and ESC ( I, each answered with JIS encoding 50220. The loop stops two
            ' bytes before the end, so bytes(i + 2) stays in range.
            b1 = bytes(i)
            b2 = bytes(i + 1)
            b3 = bytes(i + 2)

            '1バイト目が0x1B
            If b1 = &H1B Then
                '2バイト目が「$」、3バイト目が「@」
                If b2 = &H24 AndAlso b3 = &H40 Then
                    'JIS X 0208-1978
                    Return System.Text.Encoding.GetEncoding(50220)
                    '2バイト目が「$」、3バイト目が「B」
                ElseIf b2 = &H24 AndAlso b3 = &H42 Then
                    'JIS X 0208-1983
                    Return System.Text.Encoding.GetEncoding(50220)
                    '2バイト目が「(」,3バイト目が「B」or「J」
                ElseIf b2 = &H28 AndAlso (b3 = &H42 OrElse b3 = &H4A) Then
                    'JIS X 0201
                    Return System.Text.Encoding.GetEncoding(50220)
                    '2バイト目が「(」,3バイト目が「I」
                ElseIf b2 = &H28 AndAlso b3 = &H49 Then
                    'JIS X 0201 片仮名
                    Return System.Text.Encoding.GetEncoding(50220)
                End If

                '4バイト目まで調べられる場合
                If i < len - 3 Then
                    ' The four- and six-byte sequences are checked only when enough bytes remain
                    ' after the ESC, so no read passes the end.
                    b4 = bytes(i + 3)
                    '2バイト目が「$」、3バイト目が「(」、4バイト目が「D」
                    If b2 = &H24 AndAlso b3 = &H28 AndAlso b4 = &H44 Then
                        'JIS X 0212-1990
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                    '2バイト目が「&」、3バイト目が「@」、以降にESC「$」「B」
                    If i < len - 5 AndAlso b2 = &H26 AndAlso b3 = &H40 AndAlso b4 = &H1B AndAlso bytes(i + 4) = &H24 AndAlso bytes(i + 5) = &H42 Then
                        ' JIS X 0208 1990との差
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                End If
            End If
        Next

        ' When no JIS sequence is found, three scores count the bytes that fit each multi-byte
        ' encoding's lead and trail ranges, and the highest score decides.
        Dim sjis As Integer = 0
        Dim euc As Integer = 0
        Dim utf8 As Integer = 0

        'Shift_JISの日本語コードっぽさをチェックする
        For i = 0 To len - 2
            b1 = bytes(i)
            b2 = bytes(i + 1)
            If (&H81 <= b1 AndAlso b1 <= &H9F) OrElse (&HE0 <= b1 AndAlso b1 <= &HFC) Then
                If (&H40 <= b2 AndAlso b2 <= &H7E) OrElse (&H80 <= b2 AndAlso b2 <= &HFC) Then
                    ' Adding to i inside the For skips the trail byte, so a matched pair is
                    ' counted once and its second byte is not tested again as a lead byte.
                    sjis += 2
                    i += 1
                End If
            End If
        Next

        'EUCの日本語コードっぽさをチェックする
        For i = 0 To len - 2
            b1 = bytes(i)
            b2 = bytes(i + 1)
            'EUCの漢字の範囲ではないか調べる
            If &HA1 <= b1 AndAlso b1 <= &HFE AndAlso &HA1 <= b2 AndAlso b2 <= &HFE Then
                ' EUC counts two-byte kanji pairs and 0x8E kana pairs, plus three-byte 0x8F
                ' sequences when two more bytes exist.
                euc += 2
                i += 1
                'EUCの半角カナの範囲ではないか調べる
            ElseIf b1 = &H8E AndAlso &HA1 <= b2 AndAlso b2 <= &HDF Then
                euc += 2
                i += 1
                '3バイト文字の可能性もある
            ElseIf i < len - 2 Then
                b3 = bytes(i + 2)
                If b1 = &H8F AndAlso (&HA1 <= b2 AndAlso b2 <= &HFE) AndAlso (&HA1 <= b3 AndAlso b3 <= &HFE) Then
                    euc += 3
                    i += 2
                End If
            End If
        Next

        'UTF8らしさをチェックする
        For i = 0 To len - 2
            b1 = bytes(i)
            b2 = bytes(i + 1)
            ' UTF-8 counts two-byte sequences led by 0xC0 to 0xDF and three-byte sequences led by
            ' 0xE0 to 0xEF. For E3 81 82 the Shift_JIS loop scores 2 on the first pair while this
            ' loop scores 3, so UTF-8 wins.
            If (&HC0 <= b1 AndAlso b1 <= &HDF) AndAlso (&H80 <= b2 AndAlso b2 <= &HBF) Then
                utf8 += 2
                i += 1
            ElseIf i < len - 2 Then
                b3 = bytes(i + 2)
                If (&HE0 <= b1 AndAlso b1 <= &HEF) AndAlso (&H80 <= b2 AndAlso b2 <= &HBF) AndAlso (&H80 <= b3 AndAlso b3 <= &HBF) Then
                    utf8 += 3
                    i += 2
                End If
            End If
        Next

        System.Diagnostics.Debug.WriteLine(String.Format("sjis = {0}, euc = {1}, utf8 = {2}", sjis, euc, utf8))

        ' A score wins only when it is strictly above both others. 82 A0 scores Shift_JIS 2 and
        ' the others 0, giving code page 932, while tied top scores, including all three at 0,
        ' fall through to Nothing.
        If (euc > sjis AndAlso euc > utf8) Then
            Return System.Text.Encoding.GetEncoding(51932)
        ElseIf (sjis > euc AndAlso sjis > utf8) Then
            Return System.Text.Encoding.GetEncoding(932)

        ElseIf (utf8 > euc AndAlso utf8 > sjis) Then
            Return System.Text.Encoding.UTF8
        End If

        Return Nothing
    End Function

#End Region

End Module
