Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form


#Region " Global Variables "

    ' Variables

    Public lstKeyTitle As List(Of clsKeyTitle) = Nothing
    Public lstNamePattern As List(Of clsNamePattern) = Nothing
    Private strNameEditMsg As String = ""
    Private frmPropList As frmList = Nothing
    Private strVendorCode As String = "YOUR_VENDOR_CODE"
    Private intPanLeft As Integer = 0
    Private intPanTop As Integer = 0


#End Region 'Global Variables

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit dispose, not when called from finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '-----------------------------------------------
    'フォームロード処理
    '-----------------------------------------------
    Private Sub frmWorkTiff_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Registers this form as the module's current target before any shared helper is
            ' called with it.
            modValmeTor.frmTarget = Me

            '作業フォルダ（初回は設定画面）
            If Not SetWorkFoderlPath(Me) Then
                ' Returns right after closing so no later step runs without a work folder.
                Me.Close()
                Return
            End If
            strWorkRoot = strWorkFolder
            ' The undo store is tied to the work folder chosen above.
            datUndo = New clsUndo(strWorkFolder)

            '取り込むファイルの種類（TIF優先）の表示タブと目印
            Dim bolPdf As Boolean = Not lstSupportFileType.Contains("TIF")
            ' TIF takes priority: the PDF tab and mark appear only when "TIF" is missing from the
            ' supported types.
            tabImage.Visible = Not bolPdf
            lblTif.Visible = Not bolPdf
            tabPdf.Visible = bolPdf
            lblPdf.Visible = bolPdf

            'マルチページの目印（大256・中160・小80）
            Dim imgMark As Image = picLargeMulti.Image
            imgMultiLargeMark = New Bitmap(imgMark)
            ' Multiplies before the integer division to keep precision, e.g. a 64-pixel mark with
            ' sizes 256 and 160 gives 64*160\256 = 40.
            imgMultiMediumMark = New Bitmap(imgMark, imgMark.Width * SIZE_THUMBNAIL_MEDIUM \ SIZE_THUMBNAIL_LARGE, imgMark.Height * SIZE_THUMBNAIL_MEDIUM \ SIZE_THUMBNAIL_LARGE)
            imgMultiSmallMark = New Bitmap(imgMark, imgMark.Width * SIZE_THUMBNAIL_SMALL \ SIZE_THUMBNAIL_LARGE, imgMark.Height * SIZE_THUMBNAIL_SMALL \ SIZE_THUMBNAIL_LARGE)

            '指示ファイル（Title.info）
            Dim strError As String = ""
            ' A read failure is only reported, and loading continues with whatever the lists hold.
            If Not ReadCommandFile(lstKeyTitle, lstNamePattern, strError) Then
                MsgBox(strError, MsgBoxStyle.Critical, Application.ProductName)
            End If

            'プロパティ入力欄
            lstYesNoIndex = New List(Of Integer)
            Dim dtb As DataTable = DataSet.Tables(0)
            ' Clears old rows so each key title gets exactly one row, in list order.
            dtb.Rows.Clear()
            For intIndex As Integer = 0 To lstKeyTitle.Count - 1
                dtb.Rows.Add().Item("clmTitle") = lstKeyTitle(intIndex).strTitle
                ' Remembers which row positions hold yes/no keys.
                If lstKeyTitle(intIndex).intType = clsKeyTitle.numDataType.TYPE_YESNO Then lstYesNoIndex.Add(intIndex)
            Next
            For intIndex As Integer = 0 To lstKeyTitle.Count - 1
                ' Relies on grid rows following the order in which the rows were added above;
                ' required items are tinted.
                If lstKeyTitle(intIndex).bolNecessary Then grdWord.Rows(intIndex).Cells(0).Appearance.BackColor = System.Drawing.Color.LemonChiffon
            Next

            '作業フォルダのファイル一覧
            grdPropertyEnable(False)
            InitList(Me)
            If Not CreateList(Me, strWorkFolder, lstKeyTitle, strError) Then
                MsgBox(strError, MsgBoxStyle.Critical, Application.ProductName)
            End If
            lstWorkTiffProperty(True)

            '出力ボタン（設定の出力方法による）
            btnOut.Visible = (My.Settings.OutKobetsuSelect = 2)
            ' Setting 2 shows the Out button, and any other value shows the Entry button instead.
            btnEntry.Visible = (My.Settings.OutKobetsuSelect <> 2)
            ' The CSV tools appear only for settings 1 and 2.
            tolGetCsvList.Visible = (My.Settings.OutKobetsuSelect = 1 OrElse My.Settings.OutKobetsuSelect = 2)
            tolGetCsvOne.Visible = (My.Settings.OutKobetsuSelect = 1 OrElse My.Settings.OutKobetsuSelect = 2)
            SetBtnEnable(btnImageUpdate, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try
    End Sub

    '-----------------------------------------------
    'フォーム表示処理（設定が済むまで透明）
    '-----------------------------------------------
    Private Sub frmWorkTiff_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Load runs with the form transparent, and it becomes visible only here, once setup is
        ' done.
        Me.Opacity = 1
        ' Selects the first file after the form is visible.
        SelectTopFile()
    End Sub

    '-----------------------------------------------
    'フォームクローズ処理（作業状態を保存）
    '-----------------------------------------------
    Private Sub frmWorkTiff_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            CloseWorkTiffFileList()
            CloseThumbnail()
            ' Skips saving when loading stopped before key titles or a work folder existed.
            If lstKeyTitle Is Nothing OrElse strWorkFolder = "" Then Return
            Dim strError As String = ""
            ' Any error while saving is swallowed, so closing is never cancelled.
            SaveWorkInfo(lstKeyTitle, "", strError)
        Catch ex As Exception
        End Try
    End Sub

    '-----------------------------------------------
    '一覧の表示形式を再適用
    '-----------------------------------------------
    Public Sub lstViewRefresh()
        ' Calls the view-type button handler with empty arguments to reapply the current view.
        tolSelectViewType_ButtonClick(Me, EventArgs.Empty)
    End Sub

End Class
