''' <summary>
''' Handles license activation for the program. The form shows an ID derived from a hash of the
''' machine and user names. It checks an entered password with a library checker and stores it in
''' per-user registry settings. On Shown it reads any stored password and switches to an activated
''' mode, marked by lblActivated being visible. The activate button then either applies or clears
''' the password, and either success ends the application so the new state is read at the next
''' start.
''' </summary>
Public Class frmActivate
    Private Sub frmActivate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Me.txtPcId.Text = "TPIE_" & GetPcId()
            ' Load sets the not-activated layout first; Shown runs afterwards and may override it
            ' from the stored password.
            btnActivate.Enabled = False
            txtPassword.ReadOnly = False
            lblActivated.Visible = False
            btnActivate.Text = "ライセンス適用"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    ''' <summary>ライセンス認証</summary>
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Try
            ' lblActivated.Visible is the mode flag set in Shown. When it is hidden there is no
            ' stored password, so the entered one is checked and saved. When it is visible a
            ' stored password exists, so that password is deleted instead.
            If lblActivated.Visible = False Then
                Dim msg As String = ""
                ' On failure SetPassword fills msg with either the rejection text or an exception
                ' message, and the form stays open for another try.
                If Not SetPassword(txtPassword.Text.Trim(), msg) Then
                    MsgBox(msg, MsgBoxStyle.Information, Me.Text)
                    txtPassword.Focus()
                    Exit Sub
                Else
                    MsgBox("ライセンス適用しました。" & vbCrLf & "プログラムを起動しなおしてください。", MsgBoxStyle.Information, Me.Text)

                End If
            Else
                Dim Msg As String = ""
                If Not ClearPassword(Msg) Then
                    MsgBox(Msg, MsgBoxStyle.Information, Me.Text)
                    Exit Sub
                End If
            End If

            ' Reached only after a successful apply or clear, which matches the message asking for
            ' a restart.
            Call ExitFunction()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        Try
            ' Whitespace-only input counts as empty, consistent with the Trim applied before the
            ' password is checked.
            If txtPassword.Text.Trim() <> "" Then
                btnActivate.Enabled = True
            Else
                btnActivate.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub frmActivate_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try

            Dim strPass As String = GetPassword()

            ' Assigning Text raises TextChanged, which enables the button whenever the stored
            ' value is non-empty.
            txtPassword.Text = strPass

            If strPass <> "" Then
                txtPassword.ReadOnly = True
                lblActivated.Visible = True
                btnActivate.Visible = False
                btnActivate.Enabled = True
                btnCancel.Text = "閉じる"
            Else
                txtPassword.ReadOnly = False
                lblActivated.Visible = False
                btnActivate.Visible = True
                btnActivate.Text = "ライセンス適用"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub


    Private Sub btnCopyPcId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyPcId.Click
        Try
            Clipboard.SetText(txtPcId.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ' The applied password is kept in the user's registry settings of this program.
    Private Const strRegSection As String = "License"
    Private Const strRegKey As String = "Password"

    ''' <summary>このパソコンの使用ID（マシン名とユーザー名から作る）</summary>
    Private Function GetPcId() As String
        ' For example, the UTF-8 bytes of the machine name, a backslash and the user name hash to
        ' 32 bytes. Only the first 8 are formatted, giving 23 characters such as "XX-XX-…";
        ' removing the dashes leaves 16 uppercase hex digits. The same machine and user give the
        ' same ID every time.
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Environment.MachineName & "\" & Environment.UserName)
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(bytes), 0, 8).Replace("-", "")
        End Using
    End Function

    ''' <summary>パスワードを確認して保存する。不正なときは False と strMsg</summary>
    Private Function SetPassword(ByVal strPassword As String, ByRef strMsg As String) As Boolean
        Try
            Dim pwdProtect As New Gartavan.ProtectKit.Win.PasswordProtect()
            ' Nothing is saved unless CheckPassword accepts the trimmed text.
            If pwdProtect.CheckPassword(strPassword) = False Then
                strMsg = "パスワードが正しくありません。"
                Return False
            End If
            ' SaveSetting writes under the current user's program settings, keyed by product name,
            ' section and key, so GetPassword reads back the same value.
            SaveSetting(Application.ProductName, strRegSection, strRegKey, strPassword)
            Return True
        Catch ex As Exception
            strMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>保存されているパスワード（なければ空文字）</summary>
    Friend Shared Function GetPassword() As String
        ' The default of an empty string means nothing is stored, which Shown treats as the
        ' not-activated state.
        Return GetSetting(Application.ProductName, strRegSection, strRegKey, "")
    End Function

    ''' <summary>保存されているパスワードを削除する</summary>
    Private Function ClearPassword(ByRef strMsg As String) As Boolean
        Try
            ' DeleteSetting throws when the key does not exist. The message is then returned, and
            ' the click handler shows it without exiting.
            DeleteSetting(Application.ProductName, strRegSection, strRegKey)
            Return True
        Catch ex As Exception
            strMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>ライセンスの変更後、プログラムを終了する</summary>
    Private Sub ExitFunction()
        ' Closes all open forms and ends the application, so a license change takes effect only
        ' when the program is started again.
        Application.Exit()
    End Sub
End Class
