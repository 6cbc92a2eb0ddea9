' Handles the work-file list, registration naming and the PDF preview pane of the frmWorkTiff
' form. The move buttons step the single selected row of lstWorkTiff up or down, and the top and
' bottom buttons repeat that step once a second until the end of the list. The name-pattern button
' checks every row's property values against lstNamePattern first and only then writes the new
' registration names, recording each change in datUndo. CheckNameDuplic then compares the results
' without their TIF extension. The PDF buttons and the thumbnail list share intPdfNowPage, which
' they change before PdfView or PdfDisp redraws.
Imports AxImageKit9Lib
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Threading
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.WinControls
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Current PDF page number, shared by the next/previous buttons and the thumbnail list; the
    ''' buttons change it first and then call PdfView, which reads it.
    ''' </summary>
    Private intPdfNowPage As Integer
    ''' <summary>
    ''' tolActivate_Click opens the activation dialog only while this is False.
    ''' </summary>
    Private bolDongleStatus As Boolean '##2018.11.22 Atalasoft DotImage Document SDK for .NET license


#Region "ファイルを上に移動"
    ''' <summary>
    ''' Selects the row above the current one. It does nothing on an empty list or a multiple
    ''' selection, and with nothing selected it selects the first row. Any exception is swallowed,
    ''' so a failed click leaves the selection as it was.
    ''' </summary>
    Private Sub tolFileUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolFileUp.Click
        Dim intIndex As Integer
        Try
            lstWorkTiff.Focus()
            If lstWorkTiff.Items.Count = 0 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count > 1 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count = 0 Then
                lstWorkTiff.Items(0).Selected = True
                Exit Sub
            End If

            ' Example: selected index 3 gives 2; index 0 gives -1, which the clamp below turns
            ' back into 0, so the first row stays selected.
            intIndex = lstWorkTiff.SelectedItems(0).Index - 1
            ' Deselecting first keeps exactly one row selected, which the Count > 1 guard on the
            ' next click relies on.
            lstWorkTiff.SelectedItems(0).Selected = False
            If intIndex < 0 Then intIndex = 0
            lstWorkTiff.Items(intIndex).Selected = True
            grdWord.Focus()
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "ファイルを下に移動"
    ''' <summary>
    ''' Mirror of tolFileUp_Click: steps the single selection down one row, and with nothing
    ''' selected it selects the last row.
    ''' </summary>
    Private Sub tolFileDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolFileDown.Click
        Dim intIndex As Integer
        Try
            lstWorkTiff.Focus()
            If lstWorkTiff.Items.Count = 0 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count > 1 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count = 0 Then
                lstWorkTiff.Items(lstWorkTiff.Items.Count - 1).Selected = True
                Exit Sub
            End If

            intIndex = lstWorkTiff.SelectedItems(0).Index + 1
            lstWorkTiff.SelectedItems(0).Selected = False
            ' Example with 5 rows: index 4 gives 5, which is clamped to 4, so the last row stays
            ' selected.
            If intIndex > lstWorkTiff.Items.Count - 1 Then intIndex = lstWorkTiff.Items.Count - 1
            lstWorkTiff.Items(intIndex).Selected = True
            grdWord.Focus()
        Catch ex As Exception
        End Try

    End Sub
#End Region
#Region "イメージスキャナー"
    ''' <summary>
    ''' Prepares the ImageKit scan object for this window and then opens its scanner selection. The
    ''' Finally block restores the cursor even when either call throws.
    ''' </summary>
    Private Sub tolSelectScaner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolSelectScaner.Click
        Try
            lstWorkTiff.Focus()
            Me.Cursor = Cursors.WaitCursor
            Dim BoolScan As Boolean
            ' 動作の初期化を行います。
            BoolScan = AxIK9.Scan.Initialize(Me.Handle.ToInt32, 1, 0, "", "", "", "")
            ' デフォルト・スキャナーを選択します
            BoolScan = AxIK9.Scan.Select()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
