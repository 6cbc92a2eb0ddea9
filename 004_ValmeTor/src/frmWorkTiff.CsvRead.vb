' Reads CSV files exported either one per document or as one bulk list, matches their header
' columns against lstKeyTitle, finds the TIFF or PDF beside each CSV, and hands every match to
' SetNewWorkFile with its column titles and values. Both readers set up the parser the same way
' and skip lines until one whose first field starts with COOPERATION_DOCNAME; that line is the
' header. Failures come back as False with a message in strError, and bolPropSetting is set True
' only for column-count or column-name mismatches. The form also clears rotation state on Escape
' and accepts TIFF files dropped on the thumbnail list, loading them at the size the option
' buttons select.
Option Explicit On
Option Strict On
Imports System.Linq
Imports System.Collections.Generic
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.Pen
Imports System.Drawing.Drawing2D
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging
Imports Infragistics.Win.UltraWinGrid
Imports System.Text


Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 個別出力されたCSVファイルを１つ読み込み
    ''' </summary>
    Private Function ReadCsvOneFile(ByVal strFilePath As String, ByRef bolPropSetting As Boolean, ByRef strError As String, _
                                    ByRef optMsg As MsgBoxResult) As Boolean
        ' Reset first so the caller sees True only when a column mismatch below sets it.
        bolPropSetting = False
        If System.IO.File.Exists(strFilePath) = False Then
            strError = "ファイル(" & strFilePath & ")が存在しません。"
            Return False
        End If


        Dim objTextFieldParser As Microsoft.VisualBasic.FileIO.TextFieldParser

        'CSVの文字コードを判定
        Dim enc As System.Text.Encoding = GetFileEncode(strFilePath)

        ' The parser is built before the Try, so an exception while opening the file reaches the
        ' caller instead of being turned into strError.
        objTextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(strFilePath, enc)
        objTextFieldParser.TextFieldType = FileIO.FieldType.Delimited
        objTextFieldParser.SetDelimiters(",")
        ' Quoted fields may hold commas; whitespace is kept by the parser and removed by the Trim
        ' calls when rows are stored.
        objTextFieldParser.HasFieldsEnclosedInQuotes = True
        objTextFieldParser.TrimWhiteSpace = False

        Try
            Dim lstTitle As New List(Of String)
            Dim lstData As New List(Of String)
            Dim lngCount As Integer = 0
            Do Until objTextFieldParser.EndOfData
                Dim CurrentRow As String() = objTextFieldParser.ReadFields()

                ' Once the header has been counted, lngCount is above zero, so every later row is
                ' taken whatever its first field holds.
                If lngCount = 0 AndAlso CurrentRow(0).StartsWith(COOPERATION_DOCNAME) = False Then
                    'ヘッダ以外は何かありえないので無視
                    'ヘッダ行
                    Continue Do
                End If

                lngCount = lngCount + 1

                ' Case 1 is the header and case 2 the single data record; a third counted row
                ' fails the read, so the file must hold exactly one record.
                Select Case lngCount
                    Case 1
                        For Each strData As String In CurrentRow
                            lstTitle.Add(strData.Trim())
                        Next
                    Case 2
                        For Each strData As String In CurrentRow
                            lstData.Add(strData.Trim())
                        Next
                    Case Else
                        strError = "CSVファイルの内容が正しくありません(" & Application.ProductName & "の個別出力データではありません)。"
                        Return False 'Err3行目以降
                End Select
            Loop

            ' Header, data and lstKeyTitle must all have the same width; with five key titles, a
            ' CSV of five headers and four values fails here with bolPropSetting True.
            If lstTitle.Count = 0 OrElse lstData.Count = 0 OrElse lstTitle.Count <> lstData.Count OrElse lstKeyTitle.Count <> lstTitle.Count Then
                strError = "CSVファイルの列数が正しくありません。"
                bolPropSetting = True
                Return False  'Err列数が合わない場合
            End If

            ' The first column's value is the work file's base name, used below to build the path
            ' of the matching image.
            Dim strWorkTifName As String = lstData(0) 'ファイル名
            Dim dic As New Dictionary(Of String, String)
            ' lngCount is reused as the column index. Column 0 must equal COOPERATION_DOCNAME
            ' exactly; the header search above only required it to start with that text.
            For lngCount = 0 To lstTitle.Count - 1
                If lngCount = 0 Then
                    If lstTitle(lngCount) <> COOPERATION_DOCNAME Then
                        strError = "CSVファイルの内容が正しくありません(" & Application.ProductName & _
                                   "の個別出力データではありません)。"
                        Return False
                    End If
                Else

                    Dim bolChk As Boolean = False
                    Dim clsKeyTitle As clsKeyTitle
                    ' The search starts at index 1, so lstKeyTitle(0) pairs with column 0 and is
                    ' never matched by name; a header repeating a title makes dic.Add throw, which
                    ' the Catch reports as the message.
                    For lngKeyCount As Integer = 1 To lstKeyTitle.Count - 1
                        clsKeyTitle = lstKeyTitle(lngKeyCount)
                        If lstTitle(lngCount) = clsKeyTitle.strTitle Then
                            dic.Add(clsKeyTitle.strTitle, lstData(lngCount))
                            bolChk = True
                            Exit For
                        End If
                    Next

                    If Not bolChk = True Then
                        strError = "CSVファイルの列名が正しくありません。"
                        bolPropSetting = True
                        Return False
                    End If

                End If
            Next

            ' TIF takes precedence when both types are supported; if neither is listed the path
            ' stays empty, File.Exists fails and the missing-file error is returned.
            Dim strTifPath As String = ""
            If lstSupportFileType.Contains("TIF") Then
                ' The extension is always appended, so a name that already ends in .tif is looked
                ' up as name.tif.tif; the bulk reader below tries further variants.
                strTifPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifName & ".tif" '必ずtif
            ElseIf lstSupportFileType.Contains("PDF") Then
                strTifPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifName & ".pdf" '必ずpdf
            End If

            If System.IO.File.Exists(strTifPath) = False Then
                'Err元々ファイルが無い
                strError = "CSVファイルに対応するファイルが存在しません。"
                Return False
            End If

            'コード一致
            SetNewWorkFile(strTifPath, lstKeyTitle, dic.Keys.ToList(), dic.Values.ToList(), strWorkTifName, optMsg)
            'OK
            Return True

        Catch ex As Exception
            ' Any exception, including a duplicate key, becomes False with its message; Finally
            ' closes the parser on every path, including the early returns.
            strError = ex.Message
            Return False
        Finally
            objTextFieldParser.Close()
        End Try

    End Function


    ''' <summary>
    ''' 一括出力されたCSVファイルを読み込み
    ''' </summary>
    Private Function ReadCsvListFile(ByVal strFilePath As String, ByRef bolPropSetting As Boolean, ByRef strError As String) As Boolean
        bolPropSetting = False
        If System.IO.File.Exists(strFilePath) = False Then
            strError = "ファイル(" & strFilePath & ")が存在しません。"
            Return False
        End If

        Dim objTextFieldParser As Microsoft.VisualBasic.FileIO.TextFieldParser

        'CSVの文字コードを判定
        Dim enc As System.Text.Encoding = GetFileEncode(strFilePath)

        objTextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(strFilePath, enc)
        objTextFieldParser.TextFieldType = FileIO.FieldType.Delimited
        objTextFieldParser.SetDelimiters(",")
        objTextFieldParser.HasFieldsEnclosedInQuotes = True
        objTextFieldParser.TrimWhiteSpace = False

        ' One answer variable is shared by every row passed to SetNewWorkFile; it starts as No,
        ' and Cancel stops the remaining rows.
        Dim optMsg As New MsgBoxResult
        optMsg = MsgBoxResult.No
        Try
            Dim lstTitle As New List(Of String)
            Dim lstData As New List(Of List(Of String))
            Dim lngCount As Integer = 0

            Do Until objTextFieldParser.EndOfData
                Dim CurrentRow As String() = objTextFieldParser.ReadFields()

                If lngCount = 0 AndAlso CurrentRow(0).StartsWith(COOPERATION_DOCNAME) = False Then
                    'ヘッダ以外は何かありえないので無視
                    'ヘッダ行
                    Continue Do
                End If

                lngCount = lngCount + 1

                Select Case lngCount
                    Case 1
                        For Each strData As String In CurrentRow
                            lstTitle.Add(strData.Trim())
                        Next

                        ' Header width is checked as soon as the header is read, before any data
                        ' row is looked at.
                        If lstTitle.Count < 1 OrElse lstKeyTitle.Count <> lstTitle.Count Then
                            strError = "CSVファイルの列数が正しくありません。"
                            bolPropSetting = True
                            Return False  'Err列数が合わない場合
                        End If

                    ' Every row after the header is data and must match the header width; one
                    ' short row fails the whole import before any file is added.
                    Case Else
                        Dim lstItem As New List(Of String)
                        For Each strData As String In CurrentRow
                            lstItem.Add(strData.Trim())
                        Next

                        If lstTitle.Count <> lstItem.Count Then
                            strError = "CSVファイルの内容が正しくありません(列名とデータに矛盾があります)。"
                            Return False  'Err列数が合わない場合
                        End If

                        lstData.Add(lstItem)
                End Select
            Loop

            ' If no line started with COOPERATION_DOCNAME, lstTitle is empty and this error is
            ' returned; a file holding only a valid header passes and returns True having added
            ' nothing.
            If lstTitle.Count = 0 OrElse lstTitle(0) <> COOPERATION_DOCNAME Then
                strError = "CSVファイルの内容が正しくありません(" & Application.ProductName & "の一括出力データではありません)。"
                Return False
            End If

            ' optErrMsg carries the previous FileOpenErrorMsg answer into the next call, across
            ' rows.
            Dim optErrMsg As MsgBoxResult = MsgBoxResult.No
            For Each lstRowData As List(Of String) In lstData
                Dim strWorkTifName As String = lstRowData(0)

                'メディア番号、メディア名、作業ファイル名
                Dim dic As New Dictionary(Of String, String)

                ' Names are checked again for every row; a failure returns False even though rows
                ' processed before it have already been passed to SetNewWorkFile.
                For lngCount = 1 To lstTitle.Count - 1
                    Dim bolChk As Boolean = False
                    Dim clsKeyTitle As clsKeyTitle
                    For lngKeyCount As Integer = 1 To lstKeyTitle.Count - 1
                        clsKeyTitle = lstKeyTitle(lngKeyCount)
                        If lstTitle(lngCount) = clsKeyTitle.strTitle Then
                            dic.Add(clsKeyTitle.strTitle, lstRowData(lngCount))
                            bolChk = True
                            Exit For
                        End If
                    Next

                    If Not bolChk = True Then
                        strError = "CSVファイルの列名が正しくありません。"
                        bolPropSetting = True
                        Return False
                    End If
                Next

                Dim strWorkTifPath As String = ""
                Dim strWorkPDFPath As String = ""
                ' Lookup order for TIF is name.tif, then name.tiff, then the name itself if it
                ' already ends in .tif or .tiff. For "A01.tif" that means A01.tif.tif,
                ' A01.tif.tiff, then A01.tif. EndsWith is case-sensitive here, so "A01.TIF" never
                ' reaches the third step.
                If lstSupportFileType.Contains("TIF") Then
                    strWorkTifPath = strWorkTifName & ".tif" '必ずtif
                    ' strWorkPDFPath holds the full path for either file type, while
                    ' strWorkTifPath keeps only the file name used for the list comparison below.
                    strWorkPDFPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifPath
                    If File.Exists(strWorkPDFPath) = False Then
                        strWorkTifPath = strWorkTifName & ".tiff" '必ずtif
                        strWorkPDFPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifPath
                        If File.Exists(strWorkPDFPath) = False Then
                            If strWorkTifName.EndsWith(".tif") OrElse strWorkTifName.EndsWith(".tiff") Then
                                strWorkTifPath = strWorkTifName
                                strWorkPDFPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifName
                                If File.Exists(strWorkPDFPath) = False Then
                                    'Err元々ファイルが無い
                                    strError = "CSVファイルに対応するTIFファイルが存在しません。"
                                    ' A Cancel answer ends the import with True and keeps the rows
                                    ' already added; any other answer skips only this row.
                                    optErrMsg = FileOpenErrorMsg(strError, optErrMsg)
                                    If optErrMsg = MsgBoxResult.Cancel Then
                                        Return True
                                    End If
                                    Continue For
                                End If
                            Else
                                'Err元々ファイルが無い
                                strError = "CSVファイルに対応するTIFファイルが存在しません。"
                                optErrMsg = FileOpenErrorMsg(strError, optErrMsg)
                                If optErrMsg = MsgBoxResult.Cancel Then
                                    Return True
                                End If
                                Continue For
                            End If
                        End If
                    End If
                ElseIf lstSupportFileType.Contains("PDF") Then
                    ' PDF lookup tries name.pdf first, then the name itself when it already ends
                    ' in .pdf.
                    strWorkTifPath = strWorkTifName & ".pdf" '必ずpdf
                    strWorkPDFPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifPath
                    If File.Exists(strWorkPDFPath) = False Then
                        If strWorkTifName.EndsWith(".pdf") Then
                            strWorkTifPath = strWorkTifName
                            strWorkPDFPath = System.IO.Path.GetDirectoryName(strFilePath) & "\" & strWorkTifName
                            If File.Exists(strWorkPDFPath) = False Then
                                'Err元々ファイルが無い
                                strError = "CSVファイルに対応するPDFファイルが存在しません。"
                                optErrMsg = FileOpenErrorMsg(strError, optErrMsg)
                                If optErrMsg = MsgBoxResult.Cancel Then
                                    Return True
                                End If
                                Continue For
                            End If
                        Else
                            'Err元々ファイルが無い
                            strError = "CSVファイルに対応するPDFファイルが存在しません。"
                            optErrMsg = FileOpenErrorMsg(strError, optErrMsg)
                            If optErrMsg = MsgBoxResult.Cancel Then
                                Return True
                            End If
                            Continue For
                        End If
                    End If
                End If

                ' A row whose file is already listed is skipped after the message.
                Dim bolListed As Boolean = False
                ' Items are compared by file name only, so a same-named file from another folder
                ' also counts as already listed.
                For Each clsitem As ListViewItem In lstWorkTiff.Items
                    If clsitem.Text = strWorkTifPath Then
                        strError = "作業フォルダに同名のファイルが存在します。(" & strWorkTifPath & ")"
                        optErrMsg = FileOpenErrorMsg(strError, optErrMsg)
                        If optErrMsg = MsgBoxResult.Cancel Then
                            Return True
                        Else
                            bolListed = True
                            Exit For
                        End If
                    End If
                Next
                If bolListed Then Continue For

                ' An empty string is passed where the single-file reader passes the base name.
                SetNewWorkFile(strWorkPDFPath, lstKeyTitle, dic.Keys.ToList(), dic.Values.ToList(), "", optMsg)
                ' A Cancel from SetNewWorkFile stops the remaining rows, and the method still
                ' returns True.
                If optMsg = MsgBoxResult.Cancel Then
                    Exit For
                End If
            Next

            'OK
            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            objTextFieldParser.Close()
        End Try

    End Function


