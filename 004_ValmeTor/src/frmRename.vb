''' <summary>
''' 登録ファイル名の入力
''' </summary>
''' <remarks>
''' Sets the registration name of the one selected file the way the name generation does: the
''' list column, the file's value 0, the grid row 0 and one undo entry for tolUndoName.
''' </remarks>
Public Class frmRename

    Dim frmTarget As frmWorkTiff

    Public Sub New(ByVal frm As frmWorkTiff)
        InitializeComponent()

        frmTarget = frm

    End Sub

    Private Sub frmRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The caller lets this open only with exactly one selected file.
            Dim item As ListViewItem = frmTarget.lstWorkTiff.SelectedItems(0)
            lblFileName.Text = item.SubItems(0).Text
            txtName.Text = item.SubItems(1).Text

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '決定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim item As ListViewItem = frmTarget.lstWorkTiff.SelectedItems(0)
            Dim strFileName As String = item.SubItems(0).Text
            Dim strBeforeName As String = item.SubItems(1).Text
            Dim strName As String = txtName.Text

            If strName = strBeforeName Then
                Me.Close()
                Exit Sub
            End If

            ' An empty name is allowed: the file's own name is then used on output.
            If strName <> "" Then
                Dim strMsg As String = ""
                If CheckFileName(strName, lblName.Text, strMsg) = False Then
                    MsgBox(strMsg, MsgBoxStyle.Information, Me.Text)
                    txtName.Focus()
                    Exit Sub
                End If
            End If

            Dim thmb As clsThumbnailImage = DirectCast(item.Tag, clsThumbnailImage)
            thmb.lstValue(0) = strName
            item.SubItems(1).Text = strName
            ' The grid shows the selected file, and its row 0 holds the registration name.
            frmTarget.DataSet.Tables(0).Rows(0).Item(1) = strName

            ' Undo goes back over the latest input only.
            datUndo.ClearDocNameList()
            datUndo.AddDocNameList(strFileName, strBeforeName, strName)
            frmTarget.tolUndoName.Enabled = True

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

End Class
