' Lets the user rearrange, import and clear per-file property values in a separate window. It
' works on the main form's file list control, which it borrows while open. On load, FormLoad moves
' that list control out of the main form into this window and switches the list to list mode. On
' closing, the list is returned to the main form and the previous thumbnail view is restored. The
' move, rotate, CSV-import and clear handlers keep two copies of each row's values in step: the
' clsThumbnailImage list held in the item's Tag, and the sub-item texts shown in the row.
Imports Microsoft.VisualBasic.FileIO

Public Class frmList
    ''' <summary>
    ''' Main form whose list control, splitters and toolbar this window changes; set once in the
    ''' constructor and used by every handler.
    ''' </summary>
    Private frmMain As frmWorkTiff

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal frmParent As frmWorkTiff)

        InitializeComponent()

        ' Every handler reads the main form's list through this reference, so the form must always
        ' be built with a non-null parent.
        frmMain = frmParent

    End Sub

    Private Sub frmList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The body lives in a public method so the layout and list move can be run again from
        ' outside without a new Load event.
        FormLoad()

    End Sub

    Public Sub FormLoad()

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The window takes the main form's left edge and width, and its height is the main
            ' form's lower panel height plus 20. It is then placed so that its bottom edge meets
            ' the main form's bottom edge.
            Me.Left = frmMain.Left
            Me.Width = frmMain.Width

            Me.Height = frmMain.SplitCont2.Panel2.Height + 20
            Me.Top = frmMain.Top + frmMain.Height - Me.Height

            ' Clamp only the left edge and the width to the primary screen; a window that is too
            ' tall or too low is not corrected.
            If Me.Left < 0 Then
                Me.Left = 0
            End If
            If Me.Width > Screen.PrimaryScreen.Bounds.Width Then
                Me.Width = Screen.PrimaryScreen.Bounds.Width
            End If

            '新規方式かどうかで処理を分ける
            If Application.ProductName <> "TPオーサリング for Scan" Then
                ' For any other product name, the main form's left splitter panel that normally
                ' holds the list is collapsed, since the list is about to leave it. For the
                ' matching product, the neighbouring panel is set to fill the space instead.
                frmMain.SplitCont1.Panel1Collapsed = True
            Else
                frmMain.Panel15.Dock = DockStyle.Fill
            End If

            frmMain.lstWorkTiff.Dock = DockStyle.Fill
            ' Adding the control here removes it from its current parent on the main form, so
            ' while this window is open the main form shows no list. FormClosing puts it back.
            Me.pnlList.Controls.Add(frmMain.lstWorkTiff)

            'リストビューのプロパティを変更
            frmMain.lstWorkTiffProperty(True)

            '一覧が空の場合でも上のコンボボックスが操作出来るようにする
            Me.Controls(0).Focus()

            If frmMain.lstWorkTiff.SelectedItems.Count > 0 Then
                ' Marks the first selected row as focused, so the keyboard position matches the
                ' selection carried over from the main form.
                frmMain.lstWorkTiff.SelectedItems(0).Focused = True
            End If

            '一覧表示モードが切り替わった場合
            If numListView <> numListViewType.List Then
                ' When the current view mode is not list mode, the shared list is redrawn as a
                ' plain file list. The view-type tool is disabled below so the mode cannot change
                ' while this window owns the list.
                ViewFileList(frmMain)
            End If

            frmMain.tolSelectViewType.Enabled = False

            Me.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' The cursor is restored here whether loading succeeded or an error was shown.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub frmList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Hiding first keeps this window from showing an empty panel while its list control is
            ' moved back. Any error during the restore is silently ignored, and the form still
            ' closes.
            Me.Hide()

            'リストビューのプロパティを変更
            frmMain.lstWorkTiffProperty(False)

            '新規方式かどうかで処理を分ける
            If Application.ProductName <> "TPオーサリング for Scan" Then
                ' Mirrors FormLoad in reverse: the list goes back into the panel it came from, and
                ' the collapsed or docked layout is undone.
                frmMain.SplitCont1.Panel1.Controls.Add(frmMain.lstWorkTiff)
                frmMain.SplitCont1.Panel1Collapsed = False
            Else
                frmMain.SplitCont2.Panel1.Controls.Add(frmMain.lstWorkTiff)
                frmMain.Panel15.Dock = DockStyle.Left
                ' Puts the list in front so the left-docked panel set just above does not cover
                ' it.
                frmMain.lstWorkTiff.BringToFront()
            End If

            frmMain.tolSelectViewType.Enabled = True

            '一覧表示モードが切り替わった場合
            If numListView <> numListView_Back Then
                ' If the mode saved before switching differs from the current one, the matching
                ' thumbnail size is redrawn. A saved mode that is not one of the three thumbnail
                ' sizes is left as is.
                Select Case numListView_Back
                    Case numListViewType.ThumbnailLarge
                        ViewThumbnailList(frmMain, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE, numListViewType.ThumbnailLarge)
                    Case numListViewType.ThumbnailMedium
                        ViewThumbnailList(frmMain, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM, numListViewType.ThumbnailMedium)
                    Case numListViewType.thumbnailSmall
                        ViewThumbnailList(frmMain, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL, numListViewType.thumbnailSmall)
                End Select
            End If

        Catch ex As Exception

        End Try


    End Sub