#End Region
#Region "登録ファイル名の生成"
    ''' <summary>
    ''' Regenerates registration names from the configured pattern after ChkHasp passes and the user
    ''' confirms; the question defaults to No via vbDefaultButton2.
    ''' </summary>
    Private Sub tolNamePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolNamePattern.Click
        Dim strError As String
        Try
            If ChkHasp() = False Then
                Exit Sub
            End If

            lstWorkTiff.Focus()
            If MsgBox("登録名称生成パターンにより登録名を更新します。よろしいですか？", vbQuestion + vbYesNo + vbDefaultButton2, Application.ProductName) = MsgBoxResult.No Then Exit Sub
            If SetNameFromProperty() = False Then
                Exit Sub
            End If

            'When a thumbnail image was extracted from a pdf file,its name was made from current date and a thumbnail's sequence number.
            'So there was possibility that its name was same with other files' name imported later.
            strError = ""
            ' A duplicate does not roll back the new names; the message only tells the user that
            ' the undo button can restore them from datUndo.
            If CheckNameDuplic(strError) = False Then
                MsgBox(strError + vbCrLf + "登録ファイル名の更新を取り消す場合は、「登録ファイル名を元に戻す」ボタンをクリックしてください。", MsgBoxStyle.Information, Application.ProductName)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
    ''' <summary>
    ''' Builds every row's registration name from lstNamePattern in three passes: check that the
    ''' pattern has a property or a serial entry, check every row's property values, then compose
    ''' and write the names. Because validation finishes before any write, a single bad value leaves
    ''' all names untouched. Returns False on any refusal or exception.
    ''' </summary>
    Private Function SetNameFromProperty() As Boolean
        Dim i, j, k As Integer
        Dim dPropInt As Dictionary(Of String, Integer)
        Dim dNameSerialCount As Dictionary(Of String, Integer)
        Dim intZeroCount As Integer
        Dim strSerialCountFormat As String
        Dim thmb As clsThumbnailImage
        Dim strTitle As String
        Dim strFileName As String
        Dim strText As String

        Dim strPropValue As String
        Dim strError As String

        Dim bolNamePatternExist As Boolean
        Try
            bolNamePatternExist = False
            For Each objNamePattern As clsNamePattern In lstNamePattern
                If objNamePattern.intType = clsNamePattern.numType.AutoNumber OrElse objNamePattern.intType = clsNamePattern.numType.SelectedProperty Then
                    bolNamePatternExist = True
                    Exit For
                End If
            Next
            If bolNamePatternExist = False Then
                MsgBox("登録ファイル名のパターンを設定してください。" + vbCrLf + "属性項目、または連番の指定が少なくとも一つ必要です。", MsgBoxStyle.Information, Application.ProductName)
                Return False
            End If

            ' Maps each key title to its index in lstKeyTitle, starting at 1 because index 0 holds
            ' the registration name. If two titles repeat, the first one wins. A pattern property
            ' missing from this map makes the later lookup throw, which ends in the Catch block.
            dPropInt = New Dictionary(Of String, Integer)               'ビューのキー名称（KEY)と位置番号のコレクション（クイックソート）
            For i = 1 To lstKeyTitle.Count - 1
                If dPropInt.ContainsKey(lstKeyTitle(i).strTitle) = False Then
                    dPropInt.Add(lstKeyTitle(i).strTitle, i)
                End If

            Next
            ' Only the first AutoNumber entry sets the digit width, and every serial in the
            ' pattern uses that width.
            intZeroCount = 0
            For Each objNamePattern As clsNamePattern In lstNamePattern
                If objNamePattern.intType = clsNamePattern.numType.AutoNumber Then
                    intZeroCount = objNamePattern.intNumberLength
                    Exit For
                End If
            Next

            ' Validation pass only; nothing is written here.
            For i = 0 To lstWorkTiff.Items.Count - 1
                thmb = DirectCast(lstWorkTiff.Items(i).Tag, clsThumbnailImage)
                For Each objNamePattern As clsNamePattern In lstNamePattern
                    If objNamePattern.intType = clsNamePattern.numType.SelectedProperty Then
                        j = dPropInt(objNamePattern.strProperty)
                        strPropValue = thmb.lstValue(j)
                        ' A TYPE_TODAY property is filled with the current date when the name is
                        ' built, so its stored value may be empty.
                        If lstKeyTitle(j).intType <> clsKeyTitle.numDataType.TYPE_TODAY Then         '属性項目 「本日」はチェックしない。
                            If strPropValue = "" Then
                                MsgBox("ファイル[" + thmb.strFileName + "]、属性項目[" + objNamePattern.strProperty + "]が未入力です。" + vbCrLf +
                                      "属性内容を入力してください。", MsgBoxStyle.Information, Application.ProductName)
                                Return False
                            Else
                                strError = ""
                                If CheckFileName(strPropValue, "ファイル名", strError) = False Then
                                    MsgBox("ファイル[" + thmb.strFileName + "]、属性項目[" + objNamePattern.strProperty + "]" +
                                           "にファイル名に使用できない文字が使用されています。属性内容を再入力してください。" + vbCrLf + vbCrLf + strError, MsgBoxStyle.Information, Application.ProductName)
                                    Return False
                                End If
                            End If
                        End If
                    End If
                Next

            Next

            dNameSerialCount = New Dictionary(Of String, Integer)
            ' Produces a string of intZeroCount zeros to use as the number format, e.g. length 3
            ' gives "000", so 7 becomes "007". With length 0 the format is empty and the number
            ' prints without padding.
            strSerialCountFormat = Space(intZeroCount).Replace(Space(1), "0")

            ' Clears the undo list, so only this run's renames can be reverted.
            datUndo.ClearDocNameList()
            For k = 0 To lstWorkTiff.Items.Count - 1                                    'ファイル毎の繰り返し
                thmb = DirectCast(lstWorkTiff.Items(k).Tag, clsThumbnailImage)
                strText = ""
                For Each objNamePattern As clsNamePattern In lstNamePattern
                    Select Case objNamePattern.intType
                        Case clsNamePattern.numType.SelectedProperty
                            j = dPropInt(objNamePattern.strProperty)
                            If lstKeyTitle(j).intType = clsKeyTitle.numDataType.TYPE_TODAY Then
                                ' Date as eight digits, year then month then day, taken at the
                                ' moment each row is built.
                                strText += Now.ToString("yyyyMMdd")
                            Else
                                strText += thmb.lstValue(j)
                            End If
                        Case clsNamePattern.numType.AutoNumber
                            ' The counter is keyed by the text composed so far, so numbering
                            ' restarts for each distinct prefix. Example: pattern Client, "_",
                            ' AutoNumber(3) over rows with Client A, A, B gives A_001, A_002,
                            ' B_001.
                            If dNameSerialCount.ContainsKey(strText) = False Then dNameSerialCount.Add(strText, 0)
                            dNameSerialCount(strText) += 1
                            strText += dNameSerialCount(strText).ToString(strSerialCountFormat)
                        Case clsNamePattern.numType.Separater
                            strText += objNamePattern.strSeparater
                    End Select
                Next

                ' Old file and registration names are read before they are overwritten, so the
                ' undo record holds the before and after values.
                strFileName = lstWorkTiff.Items(k).SubItems(0).Text
                strTitle = lstWorkTiff.Items(k).SubItems(1).Text
                ' lstValue(0) holds the registration name, and column 1 of the list shows it; both
                ' are kept equal.
                thmb.lstValue(0) = strText
                lstWorkTiff.Items(k).SubItems(1).Text = strText
                ' For the selected row, the name is also written into the first row of DataSet
                ' table 0, so the displayed property data matches the list.
                If lstWorkTiff.Items(k).Selected = True Then
                    DataSet.Tables(0).Rows(0).Item(1) = thmb.lstValue(0)
                End If

                datUndo.AddDocNameList(strFileName, strTitle, strText)  '登録ファイル名の変更を記録
                tolUndoName.Enabled = True

            Next k
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns False with a message naming the first row whose name repeats an earlier one. Rows
    ''' with an empty registration name are compared by file name instead. Extensions are stripped
    ''' case-insensitively, but the comparison itself is case-sensitive. Example: file "a.tif" with
    ''' no registration name clashes with another row named "a".
    ''' </summary>
    Private Function CheckNameDuplic(ByRef strError As String) As Boolean
        Dim i As Integer
        Dim lstNames As List(Of String)
        Dim strFileName As String
        Dim strRegName As String
        Dim strSet As String
        Dim strSetNonExt As String
        Try
            lstNames = New List(Of String)
            For i = 0 To lstWorkTiff.Items.Count - 1
                strFileName = lstWorkTiff.Items(i).SubItems(0).Text
                strRegName = lstWorkTiff.Items(i).SubItems(1).Text
                If strRegName = "" Then
                    strSet = NameWithoutExtention(strFileName)
                    If lstNames.Contains(strSet) Then
                        strError = "ファイル[" + strFileName + "]の登録ファイル名が重複しています。"
                        Return False
                    End If
                    lstNames.Add(strSet)
                Else
                    strSetNonExt = NameWithoutExtention(strRegName)
                    If lstNames.Contains(strSetNonExt) Then
                        strError = "ファイル[" + strFileName + "]の登録ファイル名が重複しています。"
                        Return False
                    End If
                    lstNames.Add(strSetNonExt)
                End If

            Next
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gathers the indexes of required key titles, including index 0, then fails on the first row,
    ''' in list order, that leaves one of them empty. Returns True at once when no title is
    ''' required.
    ''' </summary>
    Private Function CheckZPropNecessary(ByRef strError As String) As Boolean
        Dim intLst As List(Of Integer)
        Dim i, j, k As Integer
        Dim objThumb As clsThumbnailImage

        Try
            intLst = New List(Of Integer)
            For i = 0 To lstKeyTitle.Count - 1
                If lstKeyTitle(i).bolNecessary = True Then
                    intLst.Add(i)
                End If
            Next
            If intLst.Count = 0 Then Return True

            For k = 0 To lstWorkTiff.Items.Count - 1
                objThumb = DirectCast(lstWorkTiff.Items(k).Tag, clsThumbnailImage)

                For Each j In intLst
                    If objThumb.lstValue(j) = "" Then
                        strError = lstWorkTiff.Items(k).Text + " の属性[" + lstKeyTitle(j).strTitle + "]は必須項目です。入力してください。"
                        Return False
                    End If
                Next

            Next

            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Strips a trailing .TIF or .TIFF in any letter case, e.g. "Scan01.Tiff" gives "Scan01"; other
    ''' extensions are returned unchanged. Testing .TIF first is harmless because a name ending in
    ''' ".TIFF" does not end in ".TIF".
    ''' </summary>
    Private Function NameWithoutExtention(ByVal strName As String) As String    '拡張子を除いた名前を返す
        Dim strExt As String
        strExt = strName.ToUpper
        If strExt.EndsWith(".TIF") = True Then
            strName = strName.Substring(0, strName.Length - ".TIF".Length) '拡張子を除いたファイル名
        ElseIf strExt.EndsWith(".TIFF") = True Then
            strName = strName.Substring(0, strName.Length - ".TIFF".Length) 'TIFF拡張子を除いたファイル名
        End If
        Return strName
    End Function
    ''' <summary>
    ''' Enables or disables the property grid and its two buttons together.
    ''' </summary>
    Private Sub grdPropertyEnable(ByVal bolEnable As Boolean)
        Try
            grdWord.Enabled = bolEnable
            btnPropertyAllFile.Enabled = bolEnable
            btnOpenList.Enabled = bolEnable
        Catch ex As Exception
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Shows the work-folder dialog modally, then applies the saved output-folder mode. Mode 1
    ''' shows Entry, mode 2 shows Out, and any other value shows Entry and hides both CSV index
    ''' buttons. The mode is read after the dialog closes, so a change made in it takes effect at
    ''' once.
    ''' </summary>
    Private Sub tolWorkFolderPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolWorkFolderPath.Click
        Dim frmWF As frmWorkFolder
        Try
            frmWF = New frmWorkFolder(False)      'frmWorkFolder.Show()で開いた場合は、底のAppは終了しない。
            frmWF.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frmWF.Dispose()
            frmWF = Nothing

            Select Case My.Settings.OutKobetsuSelect        '出力フォルダの個別（1)共通(2)未設定(3)
                Case 1
                    btnOut.Visible = False
                    btnEntry.Visible = True
                    tolGetCsvList.Visible = True    'IndexList
                    tolGetCsvOne.Visible = True     'Index
                Case 2
                    btnOut.Visible = True
                    btnEntry.Visible = False
                    tolGetCsvList.Visible = True    'IndexList
                    tolGetCsvOne.Visible = True     'Index
                Case Else
                    btnOut.Visible = False
                    btnEntry.Visible = True
                    tolGetCsvList.Visible = False   'IndexList
                    tolGetCsvOne.Visible = False    'Index
            End Select
        Catch ex As Exception
        End Try

    End Sub
#Region "最上部へ移動"

    ''' <summary>
    ''' Moves the selection up one row per second until it reaches the first row. Same guards as
    ''' tolFileUp_Click. Example: from index 3 it visits 2, 1 and 0, waiting about two seconds in
    ''' total.
    ''' </summary>
    Private Sub tolUpUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolUpUp.Click
        Dim intIndex As Integer
        Try
            lstWorkTiff.Focus()
            If lstWorkTiff.Items.Count = 0 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count > 1 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count = 0 Then
                lstWorkTiff.Items(0).Selected = True
                Exit Sub
            End If
            ' Tag "Do" marks the loop as running; the loop stops when it finds Tag empty, so code
            ' that clears Tag during DoEvents can end it early.
            tolUpUp.Tag = "Do"
            Do
                intIndex = lstWorkTiff.SelectedItems(0).Index - 1
                lstWorkTiff.SelectedItems(0).Selected = False
                If intIndex < 0 Then intIndex = 0
                lstWorkTiff.Items(intIndex).Selected = True
                lstWorkTiff.Items(intIndex).Focused = True
                ' Lets the list repaint and queued clicks run before the one-second Sleep, which
                ' otherwise blocks the UI thread.
                Application.DoEvents()
                If intIndex = 0 Then
                    Exit Do
                End If
                Thread.Sleep(1000)
                If tolUpUp.Tag = "" Then
                    Exit Do
                End If
            Loop

        Catch ex As Exception
        Finally
            ' Always reset, so the next click starts with a clean flag even after an exception.
            tolUpUp.Tag = ""
        End Try

    End Sub
