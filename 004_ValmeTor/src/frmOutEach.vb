''' <summary>
''' 個別出力先フォルダの選択
''' </summary>
''' <remarks>
''' Sets strEachSubFolderPath to a folder under the output path (OutPath itself when the name is
''' left empty) and the output settings the export reads, and closes with OK; cancel leaves them
''' as they were.
''' </remarks>
Public Class frmOutEach

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="bolTif">TIFFファイルの一覧のとき、True（PDFに変換して出力できる）</param>
    Public Sub New(ByVal bolTif As Boolean)
        InitializeComponent()

        ' Only TIFF files can be joined into a PDF, so the choice is offered for them alone.
        chkPdf.Checked = False
        chkPdf.Enabled = bolTif

    End Sub

    Private Sub frmOutEach_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            frmOutFolderSelect.ListOutFolders(lblOutPath, cmbFolder)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '決定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strPath As String = frmOutFolderSelect.DecideOutFolder(Me, cmbFolder, lblFolder.Text)
            If strPath = "" Then Exit Sub
            bolPdfConvert = chkPdf.Enabled AndAlso chkPdf.Checked

            strEachSubFolderPath = strPath
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

End Class
