' Declares the grid, text boxes, labels and grid columns of a Windows Forms form, plus form-level
' database command, reader and counter fields that its members share; Dispose frees the component
' container before base cleanup.
Imports ADODB

Imports System.Data.SqlClient

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, where disposing is True, and
        ' only if it was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, so the form's own resources are released even when
        ' there is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike the Friend controls, the grid is Public and so reachable outside the assembly.
    ''' </summary>
    Public WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents txtmsf1 As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtissreturnto As Inventory.gridtxt1
    Friend WithEvents lblissueto As System.Windows.Forms.Label
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents LBLEFTheadname As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1

    ''' <summary>
    ''' Held at form level, so the command and reader outlive any single method call.
    ''' </summary>
    Dim cmd As SqlCommand

    Dim dr As SqlDataReader

    ''' <summary>
    ''' These Integer fields start at 0 until assigned.
    ''' </summary>
    Dim ins As Integer
    Dim upd As Integer
    Dim del As Integer
    Dim issretentno As String
    Dim URights As URR

End Class
End Namespace
