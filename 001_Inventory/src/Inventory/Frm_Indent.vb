' Holds the Windows Forms designer part of Frm_Indent: the WithEvents control fields, disposal of
' the designer component container, and form-level fields that the class's other partial code
' works with. Its controls mix standard buttons, labels, check boxes, combo boxes and a date
' picker with two project gridtxt1 controls and an ActiveX flex grid named MSF. Database objects
' are SqlClient command, reader and adapter fields kept at form level, so they persist between
' calls until code in the class replaces or closes them.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Object
Imports System.Drawing.Color
Imports System.Math
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports System.Security.Cryptography
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from finalization, and only
        ' when the designer created a container. The base call still runs in every case, so the
        ' form's own handles are freed even when components is Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents lblapproveddt As System.Windows.Forms.Label
    Friend WithEvents dtpickerapproveddt As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBLEFTINFO As System.Windows.Forms.Label
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    ''' <summary>
    ''' The ActiveX grid is reached through its AxHost wrapper, so its column and row properties
    ''' follow the flex grid's zero-based indexing.
    ''' </summary>
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblitemnm As System.Windows.Forms.Label
    Friend WithEvents chkcloseindent As System.Windows.Forms.CheckBox
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbIndentHead As System.Windows.Forms.ComboBox
    Friend WithEvents lblIndentHead As System.Windows.Forms.Label
    Friend WithEvents chkDeleteRow As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These are shared by every method of the form, and a SqlDataReader left open here blocks
    ''' further commands on the same connection unless multiple active result sets are enabled.
    ''' </summary>
    Dim cmd1 As SqlCommand
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Dim u As Integer
    Dim flag As Integer
    ''' <summary>Columns of the item grid MSF.</summary>
    Private Enum FillColumn
        ''' <summary>
        ''' Gives column index 4 a name, so grid code reads the item-name column without a bare
        ''' number; if MSF's column layout changes, this value must change with it.
        ''' </summary>
        ItemNameForGrid = 4
    End Enum

    Dim Budget001 As Integer
    Dim ChkBud_Val As Integer

    ''For BUDGET FUNCTION
    Dim i As Integer
    Dim d As Integer

    Dim indno As String
    Dim cdno As String
    Dim depid As String
    Dim depid1 As String
    Dim indentdt As String
    Dim ser As String
    Dim var As Date

    Dim appindoff As Integer
    Dim lastinddate As Date
    Dim sValue As String

    'declare dataset

    Private Const MaxLine As Integer = 34

    Private OriginalDate As String

    Dim URights As URR

    Dim CMD As SqlClient.SqlCommand

End Class
End Namespace
