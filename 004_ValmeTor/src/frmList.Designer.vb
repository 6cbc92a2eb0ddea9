<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmList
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

    'Windows フォーム デザイナーに必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーに必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmList))
        Me.pnlBtn = New System.Windows.Forms.Panel()
        Me.btnPropertyDown = New System.Windows.Forms.Button()
        Me.btnPropertyUp = New System.Windows.Forms.Button()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.pnlList = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBtn
        '
        Me.pnlBtn.Controls.Add(Me.btnClear)
        Me.pnlBtn.Controls.Add(Me.btnPropertyDown)
        Me.pnlBtn.Controls.Add(Me.btnPropertyUp)
        Me.pnlBtn.Controls.Add(Me.btnCsv)
        Me.pnlBtn.Controls.Add(Me.btnDown)
        Me.pnlBtn.Controls.Add(Me.btnUp)
        Me.pnlBtn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBtn.Location = New System.Drawing.Point(0, 0)
        Me.pnlBtn.Name = "pnlBtn"
        Me.pnlBtn.Size = New System.Drawing.Size(1174, 34)
        Me.pnlBtn.TabIndex = 0
        '
        'btnPropertyDown
        '
        Me.btnPropertyDown.Location = New System.Drawing.Point(647, 4)
        Me.btnPropertyDown.Name = "btnPropertyDown"
        Me.btnPropertyDown.Size = New System.Drawing.Size(140, 27)
        Me.btnPropertyDown.TabIndex = 4
        Me.btnPropertyDown.Text = "属性内容を下に移動"
        Me.btnPropertyDown.UseVisualStyleBackColor = True
        '
        'btnPropertyUp
        '
        Me.btnPropertyUp.Location = New System.Drawing.Point(497, 4)
        Me.btnPropertyUp.Name = "btnPropertyUp"
        Me.btnPropertyUp.Size = New System.Drawing.Size(140, 27)
        Me.btnPropertyUp.TabIndex = 3
        Me.btnPropertyUp.Text = "属性内容を上に移動"
        Me.btnPropertyUp.UseVisualStyleBackColor = True
        '
        'btnCsv
        '
        Me.btnCsv.Location = New System.Drawing.Point(3, 4)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(184, 27)
        Me.btnCsv.TabIndex = 0
        Me.btnCsv.Text = "CSVファイルから属性内容を読込み"
        Me.btnCsv.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(347, 4)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(140, 27)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "属性内容を下向きに入換"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(197, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(140, 27)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "属性内容を上向きに入換"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'pnlList
        '
        Me.pnlList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlList.Location = New System.Drawing.Point(0, 34)
        Me.pnlList.Name = "pnlList"
        Me.pnlList.Size = New System.Drawing.Size(1174, 421)
        Me.pnlList.TabIndex = 1
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(797, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(47, 27)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'frmList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1174, 455)
        Me.Controls.Add(Me.pnlList)
        Me.Controls.Add(Me.pnlBtn)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmList"
        Me.ShowInTaskbar = False
        Me.Text = "属性内容一覧"
        Me.pnlBtn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBtn As System.Windows.Forms.Panel
    Friend WithEvents pnlList As System.Windows.Forms.Panel
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents btnPropertyDown As System.Windows.Forms.Button
    Friend WithEvents btnPropertyUp As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button

End Class
