' These are the property-editing and export handlers of the TIFF work form. ViewProperty loads the
' selected list item's values into the property grid and builds one drop-down list per grid row,
' and SetProperty copies an edited row back into the item and its list column. Both export buttons
' share one pipeline: validate, make sure the output folder setting is usable, choose a
' destination, have ImageEntry stage the files in a temporary "out" folder, then move them and
' write CSV metadata. The staging folder is held in strOutSubFolderPath, and both MoveAllFile and
' MoveToCooperationFolder read from it, so it must be set before either runs.
Imports System.IO

Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header text written in place of the first key title, so the first CSV column always carries
    ''' this label and not lstKeyTitle(0).
    ''' </summary>
    Private Const COOPERATION_DOCNAME As String = "タイトル"
    Private Const EXT_CSVFILE As String = ".csv"

    ''' <summary>
    ''' Only its Visible state is read here, and it is passed to frmOutEach when the per-file export
    ''' dialog opens.
    ''' </summary>
    Friend WithEvents lblTif As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Row Index of DataSet.Tables(0) is assumed to match lstKeyTitle(Index) and
    ''' objImage.lstValue(Index), so all three must have at least as many entries as the grid has
    ''' rows.
    ''' </summary>
    Public Sub ViewProperty()
        Try
            ' With no item or several items selected, any cell still being edited is committed by
            ' moving focus to a button, and then the grid is disabled and blanked.
            If lstWorkTiff.SelectedItems.Count <> 1 Then
                For Each node As Infragistics.Win.UltraWinGrid.UltraGridRow In grdWord.Rows
                    If node.Cells(1).IsInEditMode Then
                        btnOpenList.Focus()
                        Exit For
                    End If
                Next
                grdPropertyEnable(False)
                For Index As Integer = 0 To DataSet.Tables(0).Rows.Count - 1
                    DataSet.Tables(0).Rows(Index).Item(1) = ""
                Next
            Else
                ' With exactly one item selected, column 1 of each grid row is filled from the
                ' item's tag, and a fresh list of drop-down choices is built for that row.
                grdPropertyEnable(True)
                Dim objImage As clsThumbnailImage = CType(lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
                ' ComboDataSet is rebuilt on every selection, one entry per grid row, so it never
                ' keeps choices from the previously selected item.
                ReDim ComboDataSet(DataSet.Tables(0).Rows.Count - 1)
                For Index As Integer = 0 To DataSet.Tables(0).Rows.Count - 1
                    ' Date-type rows always show today's date, not the stored value, and the
                    ' exports substitute the current date in the same way.
                    If lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                        DataSet.Tables(0).Rows(Index).Item(1) = Now.ToString("yyyy/MM/dd")
                    ElseIf lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_LIST OrElse lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_CHKBOX Then
                        Dim strWork As String = objImage.lstValue(Index)
                        DataSet.Tables(0).Rows(Index).Item(1) = strWork
                    Else
                        DataSet.Tables(0).Rows(Index).Item(1) = objImage.lstValue(Index)
                    End If
                    ' Clone copies only the schema of DataSetCombo, so every row starts with an
                    ' empty list of choices.
                    Dim dtsWork As DataSet = DataSetCombo.Clone
                    ' Rows listed in lstYesNoIndex get exactly two choices, YES and NO, whatever
                    ' their data type.
                    If lstYesNoIndex.Contains(Index) Then
                        Dim YesRow As DataRow = dtsWork.Tables(0).Rows.Add()
                        YesRow(0) = "YES"
                        Dim NoRow As DataRow = dtsWork.Tables(0).Rows.Add()
                        NoRow(0) = "NO"
                    Else
                        Select Case lstKeyTitle(Index).intType
                            Case clsKeyTitle.numDataType.TYPE_TODAY
                            Case clsKeyTitle.numDataType.TYPE_LIST
                                If lstKeyTitle(Index).lstPreset IsNot Nothing Then
                                    For Each strPreset As String In lstKeyTitle(Index).lstPreset
                                        If strPreset.Trim <> "" Then
                                            Dim PresetRow As DataRow = dtsWork.Tables(0).Rows.Add
                                            PresetRow(0) = strPreset
                                        End If
                                    Next
                                End If
                            ' Other types offer previous input history, skipping blank entries and
                            ' stopping once MaxInputList choices are present; for example, with a
                            ' limit of 10 and 15 history entries, only the first 10 non-blank ones
                            ' appear.
                            Case Else
                                If lstKeyTitle(Index).lstInput IsNot Nothing Then
                                    For Each strInput As String In lstKeyTitle(Index).lstInput
                                        If strInput.Trim <> "" Then
                                            If dtsWork.Tables(0).Rows.Count >= My.MySettings.Default.MaxInputList Then
                                                Exit For
                                            End If
                                            Dim InputRow As DataRow = dtsWork.Tables(0).Rows.Add
                                            InputRow(0) = strInput
                                        End If
                                    Next
                                End If
                        End Select
                    End If
                    ' Date-type rows fall through the Select with no rows added, so their
                    ' drop-down list is empty.
                    ComboDataSet(Index) = dtsWork
                Next
                ColumnWidthResize()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes every list column except column 0 to fit its content, and ignores any error.
    ''' </summary>
    Private Sub ColumnWidthResize()
        Try
            For Index As Integer = 1 To lstWorkTiff.Columns.Count - 1
                ' In WinForms, a ListView column width of -2 means auto-size to whichever is
                ' wider, the header or the contents.
                lstWorkTiff.Columns(Index).Width = -2
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies grid row Index back into the first selected item's value list and mirrors it into
    ''' that item's visible column.
    ''' </summary>
    Private Sub SetProperty(ByVal Index As Integer)
        Try
            If lstWorkTiff.SelectedItems.Count = 0 Then Exit Sub
            Dim objImage As clsThumbnailImage = CType(lstWorkTiff.SelectedItems(0).Tag, clsThumbnailImage)
            If DataSet.Tables(0).Rows.Count > Index Then
                ' A DBNull cell is stored as an empty string, and any other value is trimmed, so
                ' lstValue never holds Nothing from this path.
                If DataSet.Tables(0).Rows(Index).Item(1) IsNot DBNull.Value Then
                    objImage.lstValue(Index) = DataSet.Tables(0).Rows(Index).Item(1).ToString.Trim
                Else
                    objImage.lstValue(Index) = ""
                End If
            End If
            ' Sub-item 0 is the item's own text, so value Index is shown in sub-item Index + 1;
            ' the check skips items that have fewer columns.
            If lstWorkTiff.SelectedItems(0).SubItems.Count > Index + 1 Then
                lstWorkTiff.SelectedItems(0).SubItems(Index + 1).Text = objImage.lstValue(Index)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Bulk export: every listed file goes to one chosen folder, together with a single CSV that
    ''' lists all of them.
    ''' </summary>
    Private Sub btnEntry_Click(sender As System.Object, e As System.EventArgs) Handles btnEntry.Click
        Try
            ' Each check below exits early, and the Finally block re-enables the button on every
            ' exit path.
            If Not ChkHasp() Then Exit Sub
            lstWorkTiff.Focus()
            SetBtnEnable(btnEntry, False)

            If lstWorkTiff.Items.Count = 0 Then
                MsgBox("登録ファイルがありません。", MsgBoxStyle.Information, Application.ProductName)
                SetBtnEnable(btnEntry, True)
                Exit Sub
            End If

            'タイトル重複してたら終了
            Dim strError As String = ""
            If Not CheckNameDuplic(strError) Then
                MsgBox(strError & vbNewLine & "登録ファイル名を再入力してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            '必須チェック
            If Not CheckZPropNecessary(strError) Then
                MsgBox(strError, MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            ' If the configured output path is empty or missing, the folder dialog is shown, and
            ' the setting is read again afterwards because the dialog may have changed it.
            Dim strPath As String = My.MySettings.Default.OutPath
            If strPath = "" OrElse Not Directory.Exists(strPath) Then
                dlgCooperationPath()
            End If
            strPath = My.MySettings.Default.OutPath
            If strPath = "" OrElse Not Directory.Exists(strPath) Then
                Exit Sub
            End If
            'エントリー処理を実行
            frmOutFolderSelect.ShowDialog()
            ' The selection form leaves strOutSubFolderPath empty to signal that no destination
            ' was chosen.
            If strOutSubFolderPath = "" Then
                Exit Sub
            End If
            ' The chosen destination is kept in strOrg because strOutSubFolderPath is then reused
            ' as the temporary staging folder under the system temp path.
            Dim strOrg As String = strOutSubFolderPath
            strOutSubFolderPath = System.IO.Path.GetTempPath & "\" & Application.ProductName & "\" & "out"
            If Not Directory.Exists(strOutSubFolderPath) Then
                Directory.CreateDirectory(strOutSubFolderPath)
            End If
            Dim Files As List(Of String) = Nothing
            Dim Folders As List(Of String) = Nothing
            strError = ""
            ' ImageEntry fills the staging folder and returns in Files and Folders the paths to
            ' delete afterwards. Cleanup runs only after MoveAllFile succeeds, so on failure the
            ' staged files stay in place.
            If Not ImageEntry(False, Files, Folders, strError) Then
                MsgBox("保存ファイルの一覧生成中にエラーが発生しました。" & vbNewLine & strError, MsgBoxStyle.Critical, Application.ProductName)
                Exit Sub
            End If
            '出力
            If Not MoveAllFile(strOrg, strError) Then
                MsgBox("一括出力中にエラーが発生しました。" & vbNewLine & strError, MsgBoxStyle.Critical, Application.ProductName)
                Exit Sub
            End If

            ' Deletes the intermediate files and folders, then the staging folder, and finally
            ' empties the list.
            For Each strFile In Files
                DeleteFileForce(strFile)
            Next
            For Each strFolder In Folders
                DeleteFolderForce(strFolder)
            Next
            If Directory.Exists(strOutSubFolderPath) Then
                DeleteFolderForce(strOutSubFolderPath)
            End If
            ClearList()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            SetBtnEnable(btnEntry, True)
        End Try
    End Sub


    ''' <summary>
    ''' Per-file export: each listed file goes to the folder chosen in frmOutEach, together with its
    ''' own one-record CSV.
    ''' </summary>
    Private Sub btnOut_Click(sender As System.Object, e As System.EventArgs) Handles btnOut.Click
        Try
            If Not ChkHasp() Then Exit Sub
            lstWorkTiff.Focus()
            SetBtnEnable(btnOut, False)

            If lstWorkTiff.Items.Count = 0 Then
                MsgBox("登録ファイルがありません。", MsgBoxStyle.Information, Application.ProductName)
                SetBtnEnable(btnOut, True)
                Exit Sub
            End If

            'タイトル重複してたら終了
            Dim strError As String = ""
            If Not CheckNameDuplic(strError) Then
                MsgBox(strError & vbNewLine & "登録ファイル名を再入力してください。", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            '必須チェック
            If Not CheckZPropNecessary(strError) Then
                MsgBox(strError, MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
            Dim strPath As String = My.MySettings.Default.OutPath
            If strPath = "" OrElse Not Directory.Exists(strPath) Then
                dlgCooperationPath()
            End If
            strPath = My.MySettings.Default.OutPath
            If strPath = "" OrElse Not Directory.Exists(strPath) Then
                Exit Sub
            End If

            'エントリー処理を実行
            Dim ConvFrm As frmOutEach = New frmOutEach(lblTif.Visible)
            Dim dlgResult As DialogResult = ConvFrm.ShowDialog()
            ConvFrm.Dispose()
            ConvFrm = Nothing
            If dlgResult = DialogResult.Cancel Then Exit Sub

            ' The flow matches the bulk export, except that the destination comes from
            ' strEachSubFolderPath and the files are moved by MoveToCooperationFolder.
            Dim strOrg As String = strEachSubFolderPath
            strOutSubFolderPath = System.IO.Path.GetTempPath & "\" & Application.ProductName & "\" & "out"
            If Not Directory.Exists(strOutSubFolderPath) Then
                Directory.CreateDirectory(strOutSubFolderPath)
            End If
            Dim Files As List(Of String) = Nothing
            Dim Folders As List(Of String) = Nothing
            strError = ""
            If Not ImageEntry(False, Files, Folders, strError) Then
                MsgBox("TIFFファイルの一覧生成中にエラーが発生しました。" & vbNewLine & strError, MsgBoxStyle.Critical, Application.ProductName)
                SetBtnEnable(btnOut, True)
                Exit Sub
            End If
            '出力
            If Not MoveToCooperationFolder(strOrg, strError) Then
                MsgBox("個別出力中にエラーが発生しました。" & vbNewLine & strError, MsgBoxStyle.Critical, Application.ProductName)
                SetBtnEnable(btnOut, True)
                Exit Sub
            End If
            For Each strFile In Files
                DeleteFileForce(strFile)
            Next
            For Each strFolder In Folders
                DeleteFolderForce(strFolder)
            Next
            If Directory.Exists(strOutSubFolderPath) Then
                DeleteFolderForce(strOutSubFolderPath)
            End If
            ClearList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            SetBtnEnable(btnOut, True)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the output-folder settings form modally and disposes it even if showing it throws.
    ''' </summary>
    Private Sub dlgCooperationPath()
        Dim frmFolder As New frmWorkFolder(False)
        Try
            frmFolder.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            frmFolder.Dispose()
            frmFolder = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Quotes a field only when it contains a comma or a double quote, and doubles any embedded
    ''' quotes; for example, a"b,c becomes "a""b,c", while abc is returned unchanged.
    ''' </summary>
    Private Function CsvString(ByVal strWork As String) As String
        If strWork.Contains(",") OrElse strWork.Contains(ControlChars.Quote) Then
            Dim RepStr As String = strWork.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
            Return ControlChars.Quote & RepStr & ControlChars.Quote
        Else
            Return strWork
        End If
    End Function

    ''' <summary>
    ''' Moves every staged file to strSavePath and writes one CSV for all of them. Errors are
    ''' returned in strError. If one item fails, the files already moved stay at the destination,
    ''' the CSV is not written and the list is not cleared.
    ''' </summary>
    Private Function MoveAllFile(ByVal strSavePath As String, ByRef strError As String) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim outCSV As List(Of String) = New List(Of String)
            ' When bolOutPgVersion is set, the first line of the CSV is a fixed program-name line,
            ' placed above the header.
            If bolOutPgVersion Then
                outCSV.Add("ValmeTor Ver2.00")
            End If
            Dim strHeader As String = COOPERATION_DOCNAME
            ' The header starts at key title 1, because value 0 is the document name, which sits
            ' under the fixed first-column label.
            For intCol As Integer = 1 To lstKeyTitle.Count - 1
                strHeader += "," + CsvString(lstKeyTitle(intCol).strTitle)
            Next
            ' The CSV name comes from the OutCsvName setting, and an existing file of that name is
            ' deleted first, so each export replaces it.
            Dim strSaveCsv As String = strSavePath + "\" & My.MySettings.Default.OutCsvName & EXT_CSVFILE
            If File.Exists(strSaveCsv) Then
                DeleteFileForce(strSaveCsv)
            End If
            ' When OutKobetsuSelect is 3, no header row is written, and each data line puts the
            ' document name last instead of first.
            If My.MySettings.Default.OutKobetsuSelect <> 3 Then    'フォルダーCSVのみ　出力しない
                outCSV.Add(strHeader)
            End If
            For Each lstAddedItem As ListViewItem In lstWorkTiff.Items
                Dim objImage As clsThumbnailImage = CType(lstAddedItem.Tag, clsThumbnailImage)
                'エントリーにTiffが必要
                Dim strTiffPath As String = strOutSubFolderPath & "\" & objImage.strFileName
                ' The document name is value 0, or the staged file name without its extension when
                ' value 0 is empty. A typed .tif or .tiff suffix is removed without regard to
                ' case; for example, Scan.TIFF becomes Scan.
                Dim strDocName As String = objImage.lstValue(0)
                If strDocName = "" Then
                    strDocName = System.IO.Path.GetFileNameWithoutExtension(strTiffPath)
                Else
                    Dim UpStr As String = strDocName.ToUpper
                    ' A name ending in .TIFF does not end in .TIF, so the order of the two checks
                    ' cannot cut a .TIFF name short.
                    If UpStr.EndsWith(".TIF") Then
                        strDocName = strDocName.Substring(0, strDocName.Length - ".TIF".Length)
                    ElseIf UpStr.EndsWith(".TIFF") Then
                        strDocName = strDocName.Substring(0, strDocName.Length - ".TIFF".Length)
                    End If
                End If
                Dim strExt As String = ""
                ' When bolPdfConvert is set, the extension is .pdf, on the expectation that
                ' ImageEntry produced PDFs. Otherwise the staged file's own extension is kept.
                If bolPdfConvert Then
                    strExt = ".pdf"
                Else
                    strExt = System.IO.Path.GetExtension(strTiffPath)
                End If

                ' An existing file with the target name is deleted, so File.Move does not fail on
                ' a name clash.
                Dim strDestination As String = strSavePath & "\" & strDocName & strExt
                If File.Exists(strDestination) Then
                    DeleteFileForce(strDestination)
                End If
                ' Example with bolOutExtention set, file 001.tif and values 1 and 2 equal to A,B
                ' and x: the line is 001.tif,"A,B",x here, and "A,B",x,001.tif in mode 3.
                If My.MySettings.Default.OutKobetsuSelect <> 3 Then    'フォルダーCSVのみ　出力しない
                    Dim strBody As String = strDocName
                    If bolOutExtention Then
                        strBody += strExt
                    End If
                    Dim strLine As String = CsvString(strBody)
                    For Index As Integer = 1 To objImage.lstValue.Count - 1
                        If lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                            strLine += "," & CsvString(Now.ToString("yyyy/MM/dd"))
                        Else
                            strLine += "," & CsvString(objImage.lstValue(Index))
                        End If
                    Next
                    outCSV.Add(strLine)
                Else
                    Dim strLine As String = ""
                    For Index As Integer = 1 To objImage.lstValue.Count - 1
                        If lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                            strLine += CsvString(Now.ToString("yyyy/MM/dd")) & ","
                        Else
                            strLine += CsvString(objImage.lstValue(Index)) & ","
                        End If
                    Next
                    Dim strBody As String = strDocName
                    If bolOutExtention Then
                        strBody += strExt
                    End If
                    strLine += CsvString(strBody)
                    outCSV.Add(strLine)
                End If
                ' The CSV is written only after every file has moved, so it is never created for a
                ' batch that stopped partway.
                File.Move(strTiffPath, strDestination)
            Next
            File.WriteAllLines(strSaveCsv, outCSV.ToArray, encOut)
            lstWorkTiff.Items.Clear()
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Moves each staged file to strCooperationPath and writes next to it a CSV of the same base
    ''' name, holding the optional program-name line, the header and one data line.
    ''' </summary>
    Private Function MoveToCooperationFolder(ByVal strCooperationPath As String, ByRef strError As String) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim strHeader As String = COOPERATION_DOCNAME
            For intCol As Integer = 1 To lstKeyTitle.Count - 1
                strHeader += "," + CsvString(lstKeyTitle(intCol).strTitle)
            Next

            For Each lstAddedItem As ListViewItem In lstWorkTiff.Items
                Dim objImage As clsThumbnailImage = CType(lstAddedItem.Tag, clsThumbnailImage)
                'エントリーにTiffが必要
                Dim strTiffPath As String = strOutSubFolderPath & "\" & objImage.strFileName
                Dim strDocName As String = objImage.lstValue(0)
                If strDocName = "" Then
                    strDocName = System.IO.Path.GetFileNameWithoutExtension(strTiffPath)
                Else
                    Dim UpStr As String = strDocName.ToUpper
                    If UpStr.EndsWith(".TIF") Then
                        strDocName = strDocName.Substring(0, strDocName.Length - ".TIF".Length)
                    ElseIf UpStr.EndsWith(".TIFF") Then
                        strDocName = strDocName.Substring(0, strDocName.Length - ".TIFF".Length)
                    End If
                End If
                Dim strExt As String = ""
                If bolPdfConvert Then
                    strExt = ".pdf"
                Else
                    strExt = System.IO.Path.GetExtension(strTiffPath)
                End If

                Dim strDestination As String = strCooperationPath & "\" & strDocName & strExt
                If File.Exists(strDestination) Then
                    DeleteFileForce(strDestination)
                End If

                ' An existing CSV with the same base name is deleted before writing, so it is
                ' replaced rather than appended to.
                Dim strHeaderCsv As String = strCooperationPath & "\" & strDocName & EXT_CSVFILE
                If File.Exists(strHeaderCsv) Then
                    DeleteFileForce(strHeaderCsv)
                End If

                ' Unlike the bulk CSV, the name field here never includes the extension, whatever
                ' bolOutExtention says.
                Dim strLine As String = CsvString(strDocName)
                For Index As Integer = 1 To objImage.lstValue.Count - 1
                    If lstKeyTitle(Index).intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                        strLine += "," & CsvString(Now.ToString("yyyy/MM/dd"))
                    Else
                        strLine += "," & CsvString(objImage.lstValue(Index))
                    End If
                Next
                Dim outCsv As List(Of String) = New List(Of String)
                If bolOutPgVersion Then
                    outCsv.Add("ValmeTor Ver2.00")
                End If
                outCsv.Add(strHeader)
                outCsv.Add(strLine)
                File.WriteAllLines(strHeaderCsv, outCsv.ToArray, encOut)
                ' Each file is moved after its CSV is written, so if the move fails, that item's
                ' CSV already exists.
                File.Move(strTiffPath, strDestination)
            Next
            lstWorkTiff.Items.Clear()
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
