' Closes the form as soon as it is first displayed.
Option Strict On

Public Class frmOK

    Private Sub frmOK_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub frmOK_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Close()
    End Sub
End Class
