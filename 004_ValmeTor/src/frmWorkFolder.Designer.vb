<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkFolder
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
        Me.lblWorkPath = New System.Windows.Forms.Label()
        Me.txtWorkPath = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnWorkPath = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNotification = New System.Windows.Forms.Label()
        Me.btnOutPath = New System.Windows.Forms.Button()
        Me.txtOutPath = New System.Windows.Forms.TextBox()
        Me.lblOutPath = New System.Windows.Forms.Label()
        Me.lnkWorkPath = New System.Windows.Forms.LinkLabel()
        Me.lnkOutPath = New System.Windows.Forms.LinkLabel()
        Me.lblCsvName = New System.Windows.Forms.Label()
        Me.txtOutCsvName = New System.Windows.Forms.TextBox()
        Me.lblCsvExt = New System.Windows.Forms.Label()
        Me.chkFileVer = New System.Windows.Forms.CheckBox()
        Me.btnInPath = New System.Windows.Forms.Button()
        Me.txtInPath = New System.Windows.Forms.TextBox()
        Me.lblInFoler = New System.Windows.Forms.Label()
        Me.lnkInPath = New System.Windows.Forms.LinkLabel()
        Me.optCsvAll = New System.Windows.Forms.RadioButton()
        Me.optCsvEach = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTifPanSize1 = New System.Windows.Forms.Label()
        Me.numTifPanSize = New System.Windows.Forms.NumericUpDown()
        Me.lblTifPanSize2 = New System.Windows.Forms.Label()
        Me.chkExt = New System.Windows.Forms.CheckBox()
        Me.optASK = New System.Windows.Forms.RadioButton()
        CType(Me.numTifPanSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWorkPath
        '
        Me.lblWorkPath.AutoSize = True
        Me.lblWorkPath.Location = New System.Drawing.Point(20, 86)
        Me.lblWorkPath.Name = "lblWorkPath"
        Me.lblWorkPath.Size = New System.Drawing.Size(64, 12)
        Me.lblWorkPath.TabIndex = 4
        Me.lblWorkPath.Text = "作業フォルダ"
        '
        'txtWorkPath
        '
        Me.txtWorkPath.Location = New System.Drawing.Point(102, 83)
        Me.txtWorkPath.Name = "txtWorkPath"
        Me.txtWorkPath.Size = New System.Drawing.Size(360, 19)
        Me.txtWorkPath.TabIndex = 5
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(22, 303)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 26
        Me.btnOK.Text = "決定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(420, 303)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnWorkPath
        '
        Me.btnWorkPath.Location = New System.Drawing.Point(468, 81)
        Me.btnWorkPath.Name = "btnWorkPath"
        Me.btnWorkPath.Size = New System.Drawing.Size(29, 23)
        Me.btnWorkPath.TabIndex = 6
        Me.btnWorkPath.Text = "..."
        Me.btnWorkPath.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(514, 333)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 12)
        Me.Label2.TabIndex = 22
        '
        'lblNotification
        '
        Me.lblNotification.AutoSize = True
        Me.lblNotification.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNotification.ForeColor = System.Drawing.Color.Navy
        Me.lblNotification.Location = New System.Drawing.Point(18, 53)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.Size = New System.Drawing.Size(479, 15)
        Me.lblNotification.TabIndex = 3
        Me.lblNotification.Text = "ここで設定した作業フォルダは、次回、プログラムを起動するときに有効になります。"
        '
        'btnOutPath
        '
        Me.btnOutPath.Location = New System.Drawing.Point(468, 150)
        Me.btnOutPath.Name = "btnOutPath"
        Me.btnOutPath.Size = New System.Drawing.Size(29, 23)
        Me.btnOutPath.TabIndex = 13
        Me.btnOutPath.Text = "..."
        Me.btnOutPath.UseVisualStyleBackColor = True
        '
        'txtOutPath
        '
        Me.txtOutPath.Location = New System.Drawing.Point(102, 152)
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.Size = New System.Drawing.Size(360, 19)
        Me.txtOutPath.TabIndex = 12
        '
        'lblOutPath
        '
        Me.lblOutPath.AutoSize = True
        Me.lblOutPath.Location = New System.Drawing.Point(20, 156)
        Me.lblOutPath.Name = "lblOutPath"
        Me.lblOutPath.Size = New System.Drawing.Size(41, 12)
        Me.lblOutPath.TabIndex = 11
        Me.lblOutPath.Text = "出力先"
        '
        'lnkWorkPath
        '
        Me.lnkWorkPath.AutoSize = True
        Me.lnkWorkPath.Location = New System.Drawing.Point(237, 22)
        Me.lnkWorkPath.Name = "lnkWorkPath"
        Me.lnkWorkPath.Size = New System.Drawing.Size(91, 12)
        Me.lnkWorkPath.TabIndex = 0
        Me.lnkWorkPath.TabStop = True
        Me.lnkWorkPath.Text = "作業フォルダを開く"
        '
        'lnkOutPath
        '
        Me.lnkOutPath.AutoSize = True
        Me.lnkOutPath.Location = New System.Drawing.Point(332, 22)
        Me.lnkOutPath.Name = "lnkOutPath"
        Me.lnkOutPath.Size = New System.Drawing.Size(68, 12)
        Me.lnkOutPath.TabIndex = 1
        Me.lnkOutPath.TabStop = True
        Me.lnkOutPath.Text = "出力先を開く"
        '
        'lblCsvName
        '
        Me.lblCsvName.AutoSize = True
        Me.lblCsvName.Location = New System.Drawing.Point(20, 185)
        Me.lblCsvName.Name = "lblCsvName"
        Me.lblCsvName.Size = New System.Drawing.Size(74, 12)
        Me.lblCsvName.TabIndex = 14
        Me.lblCsvName.Text = "CSVファイル名"
        '
        'txtOutCsvName
        '
        Me.txtOutCsvName.Location = New System.Drawing.Point(102, 181)
        Me.txtOutCsvName.Name = "txtOutCsvName"
        Me.txtOutCsvName.Size = New System.Drawing.Size(150, 19)
        Me.txtOutCsvName.TabIndex = 15
        '
        'lblCsvExt
        '
        Me.lblCsvExt.AutoSize = True
        Me.lblCsvExt.Location = New System.Drawing.Point(253, 184)
        Me.lblCsvExt.Name = "lblCsvExt"
        Me.lblCsvExt.Size = New System.Drawing.Size(30, 12)
        Me.lblCsvExt.TabIndex = 16
        Me.lblCsvExt.Text = ".CSV"
        '
        'chkFileVer
        '
        Me.chkFileVer.AutoSize = True
        Me.chkFileVer.Location = New System.Drawing.Point(104, 206)
        Me.chkFileVer.Name = "chkFileVer"
        Me.chkFileVer.Size = New System.Drawing.Size(179, 16)
        Me.chkFileVer.TabIndex = 17
        Me.chkFileVer.Text = "ファイル情報を先頭行に出力する"
        Me.chkFileVer.UseVisualStyleBackColor = True
        '
        'btnInPath
        '
        Me.btnInPath.Location = New System.Drawing.Point(468, 237)
        Me.btnInPath.Name = "btnInPath"
        Me.btnInPath.Size = New System.Drawing.Size(29, 23)
        Me.btnInPath.TabIndex = 21
        Me.btnInPath.Text = "..."
        Me.btnInPath.UseVisualStyleBackColor = True
        '
        'txtInPath
        '
        Me.txtInPath.Location = New System.Drawing.Point(102, 239)
        Me.txtInPath.Name = "txtInPath"
        Me.txtInPath.Size = New System.Drawing.Size(360, 19)
        Me.txtInPath.TabIndex = 20
        '
        'lblInFoler
        '
        Me.lblInFoler.AutoSize = True
        Me.lblInFoler.Location = New System.Drawing.Point(20, 242)
        Me.lblInFoler.Name = "lblInFoler"
        Me.lblInFoler.Size = New System.Drawing.Size(64, 12)
        Me.lblInFoler.TabIndex = 19
        Me.lblInFoler.Text = "取込フォルダ"
        '
        'lnkInPath
        '
        Me.lnkInPath.AutoSize = True
        Me.lnkInPath.Location = New System.Drawing.Point(404, 22)
        Me.lnkInPath.Name = "lnkInPath"
        Me.lnkInPath.Size = New System.Drawing.Size(91, 12)
        Me.lnkInPath.TabIndex = 2
        Me.lnkInPath.TabStop = True
        Me.lnkInPath.Text = "取込フォルダを開く"
        '
        'optCsvAll
        '
        Me.optCsvAll.AutoSize = True
        Me.optCsvAll.Location = New System.Drawing.Point(102, 119)
        Me.optCsvAll.Name = "optCsvAll"
        Me.optCsvAll.Size = New System.Drawing.Size(47, 16)
        Me.optCsvAll.TabIndex = 8
        Me.optCsvAll.TabStop = True
        Me.optCsvAll.Text = "一括"
        Me.optCsvAll.UseVisualStyleBackColor = True
        '
        'optCsvEach
        '
        Me.optCsvEach.AutoSize = True
        Me.optCsvEach.Location = New System.Drawing.Point(158, 119)
        Me.optCsvEach.Name = "optCsvEach"
        Me.optCsvEach.Size = New System.Drawing.Size(47, 16)
        Me.optCsvEach.TabIndex = 9
        Me.optCsvEach.TabStop = True
        Me.optCsvEach.Text = "個別"
        Me.optCsvEach.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "CSV出力方法"
        '
        'lblTifPanSize1
        '
        Me.lblTifPanSize1.AutoSize = True
        Me.lblTifPanSize1.Location = New System.Drawing.Point(20, 273)
        Me.lblTifPanSize1.Name = "lblTifPanSize1"
        Me.lblTifPanSize1.Size = New System.Drawing.Size(154, 12)
        Me.lblTifPanSize1.TabIndex = 23
        Me.lblTifPanSize1.Text = "Tif画像のパンウィンドウの大きさ"
        '
        'numTifPanSize
        '
        Me.numTifPanSize.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.numTifPanSize.Location = New System.Drawing.Point(180, 270)
        Me.numTifPanSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numTifPanSize.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numTifPanSize.Name = "numTifPanSize"
        Me.numTifPanSize.Size = New System.Drawing.Size(72, 19)
        Me.numTifPanSize.TabIndex = 24
        Me.numTifPanSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblTifPanSize2
        '
        Me.lblTifPanSize2.AutoSize = True
        Me.lblTifPanSize2.Location = New System.Drawing.Point(258, 273)
        Me.lblTifPanSize2.Name = "lblTifPanSize2"
        Me.lblTifPanSize2.Size = New System.Drawing.Size(42, 12)
        Me.lblTifPanSize2.TabIndex = 25
        Me.lblTifPanSize2.Text = "ピクセル"
        '
        'chkExt
        '
        Me.chkExt.AutoSize = True
        Me.chkExt.Location = New System.Drawing.Point(303, 206)
        Me.chkExt.Name = "chkExt"
        Me.chkExt.Size = New System.Drawing.Size(159, 16)
        Me.chkExt.TabIndex = 18
        Me.chkExt.Text = "拡張子付きで出力(初期値)"
        Me.chkExt.UseVisualStyleBackColor = True
        '
        'optASK
        '
        Me.optASK.AutoSize = True
        Me.optASK.Location = New System.Drawing.Point(217, 119)
        Me.optASK.Name = "optASK"
        Me.optASK.Size = New System.Drawing.Size(246, 16)
        Me.optASK.TabIndex = 10
        Me.optASK.TabStop = True
        Me.optASK.Text = "タイトル行を出力しない(再読み込みできません)"
        Me.optASK.UseVisualStyleBackColor = True
        '
        'frmWorkFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(481, 335)
        Me.ControlBox = False
        Me.Controls.Add(Me.optASK)
        Me.Controls.Add(Me.chkExt)
        Me.Controls.Add(Me.lblTifPanSize2)
        Me.Controls.Add(Me.numTifPanSize)
        Me.Controls.Add(Me.lblTifPanSize1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.optCsvEach)
        Me.Controls.Add(Me.optCsvAll)
        Me.Controls.Add(Me.lnkInPath)
        Me.Controls.Add(Me.btnInPath)
        Me.Controls.Add(Me.txtInPath)
        Me.Controls.Add(Me.lblInFoler)
        Me.Controls.Add(Me.chkFileVer)
        Me.Controls.Add(Me.lblCsvExt)
        Me.Controls.Add(Me.txtOutCsvName)
        Me.Controls.Add(Me.lblCsvName)
        Me.Controls.Add(Me.lnkOutPath)
        Me.Controls.Add(Me.lnkWorkPath)
        Me.Controls.Add(Me.btnOutPath)
        Me.Controls.Add(Me.txtOutPath)
        Me.Controls.Add(Me.lblOutPath)
        Me.Controls.Add(Me.lblNotification)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnWorkPath)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtWorkPath)
        Me.Controls.Add(Me.lblWorkPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmWorkFolder"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "環境設定"
        CType(Me.numTifPanSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWorkPath As System.Windows.Forms.Label
    Friend WithEvents txtWorkPath As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnWorkPath As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNotification As System.Windows.Forms.Label
    Friend WithEvents btnOutPath As System.Windows.Forms.Button
    Friend WithEvents txtOutPath As System.Windows.Forms.TextBox
    Friend WithEvents lblOutPath As System.Windows.Forms.Label
    Friend WithEvents lnkWorkPath As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkOutPath As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCsvName As System.Windows.Forms.Label
    Friend WithEvents txtOutCsvName As System.Windows.Forms.TextBox
    Friend WithEvents lblCsvExt As System.Windows.Forms.Label
    Friend WithEvents chkFileVer As System.Windows.Forms.CheckBox
    Friend WithEvents btnInPath As System.Windows.Forms.Button
    Friend WithEvents txtInPath As System.Windows.Forms.TextBox
    Friend WithEvents lblInFoler As System.Windows.Forms.Label
    Friend WithEvents lnkInPath As System.Windows.Forms.LinkLabel
    Friend WithEvents optCsvAll As System.Windows.Forms.RadioButton
    Friend WithEvents optCsvEach As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblTifPanSize1 As System.Windows.Forms.Label
    Friend WithEvents numTifPanSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTifPanSize2 As System.Windows.Forms.Label
    Friend WithEvents chkExt As System.Windows.Forms.CheckBox
    Friend WithEvents optASK As System.Windows.Forms.RadioButton
End Class
