<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutEach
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
        Me.lblOutPathTitle = New System.Windows.Forms.Label()
        Me.lblOutPath = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.cmbFolder = New System.Windows.Forms.ComboBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.chkPdf = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblOutPathTitle
        '
        Me.lblOutPathTitle.AutoSize = True
        Me.lblOutPathTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblOutPathTitle.Name = "lblOutPathTitle"
        Me.lblOutPathTitle.Size = New System.Drawing.Size(41, 12)
        Me.lblOutPathTitle.TabIndex = 0
        Me.lblOutPathTitle.Text = "出力先"
        '
        'lblOutPath
        '
        Me.lblOutPath.AutoSize = True
        Me.lblOutPath.Location = New System.Drawing.Point(100, 15)
        Me.lblOutPath.Name = "lblOutPath"
        Me.lblOutPath.Size = New System.Drawing.Size(0, 12)
        Me.lblOutPath.TabIndex = 1
        Me.lblOutPath.Text = ""
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(12, 45)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(77, 12)
        Me.lblFolder.TabIndex = 2
        Me.lblFolder.Text = "出力フォルダ名"
        '
        'cmbFolder
        '
        Me.cmbFolder.FormattingEnabled = True
        Me.cmbFolder.Location = New System.Drawing.Point(100, 42)
        Me.cmbFolder.Name = "cmbFolder"
        Me.cmbFolder.Size = New System.Drawing.Size(270, 20)
        Me.cmbFolder.TabIndex = 3
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Location = New System.Drawing.Point(100, 68)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(209, 12)
        Me.lblNote.TabIndex = 4
        Me.lblNote.Text = "空欄のときは出力先に直接出力します。"
        '
        'chkPdf
        '
        Me.chkPdf.AutoSize = True
        Me.chkPdf.Location = New System.Drawing.Point(100, 92)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.Size = New System.Drawing.Size(148, 16)
        Me.chkPdf.TabIndex = 5
        Me.chkPdf.Text = "PDFに変換して出力する"
        Me.chkPdf.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(214, 124)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "決定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(295, 124)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOutEach
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(382, 161)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkPdf)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.cmbFolder)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.lblOutPath)
        Me.Controls.Add(Me.lblOutPathTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOutEach"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "個別出力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOutPathTitle As System.Windows.Forms.Label
    Friend WithEvents lblOutPath As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents cmbFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents chkPdf As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
