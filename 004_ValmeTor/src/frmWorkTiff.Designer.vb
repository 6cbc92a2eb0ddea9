Partial Class frmWorkTiff
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Property", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("clmTitle")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("clmKeyword")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Scan6", "sngl.png")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Scan3", "sngl.png")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Scan4", "sngl.png")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Scan5", "sngl.png")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Image6", "sngl.png")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkTiff))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ページ1")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ページ2", "無題.png")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ページ3", "無題.png")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ページ4", "無題.png")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ページ5", "無題.png")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Property", -1)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("clmTitle")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("clmKeyword")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmbWord = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.DataSet1 = New System.Data.DataSet()
        Me.DataTable3 = New System.Data.DataTable()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataTable4 = New System.Data.DataTable()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.btnThumbnailTop = New System.Windows.Forms.Button()
        Me.btnThumbnailUp = New System.Windows.Forms.Button()
        Me.lstWorkTiff = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgWorkTiff = New System.Windows.Forms.ImageList(Me.components)
        Me.imgIcn = New System.Windows.Forms.ImageList(Me.components)
        Me.btnThumbnailDown = New System.Windows.Forms.Button()
        Me.btnThumbnailLast = New System.Windows.Forms.Button()
        Me.btnAddThumbnailFile = New System.Windows.Forms.Button()
        Me.lstThumbnail = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgThumbnail = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitCont1 = New System.Windows.Forms.SplitContainer()
        Me.SplitCont2 = New System.Windows.Forms.SplitContainer()
        Me.tabImage = New System.Windows.Forms.TabControl()
        Me.tabTifView = New System.Windows.Forms.TabPage()
        Me.IK9 = New AxImageKit9Lib.AxImageKit()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.optIk9Drag = New System.Windows.Forms.RadioButton()
        Me.optIk9Rect = New System.Windows.Forms.RadioButton()
        Me.btnIk9InitView = New System.Windows.Forms.Button()
        Me.btnIk9Next = New System.Windows.Forms.Button()
        Me.btnIk9Before = New System.Windows.Forms.Button()
        Me.iK9Scale = New System.Windows.Forms.TrackBar()
        Me.tabTifEdit = New System.Windows.Forms.TabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Ik9Edit = New AxImageKit9Lib.AxImageKit()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblRotationMsg = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.chkPan = New System.Windows.Forms.CheckBox()
        Me.grpViewFocus = New System.Windows.Forms.GroupBox()
        Me.optFocusPoint = New System.Windows.Forms.RadioButton()
        Me.optLeftBottom = New System.Windows.Forms.RadioButton()
        Me.optLeftTop = New System.Windows.Forms.RadioButton()
        Me.optRightTop = New System.Windows.Forms.RadioButton()
        Me.optCenter = New System.Windows.Forms.RadioButton()
        Me.optRigthBottom = New System.Windows.Forms.RadioButton()
        Me.grpViewOption = New System.Windows.Forms.GroupBox()
        Me.optViewZoom = New System.Windows.Forms.RadioButton()
        Me.optViewWidth = New System.Windows.Forms.RadioButton()
        Me.optViewFit = New System.Windows.Forms.RadioButton()
        Me.optViewHeight = New System.Windows.Forms.RadioButton()
        Me.AxIK9 = New AxImageKit9Lib.AxImageKit()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.btnNoiseClear = New System.Windows.Forms.Button()
        Me.chkRotation = New System.Windows.Forms.CheckBox()
        Me.numZoom = New System.Windows.Forms.NumericUpDown()
        Me.lblZoom2 = New System.Windows.Forms.Label()
        Me.btnImageUpdate = New System.Windows.Forms.Button()
        Me.btnImageEdit = New System.Windows.Forms.Button()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.barZoom = New System.Windows.Forms.TrackBar()
        Me.btnBefore = New System.Windows.Forms.Button()
        Me.btnRotate180 = New System.Windows.Forms.Button()
        Me.btnRotate270 = New System.Windows.Forms.Button()
        Me.btnRotate90 = New System.Windows.Forms.Button()
        Me.tabTifPageView = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnThumbnailDelete = New System.Windows.Forms.Button()
        Me.optThumbnailSmall = New System.Windows.Forms.RadioButton()
        Me.optThumbnailMedium = New System.Windows.Forms.RadioButton()
        Me.optThumbnailLarge = New System.Windows.Forms.RadioButton()
        Me.btnScanThumbnailFile = New System.Windows.Forms.Button()
        Me.tabPdf = New System.Windows.Forms.TabControl()
        Me.tabPdfView = New System.Windows.Forms.TabPage()
        Me.pdfViewer = New Atalasoft.Imaging.WinControls.WorkspaceViewer()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.btnAllFit = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optPdfLB = New System.Windows.Forms.RadioButton()
        Me.optPdfLT = New System.Windows.Forms.RadioButton()
        Me.optPdfRT = New System.Windows.Forms.RadioButton()
        Me.optPdfCC = New System.Windows.Forms.RadioButton()
        Me.optPdfRB = New System.Windows.Forms.RadioButton()
        Me.btnPdfViewFit = New System.Windows.Forms.Button()
        Me.btnZoomIn = New System.Windows.Forms.Button()
        Me.AxImageKit1 = New AxImageKit9Lib.AxImageKit()
        Me.btnZoomout = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnPdfRotate180 = New System.Windows.Forms.Button()
        Me.btnPdfRotate90 = New System.Windows.Forms.Button()
        Me.btnPdfRotate270 = New System.Windows.Forms.Button()
        Me.optPdfDrag = New System.Windows.Forms.RadioButton()
        Me.optPdfSelect = New System.Windows.Forms.RadioButton()
        Me.btnPdfNextPage = New System.Windows.Forms.Button()
        Me.btnPdfPreviousPage = New System.Windows.Forms.Button()
        Me.tabPdfPageView = New System.Windows.Forms.TabPage()
        Me.pdfThumbnail = New Atalasoft.Imaging.WinControls.ThumbnailView()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.optPdfThumbSmall = New System.Windows.Forms.RadioButton()
        Me.optPdfThumbMiddle = New System.Windows.Forms.RadioButton()
        Me.optPdfThumbBig = New System.Windows.Forms.RadioButton()
        Me.prgStatus = New System.Windows.Forms.ProgressBar()
        Me.pnlProperty = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.lblPropertyMsg = New System.Windows.Forms.Label()
        Me.grdWord = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DataSet = New System.Data.DataSet()
        Me.DataTable2 = New System.Data.DataTable()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnOpenList = New System.Windows.Forms.Button()
        Me.btnPropertyAllFile = New System.Windows.Forms.Button()
        Me.datProperty = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnAllDelete = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.btnOut = New System.Windows.Forms.Button()
        Me.picNoImage = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.picLargeMulti = New System.Windows.Forms.PictureBox()
        Me.btnEntry = New System.Windows.Forms.Button()
        Me.lblTif = New System.Windows.Forms.PictureBox()
        Me.lblPdf = New System.Windows.Forms.PictureBox()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.timPan = New System.Windows.Forms.Timer(Me.components)
        Me.TimerNameEditMsg = New System.Windows.Forms.Timer(Me.components)
        Me.TolMail = New System.Windows.Forms.ToolStrip()
        Me.tolTitleInfo = New System.Windows.Forms.ToolStripButton()
        Me.tolPatternEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolOpenFolder = New System.Windows.Forms.ToolStripButton()
        Me.tolOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.tolOpenScan = New System.Windows.Forms.ToolStripButton()
        Me.tolGetCsvList = New System.Windows.Forms.ToolStripButton()
        Me.tolGetCsvOne = New System.Windows.Forms.ToolStripButton()
        Me.tolGetCsv = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolSelectViewType = New System.Windows.Forms.ToolStripSplitButton()
        Me.tolListView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolThumbnailLarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.tolThumbnailMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.tolThumbnailSmall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolDelete = New System.Windows.Forms.ToolStripButton()
        Me.tolUndoDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolAllGroup = New System.Windows.Forms.ToolStripButton()
        Me.tolSetGroup = New System.Windows.Forms.ToolStripButton()
        Me.tolClearGroup = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolNamePattern = New System.Windows.Forms.ToolStripButton()
        Me.tolRename = New System.Windows.Forms.ToolStripButton()
        Me.tolUndoName = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolUpList = New System.Windows.Forms.ToolStripButton()
        Me.tolDownList = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolUpUp = New System.Windows.Forms.ToolStripButton()
        Me.tolFileUp = New System.Windows.Forms.ToolStripButton()
        Me.tolFileDown = New System.Windows.Forms.ToolStripButton()
        Me.tolDownDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolCopy = New System.Windows.Forms.ToolStripButton()
        Me.tolPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tolSelectScaner = New System.Windows.Forms.ToolStripButton()
        Me.tolWorkFolderPath = New System.Windows.Forms.ToolStripButton()
        Me.tolActivate = New System.Windows.Forms.ToolStripButton()
        Me.TimerIKEdit = New System.Windows.Forms.Timer(Me.components)
        Me.TimerList = New System.Windows.Forms.Timer(Me.components)
        Me.ImageEntryFunc = New Gartavan.ProtectKit.Win.PasswordProtect(Me.components)
        Me.picP1 = New System.Windows.Forms.PictureBox()
        Me.DataSetCombo = New System.Data.DataSet()
        Me.DataTable5 = New System.Data.DataTable()
        Me.DataColumn9 = New System.Data.DataColumn()
        CType(Me.cmbWord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitCont1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCont1.Panel1.SuspendLayout()
        Me.SplitCont1.Panel2.SuspendLayout()
        Me.SplitCont1.SuspendLayout()
        CType(Me.SplitCont2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCont2.Panel1.SuspendLayout()
        Me.SplitCont2.Panel2.SuspendLayout()
        Me.SplitCont2.SuspendLayout()
        Me.tabImage.SuspendLayout()
        Me.tabTifView.SuspendLayout()
        CType(Me.IK9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.iK9Scale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTifEdit.SuspendLayout()
        Me.Panel12.SuspendLayout()
        CType(Me.Ik9Edit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.grpViewFocus.SuspendLayout()
        Me.grpViewOption.SuspendLayout()
        CType(Me.AxIK9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.numZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTifPageView.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tabPdf.SuspendLayout()
        Me.tabPdfView.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.AxImageKit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.tabPdfPageView.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.pnlProperty.SuspendLayout()
        Me.Panel13.SuspendLayout()
        CType(Me.grdWord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.datProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNoImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLargeMulti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPdf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TolMail.SuspendLayout()
        CType(Me.picP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSetCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbWord
        '
        Me.cmbWord.DataMember = "Property"
        Me.cmbWord.DataSource = Me.DataSet1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbWord.DisplayLayout.Appearance = Appearance7
        UltraGridBand1.ColHeadersVisible = False
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 500
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.cmbWord.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbWord.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWord.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbWord.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbWord.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cmbWord.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbWord.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cmbWord.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbWord.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbWord.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbWord.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cmbWord.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbWord.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWord.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbWord.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cmbWord.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cmbWord.DisplayLayout.Override.CellPadding = 0
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.None
        Me.cmbWord.DisplayLayout.Override.FixedHeaderAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbWord.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cmbWord.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cmbWord.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbWord.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.cmbWord.DisplayLayout.Override.MergedCellContentArea = Infragistics.Win.UltraWinGrid.MergedCellContentArea.VisibleRect
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cmbWord.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cmbWord.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbWord.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cmbWord.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbWord.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbWord.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbWord.DisplayMember = "clmKeyword"
        Me.cmbWord.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbWord.Location = New System.Drawing.Point(349, 4)
        Me.cmbWord.MaxDropDownItems = 10
        Me.cmbWord.Name = "cmbWord"
        Me.cmbWord.Size = New System.Drawing.Size(357, 26)
        Me.cmbWord.TabIndex = 4
        Me.cmbWord.ValueMember = "clmKeyword"
        Me.cmbWord.Visible = False
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable3, Me.DataTable4})
        '
        'DataTable3
        '
        Me.DataTable3.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn5, Me.DataColumn6})
        Me.DataTable3.TableName = "Property"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = "項目"
        Me.DataColumn5.ColumnName = "clmTitle"
        '
        'DataColumn6
        '
        Me.DataColumn6.Caption = "プロパティ"
        Me.DataColumn6.ColumnName = "clmKeyword"
        '
        'DataTable4
        '
        Me.DataTable4.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn7, Me.DataColumn8})
        Me.DataTable4.TableName = "InputList"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "clmTitle"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "clmProperty"
        '
        'btnThumbnailTop
        '
        Me.btnThumbnailTop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThumbnailTop.Location = New System.Drawing.Point(11, 76)
        Me.btnThumbnailTop.Name = "btnThumbnailTop"
        Me.btnThumbnailTop.Size = New System.Drawing.Size(76, 23)
        Me.btnThumbnailTop.TabIndex = 3
        Me.btnThumbnailTop.Text = "先頭"
        Me.btnThumbnailTop.UseVisualStyleBackColor = True
        '
        'btnThumbnailUp
        '
        Me.btnThumbnailUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThumbnailUp.Location = New System.Drawing.Point(11, 105)
        Me.btnThumbnailUp.Name = "btnThumbnailUp"
        Me.btnThumbnailUp.Size = New System.Drawing.Size(76, 23)
        Me.btnThumbnailUp.TabIndex = 4
        Me.btnThumbnailUp.Text = "上へ"
        Me.btnThumbnailUp.UseVisualStyleBackColor = True
        '
        'lstWorkTiff
        '
        Me.lstWorkTiff.AllowDrop = True
        Me.lstWorkTiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.lstWorkTiff.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstWorkTiff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWorkTiff.FullRowSelect = True
        Me.lstWorkTiff.HideSelection = False
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.StateImageIndex = 0
        ListViewItem10.StateImageIndex = 0
        Me.lstWorkTiff.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10})
        Me.lstWorkTiff.LargeImageList = Me.imgWorkTiff
        Me.lstWorkTiff.Location = New System.Drawing.Point(0, 0)
        Me.lstWorkTiff.Name = "lstWorkTiff"
        Me.lstWorkTiff.Size = New System.Drawing.Size(283, 562)
        Me.lstWorkTiff.SmallImageList = Me.imgIcn
        Me.lstWorkTiff.TabIndex = 0
        Me.lstWorkTiff.UseCompatibleStateImageBehavior = False
        Me.lstWorkTiff.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ファイル名"
        Me.ColumnHeader2.Width = 250
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "登録ファイル名"
        Me.ColumnHeader3.Width = 150
        '
        'imgWorkTiff
        '
        Me.imgWorkTiff.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgWorkTiff.ImageSize = New System.Drawing.Size(200, 200)
        Me.imgWorkTiff.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgIcn
        '
        Me.imgIcn.ImageStream = CType(resources.GetObject("imgIcn.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcn.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcn.Images.SetKeyName(0, "sngl")
        Me.imgIcn.Images.SetKeyName(1, "multi")
        '
        'btnThumbnailDown
        '
        Me.btnThumbnailDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThumbnailDown.Location = New System.Drawing.Point(11, 134)
        Me.btnThumbnailDown.Name = "btnThumbnailDown"
        Me.btnThumbnailDown.Size = New System.Drawing.Size(76, 23)
        Me.btnThumbnailDown.TabIndex = 5
        Me.btnThumbnailDown.Text = "下へ"
        Me.btnThumbnailDown.UseVisualStyleBackColor = True
        '
        'btnThumbnailLast
        '
        Me.btnThumbnailLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThumbnailLast.Location = New System.Drawing.Point(11, 163)
        Me.btnThumbnailLast.Name = "btnThumbnailLast"
        Me.btnThumbnailLast.Size = New System.Drawing.Size(76, 23)
        Me.btnThumbnailLast.TabIndex = 6
        Me.btnThumbnailLast.Text = "末尾"
        Me.btnThumbnailLast.UseVisualStyleBackColor = True
        '
        'btnAddThumbnailFile
        '
        Me.btnAddThumbnailFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddThumbnailFile.Location = New System.Drawing.Point(10, 8)
        Me.btnAddThumbnailFile.Name = "btnAddThumbnailFile"
        Me.btnAddThumbnailFile.Size = New System.Drawing.Size(76, 23)
        Me.btnAddThumbnailFile.TabIndex = 1
        Me.btnAddThumbnailFile.Text = "ファイル参照"
        Me.btnAddThumbnailFile.UseVisualStyleBackColor = True
        '
        'lstThumbnail
        '
        Me.lstThumbnail.AllowDrop = True
        Me.lstThumbnail.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.lstThumbnail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstThumbnail.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        Me.lstThumbnail.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5})
        Me.lstThumbnail.LargeImageList = Me.imgThumbnail
        Me.lstThumbnail.Location = New System.Drawing.Point(3, 3)
        Me.lstThumbnail.Name = "lstThumbnail"
        Me.lstThumbnail.Size = New System.Drawing.Size(587, 294)
        Me.lstThumbnail.SmallImageList = Me.imgThumbnail
        Me.lstThumbnail.TabIndex = 0
        Me.lstThumbnail.UseCompatibleStateImageBehavior = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル名"
        Me.ColumnHeader1.Width = 262
        '
        'imgThumbnail
        '
        Me.imgThumbnail.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgThumbnail.ImageSize = New System.Drawing.Size(50, 50)
        Me.imgThumbnail.TransparentColor = System.Drawing.Color.Transparent
        '
        'SplitCont1
        '
        Me.SplitCont1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitCont1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitCont1.Location = New System.Drawing.Point(3, 50)
        Me.SplitCont1.Name = "SplitCont1"
        '
        'SplitCont1.Panel1
        '
        Me.SplitCont1.Panel1.Controls.Add(Me.lstWorkTiff)
        Me.SplitCont1.Panel1MinSize = 285
        '
        'SplitCont1.Panel2
        '
        Me.SplitCont1.Panel2.BackColor = System.Drawing.Color.Lavender
        Me.SplitCont1.Panel2.Controls.Add(Me.SplitCont2)
        Me.SplitCont1.Panel2MinSize = 100
        Me.SplitCont1.Size = New System.Drawing.Size(1007, 566)
        Me.SplitCont1.SplitterDistance = 287
        Me.SplitCont1.SplitterWidth = 5
        Me.SplitCont1.TabIndex = 24
        Me.SplitCont1.TabStop = False
        '
        'SplitCont2
        '
        Me.SplitCont2.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitCont2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCont2.Location = New System.Drawing.Point(0, 0)
        Me.SplitCont2.Name = "SplitCont2"
        Me.SplitCont2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitCont2.Panel1
        '
        Me.SplitCont2.Panel1.Controls.Add(Me.tabImage)
        Me.SplitCont2.Panel1.Controls.Add(Me.tabPdf)
        '
        'SplitCont2.Panel2
        '
        Me.SplitCont2.Panel2.Controls.Add(Me.pnlProperty)
        Me.SplitCont2.Size = New System.Drawing.Size(711, 562)
        Me.SplitCont2.SplitterDistance = 332
        Me.SplitCont2.SplitterWidth = 5
        Me.SplitCont2.TabIndex = 29
        Me.SplitCont2.TabStop = False
        '
        'tabImage
        '
        Me.tabImage.Controls.Add(Me.tabTifView)
        Me.tabImage.Controls.Add(Me.tabTifEdit)
        Me.tabImage.Controls.Add(Me.tabTifPageView)
        Me.tabImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabImage.ItemSize = New System.Drawing.Size(180, 24)
        Me.tabImage.Location = New System.Drawing.Point(0, 0)
        Me.tabImage.Name = "tabImage"
        Me.tabImage.SelectedIndex = 0
        Me.tabImage.Size = New System.Drawing.Size(711, 332)
        Me.tabImage.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabImage.TabIndex = 2
        '
        'tabTifView
        '
        Me.tabTifView.BackColor = System.Drawing.SystemColors.Control
        Me.tabTifView.Controls.Add(Me.IK9)
        Me.tabTifView.Controls.Add(Me.Panel11)
        Me.tabTifView.ForeColor = System.Drawing.Color.Black
        Me.tabTifView.Location = New System.Drawing.Point(4, 28)
        Me.tabTifView.Name = "tabTifView"
        Me.tabTifView.Size = New System.Drawing.Size(703, 300)
        Me.tabTifView.TabIndex = 2
        Me.tabTifView.Text = "全体表示"
        '
        'IK9
        '
        Me.IK9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IK9.Location = New System.Drawing.Point(0, 29)
        Me.IK9.Name = "IK9"
        Me.IK9.OcxState = CType(resources.GetObject("IK9.OcxState"), System.Windows.Forms.AxHost.State)
        Me.IK9.Size = New System.Drawing.Size(703, 271)
        Me.IK9.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel11.Controls.Add(Me.optIk9Drag)
        Me.Panel11.Controls.Add(Me.optIk9Rect)
        Me.Panel11.Controls.Add(Me.btnIk9InitView)
        Me.Panel11.Controls.Add(Me.btnIk9Next)
        Me.Panel11.Controls.Add(Me.btnIk9Before)
        Me.Panel11.Controls.Add(Me.iK9Scale)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(703, 29)
        Me.Panel11.TabIndex = 3
        '
        'optIk9Drag
        '
        Me.optIk9Drag.Appearance = System.Windows.Forms.Appearance.Button
        Me.optIk9Drag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optIk9Drag.Location = New System.Drawing.Point(355, 2)
        Me.optIk9Drag.Name = "optIk9Drag"
        Me.optIk9Drag.Size = New System.Drawing.Size(73, 25)
        Me.optIk9Drag.TabIndex = 5
        Me.optIk9Drag.Text = "ドラッグ移動"
        Me.optIk9Drag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optIk9Drag.UseVisualStyleBackColor = True
        '
        'optIk9Rect
        '
        Me.optIk9Rect.Appearance = System.Windows.Forms.Appearance.Button
        Me.optIk9Rect.Checked = True
        Me.optIk9Rect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optIk9Rect.Location = New System.Drawing.Point(280, 2)
        Me.optIk9Rect.Name = "optIk9Rect"
        Me.optIk9Rect.Size = New System.Drawing.Size(73, 25)
        Me.optIk9Rect.TabIndex = 4
        Me.optIk9Rect.TabStop = True
        Me.optIk9Rect.Text = "範囲選択"
        Me.optIk9Rect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optIk9Rect.UseVisualStyleBackColor = True
        '
        'btnIk9InitView
        '
        Me.btnIk9InitView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIk9InitView.Location = New System.Drawing.Point(4, 2)
        Me.btnIk9InitView.Name = "btnIk9InitView"
        Me.btnIk9InitView.Size = New System.Drawing.Size(75, 25)
        Me.btnIk9InitView.TabIndex = 1
        Me.btnIk9InitView.Text = "全体表示"
        Me.btnIk9InitView.UseVisualStyleBackColor = True
        '
        'btnIk9Next
        '
        Me.btnIk9Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIk9Next.Location = New System.Drawing.Point(465, 2)
        Me.btnIk9Next.Name = "btnIk9Next"
        Me.btnIk9Next.Size = New System.Drawing.Size(22, 25)
        Me.btnIk9Next.TabIndex = 7
        Me.btnIk9Next.Text = ">"
        Me.btnIk9Next.UseVisualStyleBackColor = True
        '
        'btnIk9Before
        '
        Me.btnIk9Before.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIk9Before.Location = New System.Drawing.Point(441, 2)
        Me.btnIk9Before.Name = "btnIk9Before"
        Me.btnIk9Before.Size = New System.Drawing.Size(22, 25)
        Me.btnIk9Before.TabIndex = 6
        Me.btnIk9Before.Text = "<"
        Me.btnIk9Before.UseVisualStyleBackColor = True
        '
        'iK9Scale
        '
        Me.iK9Scale.AutoSize = False
        Me.iK9Scale.Location = New System.Drawing.Point(78, 4)
        Me.iK9Scale.Maximum = 400
        Me.iK9Scale.Minimum = 10
        Me.iK9Scale.Name = "iK9Scale"
        Me.iK9Scale.Size = New System.Drawing.Size(200, 22)
        Me.iK9Scale.TabIndex = 3
        Me.iK9Scale.TickFrequency = 10
        Me.iK9Scale.TickStyle = System.Windows.Forms.TickStyle.None
        Me.iK9Scale.Value = 100
        '
        'tabTifEdit
        '
        Me.tabTifEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tabTifEdit.Controls.Add(Me.Panel12)
        Me.tabTifEdit.Controls.Add(Me.Panel2)
        Me.tabTifEdit.Controls.Add(Me.Panel9)
        Me.tabTifEdit.Controls.Add(Me.Panel8)
        Me.tabTifEdit.Controls.Add(Me.Panel7)
        Me.tabTifEdit.ForeColor = System.Drawing.Color.Black
        Me.tabTifEdit.Location = New System.Drawing.Point(4, 28)
        Me.tabTifEdit.Name = "tabTifEdit"
        Me.tabTifEdit.Size = New System.Drawing.Size(703, 300)
        Me.tabTifEdit.TabIndex = 1
        Me.tabTifEdit.Text = "編集画面表示"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel12.Controls.Add(Me.Ik9Edit)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 29)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(502, 271)
        Me.Panel12.TabIndex = 14
        '
        'Ik9Edit
        '
        Me.Ik9Edit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ik9Edit.Location = New System.Drawing.Point(4, 103)
        Me.Ik9Edit.Name = "Ik9Edit"
        Me.Ik9Edit.OcxState = CType(resources.GetObject("Ik9Edit.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Ik9Edit.Size = New System.Drawing.Size(751, 425)
        Me.Ik9Edit.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.lblRotationMsg)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(502, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(201, 271)
        Me.Panel2.TabIndex = 6
        '
        'lblRotationMsg
        '
        Me.lblRotationMsg.ForeColor = System.Drawing.Color.Red
        Me.lblRotationMsg.Location = New System.Drawing.Point(8, 7)
        Me.lblRotationMsg.Name = "lblRotationMsg"
        Me.lblRotationMsg.Size = New System.Drawing.Size(158, 25)
        Me.lblRotationMsg.TabIndex = 13
        Me.lblRotationMsg.Text = "[斜め補正]基準になる水平線をマウスでドラッグしてください"
        Me.lblRotationMsg.Visible = False
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.chkPan)
        Me.Panel10.Controls.Add(Me.grpViewFocus)
        Me.Panel10.Controls.Add(Me.grpViewOption)
        Me.Panel10.Controls.Add(Me.AxIK9)
        Me.Panel10.Location = New System.Drawing.Point(4, 33)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(176, 278)
        Me.Panel10.TabIndex = 11
        '
        'chkPan
        '
        Me.chkPan.AutoSize = True
        Me.chkPan.Location = New System.Drawing.Point(18, 240)
        Me.chkPan.Name = "chkPan"
        Me.chkPan.Size = New System.Drawing.Size(113, 16)
        Me.chkPan.TabIndex = 6
        Me.chkPan.Text = "パンウィンドウを開く"
        Me.chkPan.UseVisualStyleBackColor = True
        '
        'grpViewFocus
        '
        Me.grpViewFocus.Controls.Add(Me.optFocusPoint)
        Me.grpViewFocus.Controls.Add(Me.optLeftBottom)
        Me.grpViewFocus.Controls.Add(Me.optLeftTop)
        Me.grpViewFocus.Controls.Add(Me.optRightTop)
        Me.grpViewFocus.Controls.Add(Me.optCenter)
        Me.grpViewFocus.Controls.Add(Me.optRigthBottom)
        Me.grpViewFocus.Location = New System.Drawing.Point(16, 133)
        Me.grpViewFocus.Name = "grpViewFocus"
        Me.grpViewFocus.Size = New System.Drawing.Size(146, 99)
        Me.grpViewFocus.TabIndex = 1
        Me.grpViewFocus.TabStop = False
        Me.grpViewFocus.Text = "表示基準"
        '
        'optFocusPoint
        '
        Me.optFocusPoint.AutoSize = True
        Me.optFocusPoint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optFocusPoint.Location = New System.Drawing.Point(19, 79)
        Me.optFocusPoint.Name = "optFocusPoint"
        Me.optFocusPoint.Size = New System.Drawing.Size(65, 16)
        Me.optFocusPoint.TabIndex = 5
        Me.optFocusPoint.Text = "指定なし"
        Me.optFocusPoint.UseVisualStyleBackColor = True
        '
        'optLeftBottom
        '
        Me.optLeftBottom.AutoSize = True
        Me.optLeftBottom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optLeftBottom.Location = New System.Drawing.Point(19, 59)
        Me.optLeftBottom.Name = "optLeftBottom"
        Me.optLeftBottom.Size = New System.Drawing.Size(46, 16)
        Me.optLeftBottom.TabIndex = 3
        Me.optLeftBottom.Text = "左下"
        Me.optLeftBottom.UseVisualStyleBackColor = True
        '
        'optLeftTop
        '
        Me.optLeftTop.AutoSize = True
        Me.optLeftTop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optLeftTop.Location = New System.Drawing.Point(19, 16)
        Me.optLeftTop.Name = "optLeftTop"
        Me.optLeftTop.Size = New System.Drawing.Size(46, 16)
        Me.optLeftTop.TabIndex = 0
        Me.optLeftTop.Text = "左上"
        Me.optLeftTop.UseVisualStyleBackColor = True
        '
        'optRightTop
        '
        Me.optRightTop.AutoSize = True
        Me.optRightTop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optRightTop.Location = New System.Drawing.Point(72, 16)
        Me.optRightTop.Name = "optRightTop"
        Me.optRightTop.Size = New System.Drawing.Size(46, 16)
        Me.optRightTop.TabIndex = 1
        Me.optRightTop.Text = "右上"
        Me.optRightTop.UseVisualStyleBackColor = True
        '
        'optCenter
        '
        Me.optCenter.AutoSize = True
        Me.optCenter.Checked = True
        Me.optCenter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCenter.Location = New System.Drawing.Point(50, 38)
        Me.optCenter.Name = "optCenter"
        Me.optCenter.Size = New System.Drawing.Size(46, 16)
        Me.optCenter.TabIndex = 2
        Me.optCenter.TabStop = True
        Me.optCenter.Text = "中央"
        Me.optCenter.UseVisualStyleBackColor = True
        '
        'optRigthBottom
        '
        Me.optRigthBottom.AutoSize = True
        Me.optRigthBottom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optRigthBottom.Location = New System.Drawing.Point(72, 59)
        Me.optRigthBottom.Name = "optRigthBottom"
        Me.optRigthBottom.Size = New System.Drawing.Size(46, 16)
        Me.optRigthBottom.TabIndex = 4
        Me.optRigthBottom.Text = "右下"
        Me.optRigthBottom.UseVisualStyleBackColor = True
        '
        'grpViewOption
        '
        Me.grpViewOption.Controls.Add(Me.optViewZoom)
        Me.grpViewOption.Controls.Add(Me.optViewWidth)
        Me.grpViewOption.Controls.Add(Me.optViewFit)
        Me.grpViewOption.Controls.Add(Me.optViewHeight)
        Me.grpViewOption.Location = New System.Drawing.Point(16, 8)
        Me.grpViewOption.Name = "grpViewOption"
        Me.grpViewOption.Size = New System.Drawing.Size(146, 115)
        Me.grpViewOption.TabIndex = 0
        Me.grpViewOption.TabStop = False
        Me.grpViewOption.Text = "画像の表示方法"
        '
        'optViewZoom
        '
        Me.optViewZoom.AutoSize = True
        Me.optViewZoom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optViewZoom.Location = New System.Drawing.Point(19, 84)
        Me.optViewZoom.Name = "optViewZoom"
        Me.optViewZoom.Size = New System.Drawing.Size(70, 16)
        Me.optViewZoom.TabIndex = 3
        Me.optViewZoom.Text = "倍率指定"
        Me.optViewZoom.UseVisualStyleBackColor = True
        '
        'optViewWidth
        '
        Me.optViewWidth.AutoSize = True
        Me.optViewWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optViewWidth.Location = New System.Drawing.Point(19, 62)
        Me.optViewWidth.Name = "optViewWidth"
        Me.optViewWidth.Size = New System.Drawing.Size(66, 16)
        Me.optViewWidth.TabIndex = 2
        Me.optViewWidth.Text = "幅合わせ"
        Me.optViewWidth.UseVisualStyleBackColor = True
        '
        'optViewFit
        '
        Me.optViewFit.AutoSize = True
        Me.optViewFit.Checked = True
        Me.optViewFit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optViewFit.Location = New System.Drawing.Point(19, 19)
        Me.optViewFit.Name = "optViewFit"
        Me.optViewFit.Size = New System.Drawing.Size(70, 16)
        Me.optViewFit.TabIndex = 0
        Me.optViewFit.TabStop = True
        Me.optViewFit.Text = "全体表示"
        Me.optViewFit.UseVisualStyleBackColor = True
        '
        'optViewHeight
        '
        Me.optViewHeight.AutoSize = True
        Me.optViewHeight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optViewHeight.Location = New System.Drawing.Point(19, 41)
        Me.optViewHeight.Name = "optViewHeight"
        Me.optViewHeight.Size = New System.Drawing.Size(74, 16)
        Me.optViewHeight.TabIndex = 1
        Me.optViewHeight.Text = "高さ合わせ"
        Me.optViewHeight.UseVisualStyleBackColor = True
        '
        'AxIK9
        '
        Me.AxIK9.Location = New System.Drawing.Point(-46, 412)
        Me.AxIK9.Name = "AxIK9"
        Me.AxIK9.OcxState = CType(resources.GetObject("AxIK9.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxIK9.Size = New System.Drawing.Size(192, 192)
        Me.AxIK9.TabIndex = 5
        Me.AxIK9.Visible = False
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 29)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(703, 0)
        Me.Panel9.TabIndex = 13
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(42, 660)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(387, 121)
        Me.Panel8.TabIndex = 2
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel7.Controls.Add(Me.btnNoiseClear)
        Me.Panel7.Controls.Add(Me.chkRotation)
        Me.Panel7.Controls.Add(Me.numZoom)
        Me.Panel7.Controls.Add(Me.lblZoom2)
        Me.Panel7.Controls.Add(Me.btnImageUpdate)
        Me.Panel7.Controls.Add(Me.btnImageEdit)
        Me.Panel7.Controls.Add(Me.lblZoom)
        Me.Panel7.Controls.Add(Me.btnNext)
        Me.Panel7.Controls.Add(Me.barZoom)
        Me.Panel7.Controls.Add(Me.btnBefore)
        Me.Panel7.Controls.Add(Me.btnRotate180)
        Me.Panel7.Controls.Add(Me.btnRotate270)
        Me.Panel7.Controls.Add(Me.btnRotate90)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(703, 29)
        Me.Panel7.TabIndex = 0
        '
        'btnNoiseClear
        '
        Me.btnNoiseClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNoiseClear.Location = New System.Drawing.Point(334, 2)
        Me.btnNoiseClear.Name = "btnNoiseClear"
        Me.btnNoiseClear.Size = New System.Drawing.Size(47, 25)
        Me.btnNoiseClear.TabIndex = 6
        Me.btnNoiseClear.Text = "ごみ取"
        Me.btnNoiseClear.UseVisualStyleBackColor = True
        '
        'chkRotation
        '
        Me.chkRotation.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRotation.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.chkRotation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkRotation.Location = New System.Drawing.Point(280, 2)
        Me.chkRotation.Name = "chkRotation"
        Me.chkRotation.Size = New System.Drawing.Size(52, 25)
        Me.chkRotation.TabIndex = 5
        Me.chkRotation.Text = "斜補正"
        Me.chkRotation.UseVisualStyleBackColor = True
        '
        'numZoom
        '
        Me.numZoom.Location = New System.Drawing.Point(619, 6)
        Me.numZoom.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numZoom.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numZoom.Name = "numZoom"
        Me.numZoom.Size = New System.Drawing.Size(44, 19)
        Me.numZoom.TabIndex = 11
        '
        'lblZoom2
        '
        Me.lblZoom2.AutoSize = True
        Me.lblZoom2.Location = New System.Drawing.Point(666, 8)
        Me.lblZoom2.Name = "lblZoom2"
        Me.lblZoom2.Size = New System.Drawing.Size(17, 12)
        Me.lblZoom2.TabIndex = 12
        Me.lblZoom2.Text = "％"
        '
        'btnImageUpdate
        '
        Me.btnImageUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImageUpdate.Location = New System.Drawing.Point(79, 2)
        Me.btnImageUpdate.Name = "btnImageUpdate"
        Me.btnImageUpdate.Size = New System.Drawing.Size(40, 25)
        Me.btnImageUpdate.TabIndex = 1
        Me.btnImageUpdate.Text = "更新"
        Me.btnImageUpdate.UseVisualStyleBackColor = True
        '
        'btnImageEdit
        '
        Me.btnImageEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImageEdit.Location = New System.Drawing.Point(4, 2)
        Me.btnImageEdit.Name = "btnImageEdit"
        Me.btnImageEdit.Size = New System.Drawing.Size(73, 25)
        Me.btnImageEdit.TabIndex = 0
        Me.btnImageEdit.Text = "編集の開始"
        Me.btnImageEdit.UseVisualStyleBackColor = True
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Location = New System.Drawing.Point(432, 8)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(53, 12)
        Me.lblZoom.TabIndex = 9
        Me.lblZoom.Text = "表示倍率"
        '
        'btnNext
        '
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Location = New System.Drawing.Point(409, 2)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(20, 25)
        Me.btnNext.TabIndex = 8
        Me.btnNext.Text = ">"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'barZoom
        '
        Me.barZoom.AutoSize = False
        Me.barZoom.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.barZoom.Location = New System.Drawing.Point(479, 6)
        Me.barZoom.Maximum = 300
        Me.barZoom.Minimum = 10
        Me.barZoom.Name = "barZoom"
        Me.barZoom.Size = New System.Drawing.Size(143, 20)
        Me.barZoom.TabIndex = 10
        Me.barZoom.TickFrequency = 10
        Me.barZoom.TickStyle = System.Windows.Forms.TickStyle.None
        Me.barZoom.Value = 100
        Me.numZoom.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'btnBefore
        '
        Me.btnBefore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBefore.Location = New System.Drawing.Point(387, 2)
        Me.btnBefore.Name = "btnBefore"
        Me.btnBefore.Size = New System.Drawing.Size(20, 25)
        Me.btnBefore.TabIndex = 7
        Me.btnBefore.Text = "<"
        Me.btnBefore.UseVisualStyleBackColor = True
        '
        'btnRotate180
        '
        Me.btnRotate180.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRotate180.Location = New System.Drawing.Point(233, 2)
        Me.btnRotate180.Name = "btnRotate180"
        Me.btnRotate180.Size = New System.Drawing.Size(45, 25)
        Me.btnRotate180.TabIndex = 4
        Me.btnRotate180.Text = "180度"
        Me.btnRotate180.UseVisualStyleBackColor = True
        '
        'btnRotate270
        '
        Me.btnRotate270.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRotate270.Location = New System.Drawing.Point(179, 2)
        Me.btnRotate270.Name = "btnRotate270"
        Me.btnRotate270.Size = New System.Drawing.Size(52, 25)
        Me.btnRotate270.TabIndex = 3
        Me.btnRotate270.Text = "右90度"
        Me.btnRotate270.UseVisualStyleBackColor = True
        '
        'btnRotate90
        '
        Me.btnRotate90.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRotate90.Location = New System.Drawing.Point(125, 2)
        Me.btnRotate90.Name = "btnRotate90"
        Me.btnRotate90.Size = New System.Drawing.Size(52, 25)
        Me.btnRotate90.TabIndex = 2
        Me.btnRotate90.Text = "左90度"
        Me.btnRotate90.UseVisualStyleBackColor = True
        '
        'tabTifPageView
        '
        Me.tabTifPageView.BackColor = System.Drawing.SystemColors.Control
        Me.tabTifPageView.Controls.Add(Me.lstThumbnail)
        Me.tabTifPageView.Controls.Add(Me.Panel6)
        Me.tabTifPageView.ForeColor = System.Drawing.Color.Black
        Me.tabTifPageView.Location = New System.Drawing.Point(4, 28)
        Me.tabTifPageView.Name = "tabTifPageView"
        Me.tabTifPageView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTifPageView.Size = New System.Drawing.Size(703, 300)
        Me.tabTifPageView.TabIndex = 0
        Me.tabTifPageView.Text = "ページ編集"
        '
        'Panel6
        '
        Me.Panel6.AutoScroll = True
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(590, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(110, 294)
        Me.Panel6.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel3.Controls.Add(Me.btnThumbnailDelete)
        Me.Panel3.Controls.Add(Me.optThumbnailSmall)
        Me.Panel3.Controls.Add(Me.optThumbnailMedium)
        Me.Panel3.Controls.Add(Me.optThumbnailLarge)
        Me.Panel3.Controls.Add(Me.btnScanThumbnailFile)
        Me.Panel3.Controls.Add(Me.btnAddThumbnailFile)
        Me.Panel3.Controls.Add(Me.btnThumbnailTop)
        Me.Panel3.Controls.Add(Me.btnThumbnailUp)
        Me.Panel3.Controls.Add(Me.btnThumbnailDown)
        Me.Panel3.Controls.Add(Me.btnThumbnailLast)
        Me.Panel3.Location = New System.Drawing.Point(0, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(90, 325)
        Me.Panel3.TabIndex = 1
        '
        'btnThumbnailDelete
        '
        Me.btnThumbnailDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThumbnailDelete.Location = New System.Drawing.Point(11, 299)
        Me.btnThumbnailDelete.Name = "btnThumbnailDelete"
        Me.btnThumbnailDelete.Size = New System.Drawing.Size(76, 23)
        Me.btnThumbnailDelete.TabIndex = 9
        Me.btnThumbnailDelete.Text = "分離"
        Me.btnThumbnailDelete.UseVisualStyleBackColor = True
        '
        'optThumbnailSmall
        '
        Me.optThumbnailSmall.Appearance = System.Windows.Forms.Appearance.Button
        Me.optThumbnailSmall.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optThumbnailSmall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optThumbnailSmall.Location = New System.Drawing.Point(11, 260)
        Me.optThumbnailSmall.Name = "optThumbnailSmall"
        Me.optThumbnailSmall.Size = New System.Drawing.Size(76, 23)
        Me.optThumbnailSmall.TabIndex = 0
        Me.optThumbnailSmall.TabStop = True
        Me.optThumbnailSmall.Text = "小"
        Me.optThumbnailSmall.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optThumbnailSmall.UseVisualStyleBackColor = True
        '
        'optThumbnailMedium
        '
        Me.optThumbnailMedium.Appearance = System.Windows.Forms.Appearance.Button
        Me.optThumbnailMedium.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optThumbnailMedium.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optThumbnailMedium.Location = New System.Drawing.Point(11, 231)
        Me.optThumbnailMedium.Name = "optThumbnailMedium"
        Me.optThumbnailMedium.Size = New System.Drawing.Size(76, 23)
        Me.optThumbnailMedium.TabIndex = 8
        Me.optThumbnailMedium.TabStop = True
        Me.optThumbnailMedium.Text = "中"
        Me.optThumbnailMedium.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optThumbnailMedium.UseVisualStyleBackColor = True
        '
        'optThumbnailLarge
        '
        Me.optThumbnailLarge.Appearance = System.Windows.Forms.Appearance.Button
        Me.optThumbnailLarge.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optThumbnailLarge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optThumbnailLarge.Location = New System.Drawing.Point(11, 202)
        Me.optThumbnailLarge.Name = "optThumbnailLarge"
        Me.optThumbnailLarge.Size = New System.Drawing.Size(76, 23)
        Me.optThumbnailLarge.TabIndex = 7
        Me.optThumbnailLarge.TabStop = True
        Me.optThumbnailLarge.Text = "大"
        Me.optThumbnailLarge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optThumbnailLarge.UseVisualStyleBackColor = True
        '
        'btnScanThumbnailFile
        '
        Me.btnScanThumbnailFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnScanThumbnailFile.Location = New System.Drawing.Point(10, 37)
        Me.btnScanThumbnailFile.Name = "btnScanThumbnailFile"
        Me.btnScanThumbnailFile.Size = New System.Drawing.Size(76, 23)
        Me.btnScanThumbnailFile.TabIndex = 2
        Me.btnScanThumbnailFile.Text = "スキャン"
        Me.btnScanThumbnailFile.UseVisualStyleBackColor = True
        '
        'tabPdf
        '
        Me.tabPdf.Controls.Add(Me.tabPdfView)
        Me.tabPdf.Controls.Add(Me.tabPdfPageView)
        Me.tabPdf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPdf.ItemSize = New System.Drawing.Size(180, 24)
        Me.tabPdf.Location = New System.Drawing.Point(0, 0)
        Me.tabPdf.Name = "tabPdf"
        Me.tabPdf.SelectedIndex = 0
        Me.tabPdf.Size = New System.Drawing.Size(711, 332)
        Me.tabPdf.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabPdf.TabIndex = 0
        '
        'tabPdfView
        '
        Me.tabPdfView.Controls.Add(Me.pdfViewer)
        Me.tabPdfView.Controls.Add(Me.Panel15)
        Me.tabPdfView.Controls.Add(Me.Panel4)
        Me.tabPdfView.Location = New System.Drawing.Point(4, 28)
        Me.tabPdfView.Name = "tabPdfView"
        Me.tabPdfView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPdfView.Size = New System.Drawing.Size(703, 300)
        Me.tabPdfView.TabIndex = 3
        Me.tabPdfView.Text = "PDF表示"
        Me.tabPdfView.UseVisualStyleBackColor = True
        '
        'pdfViewer
        '
        Me.pdfViewer.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.FineRender
        Me.pdfViewer.DisplayProfile = Nothing
        Me.pdfViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pdfViewer.Location = New System.Drawing.Point(3, 32)
        Me.pdfViewer.Magnifier.BackColor = System.Drawing.Color.White
        Me.pdfViewer.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.pdfViewer.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.pdfViewer.Name = "pdfViewer"
        Me.pdfViewer.OutputProfile = Nothing
        Me.pdfViewer.Selection = Nothing
        Me.pdfViewer.Size = New System.Drawing.Size(521, 265)
        Me.pdfViewer.TabIndex = 1
        Me.pdfViewer.Text = "WorkspaceViewer1"
        '
        'Panel15
        '
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.btnAllFit)
        Me.Panel15.Controls.Add(Me.GroupBox1)
        Me.Panel15.Controls.Add(Me.btnPdfViewFit)
        Me.Panel15.Controls.Add(Me.btnZoomIn)
        Me.Panel15.Controls.Add(Me.AxImageKit1)
        Me.Panel15.Controls.Add(Me.btnZoomout)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel15.Location = New System.Drawing.Point(524, 32)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(176, 265)
        Me.Panel15.TabIndex = 12
        '
        'btnAllFit
        '
        Me.btnAllFit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAllFit.Location = New System.Drawing.Point(84, 17)
        Me.btnAllFit.Name = "btnAllFit"
        Me.btnAllFit.Size = New System.Drawing.Size(75, 25)
        Me.btnAllFit.TabIndex = 8
        Me.btnAllFit.Text = "全体表示"
        Me.btnAllFit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optPdfLB)
        Me.GroupBox1.Controls.Add(Me.optPdfLT)
        Me.GroupBox1.Controls.Add(Me.optPdfRT)
        Me.GroupBox1.Controls.Add(Me.optPdfCC)
        Me.GroupBox1.Controls.Add(Me.optPdfRB)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 83)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(151, 99)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示基準"
        '
        'optPdfLB
        '
        Me.optPdfLB.AutoSize = True
        Me.optPdfLB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfLB.Location = New System.Drawing.Point(30, 68)
        Me.optPdfLB.Name = "optPdfLB"
        Me.optPdfLB.Size = New System.Drawing.Size(46, 16)
        Me.optPdfLB.TabIndex = 3
        Me.optPdfLB.Text = "左下"
        Me.optPdfLB.UseVisualStyleBackColor = True
        '
        'optPdfLT
        '
        Me.optPdfLT.AutoSize = True
        Me.optPdfLT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfLT.Location = New System.Drawing.Point(30, 25)
        Me.optPdfLT.Name = "optPdfLT"
        Me.optPdfLT.Size = New System.Drawing.Size(46, 16)
        Me.optPdfLT.TabIndex = 0
        Me.optPdfLT.Text = "左上"
        Me.optPdfLT.UseVisualStyleBackColor = True
        '
        'optPdfRT
        '
        Me.optPdfRT.AutoSize = True
        Me.optPdfRT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfRT.Location = New System.Drawing.Point(83, 25)
        Me.optPdfRT.Name = "optPdfRT"
        Me.optPdfRT.Size = New System.Drawing.Size(46, 16)
        Me.optPdfRT.TabIndex = 1
        Me.optPdfRT.Text = "右上"
        Me.optPdfRT.UseVisualStyleBackColor = True
        '
        'optPdfCC
        '
        Me.optPdfCC.AutoSize = True
        Me.optPdfCC.Checked = True
        Me.optPdfCC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfCC.Location = New System.Drawing.Point(61, 47)
        Me.optPdfCC.Name = "optPdfCC"
        Me.optPdfCC.Size = New System.Drawing.Size(46, 16)
        Me.optPdfCC.TabIndex = 2
        Me.optPdfCC.TabStop = True
        Me.optPdfCC.Text = "中央"
        Me.optPdfCC.UseVisualStyleBackColor = True
        '
        'optPdfRB
        '
        Me.optPdfRB.AutoSize = True
        Me.optPdfRB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfRB.Location = New System.Drawing.Point(83, 68)
        Me.optPdfRB.Name = "optPdfRB"
        Me.optPdfRB.Size = New System.Drawing.Size(46, 16)
        Me.optPdfRB.TabIndex = 4
        Me.optPdfRB.Text = "右下"
        Me.optPdfRB.UseVisualStyleBackColor = True
        '
        'btnPdfViewFit
        '
        Me.btnPdfViewFit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfViewFit.Location = New System.Drawing.Point(8, 17)
        Me.btnPdfViewFit.Name = "btnPdfViewFit"
        Me.btnPdfViewFit.Size = New System.Drawing.Size(75, 25)
        Me.btnPdfViewFit.TabIndex = 7
        Me.btnPdfViewFit.Text = "横幅合わせ"
        Me.btnPdfViewFit.UseVisualStyleBackColor = True
        '
        'btnZoomIn
        '
        Me.btnZoomIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomIn.Location = New System.Drawing.Point(84, 48)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(75, 25)
        Me.btnZoomIn.TabIndex = 10
        Me.btnZoomIn.Text = "拡大"
        Me.btnZoomIn.UseVisualStyleBackColor = True
        '
        'AxImageKit1
        '
        Me.AxImageKit1.Location = New System.Drawing.Point(-46, 412)
        Me.AxImageKit1.Name = "AxImageKit1"
        Me.AxImageKit1.OcxState = CType(resources.GetObject("AxImageKit1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxImageKit1.Size = New System.Drawing.Size(192, 192)
        Me.AxImageKit1.TabIndex = 5
        Me.AxImageKit1.Visible = False
        '
        'btnZoomout
        '
        Me.btnZoomout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomout.Location = New System.Drawing.Point(7, 48)
        Me.btnZoomout.Name = "btnZoomout"
        Me.btnZoomout.Size = New System.Drawing.Size(75, 25)
        Me.btnZoomout.TabIndex = 9
        Me.btnZoomout.Text = "縮小"
        Me.btnZoomout.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.btnPdfRotate180)
        Me.Panel4.Controls.Add(Me.btnPdfRotate90)
        Me.Panel4.Controls.Add(Me.btnPdfRotate270)
        Me.Panel4.Controls.Add(Me.optPdfDrag)
        Me.Panel4.Controls.Add(Me.optPdfSelect)
        Me.Panel4.Controls.Add(Me.btnPdfNextPage)
        Me.Panel4.Controls.Add(Me.btnPdfPreviousPage)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(697, 29)
        Me.Panel4.TabIndex = 2
        '
        'btnPdfRotate180
        '
        Me.btnPdfRotate180.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfRotate180.Location = New System.Drawing.Point(112, 2)
        Me.btnPdfRotate180.Name = "btnPdfRotate180"
        Me.btnPdfRotate180.Size = New System.Drawing.Size(45, 25)
        Me.btnPdfRotate180.TabIndex = 2
        Me.btnPdfRotate180.Text = "180度"
        Me.btnPdfRotate180.UseVisualStyleBackColor = True
        '
        'btnPdfRotate90
        '
        Me.btnPdfRotate90.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfRotate90.Location = New System.Drawing.Point(58, 2)
        Me.btnPdfRotate90.Name = "btnPdfRotate90"
        Me.btnPdfRotate90.Size = New System.Drawing.Size(52, 25)
        Me.btnPdfRotate90.TabIndex = 1
        Me.btnPdfRotate90.Text = "右90度"
        Me.btnPdfRotate90.UseVisualStyleBackColor = True
        '
        'btnPdfRotate270
        '
        Me.btnPdfRotate270.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfRotate270.Location = New System.Drawing.Point(4, 2)
        Me.btnPdfRotate270.Name = "btnPdfRotate270"
        Me.btnPdfRotate270.Size = New System.Drawing.Size(52, 25)
        Me.btnPdfRotate270.TabIndex = 0
        Me.btnPdfRotate270.Text = "左90度"
        Me.btnPdfRotate270.UseVisualStyleBackColor = True
        '
        'optPdfDrag
        '
        Me.optPdfDrag.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPdfDrag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfDrag.Location = New System.Drawing.Point(245, 2)
        Me.optPdfDrag.Name = "optPdfDrag"
        Me.optPdfDrag.Size = New System.Drawing.Size(73, 25)
        Me.optPdfDrag.TabIndex = 4
        Me.optPdfDrag.Text = "ドラッグ移動"
        Me.optPdfDrag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPdfDrag.UseVisualStyleBackColor = True
        '
        'optPdfSelect
        '
        Me.optPdfSelect.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPdfSelect.Checked = True
        Me.optPdfSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfSelect.Location = New System.Drawing.Point(170, 2)
        Me.optPdfSelect.Name = "optPdfSelect"
        Me.optPdfSelect.Size = New System.Drawing.Size(73, 25)
        Me.optPdfSelect.TabIndex = 3
        Me.optPdfSelect.TabStop = True
        Me.optPdfSelect.Text = "範囲選択"
        Me.optPdfSelect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPdfSelect.UseVisualStyleBackColor = True
        '
        'btnPdfNextPage
        '
        Me.btnPdfNextPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfNextPage.Location = New System.Drawing.Point(355, 2)
        Me.btnPdfNextPage.Name = "btnPdfNextPage"
        Me.btnPdfNextPage.Size = New System.Drawing.Size(22, 25)
        Me.btnPdfNextPage.TabIndex = 6
        Me.btnPdfNextPage.Text = ">"
        Me.btnPdfNextPage.UseVisualStyleBackColor = True
        '
        'btnPdfPreviousPage
        '
        Me.btnPdfPreviousPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdfPreviousPage.Location = New System.Drawing.Point(331, 2)
        Me.btnPdfPreviousPage.Name = "btnPdfPreviousPage"
        Me.btnPdfPreviousPage.Size = New System.Drawing.Size(22, 25)
        Me.btnPdfPreviousPage.TabIndex = 5
        Me.btnPdfPreviousPage.Text = "<"
        Me.btnPdfPreviousPage.UseVisualStyleBackColor = True
        '
        'tabPdfPageView
        '
        Me.tabPdfPageView.Controls.Add(Me.pdfThumbnail)
        Me.tabPdfPageView.Controls.Add(Me.Panel14)
        Me.tabPdfPageView.Controls.Add(Me.prgStatus)
        Me.tabPdfPageView.Location = New System.Drawing.Point(4, 28)
        Me.tabPdfPageView.Name = "tabPdfPageView"
        Me.tabPdfPageView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPdfPageView.Size = New System.Drawing.Size(703, 300)
        Me.tabPdfPageView.TabIndex = 4
        Me.tabPdfPageView.Text = "PDFページ表示"
        Me.tabPdfPageView.UseVisualStyleBackColor = True
        '
        'pdfThumbnail
        '
        Me.pdfThumbnail.BackColor = System.Drawing.SystemColors.Window
        Me.pdfThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pdfThumbnail.DragSelectionColor = System.Drawing.Color.Red
        Me.pdfThumbnail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pdfThumbnail.HighlightBackgroundColor = System.Drawing.SystemColors.Highlight
        Me.pdfThumbnail.HighlightTextColor = System.Drawing.SystemColors.HighlightText
        Me.pdfThumbnail.LoadErrorMessage = ""
        Me.pdfThumbnail.Location = New System.Drawing.Point(3, 7)
        Me.pdfThumbnail.Margins = New Atalasoft.Imaging.WinControls.Margin(4, 4, 4, 4)
        Me.pdfThumbnail.MaxWorkerThreads = 1
        Me.pdfThumbnail.Name = "pdfThumbnail"
        Me.pdfThumbnail.SelectionRectangleBackColor = System.Drawing.Color.Transparent
        Me.pdfThumbnail.SelectionRectangleDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.pdfThumbnail.SelectionRectangleLineColor = System.Drawing.Color.Black
        Me.pdfThumbnail.Size = New System.Drawing.Size(607, 290)
        Me.pdfThumbnail.TabIndex = 0
        Me.pdfThumbnail.Text = "ThumbnailView1"
        Me.pdfThumbnail.ThumbnailBackground = Nothing
        Me.pdfThumbnail.ThumbnailOffset = New System.Drawing.Point(0, 0)
        Me.pdfThumbnail.ThumbnailSize = New System.Drawing.Size(100, 100)
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel14.Controls.Add(Me.optPdfThumbSmall)
        Me.Panel14.Controls.Add(Me.optPdfThumbMiddle)
        Me.Panel14.Controls.Add(Me.optPdfThumbBig)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel14.Location = New System.Drawing.Point(610, 7)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(90, 290)
        Me.Panel14.TabIndex = 2
        '
        'optPdfThumbSmall
        '
        Me.optPdfThumbSmall.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPdfThumbSmall.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optPdfThumbSmall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfThumbSmall.Location = New System.Drawing.Point(11, 84)
        Me.optPdfThumbSmall.Name = "optPdfThumbSmall"
        Me.optPdfThumbSmall.Size = New System.Drawing.Size(76, 25)
        Me.optPdfThumbSmall.TabIndex = 0
        Me.optPdfThumbSmall.TabStop = True
        Me.optPdfThumbSmall.Text = "小"
        Me.optPdfThumbSmall.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPdfThumbSmall.UseVisualStyleBackColor = True
        '
        'optPdfThumbMiddle
        '
        Me.optPdfThumbMiddle.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPdfThumbMiddle.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optPdfThumbMiddle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfThumbMiddle.Location = New System.Drawing.Point(11, 55)
        Me.optPdfThumbMiddle.Name = "optPdfThumbMiddle"
        Me.optPdfThumbMiddle.Size = New System.Drawing.Size(76, 25)
        Me.optPdfThumbMiddle.TabIndex = 8
        Me.optPdfThumbMiddle.TabStop = True
        Me.optPdfThumbMiddle.Text = "中"
        Me.optPdfThumbMiddle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPdfThumbMiddle.UseVisualStyleBackColor = True
        '
        'optPdfThumbBig
        '
        Me.optPdfThumbBig.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPdfThumbBig.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.optPdfThumbBig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optPdfThumbBig.Location = New System.Drawing.Point(11, 26)
        Me.optPdfThumbBig.Name = "optPdfThumbBig"
        Me.optPdfThumbBig.Size = New System.Drawing.Size(76, 25)
        Me.optPdfThumbBig.TabIndex = 7
        Me.optPdfThumbBig.TabStop = True
        Me.optPdfThumbBig.Text = "大"
        Me.optPdfThumbBig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPdfThumbBig.UseVisualStyleBackColor = True
        '
        'prgStatus
        '
        Me.prgStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.prgStatus.Location = New System.Drawing.Point(3, 3)
        Me.prgStatus.Name = "prgStatus"
        Me.prgStatus.Size = New System.Drawing.Size(697, 4)
        Me.prgStatus.TabIndex = 10
        '
        'pnlProperty
        '
        Me.pnlProperty.BackColor = System.Drawing.SystemColors.Control
        Me.pnlProperty.Controls.Add(Me.Panel13)
        Me.pnlProperty.Controls.Add(Me.grdWord)
        Me.pnlProperty.Controls.Add(Me.Panel5)
        Me.pnlProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProperty.Location = New System.Drawing.Point(0, 0)
        Me.pnlProperty.Name = "pnlProperty"
        Me.pnlProperty.Size = New System.Drawing.Size(711, 225)
        Me.pnlProperty.TabIndex = 28
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel13.Controls.Add(Me.lblPropertyMsg)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 210)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(711, 15)
        Me.Panel13.TabIndex = 3
        '
        'lblPropertyMsg
        '
        Me.lblPropertyMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.lblPropertyMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPropertyMsg.Location = New System.Drawing.Point(5, 2)
        Me.lblPropertyMsg.Name = "lblPropertyMsg"
        Me.lblPropertyMsg.Size = New System.Drawing.Size(338, 12)
        Me.lblPropertyMsg.TabIndex = 0
        '
        'grdWord
        '
        Me.grdWord.DataMember = "Property"
        Me.grdWord.DataSource = Me.DataSet
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.grdWord.DisplayLayout.Appearance = Appearance15
        Me.grdWord.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn3.Header.Caption = "属性"
        UltraGridColumn3.Header.VisiblePosition = 0
        UltraGridColumn3.Width = 132
        UltraGridColumn4.EditorComponent = Me.cmbWord
        UltraGridColumn4.Header.Caption = "内容"
        UltraGridColumn4.Header.VisiblePosition = 1
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn3, UltraGridColumn4})
        Me.grdWord.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.grdWord.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.grdWord.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.grdWord.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdWord.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.grdWord.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdWord.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.grdWord.DisplayLayout.MaxColScrollRegions = 1
        Me.grdWord.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grdWord.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdWord.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.grdWord.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.grdWord.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.grdWord.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.grdWord.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.grdWord.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.grdWord.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.grdWord.DisplayLayout.Override.CellAppearance = Appearance22
        Me.grdWord.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.grdWord.DisplayLayout.Override.CellPadding = 0
        Me.grdWord.DisplayLayout.Override.DefaultRowHeight = 15
        Me.grdWord.DisplayLayout.Override.FixedRowIndicator = Infragistics.Win.UltraWinGrid.FixedRowIndicator.None
        Me.grdWord.DisplayLayout.Override.FixedRowSortOrder = Infragistics.Win.UltraWinGrid.FixedRowSortOrder.Sorted
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.grdWord.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.grdWord.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.grdWord.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.grdWord.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.grdWord.DisplayLayout.Override.RowAppearance = Appearance25
        Me.grdWord.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.grdWord.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.grdWord.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.grdWord.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.grdWord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdWord.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grdWord.Location = New System.Drawing.Point(0, 29)
        Me.grdWord.Name = "grdWord"
        Me.grdWord.Size = New System.Drawing.Size(711, 196)
        Me.grdWord.TabIndex = 3
        Me.grdWord.Text = "UltraGrid1"
        '
        'DataSet
        '
        Me.DataSet.DataSetName = "NewDataSet"
        Me.DataSet.Tables.AddRange(New System.Data.DataTable() {Me.DataTable2})
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4})
        Me.DataTable2.TableName = "Property"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "項目"
        Me.DataColumn3.ColumnName = "clmTitle"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "プロパティ"
        Me.DataColumn4.ColumnName = "clmKeyword"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel5.Controls.Add(Me.cmbWord)
        Me.Panel5.Controls.Add(Me.btnOpenList)
        Me.Panel5.Controls.Add(Me.btnPropertyAllFile)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(711, 29)
        Me.Panel5.TabIndex = 0
        '
        'btnOpenList
        '
        Me.btnOpenList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenList.Location = New System.Drawing.Point(132, 2)
        Me.btnOpenList.Name = "btnOpenList"
        Me.btnOpenList.Size = New System.Drawing.Size(93, 25)
        Me.btnOpenList.TabIndex = 5
        Me.btnOpenList.Text = "属性内容一覧"
        Me.btnOpenList.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenList.UseVisualStyleBackColor = True
        '
        'btnPropertyAllFile
        '
        Me.btnPropertyAllFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPropertyAllFile.Location = New System.Drawing.Point(4, 2)
        Me.btnPropertyAllFile.Name = "btnPropertyAllFile"
        Me.btnPropertyAllFile.Size = New System.Drawing.Size(122, 25)
        Me.btnPropertyAllFile.TabIndex = 1
        Me.btnPropertyAllFile.Text = "一括で属性値を設定"
        Me.btnPropertyAllFile.UseVisualStyleBackColor = True
        '
        'datProperty
        '
        Me.datProperty.DataSetName = "NewDataSet"
        Me.datProperty.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.btnAllDelete)
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Controls.Add(Me.btnOut)
        Me.Panel1.Controls.Add(Me.picNoImage)
        Me.Panel1.Controls.Add(Me.SplitCont1)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.picLargeMulti)
        Me.Panel1.Controls.Add(Me.btnEntry)
        Me.Panel1.Controls.Add(Me.lblTif)
        Me.Panel1.Controls.Add(Me.lblPdf)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1017, 623)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(717, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(221, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'btnAllDelete
        '
        Me.btnAllDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAllDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllDelete.Location = New System.Drawing.Point(132, 4)
        Me.btnAllDelete.Name = "btnAllDelete"
        Me.btnAllDelete.Size = New System.Drawing.Size(121, 42)
        Me.btnAllDelete.TabIndex = 2
        Me.btnAllDelete.Text = "作業フォルダをクリア"
        Me.btnAllDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAllDelete.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(274, 19)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(0, 12)
        Me.lblError.TabIndex = 30
        '
        'btnOut
        '
        Me.btnOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOut.Image = CType(resources.GetObject("btnOut.Image"), System.Drawing.Image)
        Me.btnOut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOut.Location = New System.Drawing.Point(5, 4)
        Me.btnOut.Name = "btnOut"
        Me.btnOut.Size = New System.Drawing.Size(121, 42)
        Me.btnOut.TabIndex = 1
        Me.btnOut.Text = "CSV個別出力"
        Me.btnOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOut.UseVisualStyleBackColor = True
        Me.btnOut.Visible = False
        '
        'picNoImage
        '
        Me.picNoImage.Image = CType(resources.GetObject("picNoImage.Image"), System.Drawing.Image)
        Me.picNoImage.Location = New System.Drawing.Point(804, -16)
        Me.picNoImage.Name = "picNoImage"
        Me.picNoImage.Size = New System.Drawing.Size(100, 50)
        Me.picNoImage.TabIndex = 29
        Me.picNoImage.TabStop = False
        Me.picNoImage.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(259, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 42)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "終了"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'picLargeMulti
        '
        Me.picLargeMulti.Image = CType(resources.GetObject("picLargeMulti.Image"), System.Drawing.Image)
        Me.picLargeMulti.InitialImage = CType(resources.GetObject("picLargeMulti.InitialImage"), System.Drawing.Image)
        Me.picLargeMulti.Location = New System.Drawing.Point(704, -14)
        Me.picLargeMulti.Name = "picLargeMulti"
        Me.picLargeMulti.Size = New System.Drawing.Size(52, 52)
        Me.picLargeMulti.TabIndex = 24
        Me.picLargeMulti.TabStop = False
        Me.picLargeMulti.Visible = False
        '
        'btnEntry
        '
        Me.btnEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEntry.Image = CType(resources.GetObject("btnEntry.Image"), System.Drawing.Image)
        Me.btnEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEntry.Location = New System.Drawing.Point(5, 4)
        Me.btnEntry.Name = "btnEntry"
        Me.btnEntry.Size = New System.Drawing.Size(121, 42)
        Me.btnEntry.TabIndex = 0
        Me.btnEntry.Text = "CSV一括出力"
        Me.btnEntry.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEntry.UseVisualStyleBackColor = True
        '
        'lblTif
        '
        Me.lblTif.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTif.Image = CType(resources.GetObject("lblTif.Image"), System.Drawing.Image)
        Me.lblTif.Location = New System.Drawing.Point(935, 0)
        Me.lblTif.Name = "lblTif"
        Me.lblTif.Size = New System.Drawing.Size(78, 50)
        Me.lblTif.TabIndex = 33
        Me.lblTif.TabStop = False
        '
        'lblPdf
        '
        Me.lblPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPdf.Image = CType(resources.GetObject("lblPdf.Image"), System.Drawing.Image)
        Me.lblPdf.Location = New System.Drawing.Point(935, 0)
        Me.lblPdf.Name = "lblPdf"
        Me.lblPdf.Size = New System.Drawing.Size(78, 50)
        Me.lblPdf.TabIndex = 32
        Me.lblPdf.TabStop = False
        '
        'TolMail
        '
        Me.TolMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TolMail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TolMail.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.TolMail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tolTitleInfo, Me.tolPatternEdit, Me.ToolStripSeparator4, Me.tolOpenFolder, Me.tolOpenFile, Me.tolOpenScan, Me.tolGetCsvList, Me.tolGetCsvOne, Me.tolGetCsv, Me.ToolStripSeparator3, Me.tolSelectViewType, Me.ToolStripSeparator6, Me.tolDelete, Me.tolUndoDelete, Me.ToolStripSeparator7, Me.tolAllGroup, Me.tolSetGroup, Me.tolClearGroup, Me.ToolStripSeparator8, Me.tolNamePattern, Me.tolRename, Me.tolUndoName, Me.ToolStripSeparator9, Me.tolUpList, Me.tolDownList, Me.ToolStripSeparator10, Me.tolUpUp, Me.tolFileUp, Me.tolFileDown, Me.tolDownDown, Me.ToolStripSeparator11, Me.tolCopy, Me.tolPaste, Me.ToolStripSeparator1, Me.tolSelectScaner, Me.tolWorkFolderPath, Me.tolActivate})
        Me.TolMail.Location = New System.Drawing.Point(0, 0)
        Me.TolMail.Name = "TolMail"
        Me.TolMail.Size = New System.Drawing.Size(1017, 39)
        Me.TolMail.TabIndex = 1
        '
        'tolTitleInfo
        '
        Me.tolTitleInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolTitleInfo.Image = CType(resources.GetObject("tolTitleInfo.Image"), System.Drawing.Image)
        Me.tolTitleInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolTitleInfo.Name = "tolTitleInfo"
        Me.tolTitleInfo.Size = New System.Drawing.Size(36, 36)
        Me.tolTitleInfo.Text = "属性項目の変更、インポート、エクスポートを行います"
        '
        'tolPatternEdit
        '
        Me.tolPatternEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolPatternEdit.Image = CType(resources.GetObject("tolPatternEdit.Image"), System.Drawing.Image)
        Me.tolPatternEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolPatternEdit.Name = "tolPatternEdit"
        Me.tolPatternEdit.Size = New System.Drawing.Size(36, 36)
        Me.tolPatternEdit.Text = "名称パターンを編集します"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'tolOpenFolder
        '
        Me.tolOpenFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolOpenFolder.Image = CType(resources.GetObject("tolOpenFolder.Image"), System.Drawing.Image)
        Me.tolOpenFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolOpenFolder.Name = "tolOpenFolder"
        Me.tolOpenFolder.Size = New System.Drawing.Size(36, 36)
        Me.tolOpenFolder.Text = "TIFファイルをフォルダから取り込みます"
        Me.tolOpenFolder.ToolTipText = "TIFファイルをフォルダから取り込みます"
        '
        'tolOpenFile
        '
        Me.tolOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolOpenFile.Image = CType(resources.GetObject("tolOpenFile.Image"), System.Drawing.Image)
        Me.tolOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolOpenFile.Name = "tolOpenFile"
        Me.tolOpenFile.Size = New System.Drawing.Size(36, 36)
        Me.tolOpenFile.Text = "TIFファイルを取り込みます"
        '
        'tolOpenScan
        '
        Me.tolOpenScan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolOpenScan.Image = CType(resources.GetObject("tolOpenScan.Image"), System.Drawing.Image)
        Me.tolOpenScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolOpenScan.Name = "tolOpenScan"
        Me.tolOpenScan.Size = New System.Drawing.Size(36, 36)
        Me.tolOpenScan.Text = "スキャナ取り込みします"
        Me.tolOpenScan.ToolTipText = "スキャナ取り込みします"
        '
        'tolGetCsvList
        '
        Me.tolGetCsvList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolGetCsvList.Image = CType(resources.GetObject("tolGetCsvList.Image"), System.Drawing.Image)
        Me.tolGetCsvList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolGetCsvList.Name = "tolGetCsvList"
        Me.tolGetCsvList.Size = New System.Drawing.Size(36, 36)
        Me.tolGetCsvList.Text = "CSVファイルからTIFファイルを一括読込します"
        '
        'tolGetCsvOne
        '
        Me.tolGetCsvOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolGetCsvOne.Image = CType(resources.GetObject("tolGetCsvOne.Image"), System.Drawing.Image)
        Me.tolGetCsvOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolGetCsvOne.Name = "tolGetCsvOne"
        Me.tolGetCsvOne.Size = New System.Drawing.Size(36, 36)
        Me.tolGetCsvOne.Text = "CSVファイルからTIFファイルを個別読込します"
        '
        'tolGetCsv
        '
        Me.tolGetCsv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolGetCsv.Image = CType(resources.GetObject("tolGetCsv.Image"), System.Drawing.Image)
        Me.tolGetCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolGetCsv.Name = "tolGetCsv"
        Me.tolGetCsv.Size = New System.Drawing.Size(36, 36)
        Me.tolGetCsv.Text = "属性情報をCSVから取り込みます"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tolSelectViewType
        '
        Me.tolSelectViewType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolSelectViewType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tolListView, Me.ToolStripSeparator5, Me.tolThumbnailLarge, Me.tolThumbnailMedium, Me.tolThumbnailSmall})
        Me.tolSelectViewType.Image = CType(resources.GetObject("tolSelectViewType.Image"), System.Drawing.Image)
        Me.tolSelectViewType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolSelectViewType.Name = "tolSelectViewType"
        Me.tolSelectViewType.Size = New System.Drawing.Size(48, 36)
        Me.tolSelectViewType.Text = "ToolStripSplitButton1"
        Me.tolSelectViewType.ToolTipText = "一覧表示、サムネイル表示の切り替えをします"
        '
        'tolListView
        '
        Me.tolListView.Image = CType(resources.GetObject("tolListView.Image"), System.Drawing.Image)
        Me.tolListView.Name = "tolListView"
        Me.tolListView.Size = New System.Drawing.Size(196, 22)
        Me.tolListView.Text = "リスト表示"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(193, 6)
        '
        'tolThumbnailLarge
        '
        Me.tolThumbnailLarge.Image = CType(resources.GetObject("tolThumbnailLarge.Image"), System.Drawing.Image)
        Me.tolThumbnailLarge.Name = "tolThumbnailLarge"
        Me.tolThumbnailLarge.Size = New System.Drawing.Size(196, 22)
        Me.tolThumbnailLarge.Text = "サムネイル表示（大）"
        '
        'tolThumbnailMedium
        '
        Me.tolThumbnailMedium.Image = CType(resources.GetObject("tolThumbnailMedium.Image"), System.Drawing.Image)
        Me.tolThumbnailMedium.Name = "tolThumbnailMedium"
        Me.tolThumbnailMedium.Size = New System.Drawing.Size(196, 22)
        Me.tolThumbnailMedium.Text = "サムネイル表示（中）"
        '
        'tolThumbnailSmall
        '
        Me.tolThumbnailSmall.Image = CType(resources.GetObject("tolThumbnailSmall.Image"), System.Drawing.Image)
        Me.tolThumbnailSmall.Name = "tolThumbnailSmall"
        Me.tolThumbnailSmall.Size = New System.Drawing.Size(196, 22)
        Me.tolThumbnailSmall.Text = "サムネイル表示（小）"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'tolDelete
        '
        Me.tolDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolDelete.Image = CType(resources.GetObject("tolDelete.Image"), System.Drawing.Image)
        Me.tolDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolDelete.Name = "tolDelete"
        Me.tolDelete.Size = New System.Drawing.Size(36, 36)
        Me.tolDelete.Text = "選択したファイルを削除します"
        '
        'tolUndoDelete
        '
        Me.tolUndoDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolUndoDelete.Image = CType(resources.GetObject("tolUndoDelete.Image"), System.Drawing.Image)
        Me.tolUndoDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolUndoDelete.Name = "tolUndoDelete"
        Me.tolUndoDelete.Size = New System.Drawing.Size(36, 36)
        Me.tolUndoDelete.Text = "直前に削除したファイルを元に戻します"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 39)
        '
        'tolAllGroup
        '
        Me.tolAllGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolAllGroup.Image = CType(resources.GetObject("tolAllGroup.Image"), System.Drawing.Image)
        Me.tolAllGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolAllGroup.Name = "tolAllGroup"
        Me.tolAllGroup.Size = New System.Drawing.Size(36, 36)
        Me.tolAllGroup.Text = "全てのファイルを束ねます"
        '
        'tolSetGroup
        '
        Me.tolSetGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolSetGroup.Image = CType(resources.GetObject("tolSetGroup.Image"), System.Drawing.Image)
        Me.tolSetGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolSetGroup.Name = "tolSetGroup"
        Me.tolSetGroup.Size = New System.Drawing.Size(36, 36)
        Me.tolSetGroup.Text = "選択したファイルを束ねます"
        '
        'tolClearGroup
        '
        Me.tolClearGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolClearGroup.Image = CType(resources.GetObject("tolClearGroup.Image"), System.Drawing.Image)
        Me.tolClearGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolClearGroup.Name = "tolClearGroup"
        Me.tolClearGroup.Size = New System.Drawing.Size(36, 36)
        Me.tolClearGroup.Text = "選択したマルチファイルを分割します"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 39)
        '
        'tolNamePattern
        '
        Me.tolNamePattern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolNamePattern.Image = CType(resources.GetObject("tolNamePattern.Image"), System.Drawing.Image)
        Me.tolNamePattern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolNamePattern.Name = "tolNamePattern"
        Me.tolNamePattern.Size = New System.Drawing.Size(36, 36)
        Me.tolNamePattern.Text = "登録ファイル名を名称パターンから一括で生成します"
        '
        'tolRename
        '
        Me.tolRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolRename.Image = CType(resources.GetObject("tolRename.Image"), System.Drawing.Image)
        Me.tolRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolRename.Name = "tolRename"
        Me.tolRename.Size = New System.Drawing.Size(36, 36)
        Me.tolRename.Text = "登録ファイル名を個別、一括で入力します"
        '
        'tolUndoName
        '
        Me.tolUndoName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolUndoName.Image = CType(resources.GetObject("tolUndoName.Image"), System.Drawing.Image)
        Me.tolUndoName.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolUndoName.Name = "tolUndoName"
        Me.tolUndoName.Size = New System.Drawing.Size(36, 36)
        Me.tolUndoName.Text = "直前に行った登録名の入力を取り消します"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 39)
        '
        'tolUpList
        '
        Me.tolUpList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolUpList.Image = CType(resources.GetObject("tolUpList.Image"), System.Drawing.Image)
        Me.tolUpList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolUpList.Name = "tolUpList"
        Me.tolUpList.Size = New System.Drawing.Size(36, 36)
        Me.tolUpList.Text = "選択したファイルを上に移動します"
        '
        'tolDownList
        '
        Me.tolDownList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolDownList.Image = CType(resources.GetObject("tolDownList.Image"), System.Drawing.Image)
        Me.tolDownList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolDownList.Name = "tolDownList"
        Me.tolDownList.Size = New System.Drawing.Size(36, 36)
        Me.tolDownList.Text = "選択したファイルを下に移動します"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 39)
        '
        'tolUpUp
        '
        Me.tolUpUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolUpUp.Image = CType(resources.GetObject("tolUpUp.Image"), System.Drawing.Image)
        Me.tolUpUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolUpUp.Name = "tolUpUp"
        Me.tolUpUp.Size = New System.Drawing.Size(36, 36)
        Me.tolUpUp.Text = "ファイルの選択位置を連続的に上へ移動します"
        '
        'tolFileUp
        '
        Me.tolFileUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolFileUp.Image = CType(resources.GetObject("tolFileUp.Image"), System.Drawing.Image)
        Me.tolFileUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolFileUp.Name = "tolFileUp"
        Me.tolFileUp.Size = New System.Drawing.Size(36, 36)
        Me.tolFileUp.Text = "ファイルの選択カーソルを上に移動します"
        '
        'tolFileDown
        '
        Me.tolFileDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolFileDown.Image = CType(resources.GetObject("tolFileDown.Image"), System.Drawing.Image)
        Me.tolFileDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolFileDown.Name = "tolFileDown"
        Me.tolFileDown.Size = New System.Drawing.Size(36, 36)
        Me.tolFileDown.Text = "ファイルの選択カーソルを下に移動します"
        '
        'tolDownDown
        '
        Me.tolDownDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolDownDown.Image = CType(resources.GetObject("tolDownDown.Image"), System.Drawing.Image)
        Me.tolDownDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolDownDown.Name = "tolDownDown"
        Me.tolDownDown.Size = New System.Drawing.Size(36, 36)
        Me.tolDownDown.Text = "ファイルの選択位置を連続的に下へ移動します"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 39)
        '
        'tolCopy
        '
        Me.tolCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolCopy.Image = CType(resources.GetObject("tolCopy.Image"), System.Drawing.Image)
        Me.tolCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolCopy.Name = "tolCopy"
        Me.tolCopy.Size = New System.Drawing.Size(36, 36)
        Me.tolCopy.Text = "選択したファイルの属性情報をコピーします"
        Me.tolCopy.Visible = False
        '
        'tolPaste
        '
        Me.tolPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolPaste.Image = CType(resources.GetObject("tolPaste.Image"), System.Drawing.Image)
        Me.tolPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolPaste.Name = "tolPaste"
        Me.tolPaste.Size = New System.Drawing.Size(36, 36)
        Me.tolPaste.Text = "コピーした属性情報を選択位置を基準に貼り付けます"
        Me.tolPaste.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        Me.ToolStripSeparator1.Visible = False
        '
        'tolSelectScaner
        '
        Me.tolSelectScaner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolSelectScaner.Image = CType(resources.GetObject("tolSelectScaner.Image"), System.Drawing.Image)
        Me.tolSelectScaner.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolSelectScaner.Name = "tolSelectScaner"
        Me.tolSelectScaner.Size = New System.Drawing.Size(36, 36)
        Me.tolSelectScaner.Text = "スキャナの選択を変更します"
        '
        'tolWorkFolderPath
        '
        Me.tolWorkFolderPath.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolWorkFolderPath.Image = CType(resources.GetObject("tolWorkFolderPath.Image"), System.Drawing.Image)
        Me.tolWorkFolderPath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolWorkFolderPath.Name = "tolWorkFolderPath"
        Me.tolWorkFolderPath.Size = New System.Drawing.Size(36, 36)
        Me.tolWorkFolderPath.Text = "作業フォルダ、保存先の場所を設定します"
        '
        'tolActivate
        '
        Me.tolActivate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tolActivate.Image = CType(resources.GetObject("tolActivate.Image"), System.Drawing.Image)
        Me.tolActivate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tolActivate.Name = "tolActivate"
        Me.tolActivate.Size = New System.Drawing.Size(36, 36)
        Me.tolActivate.Text = "ライセンス認証を行います"
        Me.tolActivate.Visible = False
        '
        'TimerIKEdit
        '
        Me.TimerIKEdit.Interval = 200
        '
        'TimerList
        '
        Me.TimerList.Interval = 500
        '
        'ImageEntryFunc
        '
        Me.ImageEntryFunc.Stream = CType(resources.GetObject("ImageEntryFunc.Stream"), System.IO.MemoryStream)
        '
        'picP1
        '
        Me.picP1.BackColor = System.Drawing.Color.Transparent
        Me.picP1.Image = CType(resources.GetObject("picP1.Image"), System.Drawing.Image)
        Me.picP1.Location = New System.Drawing.Point(983, 20)
        Me.picP1.Name = "picP1"
        Me.picP1.Size = New System.Drawing.Size(10, 10)
        Me.picP1.TabIndex = 32
        Me.picP1.TabStop = False
        Me.picP1.Visible = False
        '
        'DataSetCombo
        '
        Me.DataSetCombo.DataSetName = "ComboData"
        Me.DataSetCombo.Tables.AddRange(New System.Data.DataTable() {Me.DataTable5})
        '
        'DataTable5
        '
        Me.DataTable5.CaseSensitive = True
        Me.DataTable5.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn9})
        Me.DataTable5.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"clmKeyword"}, False)})
        Me.DataTable5.TableName = "Property"
        '
        'DataColumn9
        '
        Me.DataColumn9.Caption = "プロパティ"
        Me.DataColumn9.ColumnName = "clmKeyword"
        '
        'frmWorkTiff
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1017, 662)
        Me.Controls.Add(Me.picP1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TolMail)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(803, 400)
        Me.Name = "frmWorkTiff"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ImageEntry"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.cmbWord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCont1.Panel1.ResumeLayout(False)
        Me.SplitCont1.Panel2.ResumeLayout(False)
        CType(Me.SplitCont1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCont1.ResumeLayout(False)
        Me.SplitCont2.Panel1.ResumeLayout(False)
        Me.SplitCont2.Panel2.ResumeLayout(False)
        CType(Me.SplitCont2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCont2.ResumeLayout(False)
        Me.tabImage.ResumeLayout(False)
        Me.tabTifView.ResumeLayout(False)
        CType(Me.IK9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        CType(Me.iK9Scale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTifEdit.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        CType(Me.Ik9Edit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.grpViewFocus.ResumeLayout(False)
        Me.grpViewFocus.PerformLayout()
        Me.grpViewOption.ResumeLayout(False)
        Me.grpViewOption.PerformLayout()
        CType(Me.AxIK9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.numZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTifPageView.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tabPdf.ResumeLayout(False)
        Me.tabPdfView.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.AxImageKit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.tabPdfPageView.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.pnlProperty.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        CType(Me.grdWord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.datProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNoImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLargeMulti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPdf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TolMail.ResumeLayout(False)
        Me.TolMail.PerformLayout()
        CType(Me.picP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSetCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnThumbnailTop As System.Windows.Forms.Button
    Friend WithEvents btnThumbnailUp As System.Windows.Forms.Button
    Friend WithEvents lstWorkTiff As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgWorkTiff As System.Windows.Forms.ImageList
    Friend WithEvents btnThumbnailDown As System.Windows.Forms.Button
    Friend WithEvents btnThumbnailLast As System.Windows.Forms.Button
    Friend WithEvents btnAddThumbnailFile As System.Windows.Forms.Button
    Friend WithEvents imgIcn As System.Windows.Forms.ImageList
    Friend WithEvents lstThumbnail As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitCont1 As System.Windows.Forms.SplitContainer
    Friend WithEvents datProperty As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents tabImage As System.Windows.Forms.TabControl
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnScanThumbnailFile As System.Windows.Forms.Button
    Friend WithEvents pnlProperty As System.Windows.Forms.Panel
    Friend WithEvents imgThumbnail As System.Windows.Forms.ImageList
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnEntry As System.Windows.Forms.Button
    Friend WithEvents picLargeMulti As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tabTifEdit As System.Windows.Forms.TabPage
    Friend WithEvents optThumbnailSmall As System.Windows.Forms.RadioButton
    Friend WithEvents optThumbnailMedium As System.Windows.Forms.RadioButton
    Friend WithEvents optThumbnailLarge As System.Windows.Forms.RadioButton
    Friend WithEvents picNoImage As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBefore As System.Windows.Forms.Button
    Friend WithEvents btnRotate180 As System.Windows.Forms.Button
    Friend WithEvents btnRotate270 As System.Windows.Forms.Button
    Friend WithEvents btnRotate90 As System.Windows.Forms.Button
    Friend WithEvents grpViewFocus As System.Windows.Forms.GroupBox
    Friend WithEvents optLeftBottom As System.Windows.Forms.RadioButton
    Friend WithEvents optLeftTop As System.Windows.Forms.RadioButton
    Friend WithEvents optRightTop As System.Windows.Forms.RadioButton
    Friend WithEvents optCenter As System.Windows.Forms.RadioButton
    Friend WithEvents optRigthBottom As System.Windows.Forms.RadioButton
    Friend WithEvents grpViewOption As System.Windows.Forms.GroupBox
    Friend WithEvents lblZoom2 As System.Windows.Forms.Label
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents barZoom As System.Windows.Forms.TrackBar
    Friend WithEvents optViewZoom As System.Windows.Forms.RadioButton
    Friend WithEvents optViewWidth As System.Windows.Forms.RadioButton
    Friend WithEvents optViewFit As System.Windows.Forms.RadioButton
    Friend WithEvents optViewHeight As System.Windows.Forms.RadioButton
    Friend WithEvents numZoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents DataSet As System.Data.DataSet
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents timPan As System.Windows.Forms.Timer
    Friend WithEvents lblPropertyMsg As System.Windows.Forms.Label
    Friend WithEvents btnThumbnailDelete As System.Windows.Forms.Button
    Friend WithEvents TimerNameEditMsg As System.Windows.Forms.Timer
    Friend WithEvents SplitCont2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents AxIK9 As AxImageKit9Lib.AxImageKit
    Friend WithEvents btnOut As System.Windows.Forms.Button
    Friend WithEvents tabTifView As System.Windows.Forms.TabPage
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents btnIk9Next As System.Windows.Forms.Button
    Friend WithEvents btnIk9Before As System.Windows.Forms.Button
    Friend WithEvents IK9 As AxImageKit9Lib.AxImageKit
    Friend WithEvents btnIk9InitView As System.Windows.Forms.Button
    Friend WithEvents optIk9Drag As System.Windows.Forms.RadioButton
    Friend WithEvents optIk9Rect As System.Windows.Forms.RadioButton
    Friend WithEvents iK9Scale As System.Windows.Forms.TrackBar
    Friend WithEvents btnPropertyAllFile As System.Windows.Forms.Button
    Friend WithEvents Ik9Edit As AxImageKit9Lib.AxImageKit
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents btnImageUpdate As System.Windows.Forms.Button
    Friend WithEvents btnImageEdit As System.Windows.Forms.Button
    Friend WithEvents TolMail As System.Windows.Forms.ToolStrip
    Friend WithEvents tolTitleInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolOpenFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolOpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolOpenScan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolGetCsvList As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolGetCsvOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolSelectViewType As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tolListView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolThumbnailLarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tolThumbnailMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tolThumbnailSmall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolUndoDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolAllGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolSetGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolClearGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolUndoName As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolUpList As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolDownList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolFileUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolFileDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolSelectScaner As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabTifPageView As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents TimerIKEdit As System.Windows.Forms.Timer
    Friend WithEvents tolNamePattern As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkRotation As System.Windows.Forms.CheckBox
    Friend WithEvents lblRotationMsg As System.Windows.Forms.Label
    Friend WithEvents TimerList As System.Windows.Forms.Timer
    Friend WithEvents tolUpUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolDownDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tolWorkFolderPath As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOpenList As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAllDelete As System.Windows.Forms.Button
    Friend WithEvents btnNoiseClear As System.Windows.Forms.Button
    Friend WithEvents tolActivate As System.Windows.Forms.ToolStripButton
    Private WithEvents ImageEntryFunc As Gartavan.ProtectKit.Win.PasswordProtect
    Friend WithEvents picP1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabPdf As System.Windows.Forms.TabControl
    Friend WithEvents tabPdfView As System.Windows.Forms.TabPage
    Friend WithEvents tabPdfPageView As System.Windows.Forms.TabPage
    Friend WithEvents pdfViewer As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents pdfThumbnail As Atalasoft.Imaging.WinControls.ThumbnailView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optPdfDrag As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfSelect As System.Windows.Forms.RadioButton
    Friend WithEvents btnPdfViewFit As System.Windows.Forms.Button
    Friend WithEvents btnPdfNextPage As System.Windows.Forms.Button
    Friend WithEvents btnPdfPreviousPage As System.Windows.Forms.Button
    Friend WithEvents btnZoomout As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents optPdfThumbSmall As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfThumbMiddle As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfThumbBig As System.Windows.Forms.RadioButton
    Friend WithEvents grdWord As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable3 As System.Data.DataTable
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataTable4 As System.Data.DataTable
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents cmbWord As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents AxImageKit1 As AxImageKit9Lib.AxImageKit
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataTable5 As System.Data.DataTable
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents btnAllFit As System.Windows.Forms.Button
    Friend WithEvents btnPdfRotate90 As System.Windows.Forms.Button
    Friend WithEvents btnPdfRotate180 As System.Windows.Forms.Button
    Friend WithEvents btnPdfRotate270 As System.Windows.Forms.Button
    Friend WithEvents optPdfCC As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfLB As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfLT As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfRB As System.Windows.Forms.RadioButton
    Friend WithEvents optPdfRT As System.Windows.Forms.RadioButton
    Friend WithEvents prgStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents tolGetCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tolPatternEdit As System.Windows.Forms.ToolStripButton
End Class
