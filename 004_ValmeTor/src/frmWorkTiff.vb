Imports ValmeTor.General
Imports ValmeTor.frmList.enumFields

Partial Public Class frmWorkTiff
    Inherits System.Windows.Forms.Form


#Region " Global Variables "

    ' Variables

    Public lstKeyTitle As List(Of clsKeyTitle) = Nothing
    Public lstNamePattern As List(Of clsNamePattern) = Nothing
    Private strNameEditMsg As String = ""
    Private frmPropList As frmList = Nothing
    Private strVendorCode As String = "YOUR_VENDOR_CODE"
    Private intPanLeft As Integer = 0
    Private intPanTop As Integer = 0


#End Region 'Global Variables

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
