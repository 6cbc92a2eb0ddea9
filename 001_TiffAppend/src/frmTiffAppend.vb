' Runs as a batch helper with no user input. On load it builds fixed print settings and a
' clsPrintTiff. Once shown, it reads the command line as the path of a UTF-16 list file holding
' one image path per line. ChkFileInfo uses the first path's extension to decide whether to merge
' TIFFs, convert PDFs or pass the path through, and TiffAppend writes the outcome to a ".Result"
' file beside the list. The Shown handler then ends the application, so objImage must be created
' in Load before Shown runs.
Option Strict On

Imports System.IO
Imports System.Text
Public Class frmTiffAppend
    'メンバー
    Private objImage As clsPrintTiff

    '''''''''''''''''''''''''''''''''''''''''''''''
    'フォームクロース
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmTiffAppend_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        objImage = Nothing
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'フォームロード処理
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmTiffAppend_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'プリント設定生成
            Dim objPrinterSetting As New clsPrinterSetting
            ' These settings are fixed values handed straight to clsPrintTiff; the strings are
            ' used as they stand here.
            objPrinterSetting.PrintName = ""
            objPrinterSetting.PrintSource = ""
            objPrinterSetting.Rotate_A3 = "N"
            objPrinterSetting.Rotate_A4 = "N"
            objPrinterSetting.Rotate_B4 = "N"
            objPrinterSetting.Rotate_B5 = "N"
            objPrinterSetting.Move_X = "100"
            objPrinterSetting.Move_Y = "0"

            'プリントイメージ生成
            objImage = New clsPrintTiff(objPrinterSetting)
            Me.Left = 0
            Me.Top = 0
        Catch ex As Exception

        End Try

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'フォーム表示処理
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmTiffAppend_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires after Load, so objImage already exists when TiffAppend uses it. End stops
        ' the process once the result file is written, so the form never waits for the user.
        Try
            '描画する
            TiffAppend()
            End
        Catch ex As Exception
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'TIFF検索処理
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub TiffAppend()
        Try
            ' Command() returns the raw argument text, used whole as one path. For
            ' "C:\work\list.txt" the result goes to "C:\work\list.txt.Result". If the list file is
            ' missing, nothing is written at all.
            Dim STR_コマンドパラメータ As String = Command()
            'TIFFファイルのパスをテキストから取得する。
            If Not File.Exists(STR_コマンドパラメータ) Then Exit Sub
            Dim STR_結果ファイル名 As String = STR_コマンドパラメータ & ".Result"

            Dim STR_コマンドパラメータ内容() As String = File.ReadAllLines(STR_コマンドパラメータ, System.Text.Encoding.Unicode)
            Dim lstFilePath As New List(Of String)
            For i As Integer = 0 To STR_コマンドパラメータ内容.Count - 1
                ' The form is repainted only when the first listed file exists, but every line,
                ' existing or not, is still added to the list.
                If i = 0 Then
                    If File.Exists(STR_コマンドパラメータ内容(0)) Then
                        Me.Refresh()
                    End If
                End If
                lstFilePath.Add(STR_コマンドパラメータ内容(i))
            Next

            Dim strSavePath As String = ""
            Dim STR_ファイルサイズ As String = ""
            Dim INT_ページ数 As Integer = Nothing
            Dim STR_エラー As String = ""
            Dim BOOL_処理結果 As Boolean = ChkFileInfo(lstFilePath, strSavePath, STR_ファイルサイズ, INT_ページ数, STR_エラー)
            ' The result file holds one value per line, in this order: save path, size text, page
            ' count, error message, and True or False.
            Dim STR_結果ファイル内容() As String = New String() {strSavePath, STR_ファイルサイズ, INT_ページ数.ToString, STR_エラー, BOOL_処理結果.ToString}
            File.WriteAllLines(STR_結果ファイル名, STR_結果ファイル内容, System.Text.Encoding.Unicode)
        Catch ex As Exception

        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'ファイル情報取得処理
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ChkFileInfo(ByVal lstFilePath As List(Of String), ByRef strSavePath As String, ByRef strSize As String, ByRef intPageNum As Integer, ByRef strError As String) As Boolean

        Dim strFileExtension As String
        Try
            strSize = ""
            ' Nothing assigned to an Integer gives 0, so the page count stays 0 unless the TIFF
            ' branch sets it.
            intPageNum = Nothing

            '拡張子
            strFileExtension = System.IO.Path.GetExtension(lstFilePath(0))
            Select Case strFileExtension.ToUpper
                Case ".TIF", ".TIFF"
                    '保存先フォルダパス
                    intPageNum = lstFilePath.Count
                    ' A single TIFF needs no merging, so its own path is reported back. With three
                    ' TIFF paths, the page count is 3 and the files are merged into a new
                    ' temporary file.
                    If intPageNum = 1 Then
                        strSavePath = lstFilePath(0)
                        Return True
                    End If
                    ' GetTempFileName creates an empty file with a unique name, which the merge
                    ' then fills.
                    strSavePath = System.IO.Path.GetTempFileName

                    If Not objImage.SaveTiffAppendIk9(Me, Me.IK, Me.prgStatus, lstFilePath.ToArray, strSavePath, strError) Then Return False
                    Return True
                Case ".PDF"
                    '保存先フォルダパス
                    Me.Text = "PDF変換処理中です"
                    Me.Refresh()
                    strSavePath = lstFilePath(0)
                    strSavePath = System.IO.Path.GetTempFileName

                    If Not objImage.SaveTiffAppendPdf(Me, Me.prgStatus, lstFilePath.ToArray, strSavePath, strError) Then Return False
                    Return True
                ' Any other extension returns the first path unchanged with a page count of 0.
                Case Else
                    strSavePath = lstFilePath(0)
                    Return True
            End Select
        Catch ex As Exception
            ' Exceptions here become an error text and a False result, so TiffAppend still writes
            ' a result file.
            strError = ex.Message
            Return False
        End Try
    End Function

End Class
