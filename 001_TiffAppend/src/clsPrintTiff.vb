' Prints multi-page TIFF files one page at a time and merges single images into one multi-page
' TIFF or one PDF. For printing, ReadIni must succeed first, because it fills the printer name,
' paper source, per-size rotate flags and shift percentages that the later steps read. Each page
' then goes through the same chain: measure its size in millimetres, pick a paper size, set up a
' fresh PrintDocument, optionally rotate, cut the shifted region, and print. The objImageKit field
' carries the current page from ExecutePrint to pd_PrintPage. The merge methods share the imgFile
' field, or use a caller-supplied control, and report progress on the given form.
Imports System.Drawing.Printing
Imports Gartavan.ImageKit
Imports Gartavan.ImageKit.Win

Public Class clsPrintTiff

    Private Enum Orientation
        PORTRAIT = 1
        LANDSCAPE = 2
    End Enum


    Private Enum PaperSize
        A0 = 68
        A1 = 67
        A2 = 66
        A3 = 8
        A4 = 9
        B4 = 12
        B5 = 13
    End Enum

    ''' <summary>
    ''' Page measurements in whole millimetres; intHeight and intWidth are the image's own height
    ''' and width, and the paper fields are filled from them.
    ''' </summary>
    Private Structure TypePaperInfo
        Dim intHeight As Integer
        Dim intWidth As Integer
        Dim intOrientation As Orientation
        Dim intPaperSize As PaperSize
    End Structure

    ''' <summary>
    ''' Shared by SaveTiffAppend and SaveTiffAppendPdf, so their FileName, TiffAppend and Pdf state
    ''' carry over between calls.
    ''' </summary>
    Dim imgFile As Gartavan.ImageKit.IkFile

    ''' <summary>
    ''' Paper dimensions in millimetres, short side (_W) and long side (_H), compared against a
    ''' page's short and long sides.
    ''' </summary>
    Private Const A1_W As Integer = 594
    Private Const A1_H As Integer = 840
    Private Const A2_W As Integer = 420
    Private Const A2_H As Integer = 594
    Private Const A3_W As Integer = 297
    Private Const A3_H As Integer = 420
    Private Const A4_W As Integer = 210
    Private Const A4_H As Integer = 297
    Private Const B4_W As Integer = 257
    Private Const B4_H As Integer = 364
    Private Const B5_W As Integer = 182
    Private Const B5_H As Integer = 257

    ''' <summary>
    ''' Slack in millimetres added to every paper limit, and also the upper bound of the save retry
    ''' loops, giving 11 attempts.
    ''' </summary>
    Private Const SIZE_YOBI As Integer = 10

    Private objSetting As clsPrinterSetting
    ''' <summary>
    ''' Replaced for each input file in ExecutePrint and read by pd_PrintPage, so it must hold the
    ''' current page while Print runs.
    ''' </summary>
    Private objImageKit As Gartavan.ImageKit.Win.ImageKit
    Private strPrinterName As String
    Private strPrinterSource As String
    Private bolRotate_A3 As Boolean
    Private bolRotate_A4 As Boolean
    Private bolRotate_B4 As Boolean
    Private bolRotate_B5 As Boolean
    ''' <summary>
    ''' Percentages from 0 to 100 set by ReadIni and used by CutImage to scale the margin offset.
    ''' </summary>
    Private intMove_X As Integer
    Private intMove_Y As Integer

    Const MM_PER_INCH As Decimal = 25.4D

    Public Sub New(ByVal Setting As clsPrinterSetting)
        objSetting = Setting
        imgFile = New IkFile()
    End Sub

    ''' <summary>
    ''' Returns False only when ReadIni rejects the settings; each page of each file is then sent as
    ''' its own print job, and the strErrMsg value SetPrinterSetting receives is not checked.
    ''' </summary>
    Public Function ExecutePrint(ByVal strFiles() As String, ByRef strErrMsg As String) As Boolean
        If ReadIni(strErrMsg) = False Then
            Return False
        End If
        For Each strFile As String In strFiles
            objImageKit = New Gartavan.ImageKit.Win.ImageKit
            objImageKit.File.FileName = strFile
            ' The page-by-page load fills FileMaxPage; each page is then loaded in full by setting
            ' LoadPage.
            objImageKit.File.LoadImageFromFile(LoadFileType.LF_PAGE_BY_PAGE)
            objImageKit.File.GetImageFileType()

            For intPage As Integer = 0 To objImageKit.File.FileMaxPage - 1
                objImageKit.File.LoadPage = intPage
                objImageKit.File.LoadImageFromFile(LoadFileType.LF_NORMAL)

                Dim objPaperInfo As New TypePaperInfo

                ' Fills the millimetre size, orientation and a paper size, falling back to A0 for
                ' anything larger than A1, so the later steps always get a size.
                GetPaperSizeEx(objImageKit, objPaperInfo)
                Dim pdPrintDoc As New PrintDocument

                ' Paper and margins must be set before CutImage, which reads Margins from this
                ' document's DefaultPageSettings.
                SetPrinterSetting(pdPrintDoc, objPaperInfo, strErrMsg)
                Dim bolRotate As Boolean = False
                ' Rotation has to happen before the cut, because CutImage adds or subtracts the
                ' shift depending on whether the page was rotated.
                RotateImage180(objImageKit, objPaperInfo.intPaperSize, bolRotate)

                CutImage(objImageKit, bolRotate, pdPrintDoc)

                ' Print runs the handler while objImageKit still holds this page; because the
                ' handler reads the field, the order of these lines matters.
                AddHandler pdPrintDoc.PrintPage, AddressOf pd_PrintPage
                pdPrintDoc.Print()

            Next

        Next

        Return True

    End Function

    Private Sub pd_PrintPage(ByVal sender As Object, _
    ByVal e As PrintPageEventArgs)
        ' MarginBounds scales the cut image to fit inside the page margins, whatever its pixel
        ' size.
        e.Graphics.DrawImage(objImageKit.Image, e.MarginBounds)
        ' Each PrintDocument prints exactly one sheet.
        e.HasMorePages = False
    End Sub


    ''' <summary>
    ''' Copies clsPrinterSetting into fields. A rotate flag is set only for the exact string "Y", so
    ''' "y", empty or Nothing give False.
    ''' </summary>
    Private Function ReadIni(ByRef strErrMsg As String) As Boolean

        Try

            strPrinterName = objSetting.PrintName
            strPrinterSource = objSetting.PrintSource

            Dim strReturnValue As String = ""
            Dim intRet As Integer

            strReturnValue = objSetting.Rotate_A3
            If strReturnValue = "Y" Then
                bolRotate_A3 = True
            Else
                bolRotate_A3 = False
            End If

            strReturnValue = objSetting.Rotate_A4
            If strReturnValue = "Y" Then
                bolRotate_A4 = True
            Else
                bolRotate_A4 = False
            End If

            strReturnValue = objSetting.Rotate_B4
            If strReturnValue = "Y" Then
                bolRotate_B4 = True
            Else
                bolRotate_B4 = False
            End If

            strReturnValue = objSetting.Rotate_B5
            If strReturnValue = "Y" Then
                bolRotate_B5 = True
            Else
                bolRotate_B5 = False
            End If

            'X方向への画像切り出し量の値の取得
            intRet = 0
            strReturnValue = objSetting.Move_X
            ' Empty or non-numeric text falls back to 0 and is accepted; "abc" becomes 0, while
            ' "150" or "-5" fail the range check.
            If Not (Integer.TryParse(strReturnValue, intRet)) Then
                intRet = 0
            End If
            If Not (intRet >= 0 AndAlso intRet <= 100) Then
                strErrMsg = String.Format("設定内容[{0}]の内容が不正です。" & _
                                                        "0～100までの整数で設定してください。", _
                                                        "Move_X")
                Return False
            End If
            intMove_X = intRet

            'Y方向への画像切り出し量の値の取得
            intRet = 0
            strReturnValue = objSetting.Move_Y
            If Not (Integer.TryParse(strReturnValue, intRet)) Then
                intRet = 0
            End If
            If Not (intRet >= 0 AndAlso intRet <= 100) Then
                strErrMsg = String.Format("設定内容[{0}]の内容が不正です。" & _
                                                        "0～100までの整数で設定してください。", _
                                                        "Move_Y")
                Return False
            End If
            intMove_Y = intRet

            Return True

        Catch ex As Exception

            ' Any exception while reading the settings, such as a Nothing setting object, becomes
            ' the returned message.
            strErrMsg = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' First tries CheckPaperSize; if the page is larger than A3 plus slack, it shrinks the image
    ''' by one factor and checks again. objPaperInfo comes back filled by the first check even when
    ''' that check fails.
    ''' </summary>
    Private Function GetImagePaperSize_(ByVal objIK As Gartavan.ImageKit.Win.ImageKit, ByVal intPage As Integer, ByRef objPaperInfo As TypePaperInfo, ByRef strErrMsg As String) As Boolean

        If CheckPaperSize(objIK, objPaperInfo) Then
            Return True
        End If

        Dim intWork As Integer
        Dim intWork2 As Integer
        Dim decWork As Decimal
        Dim decWork2 As Decimal
        Dim decPercent As Decimal

        '縦長
        If objPaperInfo.intHeight > objPaperInfo.intWidth Then
            intWork = objPaperInfo.intWidth
            intWork2 = objPaperInfo.intHeight
        Else
            intWork = objPaperInfo.intHeight
            intWork2 = objPaperInfo.intWidth
        End If

        ' Example: a 594 x 840 mm page gives 594/420 = 1.414 and 840/297 = 2.828, so the image is
        ' divided by the larger value, 2.828.
        decWork = intWork / A3_H
        decWork2 = intWork2 / A3_W

        If decWork > decWork2 Then
            decPercent = decWork
        Else
            decPercent = decWork2
        End If

        ' Resize keeps the aspect ratio (third argument True) and divides both pixel dimensions by
        ' the same factor.
        If Not objIK.Effect.Resize(objIK.File.FileWidth / decPercent, objIK.File.FileHeight / decPercent, True) Then
            strErrMsg = "イメージの縮小に失敗しました。"
            Return False
        End If

        ' The resized image is saved to a fixed temporary path and reloaded, so the second
        ' CheckPaperSize reads FileWidth and FileHeight from the saved file.
        objIK.File.FileName = "c:\tmp.tif"
        objIK.File.SaveImageToFile(SaveFileType.SF_TIFF_BY_DEVICE, objIK.Image)
        objIK.File.LoadImageFromFile(LoadFileType.LF_PAGE_BY_PAGE)
        objIK.File.GetImageFileType()

        If Not CheckPaperSize(objIK, objPaperInfo) Then
            strErrMsg = "イメージの縮小に失敗しました。"
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True only for sizes up to A3 plus 10 mm. A file with 0 dpi is treated as 400 dpi.
    ''' </summary>
    Private Function CheckPaperSize(ByVal objIK As Gartavan.ImageKit.Win.ImageKit, ByRef objPaperInfo As TypePaperInfo) As Boolean

        Dim intHeight As Integer
        Dim intWidth As Integer

        Dim intXdpi As Integer = objIK.File.FileXdpi
        If intXdpi = 0 Then intXdpi = 400
        ' Example: 3307 px at 400 dpi gives 3307 / 400 * 25.4 = 209.99, stored as 210 mm.
        objPaperInfo.intWidth = (objIK.File.FileWidth / intXdpi) * MM_PER_INCH
        Dim intYdpi As Integer = objIK.File.FileYdpi
        If intYdpi = 0 Then intYdpi = 400
        objPaperInfo.intHeight = (objIK.File.FileHeight / intYdpi) * MM_PER_INCH
        ' intHeight receives the short side and intWidth the long side, so one set of limits
        ' covers both orientations.
        If objPaperInfo.intWidth > objPaperInfo.intHeight Then
            objPaperInfo.intOrientation = Orientation.LANDSCAPE
            intHeight = objPaperInfo.intHeight
            intWidth = objPaperInfo.intWidth
        Else
            objPaperInfo.intOrientation = Orientation.PORTRAIT
            intHeight = objPaperInfo.intWidth
            intWidth = objPaperInfo.intHeight
        End If

        ' The first match wins, checked from the smallest paper up. Example: 210 x 297 fails B5
        ' (210 > 192) and passes A4 (210 <= 220, 297 <= 307).
        If intHeight <= B5_W + SIZE_YOBI AndAlso intWidth <= B5_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.B5
            Return True
        ElseIf intHeight <= A4_W + SIZE_YOBI AndAlso intWidth <= A4_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A4
            Return True
        ElseIf intHeight <= B4_W + SIZE_YOBI AndAlso intWidth <= B4_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.B4
            Return True
        ElseIf intHeight <= A3_W + SIZE_YOBI AndAlso intWidth <= A3_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A3
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Measures the page the same way as CheckPaperSize, but adds A2 and A1 and always assigns a
    ''' paper size.
    ''' </summary>
    Private Sub GetPaperSizeEx(ByVal objIK As Gartavan.ImageKit.Win.ImageKit, ByRef objPaperInfo As TypePaperInfo)

        Dim intHeight As Integer
        Dim intWidth As Integer

        Dim intXdpi As Integer = objIK.File.FileXdpi
        If intXdpi = 0 Then intXdpi = 400
        objPaperInfo.intWidth = (objIK.File.FileWidth / intXdpi) * MM_PER_INCH
        Dim intYdpi As Integer = objIK.File.FileYdpi
        If intYdpi = 0 Then intYdpi = 400
        objPaperInfo.intHeight = (objIK.File.FileHeight / intYdpi) * MM_PER_INCH
        If objPaperInfo.intWidth > objPaperInfo.intHeight Then
            objPaperInfo.intOrientation = Orientation.LANDSCAPE
            intHeight = objPaperInfo.intHeight
            intWidth = objPaperInfo.intWidth
        Else
            objPaperInfo.intOrientation = Orientation.PORTRAIT
            intHeight = objPaperInfo.intWidth
            intWidth = objPaperInfo.intHeight
        End If

        If intHeight <= B5_W + SIZE_YOBI AndAlso intWidth <= B5_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.B5
        ElseIf intHeight <= A4_W + SIZE_YOBI AndAlso intWidth <= A4_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A4
        ElseIf intHeight <= B4_W + SIZE_YOBI AndAlso intWidth <= B4_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.B4
        ElseIf intHeight <= A3_W + SIZE_YOBI AndAlso intWidth <= A3_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A3
        ElseIf intHeight <= A2_W + SIZE_YOBI AndAlso intWidth <= A2_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A2
        ElseIf intHeight <= A1_W + SIZE_YOBI AndAlso intWidth <= A1_H + SIZE_YOBI Then
            objPaperInfo.intPaperSize = PaperSize.A1
        Else
            objPaperInfo.intPaperSize = PaperSize.A0
        End If

    End Sub

    ''' <summary>
    ''' Always returns True. A0, A1 and A2 all ask the printer for A2 paper.
    ''' </summary>
    Private Function SetPrinterSetting(ByRef pdPrintDoc As System.Drawing.Printing.PrintDocument, ByVal objPaperInfo As TypePaperInfo, ByRef strErrMsg As String) As Boolean

        Dim pKind As PaperKind
        If strPrinterName <> "" Then pdPrintDoc.DefaultPageSettings.PrinterSettings.PrinterName = strPrinterName

        Select Case objPaperInfo.intPaperSize
            Case PaperSize.A0
                pKind = PaperKind.A2
            Case PaperSize.A1
                pKind = PaperKind.A2
            Case PaperSize.A2
                pKind = PaperKind.A2
            Case PaperSize.A3
                pKind = PaperKind.A3
            Case PaperSize.A4
                pKind = PaperKind.A4
            Case PaperSize.B4
                pKind = PaperKind.B4
            Case PaperSize.B5
                pKind = PaperKind.B5
        End Select

        Dim objPrinterSize As System.Drawing.Printing.PaperSize
        ' If the printer lists no paper of this kind, the document keeps its default paper size.
        For Each objPrinterSize In pdPrintDoc.DefaultPageSettings.PrinterSettings.PaperSizes

            If objPrinterSize.Kind = pKind Then
                pdPrintDoc.DefaultPageSettings.PaperSize = objPrinterSize
                Exit For
            End If

        Next

        If objPaperInfo.intOrientation = Orientation.LANDSCAPE Then
            pdPrintDoc.DefaultPageSettings.Landscape = True
        Else
            pdPrintDoc.DefaultPageSettings.Landscape = False
        End If

        ' The source must match a printer SourceName exactly; when nothing matches, the default
        ' tray stays in use.
        If strPrinterSource <> "" Then

            Dim objPrinterSource As PaperSource

            For Each objPrinterSource In pdPrintDoc.DefaultPageSettings.PrinterSettings.PaperSources

                If objPrinterSource.SourceName = strPrinterSource Then
                    pdPrintDoc.DefaultPageSettings.PaperSource = objPrinterSource
                    Exit For
                End If

            Next

        End If

        Return True

    End Function

    Private Sub RotateImage180(ByVal objIK As Gartavan.ImageKit.Win.ImageKit, ByVal intPaperSize As PaperSize, ByRef bolRotate As Boolean)

        ' A2, A1 and A0 have no flag, so bolRotate keeps its incoming value, which ExecutePrint
        ' sets to False.
        Select Case intPaperSize
            Case PaperSize.A3
                bolRotate = bolRotate_A3
            Case PaperSize.A4
                bolRotate = bolRotate_A4
            Case PaperSize.B4
                bolRotate = bolRotate_B4
            Case PaperSize.B5
                bolRotate = bolRotate_B5
        End Select

        If bolRotate Then

            ' Rotates the loaded image of objIK in place, so the image that CutImage and
            ' pd_PrintPage use is the rotated one.
            objIK.Effect.Rotation(18000, False, False, False, 0, 0, 0, False)

        End If

    End Sub

    ''' <summary>
    ''' Cuts a rectangle of the full image size starting at an offset derived from the printer
    ''' margins. The shift makes that offset larger on rotated pages and smaller on others.
    ''' </summary>
    Private Sub CutImage(ByVal objIK As Gartavan.ImageKit.Win.ImageKit, ByVal bolRotate As Boolean, ByVal pdPrintDoc As System.Drawing.Printing.PrintDocument)

        Dim intImgWidth As Integer = objIK.File.FileWidth
        Dim intImgHeight As Integer = objIK.File.FileHeight
        Dim intLeftStartPosi As Integer
        Dim intTopStartPosi As Integer

        If bolRotate Then

            ' Margins are in hundredths of an inch, so Margins.Left at 100 and 400 dpi gives
            ' 100 / 100 * 400 = 400 pixels.
            intLeftStartPosi = pdPrintDoc.DefaultPageSettings.Margins.Left / 100 * objIK.File.FileXdpi
            ' Move_X is a percentage of the margin offset. It is added when the image is rotated
            ' and subtracted otherwise, so 400 with Move_X 50 gives 600 or 200.
            intLeftStartPosi = intLeftStartPosi + intLeftStartPosi * intMove_X / 100

            ' Same scaling vertically: a top margin of 100 at 400 dpi with Move_Y 25 gives 400 +
            ' 100 = 500 pixels.
            intTopStartPosi = pdPrintDoc.DefaultPageSettings.Margins.Top / 100 * objIK.File.FileYdpi
            intTopStartPosi = intTopStartPosi + intTopStartPosi * intMove_Y / 100

        Else

            ' Here FileXdpi is used as read, without the 400 dpi fallback, so a file reporting 0
            ' dpi gives an offset of 0.
            intLeftStartPosi = pdPrintDoc.DefaultPageSettings.Margins.Left / 100 * objIK.File.FileXdpi
            ' Example: 400 pixels with Move_X 50 gives 400 - 200 = 200; with Move_X 100 the offset
            ' becomes 0.
            intLeftStartPosi = intLeftStartPosi - (intLeftStartPosi * intMove_X / 100)

            intTopStartPosi = pdPrintDoc.DefaultPageSettings.Margins.Top / 100 * objIK.File.FileYdpi
            intTopStartPosi = intTopStartPosi - (intTopStartPosi * intMove_Y / 100)

        End If

        ' Width and height stay the full image size; only the start point moves.
        objIK.Effect.Rect = New System.Drawing.Rectangle(intLeftStartPosi, intTopStartPosi, intImgWidth, intImgHeight)

        objIK.Effect.CutRectImage()

    End Sub

    ''' <summary>
    ''' Size codes are 1 = B5, 2 = A4, 3 = B4, 4 = A3, 5 = A2, 6 = A1 and 7 = anything larger, using
    ''' the same limits as GetPaperSizeEx. bolYoko is True when the page is wider than it is tall.
    ''' </summary>
    Public Function GetImagePaperSize(ByVal strImagePath As String, ByRef intSizeType As Integer, ByRef bolYoko As Boolean) As Boolean

        Dim objIK As New Gartavan.ImageKit.Win.ImageKit

        Try
            ' The outputs are reset first, so an early False leaves code 0 and bolYoko False.
            intSizeType = 0
            bolYoko = False
            objIK.File.FileName = strImagePath
            objIK.File.LoadImageFromFile(Gartavan.ImageKit.LoadFileType.LF_PAGE_BY_PAGE)
            objIK.File.GetImageFileType()

            Dim objPaperInfo As New TypePaperInfo

            Dim intHeight As Integer
            Dim intWidth As Integer

            Dim intXdpi As Integer = objIK.File.FileXdpi
            If intXdpi = 0 Then intXdpi = 400
            objPaperInfo.intWidth = (objIK.File.FileWidth / intXdpi) * MM_PER_INCH
            Dim intYdpi As Integer = objIK.File.FileYdpi
            If intYdpi = 0 Then intYdpi = 400
            objPaperInfo.intHeight = (objIK.File.FileHeight / intYdpi) * MM_PER_INCH
            If objPaperInfo.intWidth > objPaperInfo.intHeight Then
                objPaperInfo.intOrientation = Orientation.LANDSCAPE
                intHeight = objPaperInfo.intHeight
                intWidth = objPaperInfo.intWidth
                bolYoko = True

            Else
                objPaperInfo.intOrientation = Orientation.PORTRAIT
                intHeight = objPaperInfo.intWidth
                intWidth = objPaperInfo.intHeight
                bolYoko = False
            End If

            ' A page that rounds to 0 mm on either side is rejected instead of being classed as
            ' B5.
            If intHeight = 0 OrElse intWidth = 0 Then
                Return False
            End If
            If intHeight <= B5_W + SIZE_YOBI AndAlso intWidth <= B5_H + SIZE_YOBI Then
                intSizeType = 1
            ElseIf intHeight <= A4_W + SIZE_YOBI AndAlso intWidth <= A4_H + SIZE_YOBI Then
                intSizeType = 2
            ElseIf intHeight <= B4_W + SIZE_YOBI AndAlso intWidth <= B4_H + SIZE_YOBI Then
                intSizeType = 3
            ElseIf intHeight <= A3_W + SIZE_YOBI AndAlso intWidth <= A3_H + SIZE_YOBI Then
                intSizeType = 4
            ElseIf intHeight <= A2_W + SIZE_YOBI AndAlso intWidth <= A2_H + SIZE_YOBI Then
                intSizeType = 5
            ElseIf intHeight <= A1_W + SIZE_YOBI AndAlso intWidth <= A1_H + SIZE_YOBI Then
                intSizeType = 6
            Else
                intSizeType = 7
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            objIK = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one multi-page TIFF at strAppendTiff from the inputs in order and stops at the first
    ''' missing, unreadable or unsaveable file. Pages written before the failure stay in the output.
    ''' An empty array returns True and writes nothing.
    ''' </summary>
    Public Function SaveTiffAppend(ByVal frmTarget As System.Windows.Forms.Form, ByVal prgStatus As System.Windows.Forms.ProgressBar, ByVal strTiff() As String, ByVal strAppendTiff As String, ByRef strError As String) As Boolean
        Try

            prgStatus.Maximum = strTiff.Length
            prgStatus.Value = 0

            Dim bolRet As Boolean
            For intLoop As Integer = 0 To strTiff.Length - 1

                prgStatus.Value = intLoop + 1
                frmTarget.Refresh()
                ' Refresh and DoEvents let the progress bar repaint during the long loop.
                Windows.Forms.Application.DoEvents()

                If Not System.IO.File.Exists(strTiff(intLoop)) Then
                    strError = "Tiffファイルがありません(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                imgFile.FileName = strTiff(intLoop)
                Dim imageFile As System.Drawing.Image = imgFile.LoadImageFromFile(Gartavan.ImageKit.LoadFileType.LF_NORMAL)

                If (imageFile Is Nothing) Then
                    strError = "Tiffファイルロードエラー(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                'TiffAppend
                imgFile.FileName = strAppendTiff

                ' The first save creates or overwrites the output; every later save adds a page to
                ' it.
                If intLoop = 0 Then
                    imgFile.TiffAppend = False
                Else
                    imgFile.TiffAppend = True
                End If

                bolRet = False

                ' Up to 11 save attempts. After each failure frmOK is shown modally, and the loop
                ' tries again only once it closes.
                For intYobiLoop As Integer = 0 To SIZE_YOBI

                    If imgFile.FileBitCount = 1 Then
                        ' 1-bit images are saved as G4-compressed mono TIFF; all others use the
                        ' device-based TIFF type.
                        bolRet = imgFile.SaveImageToFile(Gartavan.ImageKit.SaveFileType.SF_TIFF_MONO_G4, imageFile)
                    Else
                        bolRet = imgFile.SaveImageToFile(Gartavan.ImageKit.SaveFileType.SF_TIFF_BY_DEVICE, imageFile)
                    End If

                    If bolRet Then Exit For

                    frmOK.ShowDialog()

                Next

                If bolRet = False Then
                    strError = "Tiffファイル保存エラー(" & strAppendTiff & ")。"
                    Return False
                End If

            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes images into one PDF between Pdf.Start and Pdf.End, one PDF page per image, each sized
    ''' to that image's physical size.
    ''' </summary>
    Public Function SaveTiffAppendPdf(ByVal frmTarget As System.Windows.Forms.Form, ByVal prgStatus As System.Windows.Forms.ProgressBar, ByVal strTiff() As String, ByVal strAppendTiff As String, ByRef strError As String) As Boolean
        Try

            prgStatus.Maximum = strTiff.Length
            prgStatus.Value = 0
            imgFile.Pdf.SaveFileName = strAppendTiff
            imgFile.Pdf.Start()

            For intLoop As Integer = 1 To strTiff.Length - 1

                prgStatus.Value = intLoop + 1
                frmTarget.Refresh()
                Windows.Forms.Application.DoEvents()

                If Not System.IO.File.Exists(strTiff(intLoop)) Then
                    strError = "Tiffファイルがありません(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                imgFile.FileName = strTiff(intLoop)
                Dim imageFile As System.Drawing.Image = imgFile.LoadImageFromFile(Gartavan.ImageKit.LoadFileType.LF_NORMAL)

                If (imageFile Is Nothing) Then
                    strError = "Tiffファイルロードエラー(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                ' Pixels divided by dpi times 25.4 gives millimetres; 1654 px at 200 dpi is 210.06
                ' mm.
                imgFile.Pdf.DocumentWidth = imageFile.Width / imageFile.HorizontalResolution * MM_PER_INCH
                imgFile.Pdf.DocumentHeight = imageFile.Height / imageFile.VerticalResolution * MM_PER_INCH

                imgFile.Pdf.AddPage()

                ' The image is drawn at the origin and stretched to cover the whole page.
                imgFile.Pdf.AddImage(imageFile, 0, 0, imgFile.Pdf.DocumentWidth, imgFile.Pdf.DocumentHeight)

                imgFile.Pdf.EndPage()

            Next

            imgFile.Pdf.End()

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Starts a program and waits up to intTimeOut milliseconds. It returns True only if the
    ''' program exits in time, kills it on timeout, and returns False if starting it throws.
    ''' </summary>
    Private Function ExecuteSubPg(ByVal strPgPath As String, ByVal strParameter As String, ByVal intTimeOut As Integer) As Boolean

        Try

            Dim myProce As System.Diagnostics.Process
            myProce = System.Diagnostics.Process.Start(strPgPath, strParameter)

            If Not (myProce.WaitForExit(intTimeOut)) Then

                If myProce Is Nothing Then

                    Return False

                Else

                    myProce.Kill()
                    Return False

                End If

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Same merge as SaveTiffAppend, but through the caller's ImageKit9 control, saving the
    ''' control's current ImageHandle.
    ''' </summary>
    Public Function SaveTiffAppendIk9(ByVal frmTarget As System.Windows.Forms.Form, ByVal objIK As AxImageKit9Lib.AxImageKit, ByVal prgStatus As System.Windows.Forms.ProgressBar, ByVal strTiff() As String, ByVal strAppendTiff As String, ByRef strError As String) As Boolean
        Try

            prgStatus.Maximum = strTiff.Length
            prgStatus.Value = 0

            Dim bolRet As Boolean

            For intLoop As Integer = 0 To strTiff.Length - 1

                prgStatus.Value = intLoop + 1
                frmTarget.Refresh()
                Windows.Forms.Application.DoEvents()

                If Not System.IO.File.Exists(strTiff(intLoop)) Then
                    strError = "Tiffファイルがありません(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                objIK.File.FileName = strTiff(intLoop)

                objIK.File.GetImageFileType()

                ' LoadFile reports failure by returning False, not through a missing image.
                If objIK.File.LoadFile(ImageKit9Lib.LoadFileConstants.LF_NORMAL) = False Then
                    strError = "Tiffファイルロードエラー(" & strTiff(intLoop) & ")。"
                    Return False
                End If

                'TiffAppend
                objIK.File.FileName = strAppendTiff

                If intLoop = 0 Then
                    objIK.File.TiffAppend = False
                Else
                    objIK.File.TiffAppend = True
                End If

                bolRet = False

                ' Same 11-attempt retry, with the modal frmOK shown between failures.
                For intYobiLoop As Integer = 0 To SIZE_YOBI

                    If objIK.File.FileBitCount = 1 Then
                        bolRet = objIK.File.SaveFile(ImageKit9Lib.SaveFileConstants.SF_TIFF_MONONG4, objIK.ImageHandle)
                    Else
                        bolRet = objIK.File.SaveFile(ImageKit9Lib.SaveFileConstants.SF_TIFF_BY_DEVICE, objIK.ImageHandle)
                    End If


                    If bolRet Then Exit For

                    frmOK.ShowDialog()

                Next

                If bolRet = False Then
                    strError = "Tiffファイル保存エラー(" & strAppendTiff & ")。"
                    Return False
                End If

            Next

            Return True

        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

End Class
