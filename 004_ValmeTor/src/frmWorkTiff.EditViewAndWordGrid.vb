' Drives the image pane and the keyword-entry grid of the TIFF work form. Ticking chkRotation
' starts a two-click deskew mode, and the Ik9Edit mouse-down and mouse-up handlers turn the two
' clicked points into a rotation angle. The view-mode, zoom and anchor controls write the shared
' fields intViewOption, intZoomValue and intZoomOption, then redraw through ViewTiffImage; slider
' and spinner changes redraw later, on a TimerIKEdit tick. Grid rows line up by index with
' lstKeyTitle and ComboDataSet. Entering edit mode sets cmbWord up for the row, BeforeCellUpdate
' checks the byte length and rebuilds the row's input history, and AfterCellUpdate hands the row
' to SetProperty.
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row indexes in this list skip the input-history rebuild in grdWord_BeforeCellUpdate; every
    ''' other combo row gets its history rebuilt.
    ''' </summary>
    Private lstYesNoIndex As List(Of Integer)
    ''' <summary>
    ''' Holds Ik9Edit's RectDraw and MouseDragImage values from before deskew mode, so unticking
    ''' chkRotation can put them back.
    ''' </summary>
    Private bolDeskewRectDraw As Boolean
    Private bolDeskewMouseDragImage As Boolean
    ''' <summary>
    ''' Deskew click state: 0 waits for the first point, 1 waits for the second, and 2 means both
    ''' are captured and the next mouse-up rotates.
    ''' </summary>
    Private intDeskewStart As Integer
    ''' <summary>
    ''' Image coordinates of the first deskew click.
    ''' </summary>
    Private intDeskewX As Integer
    Private intDeskewY As Integer
    ''' <summary>
    ''' Offset from the first click to the second (second minus first); it becomes the slope that
    ''' gives the deskew angle.
    ''' </summary>
    Private intDeskewWidth As Integer
    Private intDeskewHeight As Integer
    ''' <summary>
    ''' One DataSet per grid row, indexed by row index, holding the candidate values in column 0 of
    ''' table 0; cmbWord binds to the row's entry when that row enters edit mode.
    ''' </summary>
    Private ComboDataSet() As System.Data.DataSet
    ''' <summary>
    ''' Row index and lstKeyTitle entry captured in grdWord_BeforeEnterEditMode for the cell now
    ''' being edited.
    ''' </summary>
    Private intNowRow As Integer
    Private datEditTitle As clsKeyTitle

    ''' <summary>
    ''' Serves as a schema template: BeforeCellUpdate clones it to get an empty table with the right
    ''' columns for a rebuilt history.
    ''' </summary>
    Friend WithEvents DataSetCombo As System.Data.DataSet
    Friend WithEvents chkPan As System.Windows.Forms.CheckBox
    Friend WithEvents optFocusPoint As System.Windows.Forms.RadioButton

    Private Sub chkRotation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRotation.CheckedChanged
        Try
            ' Range selection and image dragging are turned off while deskew is on, so the two
            ' clicks only mark points; unticking restores the saved values and hides the marker.
            If chkRotation.Checked() Then
                '斜め補正モードON
                bolDeskewRectDraw = Ik9Edit.RectDraw
                bolDeskewMouseDragImage = Ik9Edit.MouseDragImage
                Ik9Edit.RectDraw = False        '選択範囲指定不可
                Ik9Edit.MouseDragImage = False  '選択範囲指定不可

                lblRotationMsg.Text = "[斜め補正]基準になる水平線の最初の点をクリックしてください"
                lblRotationMsg.Visible = True

                intDeskewX = 0
                intDeskewY = 0
            Else
                Ik9Edit.RectDraw = bolDeskewRectDraw             '選択範囲指定を元に戻す
                Ik9Edit.MouseDragImage = bolDeskewMouseDragImage '選択範囲指定を元に戻す

                lblRotationMsg.Visible = False
                picP1.Visible = False
            End If
            ' Resetting in both branches means each new deskew mode starts again at the first
            ' point, and aborting mid-way drops a half-captured pair.
            intDeskewStart = 0

        Catch ex As Exception
            '何もしない

        End Try
    End Sub

    ''' <summary>
    ''' Skipped while Ik9Edit.Tag holds any text. Otherwise it saves the midpoint of the displayed
    ''' area as a fraction of the image size, cut to four decimals by Fix. Example: left 100, right
    ''' 1100, width 3000 gives 1201/6000 = 0.20017, stored as 0.2001.
    ''' </summary>
    Private Sub Ik9Edit_EndDispImage(ByVal sender As System.Object, ByVal e As AxImageKit9Lib._IImageKitEvents_EndDispImageEvent) Handles Ik9Edit.EndDispImage
        Try
            '表示クリアは行わない
            If Ik9Edit.Tag <> "" Then Exit Sub

            '入力欄の初期サイズ(イメージファイルの中心座標を記録する)
            My.Settings.IK9CenterX = Fix((e.right + e.left + 1) / (2 * Ik9Edit.ImageWidth) * 10000) / 10000
            My.Settings.IK9CenterY = Fix((e.top + e.bottom + 1) / (2 * Ik9Edit.ImageHeight) * 10000) / 10000

        Catch ex As Exception
            '何もしない

        End Try
    End Sub

    ''' <summary>
    ''' The first click saves its point and moves the marker. A second click counts only if its x
    ''' differs from the first, which keeps intDeskewWidth non-zero for the division on mouse-up.
    ''' Example: clicks at (100,200) and (600,250) give width 500 and height 50.
    ''' </summary>
    Private Sub Ik9Edit_MouseDownImage(ByVal sender As System.Object, ByVal e As AxImageKit9Lib._IImageKitEvents_MouseDownImageEvent) Handles Ik9Edit.MouseDownImage
        Try
            If chkRotation.Checked() AndAlso intDeskewStart = 0 Then
                '１点目座標を保存
                intDeskewX = e.x
                intDeskewY = e.y
                lblRotationMsg.Text = "[斜め補正]基準になる水平線の２点目をクリックしてください"
                intDeskewStart = 1

                '画像にマウスカーソル表示
                Dim pntMouse As Point = Me.PointToClient(System.Windows.Forms.Control.MousePosition)
                picP1.Location = New System.Drawing.Point(pntMouse.X - (picP1.Width / 2), pntMouse.Y - (picP1.Height / 2))
                picP1.Visible = True

            ElseIf chkRotation.Checked() AndAlso intDeskewStart = 1 AndAlso e.x <> intDeskewX Then
                '２点目座標を保存
                intDeskewWidth = e.x - intDeskewX
                intDeskewHeight = e.y - intDeskewY
                intDeskewStart = 2
            End If

        Catch ex As Exception
            '何もしない

        End Try
    End Sub

    ''' <summary>
    ''' Acts only once both points exist. The degree angle is atan(height/width)*180/3.1416; width
    ''' 500 and height 50 give about 5.71, and a second point higher than the first gives a negative
    ''' angle.
    ''' </summary>
    Private Sub Ik9Edit_MouseUpImage(ByVal sender As System.Object, ByVal e As AxImageKit9Lib._IImageKitEvents_MouseUpImageEvent) Handles Ik9Edit.MouseUpImage
        '斜め傾き補正
        If intDeskewStart = 2 Then
            Dim dblDeskewAngle As Double = Math.Atan(intDeskewHeight / intDeskewWidth) * 180.0 / 3.1416
            Call Rotation(Me, dblDeskewAngle, True, True)
            ' Unticking fires chkRotation_CheckedChanged, which restores the drag and selection
            ' settings and hides the marker.
            chkRotation.Checked = False
            intDeskewStart = 0
        End If
    End Sub

    ''' <summary>
    ''' Shows the previous page; errors are swallowed and the cursor is reset in Finally.
    ''' </summary>
    Private Sub btnBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBefore.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ViewTiffImage(Me, 0, 0, numViewMode.BeforePage)

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' Shows the next page, the mirror of btnBefore_Click.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ViewTiffImage(Me, 0, 0, numViewMode.NextPage)

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four view-mode buttons, so it fires for the button being unchecked as
    ''' well as the one being checked. The focus-anchor group is disabled only in fit-to-screen
    ''' mode.
    ''' </summary>
    Private Sub optView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optViewZoom.CheckedChanged, optViewWidth.CheckedChanged, optViewFit.CheckedChanged, optViewHeight.CheckedChanged
        Try
            Dim intSelViewOption As numViewOption

            Me.Cursor = Cursors.WaitCursor

            intSelViewOption = numViewOption.None
            If optViewFit.Checked Then
                '画面フィット
                intSelViewOption = numViewOption.ViewFit
                grpViewFocus.Enabled = False
            ElseIf optViewHeight.Checked Then
                '高さフィット
                intSelViewOption = numViewOption.ViewHeight
                grpViewFocus.Enabled = True
            ElseIf optViewWidth.Checked Then
                '幅フィット
                intSelViewOption = numViewOption.ViewWidth
                grpViewFocus.Enabled = True
            Else
                '倍率指定
                intSelViewOption = numViewOption.ViewZoom
                grpViewFocus.Enabled = True
            End If

            ' This chkPan setting is final only when the mode is unchanged and the method exits
            ' below; after a real change, the zoom block decides it.
            If optViewFit.Checked Then
                chkPan.Enabled = False
            Else
                chkPan.Enabled = True
            End If

            ' The early exit stops a redraw when the mode did not change, such as during the
            ' uncheck half of a switch; Finally still restores the cursor.
            If intViewOption = intSelViewOption Then Exit Sub
            intViewOption = intSelViewOption

            ' The zoom slider, spinner and their labels are shown and usable only in ViewZoom
            ' mode; chkPan is enabled only there.
            If intSelViewOption = numViewOption.ViewZoom Then
                '倍率指定
                barZoom.Enabled = True
                numZoom.Enabled = True
                barZoom.Visible = True
                numZoom.Visible = True
                lblZoom.Visible = True
                lblZoom2.Visible = True
                grpViewOption.Enabled = True
                chkPan.Enabled = Not (optViewFit.Checked)
            Else
                barZoom.Enabled = False
                numZoom.Enabled = False
                barZoom.Visible = False
                numZoom.Visible = False
                lblZoom.Visible = False
                lblZoom2.Visible = False
                grpViewOption.Enabled = False
                chkPan.Enabled = False
            End If
            grpViewOption.Refresh()

            ' Redraws the current page with the newly chosen view mode.
            ViewTiffImage(Me, 0, 0, numViewMode.Refresh)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Copies the slider value into numZoom, which fires numZoom_ValueChanged. That handler updates
    ''' intZoomValue and starts the timer first, so the comparison here then finds no change and the
    ''' redraw is scheduled only once. NumericUpDown throws if the value is outside its range, and
    ''' that error is shown in a message box.
    ''' </summary>
    Private Sub barZoom_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles barZoom.Leave
        Try
            numZoom.Value = barZoom.Value

            If intZoomValue <> barZoom.Value Then
                Me.Cursor = Cursors.WaitCursor
                intZoomValue = barZoom.Value
                TimerIKEdit.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    ''' <summary>
    ''' Same sync-and-schedule steps as barZoom_Leave, run when the mouse is released on the slider.
    ''' </summary>
    Private Sub barZoom_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles barZoom.MouseUp
        Try
            numZoom.Value = barZoom.Value

            If intZoomValue <> barZoom.Value Then
                Me.Cursor = Cursors.WaitCursor
                intZoomValue = barZoom.Value
                TimerIKEdit.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    ''' <summary>
    ''' Same sync-and-schedule steps, run on each slider step; the timer gathers quick moves into
    ''' one redraw.
    ''' </summary>
    Private Sub barZoom_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles barZoom.Scroll
        Try
            numZoom.Value = barZoom.Value

            If intZoomValue <> barZoom.Value Then
                Me.Cursor = Cursors.WaitCursor
                intZoomValue = barZoom.Value
                TimerIKEdit.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the spinner into the slider. A redraw is scheduled only when the value differs from
    ''' intZoomValue, and the wait cursor set here stays until the timer tick's Finally.
    ''' </summary>
    Private Sub numZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numZoom.ValueChanged
        Try
            barZoom.Value = numZoom.Value

            If intZoomValue <> numZoom.Value Then
                Me.Cursor = Cursors.WaitCursor
                intZoomValue = numZoom.Value
                TimerIKEdit.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes it one-shot, so each scheduled zoom change leads to a single
    ''' refresh.
    ''' </summary>
    Private Sub TimerIKEdit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerIKEdit.Tick
        Try
            Me.Cursor = Cursors.WaitCursor
            TimerIKEdit.Enabled = False
            ViewTiffImage(Me, 0, 0, numViewMode.Refresh)

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Maps whichever anchor button is checked onto intZoomOption; when none of the named corners
    ''' or the focus point is checked, Center is used. The view is then refreshed with the new
    ''' anchor.
    ''' </summary>
    Private Sub optViewZoom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLeftBottom.CheckedChanged, optLeftTop.CheckedChanged, optRightTop.CheckedChanged, optRigthBottom.CheckedChanged, optFocusPoint.CheckedChanged, optCenter.CheckedChanged
        Try
            Dim dblScrX As Double = 0, dblScrY As Double = 0

            Me.Cursor = Cursors.WaitCursor
            If optLeftTop.Checked Then
                '左上
                intZoomOption = numZoomOption.LeftTop
            ElseIf optRightTop.Checked Then
                '右上
                intZoomOption = numZoomOption.RightTop
            ElseIf optLeftBottom.Checked Then
                '左下
                intZoomOption = numZoomOption.LeftBottom
            ElseIf optRigthBottom.Checked Then
                '右下
                intZoomOption = numZoomOption.RightBottom
            ElseIf optFocusPoint.Checked Then
                '焦点を中心に
                intZoomOption = numZoomOption.FocusPoint
            Else
                '中央
                intZoomOption = numZoomOption.Center
            End If

            ViewTiffImage(Me, 0, 0, numViewMode.Refresh)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub chkImageEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub tolSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    Private Sub tolMultiSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub


    ''' <summary>
    ''' Runs only for edits that BeforeCellUpdate did not cancel, handing the row index to
    ''' SetProperty.
    ''' </summary>
    Private Sub grdWord_AfterCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdWord.AfterCellUpdate
        Call SetProperty(e.Cell.Row.Index)

    End Sub

    ''' <summary>
    ''' Picks the editor by the row's data type in lstKeyTitle. Checkbox rows open frmCheckBox as a
    ''' modal dialog instead of the list, radio rows never drop down, and all other rows show the
    ''' combo list. Errors are ignored.
    ''' </summary>
    Private Sub grdWord_BeforeCellListDropDown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdWord.BeforeCellListDropDown
        Dim intActiveRow As Integer
        Dim objCheckBox As frmCheckBox
        Dim strTitle As String
        Dim objCombo As Infragistics.Win.UltraWinGrid.UltraCombo

        Try
            intActiveRow = e.Cell.Row.Index

            Select Case lstKeyTitle(intActiveRow).intType
                Case clsKeyTitle.numDataType.TYPE_CHKBOX
                    '項目タイトル
                    strTitle = grdWord.Rows(intActiveRow).Cells(0).Text
                    'チェックボックスのみ表示
                    objCheckBox = New frmCheckBox(strTitle, lstKeyTitle(intActiveRow).lstPreset, grdWord.Rows(intActiveRow).Cells(1).Text)
                    ' The dialog receives the title from column 0, the row's presets and the
                    ' current column 1 text; its result is written back only when the user
                    ' confirmed with OK.
                    objCheckBox.ShowDialog()
                    If objCheckBox.bolOk Then grdWord.Rows(intActiveRow).Cells(1).SetValue(objCheckBox.strResult, False)
                    objCheckBox.Dispose()
                    objCheckBox = Nothing
                    ' Cancelling stops the grid's own list from opening on top of the dialog.
                    e.Cancel = True

                Case clsKeyTitle.numDataType.RadioButton
                    'ラジオボタンのみ表示
                    e.Cancel = True

                Case Else
                    'Combo
                    objCombo = e.Cell.EditorComponentResolved
                    If Not objCombo Is Nothing Then
                        ' Widens the list's value column to the grid width minus the title column,
                        ' so the dropdown lines up under the value cell.
                        objCombo.DisplayLayout.Bands(0).Columns(0).Width = grdWord.Width - grdWord.DisplayLayout.Bands(0).Columns(0).Width
                    End If
                    objCombo.ToggleDropdown()
            End Select

        Catch ex As Exception
            '何もしない:処理ナシ
        End Try

    End Sub

    ''' <summary>
    ''' Checks the new value's byte length, then rebuilds the row's candidate list with the newest
    ''' entry first. Edits that pass the length check go through to AfterCellUpdate.
    ''' </summary>
    Private Sub grdWord_BeforeCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles grdWord.BeforeCellUpdate
        Dim intActiveRow As Integer
        Dim lstValue As List(Of String)
        Dim HaveEncoding As System.Text.Encoding
        Dim iLen As Integer
        Dim Dr As DataRow
        Dim Token As String
        Dim lstNewTable As DataSet
        Dim drNew As DataRow
        Dim i As Integer

        Try
            intActiveRow = e.Cell.Row.Index

            '指定バイト長を越える場合はキャンセル
            If cmbWord.MaxLength <> 0 Then
                Try
                    HaveEncoding = System.Text.Encoding.GetEncoding("Shift_JIS")
                    iLen = HaveEncoding.GetByteCount(e.NewValue)
                    If iLen > cmbWord.MaxLength Then
                        e.Cancel = True
                        Exit Sub
                    End If

                Catch ex As Exception
                    '何もしない

                End Try
            End If

            ' The trimmed new value goes first, then existing candidates with blanks and
            ' duplicates dropped. Example: new " B " with existing A, B, C gives B, A, C.
            lstValue = New List(Of String)
            If Not (e.NewValue Is Nothing OrElse e.NewValue.ToString.Trim = "") Then lstValue.Add(e.NewValue.ToString.Trim)
            ' Radio, EXCEL_TIFF and checkbox rows keep no input history.
            Select Case lstKeyTitle(intActiveRow).intType
                Case clsKeyTitle.numDataType.RadioButton

                Case clsKeyTitle.numDataType.EXCEL_TIFF, clsKeyTitle.numDataType.TYPE_CHKBOX

                Case Else
                    For Each Dr In ComboDataSet(intActiveRow).Tables(0).Rows
                        If Dr.Item(0) IsNot DBNull.Value Then
                            Token = Dr.Item(0)
                            If Token.Trim <> "" AndAlso Not lstValue.Contains(Token.Trim) Then lstValue.Add(Token.Trim)
                        End If
                    Next

                    '過去入力無し項目は過去入力を記録する
                    If Not lstYesNoIndex.Contains(intActiveRow) Then
                        lstKeyTitle(intActiveRow).lstInput = New List(Of String)
                        lstNewTable = DataSetCombo.Clone
                        For i = 1 To My.Settings.MaxInputList
                            If lstValue.Count >= i Then
                                If lstValue(i - 1) <> "" Then
                                    drNew = lstNewTable.Tables(0).Rows.Add()
                                    If lstValue.Count < i Then Exit For
                                    drNew.Item(0) = lstValue(i - 1)
                                    lstKeyTitle(intActiveRow).lstInput.Add(drNew.Item(0))
                                End If
                            End If
                        Next
                        ' Replacing the array entry means cmbWord shows the new list the next time
                        ' this row enters edit mode.
                        ComboDataSet(intActiveRow) = lstNewTable
                    End If
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub


    ''' <summary>
    ''' Sets the combo editor up for the row about to be edited. A missing active row throws, and
    ''' the error is shown.
    ''' </summary>
    Private Sub grdWord_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdWord.BeforeEnterEditMode
        Dim strMsg As String
        Dim intMax As Integer
        Dim strMask As String
        Dim strSample As String

        Try
            intNowRow = grdWord.ActiveRow.Index
            datEditTitle = lstKeyTitle(intNowRow)
            strMsg = ""
            strMask = ""
            strSample = ""
            ' The hint label, column 1's regex mask and cmbWord's byte limit are updated only when
            ' DataPattern returns True.
            If DataPattern(datEditTitle, strMsg, intMax, strMask, strSample) Then
                lblPropertyMsg.Text = strMsg
                grdWord.DisplayLayout.Bands(0).Columns(1).RegexPattern = strMask
                cmbWord.MaxLength = intMax
            End If

            cmbWord.DataSource = ComboDataSet(intNowRow)

            ' The Japanese IME starts in Hiragana for plain text rows and is off for IME-off and
            ' ProhibitedCHINESE rows; every other type disables it.
            Select Case lstKeyTitle(intNowRow).intType
                Case clsKeyTitle.numDataType.TYPE_STRING
                    cmbWord.ImeMode = ImeMode.Hiragana
                    grdWord.ImeMode = ImeMode.Hiragana

                Case clsKeyTitle.numDataType.TYPE_STRINGIMEOFF, clsKeyTitle.numDataType.ProhibitedCHINESE
                    cmbWord.ImeMode = ImeMode.Off
                    grdWord.ImeMode = ImeMode.Off

                Case clsKeyTitle.numDataType.RadioButton
                    cmbWord.ImeMode = ImeMode.Disable
                    grdWord.ImeMode = ImeMode.Disable

                Case clsKeyTitle.numDataType.EXCEL_TIFF
                    cmbWord.ImeMode = ImeMode.Disable
                    grdWord.ImeMode = ImeMode.Disable

                Case clsKeyTitle.numDataType.TYPE_CHKBOX
                    cmbWord.ImeMode = ImeMode.Disable
                    grdWord.ImeMode = ImeMode.Disable

                Case Else
                    cmbWord.ImeMode = ImeMode.Disable
                    grdWord.ImeMode = ImeMode.Disable

            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

    End Sub

    ''' <summary>
    ''' An invalid cell value quietly goes back to the original, and the grid shows no error of its
    ''' own.
    ''' </summary>
    Private Sub grdWord_CellDataError(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs) Handles grdWord.CellDataError
        Try
            e.RestoreOriginalValue = True
            e.RaiseErrorEvent = False

        Catch ex As Exception
            '何もしない

        End Try
    End Sub

    ''' <summary>
    ''' Keeps entry in edit mode while moving between cells. Keys not listed fall through with
    ''' Handled unset, so the grid processes them normally.
    ''' </summary>
    Private Sub grdWord_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdWord.KeyDown
        Dim g As Infragistics.Win.UltraWinGrid.UltraGrid = grdWord
        Dim intSelIndex As Integer

        Try
            Select Case e.KeyCode

                ' Leaves edit mode, moves one cell, then re-enters it, so typing carries on in the
                ' next cell.
                Case Keys.Up
                    '上のセルへ
                    g.PerformAction(UltraGridAction.ExitEditMode)
                    g.PerformAction(UltraGridAction.AboveCell)
                    e.Handled = True
                    g.PerformAction(UltraGridAction.EnterEditMode)

                Case Keys.Down
                    '下のセルへ
                    g.PerformAction(UltraGridAction.ExitEditMode)
                    g.PerformAction(UltraGridAction.BelowCell)
                    e.Handled = True
                    g.PerformAction(UltraGridAction.EnterEditMode)

                Case Keys.Return
                    ' Return on the last row moves the lstWorkTiff selection down one item and
                    ' restarts editing at row 0, column 1. On the last list item it does nothing
                    ' but swallow the key. SelectedItems(0) needs a current selection, or the
                    ' error is shown.
                    If g.ActiveCell IsNot Nothing AndAlso g.ActiveCell.Row.Index = g.Rows.Count - 1 Then
                        '最終行
                        intSelIndex = lstWorkTiff.SelectedItems(0).Index
                        If lstWorkTiff.Items.Count > intSelIndex + 1 Then
                            '選択項目を一つ下げる
                            lstWorkTiff.Focus()
                            lstWorkTiff.Items(intSelIndex).Selected() = False
                            lstWorkTiff.Items(intSelIndex).Focused = False
                            lstWorkTiff.Items(intSelIndex + 1).Selected() = True
                            lstWorkTiff.Items(intSelIndex + 1).Focused = True

                            g.PerformAction(UltraGridAction.ExitEditMode)
                            g.Rows(0).Cells(1).Selected = True
                            g.Rows(0).Cells(1).Activate()
                            g.PerformAction(UltraGridAction.EnterEditMode)

                            'コマンドキャンセル（改行）
                            g.PerformAction(UltraGridAction.SelectSelectedRows)
                        End If
                    Else
                        ' On any other row, Return acts like the Down key and stays in edit mode.
                        g.PerformAction(UltraGridAction.ExitEditMode)
                        g.PerformAction(UltraGridAction.BelowCell)
                        g.PerformAction(UltraGridAction.EnterEditMode)
                    End If
                    e.Handled = True

                ' Page Down and Page Up click the file toolbar buttons instead of scrolling the
                ' grid.
                Case Keys.PageDown
                    '次ページ
                    tolFileDown.PerformClick()

                    e.Handled = True

                Case Keys.PageUp
                    '前ページ
                    tolFileUp.PerformClick()
                    e.Handled = True

                Case Else
                    Exit Sub
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)

        End Try
    End Sub

    Private Sub cmbWord_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWord.DoubleClick
        Try
            ' Opens the active cell's list on double-click; with no active cell the error is
            ' swallowed.
            grdWord.ActiveCell.DroppedDown = True

        Catch ex As Exception
            '他コントロールのダブルクリックイベントを引き継がない

        End Try
    End Sub

End Class