#Region "キー制御"

    ''' <summary>
    ''' Escape unchecks chkRotation and blanks the Tag of tolUpUp and tolDownDown; other keys fall
    ''' through with no effect.
    ''' </summary>
    Private Sub frmWorkTiff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    chkRotation.Checked = False
                    tolUpUp.Tag = ""
                    tolDownDown.Tag = ""
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub
#End Region

#Region "ドラッグアンドドロップ"

    Private Sub lstThumbnail_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstThumbnail.DragDrop

        Try
            Me.Cursor = Cursors.WaitCursor
            ' DragEnter has already refused drops that are not all existing TIFF files, so the
            ' list is passed on without further checks.
            Dim lstString() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            Dim lstPath As List(Of String) = lstString.ToList()

            ' Thumbnail size follows the option buttons: large, then medium, and small whenever
            ' neither of those is checked.
            If optThumbnailLarge.Checked Then
                AddFilesThumbnail(Me, lstPath, SIZE_THUMBNAIL_LARGE, SIZE_THUMBNAIL_LARGE)
            ElseIf optThumbnailMedium.Checked Then
                AddFilesThumbnail(Me, lstPath, SIZE_THUMBNAIL_MEDIUM, SIZE_THUMBNAIL_MEDIUM)
            Else
                AddFilesThumbnail(Me, lstPath, SIZE_THUMBNAIL_SMALL, SIZE_THUMBNAIL_SMALL)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            ' The cursor is restored in Finally so it does not stay as the wait cursor after a
            ' failed load.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lstThumbnail_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstThumbnail.DragEnter
        Try
            ' Effect starts as None, so any failed check, or an exception caught below, leaves the
            ' drop refused.
            e.Effect = DragDropEffects.None

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim lstString() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

                If lstString.Count() > 0 Then
                    Dim bolOk As Boolean = True
                    ' One missing file or one file with another extension rejects the whole drop
                    ' rather than just that file.
                    For Each itemPath As String In lstString
                        If System.IO.File.Exists(itemPath) = False Then
                            '存在しない
                            bolOk = False
                            Exit For

                        End If

                        ' The extension is upper-cased, so .tif, .Tif and .TIFF are all accepted,
                        ' but no other image types are.
                        Dim extNam As String = System.IO.Path.GetExtension(itemPath).ToUpper()
                        If extNam <> ".TIF" AndAlso extNam <> ".TIFF" Then
                            '異なる種類のファイル
                            bolOk = False
                            Exit For
                        End If
                    Next
                    If bolOk = True Then
                        e.Effect = DragDropEffects.Copy
                    End If
                End If

            End If

        Catch
            '通常ここは通過しないが、プロパティフォームを開いている状況で、入力項目にドラッグアンドドロップすると
            'キャストできずに「オブジェクト参照がセットされていません・・・」とエラーになるため(読込対象アイテムとObject Sender が異なる)
            '上記の通しておく（ドラッグすると乗った時点で選択アイテムの背景色が灰色になるため、入れ替え対象外と判断できる）
        End Try

    End Sub


#End Region

End Class
