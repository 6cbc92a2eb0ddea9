''' <summary>
''' 登録名称パターン設定
''' </summary>
''' <remarks>
''' The pattern is a row of items: a property value, a separator or the auto number. bolResult is
''' True and lstNamePattern holds the new list only after 決定; otherwise the caller's list is left
''' as it was.
''' </remarks>
Public Class frmNamePattern

    '属性項目リスト
    Dim lstKeyTitle As List(Of clsKeyTitle)
    '編集中のパターン
    Dim lstWork As List(Of clsNamePattern)
    '登録名称パターンリスト
    Public lstNamePattern As List(Of clsNamePattern) = Nothing
    'OK/CANCEL判別用
    Public bolResult As Boolean

    Public Sub New(ByVal KeyTitle As List(Of clsKeyTitle), ByVal NamePattern As List(Of clsNamePattern))
        InitializeComponent()

        lstKeyTitle = KeyTitle
        lstNamePattern = NamePattern

        ' The items are shared with the caller's list but never changed here; only the work list
        ' is added to and removed from.
        lstWork = New List(Of clsNamePattern)
        If Not NamePattern Is Nothing Then lstWork.AddRange(NamePattern)

        bolResult = False
    End Sub

    Private Sub frmNamePattern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Entry 0 is the registration file name itself, which the pattern produces, so it is
            ' not offered.
            lstTitle.Items.Clear()
            For intIndex As Integer = 1 To lstKeyTitle.Count - 1
                lstTitle.Items.Add(lstKeyTitle(intIndex).strTitle)
            Next

            ShowPattern()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '属性項目追加
    Private Sub btnAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProperty.Click
        Try
            If lstTitle.SelectedIndex < 0 Then
                MsgBox("属性項目を選択してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            Dim cls As New clsNamePattern
            cls.intType = clsNamePattern.numType.SelectedProperty
            cls.strProperty = lstTitle.SelectedItem.ToString
            cls.strSeparater = ""
            cls.intNumberLength = 0
            lstWork.Add(cls)

            ShowPattern()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '区切り文字追加
    Private Sub btnAddSeparater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSeparater.Click
        Try
            ' The separator goes into the file name as is, so the file name character check applies.
            Dim strMsg As String = ""
            If CheckFileName(txtSeparater.Text, lblSeparater.Text, strMsg) = False Then
                MsgBox(strMsg, MsgBoxStyle.Information, Me.Text)
                txtSeparater.Focus()
                Exit Sub
            End If

            Dim cls As New clsNamePattern
            cls.intType = clsNamePattern.numType.Separater
            cls.strProperty = ""
            cls.strSeparater = txtSeparater.Text
            cls.intNumberLength = 0
            lstWork.Add(cls)

            ShowPattern()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '連番追加
    Private Sub btnAddNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNumber.Click
        Try
            Dim cls As New clsNamePattern
            cls.intType = clsNamePattern.numType.AutoNumber
            cls.strProperty = ""
            cls.strSeparater = ""
            cls.intNumberLength = CInt(numNumberLength.Value)
            lstWork.Add(cls)

            ShowPattern()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'パターンから削除
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If lstPattern.SelectedIndex < 0 Then Exit Sub

            lstWork.RemoveAt(lstPattern.SelectedIndex)

            ShowPattern()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '決定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            lstNamePattern = New List(Of clsNamePattern)(lstWork)
            bolResult = True

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'キャンセル
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' パターン表示
    ''' </summary>
    Private Sub ShowPattern()
        lstPattern.Items.Clear()
        For Each cls As clsNamePattern In lstWork
            Select Case cls.intType
                Case clsNamePattern.numType.SelectedProperty
                    lstPattern.Items.Add("属性項目：" & cls.strProperty)
                Case clsNamePattern.numType.Separater
                    lstPattern.Items.Add("区切り文字：" & cls.strSeparater)
                Case clsNamePattern.numType.AutoNumber
                    lstPattern.Items.Add("連番：" & cls.intNumberLength.ToString & "桁")
                Case Else
                    ' Kept in the list so the rows stay in step with lstWork.
                    lstPattern.Items.Add("")
            End Select
        Next
    End Sub

End Class
