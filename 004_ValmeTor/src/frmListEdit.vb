''' <summary>
''' A dialog for editing a list of choice strings and marking which of them are defaults. The
''' constructor takes a copy of the preset list and the default list. Load fills the ListView and
''' checks each item found in the defaults. The add, move and delete buttons keep lstPreset matching
''' the ListView's order after each change. OK rebuilds lstPresetDefault from the checked items and
''' sets bolSet to True, so the caller reads both lists only when bolSet is True. When the data type
''' is not the checkbox type, ItemCheck lets only one item stay checked.
''' </summary>
Public Class frmListEdit

    '選択肢名称
    Dim strName As String
    'データの種類
    Dim strDataType As String
    '選択リスト
    Public lstPreset As List(Of String)
    'デフォルト指定
    Public lstPresetDefault As List(Of String)
    'OK/CANCEL判別用
    Public bolSet As Boolean

    Public Sub New(ByVal Name As String, ByVal DataType As String, ByVal Preset As List(Of String), ByVal PresetDefault As List(Of String))
        InitializeComponent()

        strName = Name
        strDataType = DataType
        ' A copy is edited, so the caller's list changes only when the caller takes lstPreset
        ' after OK.
        lstPreset = New List(Of String)(Preset)
        ' This keeps the caller's reference, but OK assigns a fresh list instead of changing this
        ' one, so the caller's default list is never modified.
        lstPresetDefault = PresetDefault
    End Sub

    '*********************************************************
    'Load時の処理
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub frmListEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The title shows the choice name followed by its data type in parentheses.
            Me.Text = strName & "(" & strDataType & ")"

            'OK/CANCEL判別用
            bolSet = False

            '一旦クリアします
            txtList.Text = ""

            'ListBoxを初期化
            lstWord.Items.Clear()

            For Each strItem As String In lstPreset
                Dim lsItem As ListViewItem = lstWord.Items.Add(strItem)
                ' Defaults that do not appear in the preset list have no item to check, so they
                ' are dropped when OK rebuilds the defaults.
                If lstPresetDefault.Contains(strItem) Then
                    lsItem.Checked = True
                Else
                    lsItem.Checked = False
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    'Shownの処理
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub frmListEdit_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            '選択解除
            txtList.SelectionLength = 0
        Catch ex As Exception

        End Try
    End Sub

    '*********************************************************
    'cancelボタン押下時の処理
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            ' bolSet is still False from Load, which is how the caller tells cancel apart from OK.
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    '*********************************************************
    'OKボタン押下時の処理
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try

            'OK/CANCEL判別用
            bolSet = True

            ' The defaults come out in the ListView's current order, so moving items also reorders
            ' the defaults.
            lstPresetDefault = New List(Of String)
            For I As Integer = 0 To lstWord.Items.Count - 1
                If lstWord.Items(I).Checked Then
                    lstPresetDefault.Add(lstWord.Items(I).Text)
                End If
            Next
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    '*********************************************************
    '左向き矢印:選択リストに転送
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                ' LostFocus has already turned commas into line breaks, so typing "a, b" becomes
                ' two lines here.
                Dim strList As String() = Split(txtList.Text, vbNewLine)
                For Each strItem As String In strList
                    ' Lines are trimmed and blank lines are skipped. Text already in the list is
                    ' not added again. For example, "x\r\n\r\n x " adds only "x", and adds nothing
                    ' if "x" is already present.
                    strItem = strItem.Trim()
                    If strItem <> "" Then
                        If Not lstPreset.Contains(strItem) Then
                            lstPreset.Add(strItem)
                            lstWord.Items.Add(strItem)
                        End If
                    End If
                Next
                txtList.Text = ""
            Catch ex As Exception
            End Try
        Finally
            ' The Finally block restores the cursor even if the inner handler swallowed an error
            ' partway through.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '*********************************************************
    '順番更新
    '<引数>
    'insertPosition: 挿入位置
    '*********************************************************
    Private Sub lstUpdate(ByVal insertPosition As Integer)
        Try
            ' Only the first selected item is moved, even when several are selected.
            Dim lsItem As ListViewItem = lstWord.SelectedItems(0)
            lstWord.Items.Remove(lsItem)
            ' Callers work out the position before the item is removed. For example, with 5 items,
            ' "down" on index 2 passes 3. After removal 4 items remain, and the insert at 3 places
            ' the item one step lower. "Last" passes 4, and inserting at 4 into 4 items appends
            ' it.
            lstWord.Items.Insert(insertPosition, lsItem)

            ' lstPreset is rebuilt from the ListView so its order always follows what is shown.
            lstPreset = New List(Of String)
            For I As Integer = 0 To lstWord.Items.Count - 1
                lstPreset.Add(lstWord.Items(I).Text)
            Next
        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    '先頭
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTop.Click
        Try
            If lstWord.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' An item already at the top needs no move.
            If lstWord.SelectedItems(0).Index = 0 Then
                Exit Sub
            End If

            lstUpdate(0)

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    '一つ上
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If lstWord.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If lstWord.SelectedItems(0).Index = 0 Then
                Exit Sub
            End If

            lstUpdate(lstWord.SelectedItems(0).Index - 1)

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    '一つ下
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If lstWord.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Without this guard, the bottom item would get an insert position one past the end.
            If lstWord.SelectedItems(0).Index = lstWord.Items.Count - 1 Then
                Exit Sub
            End If

            lstUpdate(lstWord.SelectedItems(0).Index + 1)

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    '最後
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        Try
            If lstWord.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If lstWord.SelectedItems(0).Index = lstWord.Items.Count - 1 Then
                Exit Sub
            End If

            lstUpdate(lstWord.Items.Count - 1)

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    '削除
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If lstWord.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Dim lsItem As ListViewItem = lstWord.SelectedItems(0)
            ' Check state lives only on the ListView item, so a deleted item is automatically left
            ' out of the defaults on OK.
            lstWord.Items.Remove(lsItem)

            lstPreset = New List(Of String)
            For I As Integer = 0 To lstWord.Items.Count - 1
                lstPreset.Add(lstWord.Items(I).Text)
            Next

        Catch ex As Exception
        End Try
    End Sub

    '*********************************************************
    'flg更新
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub lstWord_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstWord.ItemCheck

        ' Tag acts as a re-entry guard. Unchecking items below raises ItemCheck again, and this
        ' check makes those nested calls do nothing.
        If lstWord.Tag = "" Then

            Try
                lstWord.Tag = "ItemCheck"

                ' Only non-checkbox data types get the single-selection rule; checkbox types allow
                ' any number of checks.
                If Not strDataType = "チェックボックス型" Then
                    Dim I As Integer = e.Index
                    ' ItemCheck runs before the state changes, so an unchecked item here is one
                    ' about to become checked. Every item is cleared first, and then the pending
                    ' new value is applied to this item alone.
                    If Not lstWord.Items.Item(I).Checked Then
                        Dim lv As ListViewItem
                        For Each lv In lstWord.Items
                            lv.Checked = False
                        Next lv
                    End If
                End If
            Catch ex As Exception
            Finally
                ' The guard is cleared in Finally so a failure cannot leave later check changes
                ' blocked.
                lstWord.Tag = ""
            End Try
        End If

    End Sub

    '*********************************************************
    'フォーカスを失った場合の処理
    '<引数>
    'sender: 呼び出し元
    'e：イベントの変数
    '*********************************************************
    Private Sub txtList_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtList.LostFocus
        Try
            ' Commas become line breaks so that the add button's split treats comma-separated
            ' input as separate entries.
            txtList.Text = Replace(txtList.Text, ",", vbNewLine)
        Catch ex As Exception

        End Try
    End Sub
End Class