#Region "移動ボタン"
    Private Sub btnPropertyUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPropertyUp.Click

        Try

            ' The "up" guard checks only the first selected row. SelectedItems is in index order,
            ' so the first selected row is the topmost one, and if it is row 0 nothing moves.
            If frmMain.lstWorkTiff.SelectedItems.Count <= 0 Then

                'キー項目行が選択されていない場合
                MsgBox("移動する属性内容の行を選択してください。", MsgBoxStyle.Information, Me.Text)

            ElseIf frmMain.lstWorkTiff.SelectedItems(0).Index = 0 Then

                'キー項目がリストビューの先頭にある場合
                MsgBox("先頭行が選ばれています。上に移動できません。", MsgBoxStyle.Information, Me.Text)

            Else

                Dim strError As String = ""

                'キー項目を上へ移動
                If PropertyMoveUp(True, strError) = False Then
                    MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnPropertyDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPropertyDown.Click

        Try

            If frmMain.lstWorkTiff.SelectedItems.Count <= 0 Then

                'キー項目行が選択されていない場合
                MsgBox("移動する属性内容の行を選択してください。", MsgBoxStyle.Information, Me.Text)

            ElseIf frmMain.lstWorkTiff.SelectedItems(frmMain.lstWorkTiff.SelectedItems.Count - 1).Index = frmMain.lstWorkTiff.Items.Count - 1 Then

                'キー項目がリストビューの最終行にある場合
                MsgBox("最終行が選ばれています。下に移動できません。", MsgBoxStyle.Information, Me.Text)

            Else

                Dim strError As String = ""

                'キー項目を下へ移動
                If PropertyMoveUp(False, strError) = False Then
                    MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Swaps property values between each selected row and its neighbour above (bolUp) or below.
    ''' Only the value list and sub-items 1 onward are swapped; the item, its image and its column 0
    ''' text stay in place. Returns False and fills strError if an exception is thrown.
    ''' </summary>
    Private Function PropertyMoveUp(ByVal bolUp As Boolean, ByRef strError As String) As Boolean

        Try

            '入換する行の行番号を取得
            Dim dicRowsUp As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

            ' The order in which pairs are added is the order of the swaps. Up adds pairs from top
            ' to bottom, and down adds them from bottom to top. Example, moving up with rows 2 and
            ' 3 selected: pairs are (2,1) and (3,2). Swapping rows 2 and 1, then rows 3 and 2,
            ' leaves row 1 with row 2's old values, row 2 with row 3's, and row 3 with row 1's.
            If bolUp Then

                For numCnt As Integer = 0 To frmMain.lstWorkTiff.SelectedItems.Count - 1

                    Dim numSelectedListIndex As Integer = frmMain.lstWorkTiff.SelectedItems(numCnt).Index
                    Dim numTargetIndex As Integer = numSelectedListIndex - 1

                    dicRowsUp.Add(numSelectedListIndex, numTargetIndex)

                Next

            Else

                For numCnt As Integer = frmMain.lstWorkTiff.SelectedItems.Count - 1 To 0 Step -1

                    Dim numSelectedListIndex As Integer = frmMain.lstWorkTiff.SelectedItems(numCnt).Index
                    Dim numTargetIndex As Integer = numSelectedListIndex + 1

                    dicRowsUp.Add(numSelectedListIndex, numTargetIndex)

                Next

            End If

            Dim lstSelectedIndex As List(Of Integer) = New List(Of Integer)

            '属性内容を入換
            For Each pair As KeyValuePair(Of Integer, Integer) In dicRowsUp

                Dim numDownIndex As Integer = pair.Key
                Dim numUpIndex As Integer = pair.Value

                Dim lstDown As List(Of String) = CType(frmMain.lstWorkTiff.Items(numDownIndex).Tag, clsThumbnailImage).lstValue

                Dim lstUp As List(Of String) = CType(frmMain.lstWorkTiff.Items(numUpIndex).Tag, clsThumbnailImage).lstValue

                '上の内容を下へ

                CType(frmMain.lstWorkTiff.Items(numDownIndex).Tag, clsThumbnailImage).lstValue = lstUp

                ' Value n is written to sub-item n+1, because sub-item 0 is the row's own text.
                ' This assumes the row has at least as many sub-items as values.
                For numCnt As Integer = 0 To lstUp.Count - 1

                    frmMain.lstWorkTiff.Items(numDownIndex).SubItems(numCnt + 1).Text = lstUp.Item(numCnt)

                Next

                '下の内容を上へ移動
                CType(frmMain.lstWorkTiff.Items(numUpIndex).Tag, clsThumbnailImage).lstValue = lstDown

                For numCnt As Integer = 0 To lstDown.Count - 1

                    frmMain.lstWorkTiff.Items(numUpIndex).SubItems(numCnt + 1).Text = lstDown.Item(numCnt)

                Next

                '入換後に選択されているインデックスを覚える
                lstSelectedIndex.Add(numUpIndex)

            Next

            ' The Tag marker is empty while the old selection is cleared. It is set to
            ' "PropertyMoveUp" while the new rows are selected, and the Finally block clears it
            ' again on success or failure.
            frmMain.lstWorkTiff.Tag = ""

            For Each lv As ListViewItem In frmMain.lstWorkTiff.SelectedItems
                lv.Selected = False

            Next

            For Each intNum As Integer In lstSelectedIndex
                frmMain.lstWorkTiff.Items(intNum).Selected = True
                frmMain.lstWorkTiff.Tag = "PropertyMoveUp"
            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            frmMain.lstWorkTiff.Tag = ""
        End Try

    End Function

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        Try

            ' A rotation needs at least two selected rows, because with one row there is nothing
            ' to exchange.
            If frmMain.lstWorkTiff.SelectedItems.Count < 2 Then
                MsgBox("属性内容を相互に入換する行を２つ以上選択してください。", MsgBoxStyle.Information, Me.Text)
            Else

                Dim strError As String = ""
                If PropertyRotate(True, strError) = False Then
                    MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        If frmMain.lstWorkTiff.SelectedItems.Count < 2 Then
            MsgBox("属性内容を相互に入換する行を２つ以上選択してください。", MsgBoxStyle.Information, Me.Text)
        Else

            Dim strError As String = ""
            If PropertyRotate(False, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rotates property values cyclically among only the selected rows, by their position in the
    ''' selection. Going up, selected rows holding A, B, C become B, C, A; going down they become C,
    ''' A, B. Rows that are not selected, and the items themselves, are untouched.
    ''' </summary>
    Private Function PropertyRotate(ByVal bolUp As Boolean, ByRef strError As String) As Boolean

        Try

            Dim dicSelectedRowValue As Dictionary(Of Integer, List(Of String)) = New Dictionary(Of Integer, List(Of String))

            '選択されているすべての行の属性内容を退避
            For numCnt As Integer = 0 To frmMain.lstWorkTiff.SelectedItems.Count - 1

                Dim objThumb As clsThumbnailImage = CType(frmMain.lstWorkTiff.SelectedItems.Item(numCnt).Tag, clsThumbnailImage)
                Dim lstValue As List(Of String) = objThumb.lstValue

                '行移動先のインデックス
                Dim numTargetIndex As Integer = numCnt

                '上へ移動する場合
                If bolUp Then
                    ' Wrap-around: moving up sends the first selected row's values to the last
                    ' selected row. Moving down sends the last row's values to the first.
                    If numTargetIndex = 0 Then
                        numTargetIndex = frmMain.lstWorkTiff.SelectedItems.Count - 1
                    Else
                        numTargetIndex -= 1
                    End If

                Else
                    '下へ移動する場合
                    If numTargetIndex = frmMain.lstWorkTiff.SelectedItems.Count - 1 Then
                        numTargetIndex = 0
                    Else
                        numTargetIndex += 1
                    End If
                End If

                dicSelectedRowValue.Add(numTargetIndex, lstValue)

            Next

            '退避した内容を選択されている行の新しい行に移動
            For numCnt As Integer = 0 To frmMain.lstWorkTiff.SelectedItems.Count - 1

                ' Every position from 0 to Count-1 was filled by the first loop, so this lookup
                ' always finds a value for each selected row.
                Dim lstValue As List(Of String) = dicSelectedRowValue(numCnt)

                Dim objThumb As clsThumbnailImage = CType(frmMain.lstWorkTiff.SelectedItems.Item(numCnt).Tag, clsThumbnailImage)

                objThumb.lstValue = lstValue

                frmMain.lstWorkTiff.SelectedItems.Item(numCnt).Tag = objThumb

                For numProertyCnt As Integer = 0 To lstValue.Count - 1

                    frmMain.lstWorkTiff.SelectedItems.Item(numCnt).SubItems(numProertyCnt + 1).Text = lstValue.Item(numProertyCnt)

                Next

            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Imports property values from a CSV file into the rows of the list in order, in four steps:
    ''' read the file, map its columns to property titles and check row counts, optionally confirm a
    ''' warning, then write the values. Stops at the first failed step.
    ''' </summary>
    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click

        Try

            '読込対象のCSVファイルを選択
            Dim ofdCsv As OpenFileDialog = New OpenFileDialog

            ofdCsv.Filter = "CSV File|*.csv"
            ofdCsv.ShowDialog()

            ' A cancelled dialog leaves FileName empty, so nothing is read.
            If ofdCsv.FileName = "" Then
                Exit Sub
            End If

            Dim strError As String = ""
            Dim lstCsvTitle As List(Of String) = Nothing
            '読込んだCSVデータ
            Dim lstCsvData As List(Of List(Of String)) = Nothing

            If ReadCsvData(ofdCsv.FileName, lstCsvTitle, lstCsvData, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If

            Dim lstAllValue As List(Of List(Of String)) = Nothing
            Dim strWarning As String = ""

            'CSVの内容を属性値に反映
            If SetPropertyData(lstCsvTitle, lstCsvData, lstAllValue, strWarning, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Information, Me.Text)
                Exit Sub
            ElseIf strWarning <> "" Then

                '警告のある場合
                If MsgBox(strWarning, MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            '属性値を設定
            If SetAllValue(lstAllValue, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If

            ' Asks the main form to refresh its property display after the rows change.
            frmMain.ViewProperty()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Writes row k's values to list item k, for k up to the smaller of the item count and the
    ''' number of value rows. Extra items keep their old values. Values go into sub-items 1 onward,
    ''' as in the move functions.
    ''' </summary>
    Private Function SetAllValue(ByVal lstAllValue As List(Of List(Of String)), ByRef strError As String) As Boolean

        Try

            For numRow As Integer = 0 To frmMain.lstWorkTiff.Items.Count - 1

                If numRow > lstAllValue.Count - 1 Then
                    Exit For
                End If

                Dim objThumb As clsThumbnailImage = CType(frmMain.lstWorkTiff.Items.Item(numRow).Tag, clsThumbnailImage)

                objThumb.lstValue = lstAllValue.Item(numRow)

                frmMain.lstWorkTiff.Items.Item(numRow).Tag = objThumb

                For numCnt As Integer = 0 To lstAllValue.Item(numRow).Count - 1

                    frmMain.lstWorkTiff.Items(numRow).SubItems(numCnt + 1).Text = lstAllValue(numRow)(numCnt)

                Next

            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Parses the CSV into its header fields and its data rows. The encoding comes from
    ''' GetFileEncode. Lines starting with "#" are skipped, fields may be quoted, and surrounding
    ''' spaces are trimmed.
    ''' </summary>
    Private Function ReadCsvData(ByVal strCsvPath As String, ByRef lstCsvTitle As List(Of String), _
                                 ByRef lstCsvData As List(Of List(Of String)), ByRef strError As String) As Boolean

        Dim tpCsv As TextFieldParser = Nothing

        Try

            lstCsvTitle = New List(Of String)
            lstCsvData = New List(Of List(Of String))
            Dim bolTitle As Boolean = True

            Dim encFile As System.Text.Encoding = GetFileEncode(strCsvPath)

            tpCsv = New TextFieldParser(strCsvPath, encFile)
            tpCsv.TextFieldType = FieldType.Delimited
            tpCsv.CommentTokens = New String() {"#"}
            tpCsv.Delimiters = New String() {","}
            tpCsv.HasFieldsEnclosedInQuotes = True
            tpCsv.TrimWhiteSpace = True

            Dim strLine As String()
            Dim lstLine As List(Of String)

            While tpCsv.EndOfData = False

                Try

                    strLine = tpCsv.ReadFields
                    lstLine = strLine.ToArray.ToList

                    ' The first record read becomes the header, after skipping comment lines, and
                    ' every later record is a data row. A file with no records returns True with
                    ' an empty header and no rows.
                    If bolTitle Then
                        lstCsvTitle = lstLine
                        bolTitle = False
                    Else
                        lstCsvData.Add(lstLine)
                    End If

                Catch ex As MalformedLineException
                    ' One malformed line stops the whole read, and any rows already parsed are
                    ' returned unused with a False result.
                    strError = ex.Message
                    Return False
                End Try
            End While

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            Try

                If tpCsv IsNot Nothing Then
                    ' The parser is closed on every exit path, and any error while closing is
                    ' ignored.
                    tpCsv.Close()
                    tpCsv = Nothing
                End If

            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Builds one value list per CSV data row, with one entry per property title in the main form's
    ''' title order. Returns False only when no title matches, or when an exception is thrown. A
    ''' row-count mismatch is reported through strWarning while still returning True.
    ''' </summary>
    Private Function SetPropertyData(ByVal lstCsvTitle As List(Of String), ByVal lstCsvData As List(Of List(Of String)), _
                             ByRef lstAllValue As List(Of List(Of String)), ByRef strWarning As String, ByRef strError As String) As Boolean

        Try

            ' Shift_JIS is used here only to count bytes for the length limit below, not to read
            ' the file.
            Dim encFile As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
            lstAllValue = New List(Of List(Of String))
            strWarning = ""

            Dim dicKeyTitle As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

            '属性項目名と一致するCSV項目名があるか調べる
            For Each objKey As clsKeyTitle In frmMain.lstKeyTitle

                ' IndexOf returns the first column whose header equals the title, so a repeated
                ' header name uses its leftmost column.
                If lstCsvTitle.Contains(objKey.strTitle) Then

                    Dim numIndex As Integer = lstCsvTitle.IndexOf(objKey.strTitle)

                    dicKeyTitle.Add(objKey.strTitle, numIndex)

                End If

            Next

            If dicKeyTitle.Count = 0 Then
                strError = "CSVファイルに属性項目に一致する項目がありません。"
                Return False
            End If

            Dim numRow As Integer = 0

            For Each lstLine As List(Of String) In lstCsvData

                numRow += 1

                ' With more CSV rows than list items, the loop stops at the first extra row and
                ' returns the rows gathered so far. Example: with 5 items and 7 data rows, the
                ' warning is set at row 6 and lstAllValue holds 5 lists.
                If frmMain.lstWorkTiff.Items.Count < numRow Then
                    strWarning = "CSVの行数がファイル数を超えています。" & vbCrLf & "ファイル数分だけ読み込みますか？"
                    Return True
                End If

                Dim lstValue As List(Of String) = New List(Of String)

                For Each objKey As clsKeyTitle In frmMain.lstKeyTitle

                    Dim strData As String = ""

                    ' Titles that have no CSV column get an empty string. A data row with fewer
                    ' fields than a matched column's index throws, and the Catch returns that as
                    ' an error.
                    If dicKeyTitle.ContainsKey(objKey.strTitle) Then
                        strData = lstLine.Item(dicKeyTitle(objKey.strTitle))
                    End If

                    Dim strMark As String = ""
                    Dim strPattern As String = ""
                    Dim numByte As Integer
                    Dim strReplace As String = ""

                    ' When DataPattern supplies a pattern for the title, the value is first passed
                    ' through CheckPropertyString with that pattern. Only string-type titles with
                    ' a positive byte limit are then shortened.
                    If DataPattern(objKey, strMark, numByte, strPattern, strReplace) Then

                        strData = CheckPropertyString(strData, strPattern)

                        '文字列型の場合
                        If objKey.intType = clsKeyTitle.numDataType.TYPE_STRING OrElse objKey.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF Then

                            If numByte > 0 AndAlso encFile.GetByteCount(strData) > numByte Then

                                Dim strReplaceString As String = ""

                                ' Keeps the longest leading run of characters that fits the byte
                                ' limit, without splitting a character. Example: with a limit of
                                ' 5, "あいう" is 6 Shift_JIS bytes, so "あい" (4 bytes) is kept.
                                For numCnt As Integer = 0 To strData.Length - 1

                                    If encFile.GetByteCount(strReplaceString & strData(numCnt)) <= numByte Then
                                        strReplaceString = strReplaceString & strData(numCnt)
                                    Else
                                        Exit For
                                    End If

                                Next

                                strData = strReplaceString

                            End If
                        End If
                    End If

                    lstValue.Add(strData)

                Next

                lstAllValue.Add(lstValue)

            Next

            ' Fewer CSV rows than items only produces a warning, and SetAllValue then fills just
            ' the first rows.
            If lstAllValue.Count < frmMain.lstWorkTiff.Items.Count Then
                strWarning = "CSVの行数がファイル数分ありません。" & vbCrLf & "CSVのの行数分だけ読み込みますか？"
            End If

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try

    End Function
