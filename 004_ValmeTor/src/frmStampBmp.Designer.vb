<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStampBmp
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
        Me.lblStampBmpFile = New System.Windows.Forms.Label()
        Me.txtStampBmpFile = New System.Windows.Forms.TextBox()
        Me.btnStampBmpFile = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStampBmpFile
        '
        Me.lblStampBmpFile.AutoSize = True
        Me.lblStampBmpFile.Location = New System.Drawing.Point(12, 15)
        Me.lblStampBmpFile.Name = "lblStampBmpFile"
        Me.lblStampBmpFile.Size = New System.Drawing.Size(65, 12)
        Me.lblStampBmpFile.TabIndex = 0
        Me.lblStampBmpFile.Text = "スタンプ画像"
        '
        'txtStampBmpFile
        '
        Me.txtStampBmpFile.Location = New System.Drawing.Point(90, 12)
        Me.txtStampBmpFile.Name = "txtStampBmpFile"
        Me.txtStampBmpFile.Size = New System.Drawing.Size(320, 19)
        Me.txtStampBmpFile.TabIndex = 1
        '
        'btnStampBmpFile
        '
        Me.btnStampBmpFile.Location = New System.Drawing.Point(416, 10)
        Me.btnStampBmpFile.Name = "btnStampBmpFile"
        Me.btnStampBmpFile.Size = New System.Drawing.Size(29, 23)
        Me.btnStampBmpFile.TabIndex = 2
        Me.btnStampBmpFile.Text = "..."
        Me.btnStampBmpFile.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(289, 45)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "決定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(370, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmStampBmp
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(457, 82)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnStampBmpFile)
        Me.Controls.Add(Me.txtStampBmpFile)
        Me.Controls.Add(Me.lblStampBmpFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStampBmp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "スタンプ画像の設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStampBmpFile As System.Windows.Forms.Label
    Friend WithEvents txtStampBmpFile As System.Windows.Forms.TextBox
    Friend WithEvents btnStampBmpFile As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
