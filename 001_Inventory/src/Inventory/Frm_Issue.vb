' Partial Windows Forms class that releases its designer component container on disposal and
' declares the form's controls: buttons, text boxes, combo boxes, labels, a check box, an ActiveX
' flex grid, grid text columns and several Inventory.gridtxt1 inputs. It also holds class-level
' SQL command and reader fields plus numeric, string and flag fields. Because they sit at class
' scope, any member of the class can read and change them between calls.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Object
Imports ProjFinvt.InvtMain

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A disposing value of True means Dispose was called from code rather than the finalizer,
        ' so only then are managed components released; components stays Nothing when the designer
        ' added none, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the form's own handle and
        ' resources are always released after the components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses; assigning a
    ''' new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtissueseries As Inventory.gridtxt1
    Friend WithEvents gridtxtmachineid As Inventory.gridtxt1
    Friend WithEvents gridtxtitemcode As Inventory.gridtxt1
    Friend WithEvents gridtxtitemname As Inventory.gridtxt1
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents txtstock As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This field wraps an ActiveX grid, so the matching COM control must be registered on the
    ''' machine for the form to load.
    ''' </summary>
    Friend WithEvents MSF3 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtmsf1 As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtcosthead As Inventory.gridtxt1
    Friend WithEvents gridtxtissueto As Inventory.gridtxt1
    Friend WithEvents lblissueto As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents LBLEFTshow As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents lblfinishgoodscode As System.Windows.Forms.Label
    Friend WithEvents gridtxtfinishgoodsid As Inventory.gridtxt1
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents LBLEFTINFO As System.Windows.Forms.Label
    Friend WithEvents chkSavePrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblIssueHead As System.Windows.Forms.Label
    Friend WithEvents CmbIssHd As System.Windows.Forms.ComboBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim gridmach As String

    ''' <summary>
    ''' These commands and readers live in fields, not locals, so a reader left open stays open
    ''' across method calls; on a connection without multiple active result sets, no other command
    ''' can run until it is closed.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand
    Dim cmd3 As SqlCommand
    Dim dr As SqlDataReader
    Dim dr2 As SqlDataReader
    Dim dr3 As SqlDataReader
    Private ins As Integer
    Private Budget001 As Integer
    Private ChkBud_Val As Integer
    Private upd As Integer
    Private del As Integer
    Dim entissue As String
    Dim issuecd As String
    Dim sValue As String
    Dim POQTY5 As Double
    Dim check As Double
    Dim check1 As Double
    Dim ty As String
    ''' <summary>
    ''' A Const is fixed when compiled, so changing it needs a rebuild rather than a run-time
    ''' assignment.
    ''' </summary>
    Private Const MaxLine As Integer = 31

    Dim Qty As Double
    Dim qt As Double
    Dim URights As Module1.URR

    '-----------------------------------------------
    ' Issue File Path For Locking Purpose
    '-----------------------------------------------
    Dim Issfileloc As String
    ''' <summary>
    ''' A class-level Boolean starts as False until code sets it, and the Double and Integer fields
    ''' below start at zero.
    ''' </summary>
    Dim isissuehead As Boolean

    Dim Final_Stock As Double
    Dim Get_cditem As Integer

End Class
End Namespace
