''' <summary>
''' 一括出力先フォルダの選択
''' </summary>
''' <remarks>
''' Sets strOutSubFolderPath to a folder under the output path (OutPath itself when the name is
''' left empty) and the output settings the export reads. On cancel strOutSubFolderPath stays
''' empty, which the caller takes as stop.
''' </remarks>
Public Class frmOutFolderSelect

    Private Sub frmOutFolderSelect_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        Try
            ' The caller shows the default instance each time, so the setup runs on every show
            ' rather than once in Load.
            If Me.Visible = False Then Exit Sub

            strOutSubFolderPath = ""
            ListOutFolders(lblOutPath, cmbFolder)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '決定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strPath As String = DecideOutFolder(Me, cmbFolder, lblFolder.Text)
            If strPath = "" Then Exit Sub
            bolPdfConvert = False

            strOutSubFolderPath = strPath
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>出力先（OutPath）の下のフォルダを一覧にする</summary>
    Friend Shared Sub ListOutFolders(ByVal lblOutPath As Label, ByVal cmbFolder As ComboBox)
        lblOutPath.Text = My.Settings.OutPath
        cmbFolder.Items.Clear()
        cmbFolder.Text = ""
        For Each strFolder As String In IO.Directory.GetDirectories(My.Settings.OutPath)
            cmbFolder.Items.Add(IO.Path.GetFileName(strFolder))
        Next
    End Sub

    ''' <summary>
    ''' 入力した名前の出力先フォルダを決め（OutPath の下になければ作成、空なら OutPath）、出力設定を行う。
    ''' 名前が使えないときはメッセージを出して "" を返す。
    ''' </summary>
    Friend Shared Function DecideOutFolder(ByVal frm As Form, ByVal cmbFolder As ComboBox, ByVal strItemName As String) As String
        Dim strPath As String = My.Settings.OutPath
        Dim strFolder As String = cmbFolder.Text.Trim

        If strFolder <> "" Then
            Dim strMsg As String = ""
            If CheckFileName(strFolder, strItemName, strMsg) = False Then
                MsgBox(strMsg, MsgBoxStyle.Information, frm.Text)
                cmbFolder.Focus()
                Return ""
            End If
            strPath = strPath & "\" & strFolder
            If Not IO.Directory.Exists(strPath) Then
                IO.Directory.CreateDirectory(strPath)
            End If
        End If

        '出力設定
        encOut = System.Text.Encoding.GetEncoding("shift_jis")
        bolOutPgVersion = My.Settings.OutCsvFileVersion
        bolOutExtention = My.Settings.FileNameWithExt
        Return strPath
    End Function

End Class
