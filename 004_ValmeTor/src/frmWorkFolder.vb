''' <summary>各種設定</summary>
''' <remarks></remarks>
Public Class frmWorkFolder

    ''' <summary>画面の初期化(各種設定)</summary>
    ''' <param name="bolStarting">初期化が初めての場合、true</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal bolStarting As Boolean)

        InitializeComponent()
    
        ' The flag only changes the notification text: true shows the first-run prompt asking for
        ' all three folders, false warns that a changed work folder takes effect on the next
        ' start. Settings are loaded later, in the Load handler.
        If bolStarting = True Then
            'プログラム開始時
            Me.lblNotification.Text = "作業フォルダを作成する場所、CSV取込元、CSV出力先を設定してください。"
        Else
            '初期化時
            Me.lblNotification.Text = "ここで設定した作業フォルダは、次回、プログラムを起動するときに有効になります。"
        End If


    End Sub
    ''' <summary>画面の初期化時イベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmWorkFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '一覧初期化
            Me.lblTifPanSize1.Visible = False
            ' The three tile-size controls start hidden and are shown only when the running
            ' application's product name matches the one literal below. The stored value is still
            ' loaded and saved when they are hidden.
            Me.numTifPanSize.Visible = False
            Me.lblTifPanSize2.Visible = False
            If Application.ProductName = "TPオーサリングツール" Then
                Me.lblTifPanSize1.Visible = True
                Me.numTifPanSize.Visible = True
                Me.lblTifPanSize2.Visible = True
            End If

            ' Every field is filled from My.Settings, so the form always opens with the last saved
            ' values, not the values from the last time it was closed.
            Me.txtWorkPath.Text = My.Settings.WorkFolder
            Me.txtInPath.Text = My.Settings.InPath
            Me.txtOutPath.Text = My.Settings.OutPath
            Me.txtOutCsvName.Text = My.Settings.OutCsvName
            Me.chkFileVer.Checked = My.Settings.OutCsvFileVersion
            Me.chkExt.Checked = My.Settings.FileNameWithExt

            ' Setting an option's Checked raises CheckedChanged, which runs
            ' optCsvAll_CheckedChanged and sets which fields are enabled. Stored value 1 selects
            ' the single CSV, 2 selects one CSV per file, and any other value (btnOK saves 3)
            ' selects asking each time.
            If My.Settings.OutKobetsuSelect = 2 Then
                Me.optCsvEach.Checked = True
            ElseIf My.Settings.OutKobetsuSelect = 1 Then
                Me.optCsvAll.Checked = True
            Else
                Me.optASK.Checked = True
            End If

            ' This assignment comes last because NumericUpDown throws if the stored value is
            ' outside its Minimum and Maximum. The catch below then reports the error, and every
            ' field set before it keeps its value.
            Me.numTifPanSize.Value = My.Settings.TifPanSize


        Catch ex As Exception
            ' A load error is only shown. The form stays open with whatever fields were filled
            ' before the failing line.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>キャンセル処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            ' Closing here saves nothing, so My.Settings keeps the values it had before the form
            ' opened.
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>中継フォルダの設定</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            Dim strWorkPath As String = ""
            Dim strOutPath As String = ""
            Dim strInFolder As String = ""

            strWorkPath = Me.txtWorkPath.Text.Trim
            ' The checks run in screen order: work folder, output folder, then import folder. The
            ' first one that fails focuses its box, shows a message and returns before any setting
            ' is written.
            If strWorkPath = "" Or System.IO.Directory.Exists(strWorkPath) = False Then
                Me.txtWorkPath.Focus()
                MsgBox(Me.lblWorkPath.Text & "の指定が間違っています。再入力してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            strOutPath = Me.txtOutPath.Text.Trim
            If strOutPath = "" Or System.IO.Directory.Exists(strOutPath) = False Then
                Me.txtOutPath.Focus()
                MsgBox(Me.lblOutPath.Text & "の指定が間違っています。再入力してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            ' txtInPath is disabled only when the ask option is selected. In that case the import
            ' folder is not checked and strInFolder stays empty, so an empty InPath is saved.
            If Me.txtInPath.Enabled = True Then
                strInFolder = Me.txtInPath.Text.Trim
                If strInFolder = "" Or System.IO.Directory.Exists(strInFolder) = False Then
                    Me.txtInPath.Focus()
                    MsgBox(Me.lblInFoler.Text & "の指定が間違っています。再入力してください。", MsgBoxStyle.Information, Me.Text)
                    Exit Sub
                End If
            End If

            ' This is the work path with the product name appended as a subfolder, ending in a
            ' separator. For example, work "C:\W" gives "C:\W\P\" when the product name is P.
            Dim strCheckWork As String = strWorkPath & "\" & Application.ProductName & "\"

            ' The output path matches only up to a folder separator, so a sibling whose name
            ' merely starts with it passes.
            Dim strCheckOut As String = strOutPath.TrimEnd("\"c, "/"c)
            ' With work "C:\W", an output of "C:\W" or "C:\W\P" is rejected here, because
            ' "C:\W\P\" starts with "C:\W\" or with "C:\W\P\". Comparisons are case-sensitive, so
            ' paths are matched as typed.
            If strCheckWork.StartsWith(strCheckOut & "\") OrElse strCheckWork.StartsWith(strCheckOut & "/") Then
                Me.txtWorkPath.Focus()
                MsgBox(Me.lblOutPath.Text & "配下のフォルダを" & Me.lblWorkPath.Text & "にすることはできません。再入力してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            ElseIf strOutPath.StartsWith(strCheckWork) = True Then
                Me.txtWorkPath.Focus()
                MsgBox(Me.lblOutPath.Text & "を配下に持つフォルダを" & Me.lblWorkPath.Text & "にすることはできません。再入力してください。", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            ' A CSV file name is required only for the single-CSV option, although the ask option
            ' also leaves the name box enabled.
            If Me.optCsvAll.Checked = True Then
                If Me.txtOutCsvName.Text.Trim = "" Then
                    Me.txtOutCsvName.Focus()
                    MsgBox(Me.lblCsvName.Text & "を入力してください。", MsgBoxStyle.Information, Me.Text)
                    Exit Sub
                End If
            End If

            My.Settings.WorkFolder = strWorkPath
            My.Settings.InPath = strInFolder
            My.Settings.OutPath = strOutPath
            ' The name is saved untrimmed, while the empty check above used the trimmed text.
            My.Settings.OutCsvName = Me.txtOutCsvName.Text
            My.Settings.OutCsvFileVersion = Me.chkFileVer.Checked
            My.Settings.FileNameWithExt = Me.chkExt.Checked


            If Me.optCsvAll.Checked = True Then
                My.Settings.OutKobetsuSelect = 1
            ElseIf Me.optCsvEach.Checked = True Then
                My.Settings.OutKobetsuSelect = 2
            Else
                My.Settings.OutKobetsuSelect = 3
            End If

            ' NumericUpDown.Value is Decimal, and CType rounds any fraction to the nearest
            ' integer, with halves going to the even number.
            My.Settings.TifPanSize = CType(Me.numTifPanSize.Value, Integer)

            ' Without Save, the values assigned above would last only until the application exits.
            My.Settings.Save()

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>作業フォルダの選択</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnWorkPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWorkPath.Click

        Try

            ' A new dialog is built on each click, so it never remembers the previous choice.
            Dim strPath As New FolderBrowserDialog

            With strPath
                .Description = Me.lblWorkPath.Text & "を作成する場所を指定してください。"
                .RootFolder = System.Environment.SpecialFolder.Desktop
                ' The dialog always starts at the user's documents folder, not at the path already
                ' in the text box.
                .SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                ' On Cancel the box keeps its folder.
                Dim dlgResult As DialogResult = .ShowDialog()
                ' Repaints the form after the modal dialog closes, before the text box is updated.
                Me.Refresh()
                If dlgResult = DialogResult.OK Then Me.txtWorkPath.Text = .SelectedPath
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>出力先の選択</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOutPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutPath.Click

        Try

            Dim strPath As New FolderBrowserDialog

            With strPath
                .Description = Me.lblOutPath.Text & "を指定してください。"
                ' There is no preset path here. On Cancel the box keeps its folder.
                Dim dlgResult As DialogResult = .ShowDialog()
                Me.Refresh()
                If dlgResult = DialogResult.OK Then Me.txtOutPath.Text = .SelectedPath
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>作業フォルダをエクスプローラで開く</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkWorkPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWorkPath.LinkClicked

        Try

            ' When the box is empty or the folder does not exist, the user is told to set it and
            ' the browse button's handler runs as if it were clicked.
            If Me.txtWorkPath.Text = "" Or System.IO.Directory.Exists(Me.txtWorkPath.Text) = False Then
                MsgBox(Me.lblWorkPath.Text & "を設定してください。", MsgBoxStyle.Information, Me.Text)
                Me.btnWorkPath.PerformClick()
            Else
                ' Passing a folder path to Process.Start uses shell execution, which opens that
                ' folder in Explorer.
                System.Diagnostics.Process.Start(Me.txtWorkPath.Text)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>出力先をエクスプローラで開く</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkOutPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOutPath.LinkClicked

        Try

            If Me.txtOutPath.Text = "" Or System.IO.Directory.Exists(Me.txtOutPath.Text) = False Then
                MsgBox(Me.lblOutPath.Text & "を設定してください。", MsgBoxStyle.Information, Me.Text)
                Me.btnOutPath.PerformClick()
            Else
                System.Diagnostics.Process.Start(Me.txtOutPath.Text)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>取込フォルダの選択</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInPath.Click

        Try

            Dim strPath As New FolderBrowserDialog

            With strPath
                ' Like the work-folder dialog, it starts at the documents folder, whatever the box
                ' already holds.
                .Description = Me.lblInFoler.Text & "を作成する場所を指定してください。"
                .RootFolder = System.Environment.SpecialFolder.Desktop
                .SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                ' As with the work folder, on Cancel the box keeps its folder.
                Dim dlgResult As DialogResult = .ShowDialog()
                Me.Refresh()
                If dlgResult = DialogResult.OK Then Me.txtInPath.Text = .SelectedPath
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>取込フォルダをエクスプローラで開く</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkInPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInPath.LinkClicked

        Try

            ' This link is disabled while the ask option is selected, so this handler runs only
            ' for the two CSV modes.
            If Me.txtInPath.Text = "" Or System.IO.Directory.Exists(Me.txtInPath.Text) = False Then
                MsgBox(Me.lblInFoler.Text & "を設定してください。", MsgBoxStyle.Information, Me.Text)
                Me.btnInPath.PerformClick()
            Else
                System.Diagnostics.Process.Start(Me.txtInPath.Text)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>出力選択変更イベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optCsvAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCsvAll.CheckedChanged, optCsvEach.CheckedChanged, optASK.CheckedChanged

        Try

            ' One handler serves all three options and runs for both the option being cleared and
            ' the one being set. It reads the current states each time, so the last run leaves the
            ' right fields enabled. Single CSV enables the import folder, name, version and
            ' extension controls.
            If Me.optCsvAll.Checked = True Then
                Me.txtInPath.Enabled = True
                Me.lblInFoler.Enabled = True
                Me.lblCsvName.Enabled = True
                Me.txtOutCsvName.Enabled = True
                Me.lblCsvExt.Enabled = True
                Me.chkFileVer.Enabled = True
                Me.chkExt.Enabled = True
                Me.lnkInPath.Enabled = True
            ElseIf Me.optCsvEach.Checked = True Then
                ' One CSV per file keeps the import folder but disables the file name, extension
                ' label, version and extension checkboxes.
                Me.txtInPath.Enabled = True
                Me.lblInFoler.Enabled = True
                Me.lblCsvName.Enabled = False
                Me.txtOutCsvName.Enabled = False
                Me.lblCsvExt.Enabled = False
                Me.chkFileVer.Enabled = False
                Me.chkExt.Enabled = False
                Me.lnkInPath.Enabled = True
            Else
                ' Ask mode disables the import folder and its link, which also makes btnOK skip
                ' the import-folder check. It keeps the name and extension controls enabled but
                ' turns off the version checkbox.
                Me.txtInPath.Enabled = False
                Me.lblInFoler.Enabled = False
                Me.lblCsvName.Enabled = True
                Me.txtOutCsvName.Enabled = True
                Me.lblCsvExt.Enabled = True
                Me.chkFileVer.Enabled = False
                Me.chkExt.Enabled = True
                Me.lnkInPath.Enabled = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

    End Sub
End Class
