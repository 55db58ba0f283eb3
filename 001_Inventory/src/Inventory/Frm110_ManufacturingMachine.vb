' Declares the designer-side half of a Windows Forms form: its controls (a machine-number text box
' and label, an item grid, a delete check box, title and mode labels, a right-aligned label, and
' new, save, delete and exit buttons in a panel) plus form-level ADO.NET command, reader and
' adapter fields, an insupd string and a URights value. Dispose releases the designer's component
' container before the base form.
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True) and only when the
        ' container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, after the component container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Atxtset2 As Inventory.gridtxt1
    Friend WithEvents txtset2 As System.Windows.Forms.TextBox
    Friend WithEvents dgvitem As System.Windows.Forms.DataGridView
    Friend WithEvents txtmachineno As System.Windows.Forms.TextBox
    Friend WithEvents lblmachineno As System.Windows.Forms.Label
    Friend WithEvents chkdelete As System.Windows.Forms.CheckBox
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label

    ''' <summary>
    ''' These fields live for the form's lifetime, so each keeps whatever was last assigned to it
    ''' between method calls.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand
    Dim dr1 As SqlDataReader
    Dim dr2 As SqlDataReader
    Dim dr3 As SqlDataReader
    Dim da As SqlDataAdapter
    Dim insupd As String
    Dim URights As Module1.URR
End Class
End Namespace
