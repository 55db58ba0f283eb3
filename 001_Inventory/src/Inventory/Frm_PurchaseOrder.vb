' Declares the purchase-order form's controls and the form-level fields (database commands,
' readers, counters and print-related values) that the class's members share across calls. Dispose
' frees the designer's component container before handing off to the base form.
Imports System.Data.SqlClient
Imports System.Convert
Imports System.ComponentModel
Imports System.IO
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents lbllastthreeratedisplay As System.Windows.Forms.Label
    Friend WithEvents Pri1 As System.Windows.Forms.Button
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkDeleteRow As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' ActiveX MSFlexGrid hosted through its interop wrapper, so its lifetime follows the form's
    ''' disposal.
    ''' </summary>
    Friend WithEvents msf As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents chkSendSMS As System.Windows.Forms.CheckBox
    Friend WithEvents lblCatagory As System.Windows.Forms.Label

    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand

    ''' <summary>
    ''' Readers held at form level keep their connection busy until closed, so only one can be open
    ''' per connection at a time.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim hfqry1 As String '  For Existing ItemCode checking
    Dim str01 As Object
    Dim i As Integer
    Dim u As Integer
    Dim d As Integer
    Dim podno As Integer
    Dim entpodo As Integer
    Dim entnocd As Integer
    Dim retseries As String

    'First Line for printing PO 
    Const MaxLine As Integer = 60
    Dim appqty As Double
    ''' <summary>
    ''' A writer stored as a field stays open across calls until it is explicitly closed or
    ''' disposed.
    ''' </summary>
    Dim f1 As StreamWriter
    Dim drpo As SqlDataReader
    Private URights As Module1.URR
    Dim EnggOff As Int32

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal, never from the finalizer
        ' path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
