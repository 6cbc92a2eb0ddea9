''' <summary>
''' 属性項目設定画面
''' </summary>
''' <remarks></remarks>
Public Class frmNamePatternEdit

#Region "Private Member"
    ''' <summary>
    ''' 抽出キー項目設定リスト
    ''' </summary>
    ''' <remarks></remarks>
    Public lstKeyTitle As List(Of clsKeyTitle) = Nothing

    ''' <summary>
    ''' 登録名称パターン設定
    ''' </summary>
    ''' <remarks></remarks>
    Public lstNamePattern As List(Of clsNamePattern) = Nothing

    ''' <summary>
    ''' 処理結果
    ''' </summary>
    ''' <remarks></remarks>
    Public bolResult As Boolean

    ''' <summary>
    ''' 抽出キー項目リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private dicProperty As Dictionary(Of String, Integer)

    ''' <summary>
    ''' GridViewが作った行ごとの抽出キー項目設定リストの位置
    ''' </summary>
    ''' <remarks>行の削除や整列の後も、行と元の項目の対応を保つ</remarks>
    Private dicRowIndex As Dictionary(Of DataRow, Integer)

    ''' <summary>
    ''' 読込設定フラグ
    ''' </summary>
    ''' <remarks>コンストラクタの3つめの引数値</remarks>
    Private bolImportSetting As Boolean

#End Region 'Privates

