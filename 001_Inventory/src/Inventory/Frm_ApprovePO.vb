' Declares the controls and working state of a Windows Forms form, as one part of a partial class.
' The controls are typed WithEvents fields, and the private fields hold per-instance state that
' stays alive between calls on the same form object. The SQL command and reader fields let a query
' opened in one method be read in another. Dispose releases the designer component container
' before handing off to the base form.
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on the Dispose(True) path, so finalizer-driven calls
        ' never touch managed objects. The check also tolerates a form that never created a
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own handle and child controls are still
        ' released when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses bind to whichever object the field currently holds, so
    ''' assigning a new control moves the handlers to it.
    ''' </summary>
    Friend WithEvents txtpomsf As System.Windows.Forms.TextBox
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents lblfinalamt As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtprickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtsearchseries As System.Windows.Forms.TextBox
    Friend WithEvents txtsearchpono As System.Windows.Forms.TextBox
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents txtsearchamt As System.Windows.Forms.TextBox
    Friend WithEvents chkpoamt As System.Windows.Forms.CheckBox
    Friend WithEvents chkpono As System.Windows.Forms.CheckBox
    Friend WithEvents chkpartynm As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnparty As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnpodate As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnpono As System.Windows.Forms.RadioButton
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents gridsearchpartynm As Inventory.gridtxt1
    Friend WithEvents cmbrecords As System.Windows.Forms.ComboBox
    Friend WithEvents lblrecords As System.Windows.Forms.Label
    Friend WithEvents dtpickerapproveddt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblapproveddt As System.Windows.Forms.Label
    Friend WithEvents gridtxtappby As Inventory.gridtxt1
    Friend WithEvents lblappby As System.Windows.Forms.Label
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    Private porate As Decimal
    Private cmd As SqlCommand
    ''' <summary>
    ''' A reader kept in a field holds its connection busy until it is closed. A second reader on
    ''' that connection fails unless multiple active result sets are enabled.
    ''' </summary>
    Private dr As SqlDataReader
    Private dt As String
    Private hfqry1 As String
    Private i As Integer
    Private u As Integer
    Private d As Integer
    Private cd As String
    Private podno As Integer
    Private entpodo As Integer
    Private cdind As String
    Private entnocd As Integer
    Private inseri As String
    Private insdept As String
    Private ssere As String
    Private retseries As String
    Private sValue As String
    ''' <summary>
    ''' A Const is fixed at compile time and shared by every instance, unlike the fields around it.
    ''' </summary>
    Private Const MaxLine As Integer = 60
    ''' <summary>
    ''' At class level, Dim gives Private access, the same as the fields declared above.
    ''' </summary>
    Dim appqty As Double
    Dim URights As Module1.URR

End Class
End Namespace
