' Declares the controls and data-access fields for a Windows Forms window with an equipment-number
' box, a rate box, a grid, combo boxes, checkboxes and a row of new, save, delete, print and exit
' buttons. Dispose releases the designer's component container before the base form is torn down.
' The SQL command, reader and adapter fields, together with the string and integer fields, live at
' class level, so any method of the class shares them between event handlers.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.DateTime
Imports System.Math
Imports System.Object

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing unless the designer created container-owned components, and
        ' disposing is False on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are
        ' released even when components was skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AtxtsetPNo1 As Inventory.gridtxt1
    Friend WithEvents AtxtsetPNo2 As Inventory.gridtxt1
    Friend WithEvents txtequipmentno As System.Windows.Forms.TextBox
    Friend WithEvents lblequipmentno As System.Windows.Forms.Label
    Friend WithEvents dgvitem As System.Windows.Forms.DataGridView
    Friend WithEvents chkdelete As System.Windows.Forms.CheckBox
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblkgperrate As System.Windows.Forms.Label
    Friend WithEvents txtkgperrate As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltype As Label
    Friend WithEvents chkactinact As CheckBox
    Friend WithEvents chkphyDisp As CheckBox

    ''' <summary>
    ''' As fields, these readers stay referenced between calls, so going out of scope does not close
    ''' them.
    ''' </summary>
    Private cmd As SqlCommand
    Private cmd1 As SqlCommand
    Private cmd2 As SqlCommand
    Private dr1 As SqlDataReader
    Private dr2 As SqlDataReader
    Private dr3 As SqlDataReader
    Private da As SqlDataAdapter
    Dim insupd As String
    Dim rowind As Integer
    Dim dr As SqlDataReader
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim t6 As String
    Dim i As Integer
    Dim hfqry As String
    Dim genname As String
    Dim sValue As String
    Dim URights As Module1.URR
End Class
End Namespace
