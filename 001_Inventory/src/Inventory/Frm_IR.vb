' Designer-maintained half of a Windows Forms form: it releases the form's component container on
' disposal and declares the form's buttons, text boxes, print combo, labels and data grid with its
' columns. It also declares form-level fields for a SQL command and data reader plus string and
' integer state. Every method of this class reads and writes that one set of fields.
Imports System.Data
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, when disposing is True, and
        ' only if the designer ever created the container; during finalization managed objects are
        ' left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own handle and child controls are always
        ' released after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    ''' <summary>
    ''' These three fields use the project's own Inventory.gridtxt1 type rather than a standard text
    ''' box, so their behaviour comes from that class.
    ''' </summary>
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents gridtxtminno As Inventory.gridtxt1
    Friend WithEvents txtmsf As System.Windows.Forms.TextBox
    Friend WithEvents txtentno As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Database Conection"
    ''' <summary>
    ''' Declared at form level rather than inside a method, so every method that uses cmd or dr
    ''' works on the same shared reference.
    ''' </summary>
    Dim cmd As SqlCommand

    Dim dr As SqlDataReader
#End Region
#Region "Variable"

    Dim ins As Integer
    Dim upd As Integer
    Dim del As Integer
    Dim cdir As String
    Dim st1series As String
    Dim st2no As String
    Dim entimi As String
    Dim cdinti As String
    Dim intimationcd As String
    Dim minentno As String
    ''' <summary>
    ''' As a Const, MaxLine is fixed at compile time and cannot be changed at run time; editing it
    ''' changes every place that uses it.
    ''' </summary>
    Const MaxLine As Integer = 34
    Dim OriginalDate As String
    Dim URights As Module1.URR

#End Region

End Class
End Namespace