#Region "クリアボタン"

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        Try

            ' Empties every stored value and every shown sub-item after column 0 in each selected
            ' row. The value list keeps its length, so later moves and rotations still find one
            ' entry per property.
            For numRow As Integer = 0 To frmMain.lstWorkTiff.SelectedItems.Count - 1

                Dim objThumb As clsThumbnailImage = CType(frmMain.lstWorkTiff.SelectedItems.Item(numRow).Tag, clsThumbnailImage)

                For numCnt As Integer = 0 To objThumb.lstValue.Count - 1

                    objThumb.lstValue(numCnt) = ""

                Next

                frmMain.lstWorkTiff.SelectedItems.Item(numRow).Tag = objThumb

                For numCnt As Integer = 1 To frmMain.lstWorkTiff.SelectedItems.Item(numRow).SubItems.Count - 1

                    frmMain.lstWorkTiff.SelectedItems.Item(numRow).SubItems(numCnt).Text = ""
                    'インデックスが変わらないようにする必要がある
                    frmMain.lstWorkTiff.Tag = "btnClear_Click"

                Next

            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' The marker set while editing sub-items is always cleared here, even if clearing
            ' fails partway.
            frmMain.lstWorkTiff.Tag = ""
        End Try

    End Sub
#End Region

End Class
