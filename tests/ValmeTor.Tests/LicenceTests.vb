''' <summary>
''' Checks what the main form does without a licence: each gated toolbar command shows the not-found
''' message and changes neither the list nor the work folder, and activation stays offered. The
''' activation dialog shows a PC id that its button copies to the clipboard, and it refuses a typed
''' password. A password stored with SaveSetting is still refused, yet the dialog shows it read-only
''' and can clear it. Every dialog check goes through ShowActivate, which arms a timer before
''' clicking tolActivate, runs the check inside the dialog's loop and then cancels the dialog.
''' </summary>
Public Class LicenceTests
    Inherits WorkFolderTest

    Private Const strNoLicence As String = "ライセンスが見つかりません。"

    <Fact>
    Public Sub GatedButtonsRefuseWithoutLicenceAndChangeNothing()
        MakeTiff(Path.Combine(strRoot, "in", "a.tif"))
        Dim frm As frmWorkTiff = StartMainForm()

        frm.tolOpenFolder.PerformClick()
        frm.tolOpenFile.PerformClick()
        frm.tolPatternEdit.PerformClick()
        frm.tolGetCsv.PerformClick()

        ' There is one message per gated command, and four commands were clicked.
        Assert.Equal(4, lstMessages.Count)
        Assert.All(lstMessages, Sub(m) Assert.Contains(strNoLicence, m))
        Assert.Empty(frm.lstWorkTiff.Items)
        Assert.Empty(Directory.GetFileSystemEntries(strWork, "*.tif"))
        ' Without the dongle the way to activation is offered.
        Assert.True(frm.tolActivate.Available)
    End Sub

    <Fact>
    Public Sub ActivationShowsPcIdAndRefusesTypedPassword()
        Dim frm As frmWorkTiff = StartMainForm()
        Dim strPcId As String = "", strCopied As String = "", bolStaysOpen As Boolean = False

        ShowActivate(frm, Sub(dlg)
                              strPcId = dlg.txtPcId.Text
                              dlg.btnCopyPcId.PerformClick()
                              strCopied = Clipboard.GetText()
                              dlg.txtPassword.Text = " TP-0000 "
                              dlg.btnActivate.PerformClick()
                              ' Read after the click: a refused password leaves the dialog open.
                              bolStaysOpen = dlg.Visible
                          End Sub)

        Assert.Matches("^TPIE_[0-9A-F]{16}$", strPcId)
        Assert.Equal(strPcId, strCopied)
        Assert.True(bolStaysOpen)
        Assert.Single(lstMessages)
        Assert.Contains("パスワードが正しくありません。", lstMessages(0))
        ' The refused password is not kept, and the id is the same on the next opening.
        ShowActivate(frm, Sub(dlg) strCopied = dlg.txtPcId.Text & "|" & dlg.txtPassword.Text)
        Assert.Equal(strPcId & "|", strCopied)
    End Sub

    <Fact>
    Public Sub StoredPasswordIsStillRefusedShownReadOnlyAndCleared()
        ' The program keeps it under its own product name.
        Dim strApp As String = Path.GetFileName(strWork)
        ' The setting is stored under the application name, section License, key Password, where
        ' frmActivate.GetPassword reads it back.
        SaveSetting(strApp, "License", "Password", "TP-1234")
        Try
            Dim frm As frmWorkTiff = StartMainForm()
            ' A stored password alone does not pass the gate, so this click still produces the
            ' not-found message.
            frm.tolOpenFolder.PerformClick()
            Dim bolShown As Boolean = False, bolCleared As Boolean = False

            ShowActivate(frm, Sub(dlg)
                                  bolShown = dlg.txtPassword.Text = "TP-1234" AndAlso dlg.txtPassword.ReadOnly AndAlso dlg.lblActivated.Visible AndAlso Not dlg.btnActivate.Visible
                                  ' The clear branch of btnActivate_Click then calls Application.Exit, which closes every form.
                                  bolCleared = CBool(GetType(frmActivate).GetMethod("ClearPassword", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg, New Object() {""}))
                              End Sub)

            Assert.Single(lstMessages)
            Assert.Contains(strNoLicence, lstMessages(0))
            Assert.True(bolShown)
            Assert.True(bolCleared)
            Assert.Equal("", frmActivate.GetPassword())
        Finally
            ' The section is deleted only when clearing left a password behind, so no stored
            ' password carries over to other tests.
            If frmActivate.GetPassword() <> "" Then DeleteSetting(strApp, "License")
        End Try
    End Sub

    ' frmActivate is modal: a timer runs act on it once it is shown and then closes it.
    Private Sub ShowActivate(frm As frmWorkTiff, act As Action(Of frmActivate))
        Dim tim As New Timer With {.Interval = 100}
        AddHandler tim.Tick, Sub()
                                 Dim dlg As frmActivate = Application.OpenForms.OfType(Of frmActivate)().FirstOrDefault(Function(f) f.Visible)
                                 If dlg Is Nothing Then Return
                                 tim.Stop()
                                 act(dlg)
                                 ' Cancel closes the dialog, which ends the modal loop inside
                                 ' tolActivate's click and lets PerformClick return.
                                 dlg.btnCancel.PerformClick()
                             End Sub
        tim.Start()
        frm.tolActivate.PerformClick()
        tim.Dispose()
        ' Clearing the default instance makes the next ShowActivate open a fresh dialog.
        Global.ValmeTor.My.MyProject.Forms.frmActivate = Nothing
    End Sub

End Class
