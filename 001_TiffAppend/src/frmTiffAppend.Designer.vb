<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTiffAppend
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTiffAppend))
        Me.prgStatus = New System.Windows.Forms.ProgressBar()
        Me.IK = New AxImageKit9Lib.AxImageKit()
        CType(Me.IK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'prgStatus
        '
        Me.prgStatus.Location = New System.Drawing.Point(0, 0)
        Me.prgStatus.Name = "prgStatus"
        Me.prgStatus.Size = New System.Drawing.Size(328, 10)
        Me.prgStatus.TabIndex = 1
        '
        'IK
        '
        Me.IK.Location = New System.Drawing.Point(150, 74)
        Me.IK.Name = "IK"
        Me.IK.OcxState = CType(resources.GetObject("IK.OcxState"), System.Windows.Forms.AxHost.State)
        Me.IK.Size = New System.Drawing.Size(94, 64)
        Me.IK.TabIndex = 2
        '
        'frmTiffAppend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 8)
        Me.ControlBox = False
        Me.Controls.Add(Me.IK)
        Me.Controls.Add(Me.prgStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTiffAppend"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TIFF合成処理中です"
        CType(Me.IK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents prgStatus  As System.Windows.Forms.ProgressBar
    Friend WithEvents IK As AxImageKit9Lib.AxImageKit
End Class
