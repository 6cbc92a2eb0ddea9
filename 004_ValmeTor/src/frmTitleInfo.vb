''' <summary>
''' Edits the attribute field list. Entry 0 of lstKeyTitle is kept aside and never shown, and each
''' row that GridView makes stands for the entry one position later, also after rows are deleted or
''' sorted. bolResult becomes True only when apply succeeds.
''' </summary>
Public Class frmTitleInfo
    ''' <summary>
    ''' Entry 0 is carried through unchanged by SaveToList. When bolResult is True the caller can
    ''' read the replaced list here, because btnOK_Click passes this field ByRef to SaveToList.
    ''' </summary>
    Public lstKeyTitle As List(Of clsKeyTitle) = Nothing '属性項目リスト
    ''' <summary>
    ''' Replaced by the list that frmNamePattern returns, and handed to the settings file routines.
    ''' ShowNamePattern turns it into the sample name shown in lblPName.
    ''' </summary>
    Public lstNamePattern As List(Of clsNamePattern) = Nothing '登録名称パターンリスト
    Private dicProperty As Dictionary(Of String, Integer) '登録名称の構成置換対象を格納するDictionary(項目名称,データグリッド上の行インデックス)
    ''' <summary>
    ''' Rebuilt on every GridView call, so keys from an earlier load never point into a newly read
    ''' list.
    ''' </summary>
    Private dicRowIndex As Dictionary(Of DataRow, Integer) 'GridViewが作った行ごとのlstKeyTitle上の位置(行の削除・整列後も変わらない)

    ''' <summary>
    ''' The caller reads this after the dialog closes. Only btnOK_Click sets it, and only after the
    ''' check, the confirmation and SaveToList have all passed.
    ''' </summary>
    Public bolResult As Boolean
    ''' <summary>
    ''' When True, frmTitleInfo_Shown opens the LoadFile dialog right after the grid is first built.
    ''' </summary>
    Private bolImportSetting As Boolean

    ''' <summary>
    ''' Only stores the arguments. The grid is filled later in frmTitleInfo_Shown, once the form's
    ''' controls exist.
    ''' </summary>
    Public Sub New(ByVal KeyTitle As List(Of clsKeyTitle), ByVal NamePattern As List(Of clsNamePattern), ByVal ImportSetting As Boolean)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lstKeyTitle = KeyTitle
        lstNamePattern = NamePattern
        bolImportSetting = ImportSetting

        bolResult = False

    End Sub

    ''' <summary>
    ''' btnOK.Enabled serves as the unsaved-changes flag. Cell value changes, row delete, sort, file
    ''' load, list edit and pattern edit all enable it, and here it decides whether to ask before
    ''' closing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            '未保存のデータがある場合は破棄確認
            If btnOK.Enabled = True Then

                'データが存在する場合は、コミットデータを編集して確認
                '編集内容を取り消してよろしいですか？
                'はい(Y)   いいえ(N)

                If MsgBox("属性項目設定の変更内容が適用されていません。" & vbCrLf & "編集内容を取り消してよろしいですか？", _
                          MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then

                    ' Answering No, which is the default button, keeps the form open with the
                    ' edits intact. bolResult stays False on every path through this handler.
                    Exit Sub

                Else

                    '取り消し
                    Me.Close()

                End If

            Else

                Me.Close()

            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try

    End Sub

    '画面ロード
    Private Sub frmTitleInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Starts with both buttons disabled. Row entry enables btnListEdit and edits enable btnOK.
        Try

            'データなし
            lblPName.Text = ""

            '空画面では無効
            btnListEdit.Enabled = False
            btnOK.Enabled = False

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    Private Sub frmTitleInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Me.Cursor = Cursors.WaitCursor

            ' Fills the lookup table behind the type combo column. Row i holds value i and its
            ' caption, so a row's position equals its type number, which grdTitle_RowEnter and
            ' btnListEdit_Click rely on when they index Rows(type).
            Dim dtType As DataTable = DataSet.Tables("DataType")

            dtType.Rows.Clear()

            'DataType(マスター)
            For i As Integer = 0 To 8
                Dim dr As DataRow = dtType.Rows.Add()
                dr(0) = i
                Dim Caption As String = ""
                ' A number that matches no case keeps an empty caption.
                Select Case i
                    Case clsKeyTitle.numDataType.TYPE_DATE
                        Caption = "日付型"
                    Case clsKeyTitle.numDataType.TYPE_DATETIME
                        Caption = "日時型"
                    Case clsKeyTitle.numDataType.TYPE_NUMBER
                        Caption = "数値型"
                    Case clsKeyTitle.numDataType.TYPE_STRING
                        Caption = "文字列型"
                    Case clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                        Caption = "文字列型(IMEオフ)"
                    Case clsKeyTitle.numDataType.TYPE_YESNO
                        Caption = "YES/NO型"
                    Case clsKeyTitle.numDataType.TYPE_LIST
                        Caption = "リスト型"
                    Case clsKeyTitle.numDataType.TYPE_CHKBOX
                        Caption = "チェックボックス型"
                    Case clsKeyTitle.numDataType.TYPE_TODAY
                        Caption = "TODAY型"
                End Select
                dr(1) = Caption
            Next

            ' Order matters: the type table is filled before rows are bound, and the grid is
            ' filled before ShowNamePattern reads it through SaveToList. LoadFile comes last so
            ' that its overwrite question counts the rows just shown.
            GridView()

            ShowNamePattern()

            If bolImportSetting Then
                LoadFile()
            End If

        Catch ex As Exception
            'エラーのときは処理なし
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'キーファイルを表の形に直す
    Private Sub GridView()

        Try

            ' Clears the TitleInfo table and rebuilds it from lstKeyTitle, so the same routine
            ' serves both the first show and a reload from file.
            Dim dt As DataTable = DataSet.Tables("TitleInfo")

            Dim Kcnt As Integer = 0

            dt.Rows.Clear()
            dicRowIndex = New Dictionary(Of DataRow, Integer)

            For Each Keytitle As clsKeyTitle In lstKeyTitle

                ' Entry 0 of lstKeyTitle is never put in the grid, and rows are numbered from 1.
                ' dicRowIndex keeps each row's entry for SaveToList and btnListEdit_Click.
                If Kcnt > 0 Then

                    Dim dr As DataRow = dt.Rows.Add
                    dicRowIndex.Add(dr, Kcnt)

                    ' The sort key and the shown number both start as the list position, e.g. the
                    ' entry at index 2 gets 2 in both. AddNew continues numbering after the
                    ' largest of these.
                    dr("clmSort") = Kcnt
                    dr("clmId") = Kcnt
                    dr("clmTitle") = Keytitle.strTitle
                    dr("clmType") = Keytitle.intType

                    ' String types keep only a length, and the number type keeps both length and
                    ' decimals. Other types store DBNull, and grdTitle_CellBeginEdit keeps those
                    ' cells locked.
                    Select Case Keytitle.intType

                        Case clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                            dr("clmLength1") = Keytitle.intLength1
                            dr("clmLength2") = DBNull.Value
                        Case clsKeyTitle.numDataType.TYPE_STRING
                            dr("clmLength1") = Keytitle.intLength1
                            dr("clmLength2") = DBNull.Value
                        Case clsKeyTitle.numDataType.TYPE_NUMBER
                            dr("clmLength1") = Keytitle.intLength1
                            dr("clmLength2") = Keytitle.intLength2
                        Case Else
                            dr("clmLength1") = DBNull.Value
                            dr("clmLength2") = DBNull.Value
                    End Select

                    dr("clmNecesary") = Keytitle.bolNecessary


                End If

                Kcnt = Kcnt + 1
            Next

            ' When lstKeyTitle holds nothing beyond entry 0, one blank row with 1 in the table's
            ' first column is added so the user has a row to type into. It has no dicRowIndex
            ' entry, and SaveToList skips it while its title is empty.
            If dt.Rows.Count = 0 Then
                Dim dr As DataRow = dt.Rows.Add()
                dr(0) = 1
            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try

    End Sub

    '行の追加
    Private Sub lnkAddRow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddRow.LinkClicked
        AddNew()
    End Sub

    '行追加
    Private Sub AddNew()
        Try

            ' The new number is one more than the largest numeric id or sort value in the table,
            ' and at least 1. Non-numeric cells are ignored, so ids 1, 2, 5 with sort values 1, 2,
            ' 3 give 6, and an empty table gives 1.
            Dim dt As DataTable = DataSet.Tables("TitleInfo")

            Dim intMax As Integer = 1

            If dt.Rows.Count > 0 Then

                For Each dr As DataRow In dt.Rows
                    Dim Number1 As Object = dr("clmId")

                    If IsNumeric(Number1) Then
                        Dim intNumber1 As Integer = Number1
                        If intNumber1 + 1 > intMax Then intMax = intNumber1 + 1
                    End If

                    Dim Number2 As Object = dr("clmSort")

                    If IsNumeric(Number2) Then
                        Dim intNumber2 As Integer = Number2
                        If intNumber2 + 1 > intMax Then intMax = intNumber2 + 1
                    End If

                Next

            End If

            ' New rows default to the string type and have no dicRowIndex entry, so they start
            ' with no list choices.
            Dim drNew As DataRow = dt.Rows.Add()

            drNew("clmId") = intMax
            drNew("clmSort") = intMax
            drNew("clmType") = clsKeyTitle.numDataType.TYPE_STRING

            ' Puts the cursor on the number cell of the last grid row and opens it for editing.
            grdTitle.CurrentCell = grdTitle.Rows(grdTitle.Rows.Count - 1).Cells("clmId")
            grdTitle.BeginEdit(False)

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    '行削除
    Private Sub lnkDeleteRow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDeleteRow.LinkClicked
        Try

            ' Only the first selected row is removed. Its bound DataRow leaves the table, and the
            ' remaining rows keep their dicRowIndex positions.
            If grdTitle.SelectedRows.Count = 0 Then

                MsgBox("削除する行を選択してください。", MsgBoxStyle.Information, Me.Text)

            Else

                grdTitle.Rows.RemoveAt(grdTitle.SelectedRows(0).Index)

                ' Refreshed at once, because a deleted string field drops out of the sample name.
                ShowNamePattern()

                btnOK.Enabled = True

            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    '行ソート処理
    Private Sub lnkSort_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSort.LinkClicked

        Try

            '表示順を隠し項目にコピー
            For Each Row As DataGridViewRow In grdTitle.Rows
                ' Copies column 1 into hidden column 0 for every row, then sorts ascending by
                ' column 0. For example, numbers typed as 3, 1, 2 put the rows in the order 1, 2,
                ' 3. Rows keep their dicRowIndex keys, so list choices move with them.
                Row.Cells(0).Value = Row.Cells(1).Value
            Next

            '整列
            grdTitle.Sort(grdTitle.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            grdTitle.CurrentCell = grdTitle.Rows(0).Cells("clmId")

            btnOK.Enabled = True

        Catch ex As Exception
            'エラーのときは処理なし
        End Try

    End Sub

    ''' <summary>
    ''' lstIgnoreCol collects the length columns that the row's type lets the user edit: 4 for
    ''' string types, 4 and 5 for number. When such a column is left holding non-numeric text, e.g.
    ''' an emptied length, the edit is cancelled and the old value returns; otherwise it is
    ''' committed.
    ''' </summary>
    Private Sub grdTitle_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.CellLeave
        Try

            Dim lstIgnoreCol As New List(Of Integer)

            '非数値定義項目は長さと小数位置を色で表し、編集不可にする

            Select Case CInt(grdTitle.Rows(e.RowIndex).Cells(3).Value)

                ' Date, date-time and yes/no types add no columns, so leaving any of their cells
                ' changes nothing here.
                Case clsKeyTitle.numDataType.TYPE_DATE, clsKeyTitle.numDataType.TYPE_DATETIME, clsKeyTitle.numDataType.TYPE_YESNO
                Case clsKeyTitle.numDataType.TYPE_NUMBER
                    '数値型なら長さと小数位置が編集可能
                    lstIgnoreCol.Add(4)
                    lstIgnoreCol.Add(5)

                Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF
                    '文字列型は長さが編集可能
                    lstIgnoreCol.Add(4)
                Case Else
                    'プルダウン・チェックボックスは全列が編集不可
                    '終了時点ではリストを設定した可能性を排除できないため何もしない

            End Select

            If lstIgnoreCol.Contains(e.ColumnIndex) Then

                Try

                    '数値項目に数値がない場合（列移動時）はキャンセル
                    If Not IsNumeric(grdTitle.CurrentCell.EditedFormattedValue) Then
                        grdTitle.CancelEdit()
                    Else
                        grdTitle.EndEdit()
                    End If

                Catch

                End Try

            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    'データグリッド値変化
    Private Sub grdTitle_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.CellValueChanged
        Try

            ' Any cell change counts as unsaved, which btnCancel_Click then asks about.
            btnOK.Enabled = True

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    'データグリッド入力制限

    Private Sub grdTitle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdTitle.EditingControlShowing
        Try

            ' Only text cells are handled; the type combo and check box columns get no key filter.
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

                Dim dgt As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)

                ' The grid reuses one text editing control for every text column, so the handler
                ' is removed first. Otherwise it would stay attached after moving to the title
                ' column, or be attached twice.
                RemoveHandler dgt.KeyPress, AddressOf dataGridViewTextBox_KeyPress

                ' Column 2 is the field title. Every other text column holds a number and accepts
                ' only digits through dataGridViewTextBox_KeyPress.
                If grdTitle.CurrentCell.ColumnIndex = 2 Then
                    '項目名称は日本語入力
                    dgt.ImeMode = Windows.Forms.ImeMode.Hiragana

                Else
                    '数値のみ
                    dgt.ImeMode = Windows.Forms.ImeMode.Disable

                    AddHandler dgt.KeyPress, AddressOf dataGridViewTextBox_KeyPress

                End If

            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    '数字とバックスペース以外の入力を制限
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try

            'バックスペースの処理（押されたキーがバックスペースキーなら…）
            If e.KeyChar = ControlChars.Back Then
                Exit Sub
            End If

            ' Digits pass through. Any other key, including a minus sign or a decimal point, is
            ' swallowed by Handled, so lengths can only be typed as non-negative whole numbers.
            If e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c Then
                Exit Sub
            End If

            e.Handled = True

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    'データグリッド編集開始
    Private Sub grdTitle_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdTitle.CellBeginEdit

        ' Decides per type which cells may be edited. Column 6 is never editable, and columns 4
        ' and 5 only when the type uses them (4 for string types, both for number). A cancelled
        ' edit starts Timer, whose tick moves the cursor to the next row or adds a row.
        Try

            Dim intType As Integer = -1

            '型　初期値
            If e.ColumnIndex = 3 Then
                ' Opening the type cell of a row that has no type first sets the string type, so
                ' the combo never starts empty.
                If grdTitle.Rows(e.RowIndex).Cells(3).Value Is DBNull.Value Then
                    grdTitle.Rows(e.RowIndex).Cells(3).Value = clsKeyTitle.numDataType.TYPE_STRING
                End If
            End If

            ' intType stays -1 when the type is DBNull. That value falls into Case Else, which
            ' locks both length columns.
            If Not grdTitle.Rows(e.RowIndex).Cells(3) Is Nothing Then
                If Not IsDBNull(grdTitle.Rows(e.RowIndex).Cells(3).Value) Then
                    intType = grdTitle.Rows(e.RowIndex).Cells(3).Value
                End If
            End If

            If e.ColumnIndex = 6 Then
                e.Cancel = True
            Else

                '数値以外は編集不可
                Select Case intType

                    Case clsKeyTitle.numDataType.TYPE_DATE, clsKeyTitle.numDataType.TYPE_DATETIME, clsKeyTitle.numDataType.TYPE_YESNO

                        If e.ColumnIndex = 4 OrElse e.ColumnIndex = 5 Then
                            e.Cancel = True
                        End If

                    Case clsKeyTitle.numDataType.TYPE_NUMBER

                        '何もしない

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

            If e.Cancel = True Then
                Timer.Enabled = True
            End If

        Catch ex As Exception
            'エラーのときは処理なし
        End Try
    End Sub

    'データグリッド編集終了
    Private Sub grdTitle_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.CellEndEdit

        ' After the type changes, clears the length cells the new type does not use. For example,
        ' switching a number row with length 8 and 2 decimals to a string type keeps 8 and empties
        ' the decimals, while switching it to the date type empties both.
        Try

            If e.ColumnIndex = 3 Then

                '型　空なら文字列型
                If grdTitle.Rows(e.RowIndex).Cells(3).Value Is DBNull.Value Then

                    grdTitle.Rows(e.RowIndex).Cells(3).Value = clsKeyTitle.numDataType.TYPE_STRING

                End If

                Select Case CInt(grdTitle.Rows(e.RowIndex).Cells(3).Value)

                    Case clsKeyTitle.numDataType.TYPE_DATE, clsKeyTitle.numDataType.TYPE_DATETIME, clsKeyTitle.numDataType.TYPE_YESNO

                        grdTitle.Rows(e.RowIndex).Cells(4).Value = DBNull.Value
                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value

                    Case clsKeyTitle.numDataType.TYPE_NUMBER

                        '何もしない

                    Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF

                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value

                    Case Else

                        grdTitle.Rows(e.RowIndex).Cells(4).Value = DBNull.Value
                        grdTitle.Rows(e.RowIndex).Cells(5).Value = DBNull.Value

                End Select

            ElseIf e.ColumnIndex = 2 Then
                ' Titles are trimmed in the cell, so the duplicate check in DataCheck compares
                ' trimmed names, matching the trim in SaveToList.
                grdTitle.Rows(e.RowIndex).Cells(2).Value = grdTitle.Rows(e.RowIndex).Cells(2).Value.ToString.Trim

            End If
            ' Refreshed after every edit so that lblPName follows new titles, lengths and types.
            ShowNamePattern()

        Catch ex As Exception
            'エラーのときは処理なし
        End Try

    End Sub

    ' 「適用」押下時
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Steps run in order: validate with the skip prompt, confirm that entered names and
        ' attributes will be reset, then rebuild the list. Any No, Cancel or failure returns with
        ' bolResult False and the form still open.
        Try
            'データチェック
            If DataCheck(True) = False Then
                Exit Sub
            Else

                '更新するとすでに入力された内容が破棄されることの確認
                If MsgBox("属性項目を更新すると、登録ファイル名・属性に対する入力内容は、すべて初期化されます。よろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                'データ転送
                If SaveToList(lstKeyTitle) = False Then
                    Exit Sub
                End If

            End If

            '成功
            bolResult = True

            Me.Close()
        Catch ex As Exception
            'エラーメッセージだけ表示
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub

    '項目設定をファイルに保存
    Private Sub lnkFileSave_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFileSave.LinkClicked
        ' Writes a list built from the grid, together with lstNamePattern, to a .cnf file.
        ' lstKeyTitle, bolResult and btnOK are left as they are.
        Try

            'データチェック
            If DataCheck(True) = False Then
                Exit Sub
            End If

            'ファイルダイアログ
            Dim dlgFile As New System.Windows.Forms.SaveFileDialog
            dlgFile.Filter = "属性項目ファイル|*.cnf"
            dlgFile.ShowDialog()

            ' A cancelled dialog leaves FileName empty, so nothing is written.
            If dlgFile.FileName = "" Then
                Exit Sub
            End If

            Dim lstWorkTitle As List(Of clsKeyTitle) = Nothing

            If SaveToList(lstWorkTitle) = False Then
                Exit Sub
            End If

            'ファイル書き込み
            Dim strErr As String = ""
            ' The writer reports failure through its return value, with the text in strErr.
            If modWorkTiffCommon.WriteCommanfFile(dlgFile.FileName, lstWorkTitle, lstNamePattern, strErr) = False Then
                MsgBox(strErr, MsgBoxStyle.Critical, Me.Text)
            End If

        Catch ex As Exception
            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '項目設定をファイルから読み込み
    Private Sub lnkLoadFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadFile.LinkClicked
        Try
            LoadFile()

        Catch ex As Exception
            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub

    ''' <summary>
    ''' Reads a .cnf file chosen by the user into a new list that replaces lstKeyTitle, then
    ''' rebuilds the grid, dicRowIndex and the sample name. Called from the link, and on first show
    ''' when bolImportSetting is True.
    ''' </summary>
    Private Sub LoadFile()
        Try

            Dim dlgFile As New System.Windows.Forms.OpenFileDialog
            dlgFile.Filter = "属性項目ファイル|*.cnf"
            dlgFile.ShowDialog()

            If dlgFile.FileName = "" Then
                Exit Sub
            End If

            Dim dtTitle As DataTable = DataSet.Tables("TitleInfo")

            ' GridView always leaves at least one row, so the overwrite question comes only when
            ' more than one row exists. A single row, even one holding data, is replaced without
            ' asking.
            If dtTitle.Rows.Count > 1 Then
                'データが存在する場合は上書き確認

                If MsgBox("現在の属性項目の内容は破棄します。よろしいですか？", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Dim lstWorkTitle As List(Of clsKeyTitle) = Nothing
            Dim strErr As String = ""

            ' On failure nothing has been replaced yet, so the grid and lstKeyTitle stay as they
            ' were.
            If modWorkTiffCommon.ReadTitleSettingFile(dlgFile.FileName, lstWorkTitle, lstNamePattern, strErr) = False Then
                MsgBox(strErr, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If

            ' GridView treats entry 0 of the read list as the hidden entry, as it does for any
            ' lstKeyTitle.
            lstKeyTitle = lstWorkTitle

            GridView()

            ShowNamePattern()

            ' A loaded file counts as unsaved until it is applied.
            btnOK.Enabled = True

        Catch ex As Exception

            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

        End Try


    End Sub

    ''' <summary>
    ''' Walks all grid rows and stops at the first error, which it shows before returning False.
    ''' Rows without a title or type are only flagged; when bolSkipMsg is True the user is asked
    ''' whether to drop them, and Cancel returns False. btnNamePattern_Click passes False, so that
    ''' question is not asked there.
    ''' </summary>
    Private Function DataCheck(ByVal bolSkipMsg As Boolean) As Boolean
        Try

            Dim lstTitle As New List(Of String)

            Dim bolSkipRow As Boolean = False
            Dim bolError As Boolean = False

            Dim strErr As String = ""

            For Each Row As DataGridViewRow In grdTitle.Rows

                ' Uses the same skip rule as SaveToList, so the rows checked here are the rows
                ' that get saved.
                If IsDBNull(Row.Cells(2).Value) OrElse IsDBNull(Row.Cells(3).Value) OrElse Row.Cells(2).Value = "" Then
                    bolSkipRow = True
                    '未完成行は飛ばす
                    Continue For
                End If

                Dim TitleName As String = Row.Cells(2).Value

                If TitleName.Contains(",") = True Then
                    bolError = True
                    strErr = "項目名称に「,」を含めることはできません。"

                    Exit For
                End If

                ' Titles are compared exactly as stored, so names that differ only in letter case
                ' count as different.
                If lstTitle.Contains(TitleName) = True Then
                    bolError = True
                    strErr = TitleName & "が重複しています。"

                    Exit For
                End If

                lstTitle.Add(TitleName)

                Dim intLength As Integer = 0
                Dim intDecimals As Integer = 0

                '文字列型・数値型の場合

                Dim Type As Object = Row.Cells(3).Value

                ' String and number types need a length that is neither empty nor zero. Other
                ' types skip this check and keep intLength at 0.
                If Type = clsKeyTitle.numDataType.TYPE_STRING OrElse Type = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF OrElse Type = clsKeyTitle.numDataType.TYPE_NUMBER Then

                    '長さは必須入力
                    If IsDBNull(Row.Cells(4).Value) OrElse Row.Cells(4).Value = 0 Then
                        bolError = True
                        strErr = TitleName & "の長さを入力してください。"
                        Exit For
                    End If

                    intLength = Row.Cells(4).Value

                End If

                If Type = clsKeyTitle.numDataType.TYPE_NUMBER Then

                    If Not IsDBNull(Row.Cells(5).Value) Then
                        intDecimals = Row.Cells(5).Value
                    End If

                    '小数以下桁数は長さ以下
                    If intLength < intDecimals Then
                        bolError = True
                        strErr = TitleName & "の長さは小数点以下桁数以上の値を入力してください。"
                        Exit For
                    End If
                End If

            Next

            If bolError Then
                MsgBox(strErr, MsgBoxStyle.Information, Me.Text)
                Return False
            End If

            If bolSkipRow AndAlso bolSkipMsg Then
                If MsgBox("項目名称が未入力の行は保存されません。よろしいですか？" & vbCrLf & vbCrLf & _
                          "OK:項目名称が入力済の行を保存します。" & vbCrLf & _
                          "キャンセル:保存せずに入力画面に戻ります。", _
                          MsgBoxStyle.Question + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If


            Return True

        Catch ex As Exception

            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

            Return False

        End Try

    End Function

    '画面表示形式からファイル保存形式に直す
    Private Function SaveToList(ByRef lstWorkTitle As List(Of clsKeyTitle)) As Boolean

        ' Builds a fresh list: entry 0 of lstKeyTitle first, then one entry per complete grid row
        ' in the current grid order. Rows with no title, no type, or a string or number type
        ' without a length are left out. Any exception, such as lstKeyTitle having no entry 0,
        ' shows a message and returns False.
        Try

            ' Kept as a local reference because the caller may pass lstKeyTitle itself ByRef. The
            ' New List below then replaces the field, and the preset lookups must still read the
            ' old entries that the dicRowIndex positions refer to.
            Dim lstPattern As List(Of clsKeyTitle) = lstKeyTitle

            Dim Keytitle As clsKeyTitle = lstKeyTitle(0)

            lstWorkTitle = New List(Of clsKeyTitle)

            lstWorkTitle.Add(Keytitle)

            For Each Row As DataGridViewRow In grdTitle.Rows

                If IsDBNull(Row.Cells(3).Value) OrElse IsDBNull(Row.Cells(2).Value) OrElse Row.Cells(2).Value = "" Then
                    '未入力のものはスキップ
                    Continue For
                End If

                Dim Keytitle_new As New clsKeyTitle

                Dim bolAdd As Boolean = True

                Keytitle_new.intType = Row.Cells(3).Value
                Keytitle_new.strTitle = Row.Cells(2).Value.ToString.Trim

                ' Types without a length keep 0 in both fields.
                Keytitle_new.intLength1 = 0
                Keytitle_new.intLength2 = 0

                Select Case Keytitle_new.intType

                    Case clsKeyTitle.numDataType.TYPE_STRING, clsKeyTitle.numDataType.TYPE_STRINGIMEOFF, clsKeyTitle.numDataType.TYPE_NUMBER


                        ' Unlike DataCheck, a missing length here drops the row quietly instead of
                        ' failing. This matters for ShowNamePattern, which calls this routine
                        ' without DataCheck.
                        If IsDBNull(Row.Cells(4).Value) OrElse Row.Cells(4).Value = 0 Then
                            bolAdd = False
                        Else
                            Keytitle_new.intLength1 = Row.Cells(4).Value
                        End If


                End Select

                If Keytitle_new.intType = clsKeyTitle.numDataType.TYPE_NUMBER Then
                    If IsDBNull(Row.Cells(5).Value) Then
                        Keytitle_new.intLength2 = 0
                    Else
                        Keytitle_new.intLength2 = Row.Cells(5).Value
                    End If
                End If


                ' A row that GridView made takes the list choices of the entry it was made from,
                ' wherever it stands now. Rows added since get no choices.
                Dim RowIndex As Integer
                '選択肢・デフォルト選択値は、元の設定を引き継ぐ
                If dicRowIndex.TryGetValue(CType(Row.DataBoundItem, DataRowView).Row, RowIndex) Then

                    Keytitle_new.lstPreset = lstPattern(RowIndex).lstPreset
                    Keytitle_new.lstPresetDefault = lstPattern(RowIndex).lstPresetDefault

                End If

                ' An unset required check box counts as not required.
                If Row.Cells(7).Value Is DBNull.Value Then
                    Keytitle_new.bolNecessary = False
                Else
                    Keytitle_new.bolNecessary = Row.Cells(7).Value
                End If

                If bolAdd Then
                    lstWorkTitle.Add(Keytitle_new)
                End If

            Next

            Return True

        Catch ex As Exception

            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Return False

        End Try
    End Function

    '登録名称パターン設定
    Private Sub btnNamePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNamePattern.Click
        ' Validates without the skip prompt, then passes only complete rows to frmNamePattern, so
        ' pattern properties can name only titles that would be saved. lstKeyTitle is not changed;
        ' the returned pattern list is kept only when that dialog reports success.
        Try

            'データチェック
            If DataCheck(False) = False Then
                Exit Sub
            End If

            Dim lstWorkTitle As List(Of clsKeyTitle) = Nothing

            '項目名称が登録済の項目だけストア
            If SaveToList(lstWorkTitle) = False Then
                Exit Sub
            End If

            Dim frm As New frmNamePattern(lstWorkTitle, lstNamePattern)

            frm.ShowDialog()

            If frm.bolResult = True Then

                lstNamePattern = frm.lstNamePattern
                btnOK.Enabled = True
                ShowNamePattern()
            End If
            frm.Dispose()

        Catch ex As Exception

            'エラーメッセージを出す
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub

    ''' <summary>
    ''' Builds a sample registered name in lblPName by walking lstNamePattern. The auto number shows
    ''' as a 9 padded with zeros to the pattern's number length, each string field shows as its
    ''' length in one repeated letter, and separators are copied as they are.
    ''' </summary>
    Private Sub ShowNamePattern()

        Try

            'マーク項目の名前の長さを求める
            Dim dicLength As New Dictionary(Of String, String)

            Dim intID As Integer = 0

            'ID項目の長さを求める
            For Each pt As clsNamePattern In lstNamePattern

                ' Only the first AutoNumber pattern's length is used.
                If pt.intType = clsNamePattern.numType.AutoNumber Then
                    intID = pt.intNumberLength
                    Exit For
                End If

            Next

            ' Space(intID) with its spaces turned into zeros serves as a custom numeric format;
            ' e.g. intID 4 gives the format 0000 and the text 0009.
            dicLength("") = 9.ToString(Space(intID).Replace(Space(1), "0"))

            Dim lstTitle As List(Of clsKeyTitle) = Nothing

            ' Rows come from SaveToList, so incomplete rows and string fields without a length do
            ' not appear, and letters are handed out in grid order.
            If SaveToList(lstTitle) = False Then
                Exit Sub
            End If

            ' Letters go to string fields only: A for the first, B for the second, wrapping from Z
            ' back to A. For example, fields of length 3 and 2 give AAA and BB. Number and other
            ' types get no entry, so patterns naming them add nothing.
            Dim lan As Char = "A"

            For Each kt As clsKeyTitle In lstTitle

                If kt.intType = clsKeyTitle.numDataType.TYPE_STRING OrElse kt.intType = clsKeyTitle.numDataType.TYPE_STRINGIMEOFF Then
                    ' Add throws on a duplicate title, and the outer catch then leaves lblPName as
                    ' it was.
                    dicLength.Add(kt.strTitle, Space(kt.intLength1).Replace(Space(1), lan))

                    If lan = "Z" Then
                        lan = "A"
                    Else
                        lan = ChrW(AscW(lan) + 1)
                    End If
                End If

            Next

            Dim NamePatter As String = ""

            For Each Pattern As clsNamePattern In lstNamePattern
                Select Case Pattern.intType

                    Case clsNamePattern.numType.AutoNumber

                        If dicLength.ContainsKey("") Then
                            NamePatter = NamePatter & dicLength("")
                        End If

                    Case clsNamePattern.numType.SelectedProperty

                        '項目名称が追加されたときはその文字列の長さで表示する
                        If dicLength.ContainsKey(Pattern.strProperty) Then
                            NamePatter = NamePatter & dicLength(Pattern.strProperty)
                        End If

                    Case clsNamePattern.numType.Separater

                        NamePatter = NamePatter & Pattern.strSeparater

                End Select
            Next

            lblPName.Text = NamePatter

        Catch ex As Exception
            'エラーのときはなにもしない

        End Try

    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick

        Try

            'オートナンバー項目を最終行で追加処理を行うと前項目がコミットされないため、遅れて処理

            Timer.Enabled = False

            ' On the last row a new row is added. Otherwise the cursor moves to the next row's
            ' number cell and editing starts there; e.g. a cancelled length edit on row 2 of 5
            ' lands on row 3.
            If grdTitle.CurrentCell.RowIndex = grdTitle.RowCount - 1 Then

                AddNew()

            Else

                grdTitle.CurrentCell = grdTitle.Rows(grdTitle.CurrentCell.RowIndex + 1).Cells("clmId")
                grdTitle.BeginEdit(False)

            End If

        Catch ex As Exception
            'なにもしない

        End Try

    End Sub

    ''' <summary>
    ''' Enables btnListEdit only for list and check box rows, judged by the caption looked up for
    ''' the row's type. A row without a numeric type gets an empty caption, which disables the
    ''' button.
    ''' </summary>
    Private Sub grdTitle_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTitle.RowEnter

        Try

            Dim combo As DataGridViewComboBoxCell = Me.grdTitle(3, e.RowIndex)
            ' The caption is read from the DataType table by the type number (row i holds type i),
            ' because Mono's combo cell shows the number itself. These captions must match the
            ' ones set in frmTitleInfo_Shown.
            Dim strValue As String = If(IsNumeric(combo.Value), CStr(DataSet.Tables("DataType").Rows(CInt(combo.Value))(1)), "")

            If strValue = "リスト型" Then
                '「リストデータ編集」ボタンを押下可能にする
                btnListEdit.Enabled = True
            ElseIf strValue = "チェックボックス型" Then
                '「リストデータ編集」ボタンを押下可能にする
                btnListEdit.Enabled = True
            Else
                '「リストデータ編集」ボタン押下を無効化する
                btnListEdit.Enabled = False
            End If

        Catch ex As Exception
            'なにもしない
        End Try

    End Sub

    Private Sub btnListEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListEdit.Click
        Try

            ' Works on the first selected row. Any exception here, including no selected row or a
            ' missing dicRowIndex key, ends in the same message asking the user to apply first.
            Dim cell2 As DataGridViewTextBoxCell = Me.grdTitle.SelectedRows(0).Cells(2)
            Dim cell3 As DataGridViewComboBoxCell = Me.grdTitle.SelectedRows(0).Cells(3)
            Dim strId As String = CStr(cell2.EditedFormattedValue)
            ' The row's entry as in SaveToList. A row added after the list was loaded has no entry
            ' yet, so the lookup fails and the catch shows the message asking to apply first.
            Dim intIdx As Integer = dicRowIndex(CType(Me.grdTitle.SelectedRows(0).DataBoundItem, DataRowView).Row)

            '未設定ならEmptyListをセットしておく
            If lstKeyTitle(intIdx).lstPreset Is Nothing Then
                lstKeyTitle(intIdx).lstPreset = New List(Of String)
            End If
            If lstKeyTitle(intIdx).lstPresetDefault Is Nothing Then
                lstKeyTitle(intIdx).lstPresetDefault = New List(Of String)
            End If

            ' The dialog gets the title as currently edited, even if not yet committed, and the
            ' type caption taken from the DataType table by type number.
            Dim frm As New frmListEdit(CStr(cell2.EditedFormattedValue), CStr(DataSet.Tables("DataType").Rows(CInt(cell3.Value))(1)), lstKeyTitle(intIdx).lstPreset, lstKeyTitle(intIdx).lstPresetDefault)

            frm.ShowDialog()

            If frm.bolSet = True Then

                ' The choices are written straight into lstKeyTitle entries; SaveToList later
                ' copies them onto the rows made from those entries.
                lstKeyTitle(intIdx).lstPreset = frm.lstPreset
                lstKeyTitle(intIdx).lstPresetDefault = frm.lstPresetDefault

                btnOK.Enabled = True

            End If

            frm.Dispose()
            frm = Nothing

        Catch ex As Exception

            MsgBox("適用ボタンをクリックして項目名を確定してからリストデータを編集してください。", MsgBoxStyle.Information, Me.Text)

        End Try

    End Sub
End Class
