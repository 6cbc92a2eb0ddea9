' Two DataGridView subclasses that change keyboard and mouse handling. PropertyGrid ignores mouse
' presses on its first column and keeps Page Up and Page Down out of the base grid's handling. It
' checks both the dialog-key route and the grid-key route, so neither one pages.
' CustomDataGridView makes Enter act like Tab on both routes, so Enter moves to the next cell.
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Security.Permissions

Public Class PropertyGrid
    Inherits System.Windows.Forms.DataGridView

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first, so the grid is initialised before it is added
        ' to the container, which then disposes it.
        Me.New()

        If Not container Is Nothing Then container.Add(Me)
    End Sub 'New

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        '
        ' This initializes all the fields in this 'PropertyGrid'.
        '
        Me.InitializeComponent()
    End Sub 'New

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        '
        ' Mouse down in the first column is ignored.
        '
        Dim hti As DataGridView.HitTestInfo = Me.HitTest(e.X, e.Y)
        ' Clicks on the row header or outside any column report -1, so they still reach the base
        ' handler.
        If hti.ColumnIndex <> 0 Then
            MyBase.OnMouseDown(e)
        End If
    End Sub 'OnMouseDown 

    <UIPermission(SecurityAction.Demand, Window:=UIPermissionWindow.AllWindows)> _
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Masking off the modifiers means Shift or Ctrl with Page Up or Page Down is caught too.
        Dim key As Keys = keyData And Keys.KeyCode
        If key = Keys.Next OrElse key = Keys.Prior Then Return False

        Return MyBase.ProcessDialogKey(keyData)
    End Function 'ProcessDialogKey 

    <SecurityPermission(SecurityAction.Demand, UnmanagedCode:=True)> _
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean

        Dim key As Keys = e.KeyCode
        If key = Keys.Next OrElse key = Keys.Prior Then Return False

        Return MyBase.ProcessDataGridViewKey(e)
    End Function 'ProcessDataGridViewKey 
End Class

Public Class CustomDataGridView : Inherits DataGridView
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If ((keyData And Keys.KeyCode) = Keys.Enter) Then
            ' The full keyData is passed on, so Shift+Enter reaches ProcessTabKey with Shift still
            ' set.
            Return ProcessTabKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        If (e.KeyCode = Keys.Enter) Then
            Return ProcessTabKey(e.KeyData)
        Else
            Return MyBase.ProcessDataGridViewKey(e)
        End If
    End Function
End Class
