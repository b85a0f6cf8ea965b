' Builds the form's controls on construction and frees its component container on disposal.
Imports System.ComponentModel

Partial Public Class results
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public bomNodes(100) As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Inclusive VB bounds give 100 entries, indexes 0 to 99; bomNodes has 101.
    ''' </summary>
    Public colHeader(99) As String
    Public colVisible(99) As Object
    Public colWidth(99) As Object

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
