' Declares the controls of a Windows Forms entry form: several ActiveX FlexGrid grids, custom
' gridtxt1 text boxes, date pickers, search checkboxes and radio buttons grouped on panels. It
' also holds form-level ADO.NET objects and scratch values, and overrides Dispose to release the
' designer's component container before the base form cleans up.
Imports System.Data.SqlClient

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owns the designer-created non-visual components, so Dispose can release them together; it
    ''' stays Nothing when the form has none.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbstartdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbeqpname As System.Windows.Forms.RadioButton
    Friend WithEvents rbeqpno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkeqpnm As System.Windows.Forms.CheckBox
    Friend WithEvents chkeqpno As System.Windows.Forms.CheckBox
    Friend WithEvents chkstartdt As System.Windows.Forms.CheckBox
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents chkdeleterow As System.Windows.Forms.CheckBox
    Friend WithEvents btnblankenddate As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents txtremark As System.Windows.Forms.TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    ''' <summary>
    ''' These grids are interop wrappers around the COM MSFlexGrid control, so they need that
    ''' ActiveX control registered on the machine at run time.
    ''' </summary>
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF3 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents FinishGoodsInward As System.Windows.Forms.TabPage
    Friend WithEvents MSF4 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents AtxtsetPINo As Inventory.gridtxt1
    Friend WithEvents Atxtset1 As Inventory.gridtxt1
    Friend WithEvents mtbdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtset1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblscrapper As System.Windows.Forms.Label
    Friend WithEvents txtscrapper As System.Windows.Forms.TextBox
    Friend WithEvents MSFSrch As AxMSFlexGridLib.AxMSFlexGrid

    ''' <summary>
    ''' As form-level fields, these data objects and the scratch values below keep their state
    ''' between event handlers rather than being recreated per call.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim cmd, cmd1 As SqlCommand
    Dim da As SqlDataAdapter
    Dim dt As DataTable
    Dim no As Integer, ser As String
    Dim oldcode As String
    Dim f, fg As Integer
    Const MaxLine As Integer = 60
    Dim t1, t2, t3, t4, t5 As String
    Dim sValue As String
    Dim E_dt As String
    Dim URights As URR

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer
        ' path, and AndAlso skips the call when no container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form always frees its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
