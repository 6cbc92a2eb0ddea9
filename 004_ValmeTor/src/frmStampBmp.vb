''' <summary>
''' スタンプ画像ファイルの設定
''' </summary>
''' <remarks>
''' The chosen file is kept in My.Settings.StampBmpFile, which the edit button hands to the edit
''' tool bar. An empty name clears it.
''' </remarks>
Public Class frmStampBmp

    Private Sub frmStampBmp_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        Try
            ' The caller shows the default instance each time, so the current setting is read on
            ' every show.
            If Me.Visible = False Then Exit Sub

            txtStampBmpFile.Text = My.Settings.StampBmpFile

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'ファイルの選択
    Private Sub btnStampBmpFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStampBmpFile.Click
        Try
            Dim ofd As New OpenFileDialog()
            ofd.Filter = "ビットマップ|*.bmp"
            If ofd.ShowDialog() = DialogResult.OK Then
                txtStampBmpFile.Text = ofd.FileName
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '決定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strFile As String = txtStampBmpFile.Text.Trim

            If strFile <> "" AndAlso IO.File.Exists(strFile) = False Then
                MsgBox("ファイルが存在しません。", MsgBoxStyle.Information, Me.Text)
                txtStampBmpFile.Focus()
                Exit Sub
            End If

            My.Settings.StampBmpFile = strFile
            My.Settings.Save()

            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

End Class
