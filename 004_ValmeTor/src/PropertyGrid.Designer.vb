Partial Class PropertyGrid

    Private components As System.ComponentModel.IContainer = Nothing

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            '
            ' This disposes any managed resources that may be in use by
            ' this control.
            '
            If disposing AndAlso Not Me.components Is Nothing Then Me.components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub 'Dispose

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
    End Sub 'InitializeComponent

End Class
