''' <summary>
''' ごみ取り
''' </summary>
''' <remarks>
''' 実行 removes specks up to the given size from the shown page without saving and can be
''' repeated; 保存 saves the page, and closing without it reloads the page from its file.
''' </remarks>
Public Class frmRemoveNoise

    Dim frmTarget As frmWorkTiff
    'ごみ取り実行済み
    Dim bolExecuted As Boolean
    '保存済み
    Dim bolSaved As Boolean

    Public Sub New(ByVal frm As frmWorkTiff)
        InitializeComponent()

        frmTarget = frm
        bolExecuted = False
        bolSaved = False

    End Sub

    '実行
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            Dim strError As String = ""
            If RemoveNoiseNotSave(frmTarget, CInt(numLevel.Value), strError) = False Then
                MsgBox(strError, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If
            bolExecuted = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '保存
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If bolExecuted Then
                frmTarget.Ik9Edit.File.SaveFile(ImageKit9Lib.SaveFileConstants.ikSaveTIFFLZW, 0) '下書き保存
                ' ページ更新
                PageRefresh(frmTarget, intNowPage - 1)
                ' ファイル更新
                FileRefresh(frmTarget)
            End If
            bolSaved = True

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

    Private Sub frmRemoveNoise_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Closing by キャンセル or the close box drops the unsaved removal by reading the page
            ' back from its file.
            If bolExecuted AndAlso Not bolSaved Then
                ' ページ更新
                PageRefresh(frmTarget, intNowPage - 1)
                ' ファイル更新
                FileRefresh(frmTarget)
                ViewTiffImage(frmTarget, 0, 0, numViewMode.Reload)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

End Class
