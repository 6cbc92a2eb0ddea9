<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTitleInfo
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataSet = New System.Data.DataSet()
        Me.DataTable2 = New System.Data.DataTable()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lnkSort = New System.Windows.Forms.LinkLabel()
        Me.lnkAddRow = New System.Windows.Forms.LinkLabel()
        Me.lnkDeleteRow = New System.Windows.Forms.LinkLabel()
        Me.lnkFileSave = New System.Windows.Forms.LinkLabel()
        Me.lnkLoadFile = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnNamePattern = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.btnListEdit = New System.Windows.Forms.Button()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.grdTitle = New ValmeTor.CustomDataGridView()
        Me.clmSort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClmTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clmLength1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLength2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTab = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmNecesary = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataSet
        '
        Me.DataSet.DataSetName = "NewDataSet"
        Me.DataSet.Tables.AddRange(New System.Data.DataTable() {Me.DataTable2, Me.DataTable1})
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4, Me.DataColumn1, Me.DataColumn2, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9})
        Me.DataTable2.TableName = "TitleInfo"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "連番"
        Me.DataColumn3.ColumnName = "clmId"
        Me.DataColumn3.DataType = GetType(Short)
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "項目名称"
        Me.DataColumn4.ColumnName = "clmTitle"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "型"
        Me.DataColumn1.ColumnName = "clmType"
        Me.DataColumn1.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "長さ"
        Me.DataColumn2.ColumnName = "clmLength1"
        Me.DataColumn2.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.Caption = "長さ２"
        Me.DataColumn7.ColumnName = "clmLength2"
        Me.DataColumn7.DataType = GetType(Integer)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "clmSort"
        Me.DataColumn8.DataType = GetType(Integer)
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn5, Me.DataColumn6})
        Me.DataTable1.TableName = "DataType"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = "タイプID"
        Me.DataColumn5.ColumnName = "clmType"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.Caption = "タイプ名"
        Me.DataColumn6.ColumnName = "clmTypeName"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(26, 397)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 30)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "適用"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 397)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 30)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lnkSort
        '
        Me.lnkSort.AutoSize = True
        Me.lnkSort.Location = New System.Drawing.Point(24, 26)
        Me.lnkSort.Name = "lnkSort"
        Me.lnkSort.Size = New System.Drawing.Size(29, 12)
        Me.lnkSort.TabIndex = 1
        Me.lnkSort.TabStop = True
        Me.lnkSort.Text = "整列"
        '
        'lnkAddRow
        '
        Me.lnkAddRow.AutoSize = True
        Me.lnkAddRow.Location = New System.Drawing.Point(59, 26)
        Me.lnkAddRow.Name = "lnkAddRow"
        Me.lnkAddRow.Size = New System.Drawing.Size(41, 12)
        Me.lnkAddRow.TabIndex = 2
        Me.lnkAddRow.TabStop = True
        Me.lnkAddRow.Text = "行追加"
        '
        'lnkDeleteRow
        '
        Me.lnkDeleteRow.AutoSize = True
        Me.lnkDeleteRow.Location = New System.Drawing.Point(106, 26)
        Me.lnkDeleteRow.Name = "lnkDeleteRow"
        Me.lnkDeleteRow.Size = New System.Drawing.Size(41, 12)
        Me.lnkDeleteRow.TabIndex = 3
        Me.lnkDeleteRow.TabStop = True
        Me.lnkDeleteRow.Text = "行削除"
        '
        'lnkFileSave
        '
        Me.lnkFileSave.AutoSize = True
        Me.lnkFileSave.Location = New System.Drawing.Point(391, 26)
        Me.lnkFileSave.Name = "lnkFileSave"
        Me.lnkFileSave.Size = New System.Drawing.Size(129, 12)
        Me.lnkFileSave.TabIndex = 4
        Me.lnkFileSave.TabStop = True
        Me.lnkFileSave.Text = "属性項目をファイルに保存"
        '
        'lnkLoadFile
        '
        Me.lnkLoadFile.AutoSize = True
        Me.lnkLoadFile.Location = New System.Drawing.Point(522, 26)
        Me.lnkLoadFile.Name = "lnkLoadFile"
        Me.lnkLoadFile.Size = New System.Drawing.Size(138, 12)
        Me.lnkLoadFile.TabIndex = 5
        Me.lnkLoadFile.TabStop = True
        Me.lnkLoadFile.Text = "属性項目をファイルから読込"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(682, 439)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 9
        '
        'lblPName
        '
        Me.lblPName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPName.ForeColor = System.Drawing.Color.Navy
        Me.lblPName.Location = New System.Drawing.Point(29, 416)
        Me.lblPName.Name = "lblPName"
        Me.lblPName.Size = New System.Drawing.Size(631, 20)
        Me.lblPName.TabIndex = 8
        Me.lblPName.Text = "123456-AAAA"
        Me.lblPName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPName.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 398)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "登録名称パターン"
        Me.Label2.Visible = False
        '
        'btnNamePattern
        '
        Me.btnNamePattern.Location = New System.Drawing.Point(123, 393)
        Me.btnNamePattern.Name = "btnNamePattern"
        Me.btnNamePattern.Size = New System.Drawing.Size(100, 20)
        Me.btnNamePattern.TabIndex = 7
        Me.btnNamePattern.Text = "名称パターン編集"
        Me.btnNamePattern.UseVisualStyleBackColor = True
        Me.btnNamePattern.Visible = False
        '
        'btnListEdit
        '
        Me.btnListEdit.Location = New System.Drawing.Point(123, 397)
        Me.btnListEdit.Name = "btnListEdit"
        Me.btnListEdit.Size = New System.Drawing.Size(95, 30)
        Me.btnListEdit.TabIndex = 7
        Me.btnListEdit.Text = "リストデータ編集"
        Me.btnListEdit.UseVisualStyleBackColor = True
        '
        'DataColumn9
        '
        Me.DataColumn9.Caption = "clmNecesary"
        Me.DataColumn9.ColumnName = "clmNecesary"
        '
        'grdTitle
        '
        Me.grdTitle.AllowUserToAddRows = False
        Me.grdTitle.AllowUserToResizeRows = False
        Me.grdTitle.AutoGenerateColumns = False
        Me.grdTitle.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdTitle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTitle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSort, Me.clmId, Me.DataGridViewTextBoxColumn2, Me.ClmTypeDataGridViewTextBoxColumn, Me.clmLength1, Me.clmLength2, Me.clmTab, Me.clmNecesary})
        Me.grdTitle.DataMember = "TitleInfo"
        Me.grdTitle.DataSource = Me.DataSet
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTitle.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdTitle.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdTitle.Location = New System.Drawing.Point(26, 49)
        Me.grdTitle.MultiSelect = False
        Me.grdTitle.Name = "grdTitle"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTitle.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdTitle.RowHeadersWidth = 25
        Me.grdTitle.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdTitle.RowTemplate.Height = 21
        Me.grdTitle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTitle.Size = New System.Drawing.Size(634, 337)
        Me.grdTitle.TabIndex = 0
        '
        'clmSort
        '
        Me.clmSort.DataPropertyName = "clmSort"
        Me.clmSort.HeaderText = "clmSort"
        Me.clmSort.Name = "clmSort"
        Me.clmSort.Visible = False
        '
        'clmId
        '
        Me.clmId.DataPropertyName = "clmId"
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.clmId.DefaultCellStyle = DataGridViewCellStyle3
        Me.clmId.HeaderText = "連番"
        Me.clmId.MaxInputLength = 3
        Me.clmId.Name = "clmId"
        Me.clmId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmId.Width = 60
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "clmTitle"
        Me.DataGridViewTextBoxColumn2.HeaderText = "項目名称"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ClmTypeDataGridViewTextBoxColumn
        '
        Me.ClmTypeDataGridViewTextBoxColumn.DataPropertyName = "clmType"
        Me.ClmTypeDataGridViewTextBoxColumn.DataSource = Me.DataSet
        Me.ClmTypeDataGridViewTextBoxColumn.DisplayMember = "DataType.clmTypeName"
        Me.ClmTypeDataGridViewTextBoxColumn.HeaderText = "型"
        Me.ClmTypeDataGridViewTextBoxColumn.Name = "ClmTypeDataGridViewTextBoxColumn"
        Me.ClmTypeDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ClmTypeDataGridViewTextBoxColumn.ValueMember = "DataType.clmType"
        Me.ClmTypeDataGridViewTextBoxColumn.Width = 120
        '
        'clmLength1
        '
        Me.clmLength1.DataPropertyName = "clmLength1"
        DataGridViewCellStyle4.Format = "N0"
        Me.clmLength1.DefaultCellStyle = DataGridViewCellStyle4
        Me.clmLength1.HeaderText = "長さ"
        Me.clmLength1.MaxInputLength = 4
        Me.clmLength1.Name = "clmLength1"
        Me.clmLength1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmLength1.Width = 80
        '
        'clmLength2
        '
        Me.clmLength2.DataPropertyName = "clmLength2"
        DataGridViewCellStyle5.Format = "N0"
        Me.clmLength2.DefaultCellStyle = DataGridViewCellStyle5
        Me.clmLength2.HeaderText = "小数以下桁数"
        Me.clmLength2.MaxInputLength = 2
        Me.clmLength2.Name = "clmLength2"
        Me.clmLength2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmLength2.Width = 90
        '
        'clmTab
        '
        Me.clmTab.FillWeight = 1.0!
        Me.clmTab.HeaderText = ""
        Me.clmTab.MinimumWidth = 2
        Me.clmTab.Name = "clmTab"
        Me.clmTab.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmTab.Width = 2
        '
        'clmNecesary
        '
        Me.clmNecesary.DataPropertyName = "clmNecesary"
        Me.clmNecesary.HeaderText = "必須"
        Me.clmNecesary.Name = "clmNecesary"
        Me.clmNecesary.Width = 35
        '
        'frmTitleInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(674, 447)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnListEdit)
        Me.Controls.Add(Me.btnNamePattern)
        Me.Controls.Add(Me.lblPName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grdTitle)
        Me.Controls.Add(Me.lnkSort)
        Me.Controls.Add(Me.lnkDeleteRow)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lnkAddRow)
        Me.Controls.Add(Me.lnkLoadFile)
        Me.Controls.Add(Me.lnkFileSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTitleInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "属性項目設定"
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataSet As System.Data.DataSet
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents grdTitle As ValmeTor.CustomDataGridView
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents ClmIdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClmTitleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lnkSort As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAddRow As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDeleteRow As System.Windows.Forms.LinkLabel
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents lnkFileSave As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLoadFile As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnNamePattern As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents btnListEdit As System.Windows.Forms.Button
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents clmSort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClmTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clmLength1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLength2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmTab As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNecesary As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
