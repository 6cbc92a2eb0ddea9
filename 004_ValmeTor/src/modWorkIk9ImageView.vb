''' <summary>
''' Shows one page of dicTiffFilePath at a time in the IK9 viewer, keeping the current page in
''' module state shared by both routines. ViewIk9Image works out the target page from the mode,
''' loads and fits it, then sets the navigation buttons. ClearIk9Image resets that page and hides
''' the viewer.
''' </summary>
Module modWorkIk9ImageView
    ''' <summary>全体表示中ページ番号</summary>
    Private intIk9NowPage As Integer

    ''' <summary>
    ''' 全体表示（IK9）へのページ表示。dicTiffFilePath のページを読み込み、全体を表示する。
    ''' </summary>
    Public Sub ViewIk9Image(ByVal frmTarget As frmWorkTiff, ByVal intSelectPage As Integer, ByVal intMode As numViewMode)
        Try
            If frmTarget.lstWorkTiff.SelectedItems.Count = 0 Then Return

            Dim intReadPage As Integer
            ' With current page 3, NextPage reads 4 and BeforePage reads 2; other modes use
            ' intSelectPage, or the current page when it is 0.
            Select Case intMode
                Case numViewMode.NextPage
                    intReadPage = intIk9NowPage + 1
                Case numViewMode.BeforePage
                    intReadPage = intIk9NowPage - 1
                Case numViewMode.FirstPage
                    intReadPage = 1
                Case Else
                    intReadPage = If(intSelectPage = 0, intIk9NowPage, intSelectPage)
            End Select
            ' An absent page, such as 0 or one past the last, leaves the viewer unchanged.
            If Not dicTiffFilePath.ContainsKey(intReadPage) Then Return

            frmTarget.IK9.File.FileName = dicTiffFilePath(intReadPage)
            If Not frmTarget.IK9.File.LoadFile(ImageKit9Lib.LoadFileConstants.LF_NORMAL) Then Return
            frmTarget.IK9.Display(ImageKit9Lib.DispModeConstants.DISP_FIT)
            frmTarget.SetScaleValue()
            frmTarget.IK9.Visible = True
            ' Recorded only after a successful load, so a failed load keeps the previous page.
            intIk9NowPage = intReadPage

            SetBtnEnable(frmTarget.btnIk9Before, intIk9NowPage > 1)
            SetBtnEnable(frmTarget.btnIk9Next, dicTiffFilePath.ContainsKey(intIk9NowPage + 1))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    ''' <summary>全体表示（IK9）のクリア</summary>
    Public Sub ClearIk9Image(ByVal frmTarget As frmWorkTiff)
        Try
            ' After clearing, NextPage reads page 1, while a selection of 0 finds no page.
            intIk9NowPage = 0
            frmTarget.IK9.Visible = False
            SetBtnEnable(frmTarget.btnIk9Before, False)
            SetBtnEnable(frmTarget.btnIk9Next, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub
End Module
