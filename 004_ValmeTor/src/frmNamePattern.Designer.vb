<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNamePattern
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lstTitle = New System.Windows.Forms.ListBox()
        Me.btnAddProperty = New System.Windows.Forms.Button()
        Me.lblSeparater = New System.Windows.Forms.Label()
        Me.txtSeparater = New System.Windows.Forms.TextBox()
        Me.btnAddSeparater = New System.Windows.Forms.Button()
        Me.lblNumberLength = New System.Windows.Forms.Label()
        Me.numNumberLength = New System.Windows.Forms.NumericUpDown()
        Me.btnAddNumber = New System.Windows.Forms.Button()
        Me.lblPattern = New System.Windows.Forms.Label()
        Me.lstPattern = New System.Windows.Forms.ListBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numNumberLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(53, 12)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "属性項目"
        '
        'lstTitle
        '
        Me.lstTitle.FormattingEnabled = True
        Me.lstTitle.ItemHeight = 12
        Me.lstTitle.Location = New System.Drawing.Point(12, 30)
        Me.lstTitle.Name = "lstTitle"
        Me.lstTitle.Size = New System.Drawing.Size(180, 184)
        Me.lstTitle.TabIndex = 1
        '
        'btnAddProperty
        '
        Me.btnAddProperty.Location = New System.Drawing.Point(200, 30)
        Me.btnAddProperty.Name = "btnAddProperty"
        Me.btnAddProperty.Size = New System.Drawing.Size(90, 25)
        Me.btnAddProperty.TabIndex = 2
        Me.btnAddProperty.Text = "項目追加 →"
        Me.btnAddProperty.UseVisualStyleBackColor = True
        '
        'lblSeparater
        '
        Me.lblSeparater.AutoSize = True
        Me.lblSeparater.Location = New System.Drawing.Point(200, 74)
        Me.lblSeparater.Name = "lblSeparater"
        Me.lblSeparater.Size = New System.Drawing.Size(65, 12)
        Me.lblSeparater.TabIndex = 3
        Me.lblSeparater.Text = "区切り文字"
        '
        'txtSeparater
        '
        Me.txtSeparater.Location = New System.Drawing.Point(200, 92)
        Me.txtSeparater.Name = "txtSeparater"
        Me.txtSeparater.Size = New System.Drawing.Size(90, 19)
        Me.txtSeparater.TabIndex = 4
        '
        'btnAddSeparater
        '
        Me.btnAddSeparater.Location = New System.Drawing.Point(200, 117)
        Me.btnAddSeparater.Name = "btnAddSeparater"
        Me.btnAddSeparater.Size = New System.Drawing.Size(90, 25)
        Me.btnAddSeparater.TabIndex = 5
        Me.btnAddSeparater.Text = "区切り追加 →"
        Me.btnAddSeparater.UseVisualStyleBackColor = True
        '
        'lblNumberLength
        '
        Me.lblNumberLength.AutoSize = True
        Me.lblNumberLength.Location = New System.Drawing.Point(200, 156)
        Me.lblNumberLength.Name = "lblNumberLength"
        Me.lblNumberLength.Size = New System.Drawing.Size(65, 12)
        Me.lblNumberLength.TabIndex = 6
        Me.lblNumberLength.Text = "連番の桁数"
        '
        'numNumberLength
        '
        Me.numNumberLength.Location = New System.Drawing.Point(200, 174)
        Me.numNumberLength.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numNumberLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNumberLength.Name = "numNumberLength"
        Me.numNumberLength.Size = New System.Drawing.Size(90, 19)
        Me.numNumberLength.TabIndex = 7
        Me.numNumberLength.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'btnAddNumber
        '
        Me.btnAddNumber.Location = New System.Drawing.Point(200, 199)
        Me.btnAddNumber.Name = "btnAddNumber"
        Me.btnAddNumber.Size = New System.Drawing.Size(90, 25)
        Me.btnAddNumber.TabIndex = 8
        Me.btnAddNumber.Text = "連番追加 →"
        Me.btnAddNumber.UseVisualStyleBackColor = True
        '
        'lblPattern
        '
        Me.lblPattern.AutoSize = True
        Me.lblPattern.Location = New System.Drawing.Point(300, 12)
        Me.lblPattern.Name = "lblPattern"
        Me.lblPattern.Size = New System.Drawing.Size(101, 12)
        Me.lblPattern.TabIndex = 9
        Me.lblPattern.Text = "登録名称パターン"
        '
        'lstPattern
        '
        Me.lstPattern.FormattingEnabled = True
        Me.lstPattern.ItemHeight = 12
        Me.lstPattern.Location = New System.Drawing.Point(300, 30)
        Me.lstPattern.Name = "lstPattern"
        Me.lstPattern.Size = New System.Drawing.Size(180, 184)
        Me.lstPattern.TabIndex = 10
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(300, 220)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 25)
        Me.btnDelete.TabIndex = 11
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(324, 260)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "決定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(405, 260)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmNamePattern
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(492, 297)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lstPattern)
        Me.Controls.Add(Me.lblPattern)
        Me.Controls.Add(Me.btnAddNumber)
        Me.Controls.Add(Me.numNumberLength)
        Me.Controls.Add(Me.lblNumberLength)
        Me.Controls.Add(Me.btnAddSeparater)
        Me.Controls.Add(Me.txtSeparater)
        Me.Controls.Add(Me.lblSeparater)
        Me.Controls.Add(Me.btnAddProperty)
        Me.Controls.Add(Me.lstTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNamePattern"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "登録名称パターン設定"
        CType(Me.numNumberLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lstTitle As System.Windows.Forms.ListBox
    Friend WithEvents btnAddProperty As System.Windows.Forms.Button
    Friend WithEvents lblSeparater As System.Windows.Forms.Label
    Friend WithEvents txtSeparater As System.Windows.Forms.TextBox
    Friend WithEvents btnAddSeparater As System.Windows.Forms.Button
    Friend WithEvents lblNumberLength As System.Windows.Forms.Label
    Friend WithEvents numNumberLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnAddNumber As System.Windows.Forms.Button
    Friend WithEvents lblPattern As System.Windows.Forms.Label
    Friend WithEvents lstPattern As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