#End Region
#Region "最下部へ移動"
    ''' <summary>
    ''' Mirror of tolUpUp_Click, stepping down once a second until the last row, with
    ''' tolDownDown.Tag as its run flag.
    ''' </summary>
    Private Sub tolDownDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolDownDown.Click
        Dim intIndex As Integer
        Try
            lstWorkTiff.Focus()
            If lstWorkTiff.Items.Count = 0 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count > 1 Then Exit Sub
            If lstWorkTiff.SelectedItems.Count = 0 Then
                lstWorkTiff.Items(lstWorkTiff.Items.Count - 1).Selected = True
                Exit Sub
            End If
            tolDownDown.Tag = "Do"
            Do
                intIndex = lstWorkTiff.SelectedItems(0).Index + 1
                lstWorkTiff.SelectedItems(0).Selected = False
                If intIndex > lstWorkTiff.Items.Count - 1 Then intIndex = lstWorkTiff.Items.Count - 1
                lstWorkTiff.Items(intIndex).Selected = True
                lstWorkTiff.Items(intIndex).Focused = True
                Application.DoEvents()
                If intIndex = lstWorkTiff.Items.Count - 1 Then
                    Exit Do
                End If
                Thread.Sleep(1000)
                If tolDownDown.Tag = "" Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception
        Finally
            tolDownDown.Tag = ""
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the property list window without starting the CSV action.
    ''' </summary>
    Private Sub btnOpenList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenList.Click
        Try
            OpenListForm(False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the property list window and then runs its CSV button.
    ''' </summary>
    Private Sub tolGetCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolGetCsv.Click
        Try
            OpenListForm(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the list window while it is visible and creates a new one when there is none or it is
    ''' hidden. AddOwnedForm keeps it above this form and closes and minimizes it with this form.
    ''' numListView_Back records numListView at the moment the window opens.
    ''' </summary>
    Private Sub OpenListForm(ByVal bolCsvClick As Boolean)
        Try
            If ChkHasp() = False Then Exit Sub

            If frmPropList Is Nothing OrElse frmPropList.Visible = False Then
                frmPropList = New frmList(Me)
                AddOwnedForm(frmPropList)
                numListView_Back = numListView
                frmPropList.Show()
            End If
            If bolCsvClick Then
                ' Runs even when the window was already open, so the CSV button always fires.
                frmPropList.btnCsv.PerformClick()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
#Region "作業ファイルリスト表示"
    ''' <summary>
    ''' Rebuilds the property columns of lstWorkTiff. Columns 0 and 1 (file and registration name)
    ''' stay, and with bolPropertyView each key title from index 1 on becomes a column, marked ※
    ''' when required. Returns False on any exception.
    ''' </summary>
    Public Function lstWorkTiffProperty(ByVal bolPropertyView As Boolean) As Boolean           '処理開始時：作業ファイルリスト表示
        Dim i As Integer
        Try
            ' Removes from the end so the remaining indexes stay valid while deleting.
            For i = lstWorkTiff.Columns.Count - 1 To 2 Step -1
                lstWorkTiff.Columns.RemoveAt(i)
            Next
            If bolPropertyView = True Then
                Dim columnHeader1 As System.Windows.Forms.ColumnHeader
                Dim strName As String
                For i = 1 To lstKeyTitle.Count - 1  'i = 1 :  登録タイトルを外す。
                    strName = ""
                    If lstKeyTitle(i).bolNecessary = True Then
                        strName = lstKeyTitle(i).strTitle + "※"
                    Else
                        strName = lstKeyTitle(i).strTitle
                    End If
                    columnHeader1 = lstWorkTiff.Columns.Add(strName)
                    columnHeader1.Width = -2
                Next

                For Each objItem As ListViewItem In lstWorkTiff.Items
                    Dim objThumb As clsThumbnailImage
                    objThumb = DirectCast(objItem.Tag, clsThumbnailImage)
                    For j As Integer = 2 To lstWorkTiff.Columns.Count - 1
                        ' Older rows may have fewer sub-items than the new columns need, so blanks
                        ' are added first.
                        If objItem.SubItems.Count < j + 1 Then objItem.SubItems.Add("")
                        ' Column j shows key title j-1, because column 1 already shows title 0;
                        ' e.g. column 2 shows lstValue(1).
                        objItem.SubItems(j).Text = objThumb.lstValue(j - 1).ToString
                    Next

                Next

                For i = 2 To lstKeyTitle.Count - 1
                    lstWorkTiff.Columns(i).Width = -2
                Next
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unchecks rotation and then opens the noise-removal dialog modally, passing this form to it;
    ''' the dialog is disposed when it closes.
    ''' </summary>
    Private Sub btnNoiseClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoiseClear.Click
        Try
            chkRotation.Checked = False
            Dim frm As New frmRemoveNoise(Me)
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub


    ''' <summary>
    ''' 有効化ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tolActivate_Click(sender As Object, e As EventArgs) Handles tolActivate.Click
        '▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼
        '##2018.11.22 Atalasoft DotImage Document SDK for .NET license
        If bolDongleStatus = False Then
            ' Opens the activation dialog modally, and only while bolDongleStatus is False.
            frmActivate.ShowDialog()
        End If
        '▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲▲
    End Sub

    ''' <summary>
    ''' Redraws the PDF view whenever the tab changes, using the current intPdfNowPage.
    ''' </summary>
    Private Sub tabPdf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPdf.SelectedIndexChanged
        Try
            PdfView()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub

    ''' <summary>
    ''' PDFビューアの「次のページに移動」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPdfNextPage_Click(sender As Object, e As EventArgs) Handles btnPdfNextPage.Click
        Try
            ' The page number changes before PdfView runs, so PdfView sees the new value.
            intPdfNowPage = intPdfNowPage + 1
            PdfView()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' PDFビューアの「前のページに移動」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPdfPreviousPage_Click(sender As Object, e As EventArgs) Handles btnPdfPreviousPage.Click
        Try
            ' The page number changes before PdfView runs, so PdfView sees the new value.
            intPdfNowPage = intPdfNowPage - 1
            PdfView()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' PDFビュー上のサムネイル選択変更処理（サムネイル上で選択されたページ数を変数化し、表示も変更する)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pdfThumbnail_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pdfThumbnail.SelectedIndexChanged
        Try
            If pdfThumbnail.SelectedItems.Count = 0 Then Exit Sub
            ' The thumbnail caption is converted to an Integer page number; a non-numeric caption
            ' throws and is shown in the message box. Only the number is stored here, and this
            ' handler does not call PdfView.
            intPdfNowPage = pdfThumbnail.SelectedItems(0).Text
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub

    ''' <summary>
    ''' PDFビューアの「+」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click
        Try
            ' PdfDisp gets 1 from the "+" button and -1 from the "-" button.
            PdfDisp(1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' PDFビュー上の「-」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZoomout_Click(sender As Object, e As EventArgs) Handles btnZoomout.Click
        Try
            PdfDisp(-1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    Private Sub btnPdfViewFit_Click(sender As Object, e As EventArgs) Handles btnPdfViewFit.Click
        ' The fit button passes 1 to PdfFit and the all-fit button passes 0.
        PdfFit(1)
    End Sub

    Private Sub btnAllFit_Click(sender As Object, e As EventArgs) Handles btnAllFit.Click
        PdfFit(0)
    End Sub

    Private Sub optPdfSelect_CheckedChanged(sender As Object, e As EventArgs) Handles optPdfSelect.CheckedChanged
        Try
            ' Runs on both check and uncheck, so the viewer switches to the selection tool either
            ' way. A failure only writes the method name to the debug output.
            pdfViewer.MouseTool = MouseToolType.Selection
        Catch ex As Exception
            Debug.Print("Exception - " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub


#End Region
End Class