#Region "Public Method"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="KeyTitle">抽出キー項目設定リスト</param>
    ''' <param name="NamePattern">登録名称パタン設定リスト</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal KeyTitle As List(Of clsKeyTitle), ByVal NamePattern As List(Of clsNamePattern), ByVal ImportSetting As Boolean)
        ' Both lists are kept as references to the caller's objects. btnOK_Click later points
        ' lstKeyTitle at a new list built from the grid, and btnNamePattern_Click can point
        ' lstNamePattern at the pattern editor's list, so the caller should read these fields back
        ' after the form closes instead of relying on its own variables.
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'コンストラクタへの引数を代入
        lstKeyTitle = KeyTitle
        lstNamePattern = NamePattern

        '読込設定フラグを代入
        bolImportSetting = ImportSetting

        ' bolResult becomes True only in btnOK_Click, after the input check, the confirmation and
        ' SaveToList all succeed; closing the form by any other path leaves it False.
        bolResult = False
    End Sub
#End Region 'Publics

#Region "Form Events"
    ''' <summary>
    ''' 閉じるボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The OK button doubles as the unsaved-changes flag. Load disables it, and edits such as
        ' cell changes, row deletion, sorting, file loading and pattern editing enable it, so the
        ' discard question is asked only after something has changed.
        Try
            'ボタン状況をチェック
            If btnOK.Enabled = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the edits;
                ' answering No leaves the form open.
                If MsgBox("属性項目設定の変更内容が適用されていません。" & vbCrLf & "編集内容を取り消してよろしいですか？", _
                           MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Text) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            '処理終了
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 画面ロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmNamePatternEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            '項目設定完成画面の初期化
            lblPName.Text = ""
            ' OK starts disabled, so btnCancel_Click can close without asking until an edit
            ' enables it; the grid itself is filled later, in the Shown handler.
            btnOK.Enabled = False

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' フォーム表示後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmNamePatternEdit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Shown
        Try
            ' The wait cursor covers the type table fill, the grid build and the optional file
            ' dialog; Finally restores the default cursor even if a step throws.
            Me.Cursor = Cursors.WaitCursor

            '属性タイプ
            Dim tblDataTypeX As DataTable = DataSet.Tables("DataType")
            ' Clearing first means the table holds exactly the seven ids added below, whatever
            ' rows it had before.
            tblDataTypeX.Rows.Clear()
            For i As Integer = 0 To 6
                ' Rows for ids 0 to 6 feed the type combo box, each named by matching its id
                ' against numDataType. An id matching no case gets an empty name. The table is
                ' filled before GridView so the combo column can show names for loaded types.
                Dim datarow As DataRow = tblDataTypeX.Rows.Add
                datarow.Item(0) = i
                Dim strTypeName As String = ""
                Select Case i
                    Case clsKeyTitle.numDataType.TYPE_DATE
                        strTypeName = "日付型"
                    Case clsKeyTitle.numDataType.TYPE_DATETIME
                        strTypeName = "日時型"
                    Case clsKeyTitle.numDataType.TYPE_NUMBER
                        strTypeName = "数値型"
                    Case clsKeyTitle.numDataType.TYPE_STRING
                        strTypeName = "文字列型"
                    Case clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                        strTypeName = "文字列型(IMEオフ)"
                    Case clsKeyTitle.numDataType.TYPE_YESNO
                        strTypeName = "YES/NO型"
                    Case clsKeyTitle.numDataType.TYPE_LIST
                        strTypeName = "リスト型"

                End Select
                datarow.Item(1) = strTypeName
            Next

            '画面表示形式
            GridView()

            'パターン表示
            ShowNamePattern()

            '読み込み時はファイルから設定を取り込む
            If bolImportSetting Then
                ' The file dialog is offered only after the passed list is shown, so cancelling it
                ' leaves that list on screen; LoadFile asks before discarding the rows only when
                ' the grid holds more than one.
                LoadFile()
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region 'Form Events

#Region "Grid Event"
    ''' <summary>
    ''' Gridに表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridView()
        ' Rebuilds TitleInfo, the table whose rows grdTitle shows, from lstKeyTitle. Callers must
        ' set lstKeyTitle first, as LoadFile does, because the row map built here stores positions
        ' into that list.
        Try

            Dim tblTitleInfoX As DataTable = DataSet.Tables("TitleInfo")
            Dim numIndex As Integer = 0

            tblTitleInfoX.Rows.Clear()
            ' A fresh map drops the keys of rows from an earlier build, so SaveToList never
            ' applies an index from a previous list to the current one.
            dicRowIndex = New Dictionary(Of DataRow, Integer)

            For Each itemX As clsKeyTitle In lstKeyTitle

                ' Entry 0 is never shown; SaveToList puts it back unchanged at the head of each
                ' list it builds. Because numIndex counts entry 0 too, the row for lstKeyTitle(3)
                ' gets clmSort 3, clmId 3 and map value 3.
                If numIndex > 0 Then
                    Dim datarow As DataRow = tblTitleInfoX.Rows.Add
                    dicRowIndex.Add(datarow, numIndex)

                    datarow.Item("clmSort") = numIndex
                    datarow.Item("clmId") = numIndex
                    datarow.Item("clmTitle") = itemX.strTitle
                    datarow.Item("clmType") = itemX.intType

                    ' Only the lengths a type uses are copied. A number item with lengths 10 and 2
                    ' shows both, a string item with 20 shows 20 and an empty second cell, and
                    ' every other type leaves both cells empty, which matches what CellBeginEdit
                    ' lets the user edit.
                    Select Case itemX.intType
                        Case clsKeyTitle.numDataType.TYPE_NUMBER
                            datarow.Item("clmLength1") = itemX.intLength1
                            datarow.Item("clmLength2") = itemX.intLength2
                        Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                            datarow.Item("clmLength1") = itemX.intLength1
                            datarow.Item("clmLength2") = DBNull.Value
                        Case Else
                            datarow.Item("clmLength1") = DBNull.Value
                            datarow.Item("clmLength2") = DBNull.Value
                    End Select
                End If

                numIndex += 1
            Next

            'データがなければ1行追加しておく
            If tblTitleInfoX.Rows.Count = 0 Then
                ' With no shown entries, that is a list of zero or one items, a placeholder row is
                ' added with its first item set to 1, the first number GridView gives a shown
                ' entry. This row has no map entry, so SaveToList treats it as a new item.
                Dim datarow As DataRow = tblTitleInfoX.Rows.Add
                datarow.Item(0) = 1
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 行追加
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkAddRow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddRow.LinkClicked
        AddNew()
    End Sub

    ''' <summary>
    ''' 行の追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddNew()
        ' The new row's number is one more than the largest clmId or clmSort in the table, with
        ' non-numeric cells ignored. Ids 1, 2 and 5 with a sort value of 7 give 8, and an empty
        ' table gives 1.
        Try
            Dim tblTitleInfoX As DataTable = DataSet.Tables("TitleInfo")
            Dim numIndex As Integer = 1

            If tblTitleInfoX.Rows.Count > 0 Then
                For Each datarowX As DataRow In tblTitleInfoX.Rows
                    Dim objId As Object = datarowX.Item("clmId")
                    If IsNumeric(objId) Then
                        Dim numId As Integer = CType(objId, Integer) + 1
                        If numId > numIndex Then
                            numIndex = numId
                        End If
                    End If
                    Dim objSort As Object = datarowX.Item("clmSort")
                    If IsNumeric(objSort) Then
                        Dim numSort As Integer = CType(objSort, Integer) + 1
                        If numSort > numIndex Then
                            numIndex = numSort
                        End If
                    End If
                Next
            End If

            ' The default string type makes CellBeginEdit allow the first length cell and block
            ' the second, and DataCheck will ask for a length if none is typed.
            Dim drX As DataRow = tblTitleInfoX.Rows.Add
            drX.Item("clmId") = numIndex   ' idはユニークでない場合エラーになるので適当に（rowの取得は出来る）
            drX.Item("clmSort") = numIndex
            drX.Item("clmType") = clsKeyTitle.numDataType.TYPE_STRING

            'セルを指定して編集モードに
            grdTitle.CurrentCell = grdTitle.Rows(grdTitle.Rows.Count - 1).Cells("clmId")
            grdTitle.BeginEdit(False)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 行の削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkDeleteRow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDeleteRow.LinkClicked
        Try
            ' Deletion needs a whole selected row; when several rows are selected, only the first
            ' selected row is removed.
            If grdTitle.SelectedRows.Count() = 0 Then
                MsgBox("削除する行を選択してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            ' Removing the grid row also removes its bound data row. Its key stays in dicRowIndex,
            ' but SaveToList walks only the rows still in the grid, so the list entry it pointed
            ' to is not carried over.
            grdTitle.Rows.RemoveAt(grdTitle.SelectedRows(0).Index)

            'プロパティ名更新
            ShowNamePattern()
            ' The preview was rebuilt because a pattern may have used the deleted item, and OK is
            ' enabled to mark the change.
            btnOK.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 整列
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkSort_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSort.LinkClicked
        ' Each row's column 1 value is copied into column 0, and the grid is then sorted on column
        ' 0 ascending, so the new order follows the column 1 values.
        Try

            ' ソートした結果を表示し直す
            For Each r As DataGridViewRow In grdTitle.Rows
                r.Cells(0).Value = r.Cells(1).Value
            Next

            grdTitle.Sort(grdTitle.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            ' Focus returns to the first row after sorting; with no rows this access throws, and
            ' the Catch ends the handler before OK is enabled.
            grdTitle.CurrentCell = grdTitle.Rows(0).Cells("clmId")

            btnOK.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' セル値変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdTitle_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.CellValueChanged
        Try
            ' This also fires for values set in code, such as the type and length cells that
            ' CellBeginEdit and CellEndEdit fill or clear, so those changes mark the form as
            ' edited too.
            btnOK.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 入力コントロール生成時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>項目名ならIMEモードOn,それ以外はOff</remarks>
    Private Sub grdTitle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdTitle.EditingControlShowing
        Try
            ' Only text editors are adjusted; the type column's combo editor keeps its default
            ' behaviour.
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

                Dim TextBox As DataGridViewTextBoxEditingControl _
                        = CType(e.Control, DataGridViewTextBoxEditingControl)

                ' すでにハンドラが追加されている可能性があるので，
                ' いったん削除してから追加する
                RemoveHandler TextBox.KeyPress, AddressOf dataGridViewTextBox_KeyPress

                ' Column 2 holds the item title, the only free text, so it gets Japanese input.
                ' The other text columns are numeric: they get the IME disabled and the digit-only
                ' key filter.
                If grdTitle.CurrentCell.ColumnIndex = 2 Then
                    ' 項目名
                    TextBox.ImeMode = ImeMode.Hiragana
                Else
                    ' その他
                    TextBox.ImeMode = ImeMode.Disable
                    ' The same editing control is reused across cells, so the handler removed
                    ' above is attached again only for numeric columns; otherwise a title cell
                    ' edited after a length cell would still reject letters.
                    AddHandler TextBox.KeyPress, AddressOf dataGridViewTextBox_KeyPress
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' dataGridViewTextBoxで半角数字以外無効に
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Runs for each key typed in a numeric column's editor. Backspace passes, and any other
        ' character outside 0 to 9, including minus, the decimal point and other control
        ' characters, is discarded by setting Handled.
        Try

            ' BackSpaceは，入力無効にしない
            If e.KeyChar = ControlChars.Back _
            Then
                Exit Sub
            End If

            ' 数字以外の入力を無効にする
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c _
            Then
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' セル編集開始前
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdTitle_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdTitle.CellBeginEdit
        ' Decides for each cell whether editing may start, from the row's type in column 3.
        ' Entering column 3 while it is empty first sets the string type, so the combo starts with
        ' a value.
        Try
            ' -1 stands for a missing type and lands in Case Else, which blocks both length cells.
            Dim numValue As Integer = -1
            If e.ColumnIndex = 3 Then
                If grdTitle.Rows(e.RowIndex).Cells(3).Value Is DBNull.Value Then
                    grdTitle.Rows(e.RowIndex).Cells(3).Value = clsKeyTitle.numDataType.TYPE_STRING
                End If
            End If
            If Not grdTitle.Rows(e.RowIndex).Cells(3) Is Nothing AndAlso _
                    Not IsDBNull(grdTitle.Rows(e.RowIndex).Cells(3).Value) Then
                numValue = grdTitle.Rows(e.RowIndex).Cells(3).Value
            End If
            ' Column 6 is never editable, whatever the type.
            If e.ColumnIndex = 6 Then
                e.Cancel = True
            Else
                ' Column 4 is the length and column 5 the decimal places, as DataCheck's messages
                ' show. Number items may edit both and string items only column 4. Today,
                ' date-time and yes/no items, and any other type value, may edit neither.
                Select Case numValue
                    Case clsKeyTitle.numDataType.TYPE_TODAY, clsKeyTitle.numDataType.TYPE_DATETIME, clsKeyTitle.numDataType.TYPE_YESNO
                        If e.ColumnIndex = 4 OrElse e.ColumnIndex = 5 Then
                            e.Cancel = True
                        End If
                    Case clsKeyTitle.numDataType.TYPE_NUMBER

                    Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                        If e.ColumnIndex = 5 Then
                            e.Cancel = True
                        End If
                    Case Else
                        If e.ColumnIndex = 4 OrElse e.ColumnIndex = 5 Then
                            e.Cancel = True
                        End If
                End Select
            End If

            '次の項目に飛ぶ
            If e.Cancel Then
                ' Moving to another cell from inside this event would reenter the grid's
                ' current-cell handling, so the move is deferred. The timer fires after the event
                ' returns, and Timer_Tick advances to the next row.
                Timer.Enabled = True
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' セル編集終了時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdTitle_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.CellEndEdit
        ' Mirrors CellBeginEdit's rules by clearing the length cells a newly chosen type cannot
        ' use. Changing a number row with 10 and 2 to string keeps 10 and clears 2; changing it to
        ' yes/no clears both.
        Try
            '型選択時の値
            If e.ColumnIndex = 3 Then
                '空白時
                If grdTitle.Rows(e.RowIndex).Cells(3).Value Is DBNull.Value Then
                    ' An empty type after editing falls back to string, so the CInt below gets a
                    ' type value rather than DBNull.
                    grdTitle.Rows(e.RowIndex).Cells(3).Value = clsKeyTitle.numDataType.TYPE_STRING
                End If

                Select Case CInt(grdTitle.Rows(e.RowIndex).Cells(3).Value)
                    Case clsKeyTitle.numDataType.TYPE_TODAY, clsKeyTitle.numDataType.TYPE_DATETIME, clsKeyTitle.numDataType.TYPE_YESNO
                        grdTitle.Rows(e.RowIndex).Cells(4).Value = DBNull.Value
                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value
                    Case clsKeyTitle.numDataType.TYPE_NUMBER

                    Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value
                    Case Else
                        grdTitle.Rows(e.RowIndex).Cells(4).Value = DBNull.Value
                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value
                End Select
            Else
                'トリム
                If e.ColumnIndex = 2 Then
                    ' Titles are trimmed as they are committed, so DataCheck's duplicate test
                    ' compares trimmed text; an empty cell becomes an empty string.
                    grdTitle.Rows(e.RowIndex).Cells(2).Value = grdTitle.Rows(e.RowIndex).Cells(2).Value.ToString.Trim()
                End If
            End If

            'パターン表示
            ShowNamePattern()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Button Events"
    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' DataCheck(True) may ask whether to drop rows without a title, and the user must then
        ' confirm that the other inputs will be reset before anything is stored.
        Try
            '入力チェック
            If DataCheck(True) = False Then
                Exit Sub
            End If

            'メッセージ出力
            If MsgBox("属性項目を更新すると、登録ファイル名・属性に対する入力内容は、すべて初期化されます。よろしいですか？", _
                        MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            '抽出キー項目設定リストに入力された値を格納
            If SaveToList(lstKeyTitle) = False Then
                ' SaveToList has already failed to replace lstKeyTitle with a list built from the
                ' grid, so the form stays open with bolResult False.
                Exit Sub
            End If

            '処理結果
            bolResult = True

            '処理終了
            Me.Close()
        Catch ex As Exception
            ' Unexpected errors are reported, and the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル保存ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkFileSave_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFileSave.LinkClicked


        ' The same checks as OK run first, so rows that fail them stop the save; rows without a
        ' title are left out once the user agrees.
        Try
            '入力チェック
            If DataCheck(True) = False Then
                Exit Sub
            End If

            '保存ファイル指定
            Dim sfd As New SaveFileDialog()
            sfd.Filter = "属性項目ファイル|*.cnf"
            ' The dialog's result is not read; a cancelled dialog leaves FileName empty, which
            ' ends the handler below.
            sfd.ShowDialog()

            If sfd.FileName = "" Then
                Exit Sub
            End If

            '設定値格納
            Dim lstKeyTitleX As List(Of clsKeyTitle) = Nothing
            ' The grid is saved into a separate list, so writing a file leaves lstKeyTitle and
            ' bolResult unchanged; the file gets that list together with the current
            ' lstNamePattern.
            If SaveToList(lstKeyTitleX) = False Then
                Exit Sub
            End If


            'ファイル書込
            Dim msgX As String = ""
            ' On a False result the text in msgX is shown as an error; a successful write shows
            ' nothing.
            If Not WriteCommanfFile(sfd.FileName, lstKeyTitleX, lstNamePattern, msgX) Then
                MsgBox(msgX, MsgBoxStyle.Critical, Text)
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)

        End Try

    End Sub


    ''' <summary>
    ''' ファイル読込ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkLoadFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadFile.LinkClicked
        Try
            LoadFile()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try

    End Sub

    ''' <summary>
    ''' 名称パターン編集ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNamePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNamePattern.Click
        ' DataCheck(False) still stops on duplicate titles and missing lengths but does not ask
        ' about blank rows; those rows are simply left out of the list given to the pattern
        ' editor.
        Try
            '入力チェック
            If Not DataCheck(False) Then
                Exit Sub
            End If

            '設定値格納
            Dim lstKeyTitleX As List(Of clsKeyTitle) = Nothing
            ' The pattern editor gets a list built from the current grid, unsaved edits included,
            ' so patterns can refer to titles that have not been applied yet.
            If Not SaveToList(lstKeyTitleX) Then
                Exit Sub
            End If

            'パターン設定
            Dim frmNamePatternDB As New frmNamePattern(lstKeyTitleX, lstNamePattern)
            frmNamePatternDB.ShowDialog()
            ' Only a confirmed editor replaces lstNamePattern, and the editor is disposed only
            ' after its result has been read.
            If frmNamePatternDB.bolResult Then
                lstNamePattern = frmNamePatternDB.lstNamePattern
                btnOK.Enabled = True

                '名称パタン表示
                ShowNamePattern()
            End If
            frmNamePatternDB.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

#End Region

#Region "Private Method"

    ''' <summary>
    ''' ファイルから読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadFile()
        ' Reads a file chosen in the dialog and shows its items in place of the current grid.
        Try

            Dim ofd As New OpenFileDialog()
            ofd.Filter = "属性項目ファイル|*.cnf"
            ofd.ShowDialog()

            ' A cancelled dialog leaves FileName empty and ends the load without changes.
            If ofd.FileName = "" Then
                Exit Sub
            End If

            Dim dtTitleX As DataTable = DataSet.Tables("TitleInfo")
            ' Only a grid with more than one row triggers the discard question; a single row, such
            ' as GridView's placeholder, is replaced without asking.
            If dtTitleX.Rows.Count > 1 Then
                If MsgBox("現在の属性項目の内容は破棄します。よろしいですか？", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Text) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Dim lstTitleListX As List(Of clsKeyTitle) = Nothing
            Dim strMessageX As String = ""

            ' lstNamePattern is handed to the reader as well. On failure the reader's message is
            ' shown, and lstKeyTitle and the grid stay as they were.
            If Not ReadTitleSettingFile(ofd.FileName, lstTitleListX, lstNamePattern, strMessageX) Then
                MsgBox(strMessageX, MsgBoxStyle.Critical, Text)
                Exit Sub
            End If

            ' lstKeyTitle must be replaced before GridView runs, because the row map built there
            ' holds positions into this list and SaveToList reads those positions back from it.
            lstKeyTitle = lstTitleListX

            'gridに表示
            GridView()

            'パターン表示
            ShowNamePattern()

            '適用ボタンを有効
            btnOK.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="bolSkipMsg">メッセージ非表示指定</param>
    ''' <returns>入力エラーがあればFalse</returns>
    ''' <remarks></remarks>
    Private Function DataCheck(ByVal bolSkipMsg As Boolean) As Boolean
        ' Checks every grid row and returns False on the first duplicate title, missing length or
        ' decimal count larger than the length, after naming the failing title. Rows with no title
        ' or type are not errors; when bolSkipMsg is True, the user is asked whether to continue
        ' without them.
        Try
            Dim lstTitleX As New List(Of String)
            Dim bolBlankErr As Boolean = False
            Dim bolTitleErr As Boolean = False
            Dim strMessage As String = ""

            '入力チェック
            For Each row As DataGridViewRow In grdTitle.Rows

                ' A row is blank when its title or type is DBNull or its title is empty; such rows
                ' are only noted and never checked further.
                If _
                    IsDBNull(row.Cells(2).Value) OrElse _
                    IsDBNull(row.Cells(3).Value) OrElse _
                    row.Cells(2).Value = "" _
                    Then
                    '未入力行
                    bolBlankErr = True
                Else

                Dim strTitle As String = row.Cells(2).Value
                ' The comparison is exact and case-sensitive, so "Code" and "code" both pass;
                ' CellEndEdit has already trimmed the titles.
                If lstTitleX.Contains(strTitle) Then
                    '重複データ
                    bolTitleErr = True
                    strMessage = strTitle & "が重複しています。"
                    Exit For
                Else
                    lstTitleX.Add(strTitle)

                    'チェック用初期化
                    Dim numTypeLength1 As Integer = 0
                    Dim numTypeLength2 As Integer = 0


                    ' String and number items need a non-empty, non-zero length, and the first row
                    ' without one stops the check.
                    Select Case row.Cells(3).Value
                        Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF, clsKeyTitle.numDataType.TYPE_NUMBER
                            If Not IsDBNull(row.Cells(4).Value) AndAlso _
                                            row.Cells(4).Value <> 0 Then
                            Else
                                bolTitleErr = True
                                strMessage = strTitle & "の長さを入力してください。"
                                Exit For
                            End If
                            'メッセージチェック用に型に応じた値をセット
                            numTypeLength1 = CType(row.Cells(4).Value, Integer)
                    End Select

                    ' For number items the decimal places, taken as 0 when empty, may not exceed
                    ' the length. Length 5 with 2 or 5 decimals passes; length 5 with 7 fails.
                    Select Case row.Cells(3).Value
                        Case clsKeyTitle.numDataType.TYPE_NUMBER
                            If Not IsDBNull(row.Cells(5).Value) Then
                                numTypeLength2 = CType(row.Cells(5).Value, Integer)
                            End If
                            If numTypeLength1 < numTypeLength2 Then
                                bolTitleErr = True
                                strMessage = strTitle & "の長さは小数点以下桁数以上の値を入力してください。"
                                Exit For
                            End If
                    End Select
                    End If
                End If
            Next

            ' A found error is shown whatever bolSkipMsg is.
            If bolTitleErr Then
                MsgBox(strMessage, MsgBoxStyle.Information, Text)
                Return False
            End If

            ' OK on this prompt returns True, and SaveToList then leaves the blank rows out;
            ' Cancel returns False.
            If bolBlankErr AndAlso bolSkipMsg Then

                If MsgBox("項目名称が未入力の行は保存されません。よろしいですか？" & vbCrLf & vbCrLf & _
                                "OK:項目名称が入力済の行を保存します。" & vbCrLf & _
                                "キャンセル:保存せずに入力画面に戻ります。", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Text) = MsgBoxResult.Cancel Then
                    Return False
                End If

            End If

            Return True
        Catch ex As Exception
            ' Any exception during the check is reported and counts as failed input.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 入力値の退避
    ''' </summary>
    ''' <param name="lstWorkTitle">設定値</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function SaveToList(ByRef lstWorkTitle As List(Of clsKeyTitle)) As Boolean
        ' Builds lstWorkTitle from the grid, starting with lstKeyTitle(0), which GridView never
        ' shows. lstKeyTitle must therefore hold at least one entry; otherwise the exception is
        ' reported and Nothing, which reads as False, is returned.
        Try

            '設定を退避
            Dim itemSave As clsKeyTitle = lstKeyTitle(0)
            ' Kept before lstWorkTitle is replaced: OK passes lstKeyTitle itself ByRef.
            Dim lstOld As List(Of clsKeyTitle) = lstKeyTitle

            '入力値を格納
            lstWorkTitle = New List(Of clsKeyTitle)
            lstWorkTitle.Add(itemSave)

            For Each row As DataGridViewRow In grdTitle.Rows

                ' Blank rows are skipped by the same test DataCheck uses, so confirming its
                ' blank-row prompt is what drops them.
                If _
                    IsDBNull(row.Cells(3).Value) OrElse _
                    IsDBNull(row.Cells(2).Value) OrElse _
                    row.Cells(2).Value = "" _
                    Then
                    '未入力行はスキップ
                Else

                    Dim itemKeyTitle As New clsKeyTitle
                    Dim bolAdd As Boolean = True

                    itemKeyTitle.intType = CType(row.Cells(3).Value, clsKeyTitle.numDataType)
                    ' Trimming here also covers titles that GridView filled from the list without
                    ' passing through CellEndEdit.
                    itemKeyTitle.strTitle = row.Cells(2).Value.ToString.Trim()
                    ' Lengths start at 0, the value kept for every type that does not use them.
                    itemKeyTitle.intLength1 = 0
                    itemKeyTitle.intLength2 = 0

                    Select Case itemKeyTitle.intType
                        Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF, clsKeyTitle.numDataType.TYPE_NUMBER
                            ' A string or number row without a non-zero length is left out rather
                            ' than failing. DataCheck normally stops such rows first, but
                            ' ShowNamePattern calls this without DataCheck, so its preview omits
                            ' them.
                            If Not IsDBNull(row.Cells(4).Value) AndAlso _
                                            row.Cells(4).Value <> 0 Then
                                itemKeyTitle.intLength1 = CType(row.Cells(4).Value, Integer)
                            Else
                                bolAdd = False
                            End If
                    End Select

                    Select Case itemKeyTitle.intType
                        Case clsKeyTitle.numDataType.TYPE_NUMBER
                            ' Empty decimal places are stored as 0.
                            If Not IsDBNull(row.Cells(5).Value) Then
                                itemKeyTitle.intLength2 = row.Cells(5).Value
                            Else
                                itemKeyTitle.intLength2 = 0
                            End If
                    End Select

                    ' A row that GridView made from an entry carries over that entry's list choices
                    ' and required flag, wherever the row stands now.
                    Dim numOld As Integer
                    ' Rows made by AddNew, and GridView's placeholder, have no map entry and keep
                    ' a new clsKeyTitle's defaults for these fields.
                    If dicRowIndex.TryGetValue(CType(row.DataBoundItem, DataRowView).Row, numOld) Then
                        itemKeyTitle.bolNecessary = lstOld(numOld).bolNecessary
                        itemKeyTitle.lstPreset = lstOld(numOld).lstPreset
                        itemKeyTitle.lstPresetDefault = lstOld(numOld).lstPresetDefault
                    End If

                    If bolAdd Then
                        lstWorkTitle.Add(itemKeyTitle)
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 名称パタン表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowNamePattern()
        ' Builds the sample file name shown in lblPName. Each item gets a sample value keyed by
        ' its title, the auto number gets a key of its own, and the pattern entries are then
        ' joined in order. The grid is read through SaveToList, so the preview follows unsaved
        ' edits.
        Try

            Dim dicSample As New Dictionary(Of String, String)
            Dim Pattern As String = ""
            Dim numLength As Integer = 0

            '連番数取得
            For Each itemNamePattern As clsNamePattern In lstNamePattern
                ' Only the first auto-number entry sets the digit count; with none, numLength
                ' stays 0.
                If itemNamePattern.intType = clsNamePattern.numType.AutoNumber Then
                    numLength = itemNamePattern.intNumberLength
                    Exit For
                End If
            Next

            '連番初期設定
            dicSample("") = 9.ToString(Space(numLength).Replace(Space(1), "0"))

            ' The auto-number sample formats 9 with a mask of numLength zeros, so a length of 4
            ' gives "0009".
            Dim lstTitle As List(Of clsKeyTitle) = Nothing
            ' The list starts with lstKeyTitle(0), which also takes a letter when its type gets a
            ' sample.
            If Not SaveToList(lstTitle) Then
                Exit Sub
            End If

            '属性項目設定
            Dim strChar As Char = "A"
            ' Only string, list and date items get a sample, and each takes the next letter A to
            ' Z, wrapping after Z. A string item of length 4 given letter B shows "BBBB", and a
            ' list item shows one letter. A date item shows "yyyymmdd" but still uses up a letter.
            ' Number, date-time and yes/no items add nothing. A title typed twice takes the later
            ' row's sample; DataCheck reports the duplicate on OK or save.
            For Each itemKeyTitle As clsKeyTitle In lstTitle

                If itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_STRING OrElse _
                    itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF OrElse _
                    itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_LIST OrElse _
                    itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_TODAY _
                Then
                    If itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_LIST Then
                        Dim str As String = Space(1).Replace(Space(1), strChar)
                        dicSample(itemKeyTitle.strTitle) = str
                    ElseIf itemKeyTitle.intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                        dicSample(itemKeyTitle.strTitle) = "yyyymmdd"
                    Else
                        Dim strPattern As String = Space(itemKeyTitle.intLength1).Replace(Space(1), strChar)
                        dicSample(itemKeyTitle.strTitle) = strPattern
                    End If

                    If strChar = "Z" Then
                        strChar = "A"
                    Else
                        strChar = ChrW(AscW(strChar) + 1)
                    End If
                End If
            Next

            Dim strPName As String = ""

            ' Pattern entries are appended in list order. An auto number adds its sample, and a
            ' property adds the sample stored under its title, or nothing when that title has
            ' none, as for a number item or a title no longer in the grid. A separator adds its
            ' text, and any other entry type adds nothing.
            For Each nameitem As clsNamePattern In lstNamePattern
                Select Case nameitem.intType
                    Case clsNamePattern.numType.AutoNumber
                        If dicSample.ContainsKey("") Then
                            strPName &= dicSample("")
                        End If
                    Case clsNamePattern.numType.SelectedProperty
                        If dicSample.ContainsKey(nameitem.strProperty) Then
                            strPName &= dicSample(nameitem.strProperty)
                        End If
                    Case clsNamePattern.numType.SEPARATER
                        strPName &= nameitem.strSeparater
                    Case Else

                End Select
            Next

            ' For example, the pattern property Code, separator "_" and a 4-digit auto number
            ' shows "AAA_0009" when Code is a string of length 3 given letter A.
            lblPName.Text = strPName

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' タイマー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick

        Try

            ' The timer is switched off first, so each cancelled edit moves focus once. On the
            ' last row a new row is added; otherwise the editor opens on the next row's clmId
            ' cell, so a blocked cell sends the user down a row rather than across.
            Timer.Enabled = False
            If grdTitle.CurrentCell.RowIndex = grdTitle.RowCount - 1 Then
                AddNew()
            Else
                grdTitle.CurrentCell = grdTitle.Rows(grdTitle.CurrentCell.RowIndex + 1).Cells("clmId")
                grdTitle.BeginEdit(False)
            End If

        Catch

        End Try

    End Sub

#End Region 'Private Methods

End Class
