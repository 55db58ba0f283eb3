' Declares the state behind a Windows Forms purchase screen: its buttons, labels, panels, text
' boxes and grid controls, the SQL Server connection, command, reader and adapter objects, and the
' decimal and floating-point working values. The controls are declared WithEvents so that event
' handlers in the rest of the partial class can attach to them with Handles clauses. All fields
' are per form instance, so separate open purchase forms do not share readers or totals. Disposal
' here releases only the designer component container and then the base form. With Option Strict
' Off, implicit narrowing and late binding compile, so assignments between the Double fields and
' the Decimal fields need no explicit conversion.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnnew As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnexit As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnclose As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnfind As AxJeweledBut.AxJeweledButton
    Friend WithEvents paniteminfo As System.Windows.Forms.Panel
    Friend WithEvents lbLeftitemname As System.Windows.Forms.Label
    Friend WithEvents lbLeftitemnamedisp As System.Windows.Forms.Label
    Friend WithEvents lbLeftitemgrp As System.Windows.Forms.Label
    Friend WithEvents lbLeftitemsubgrpdisp As System.Windows.Forms.Label
    Friend WithEvents lblitemsubgrp As System.Windows.Forms.Label
    Friend WithEvents lbLeftitemgrpdisp As System.Windows.Forms.Label
    Friend WithEvents lblcurrstockdisp As System.Windows.Forms.Label
    Friend WithEvents lblitemcurrstock As System.Windows.Forms.Label
    Friend WithEvents lbLeftinvno As System.Windows.Forms.Label
    Friend WithEvents lbLeftLabel1 As System.Windows.Forms.Label
    Friend WithEvents lbLeftpartyname As System.Windows.Forms.Label
    Friend WithEvents lblitemrate As System.Windows.Forms.Label
    Friend WithEvents lbLeftpartynamedisp1 As System.Windows.Forms.Label
    Friend WithEvents lbLeftbilldtdisp1 As System.Windows.Forms.Label
    Friend WithEvents lbLeftbillnodisp1 As System.Windows.Forms.Label
    Friend WithEvents lblitemratedisp1 As System.Windows.Forms.Label
    Friend WithEvents lblitemratedisp2 As System.Windows.Forms.Label
    Friend WithEvents lbLeftpartynamedisp2 As System.Windows.Forms.Label
    Friend WithEvents lbLeftbilldtdisp2 As System.Windows.Forms.Label
    Friend WithEvents lbLeftbillnodisp2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtPassingAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblPassingAmt As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents gridtxtJVAc As gridtxt1
    Friend WithEvents txtJVRemark As System.Windows.Forms.TextBox
    Friend WithEvents txtJVAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblJVDesc As System.Windows.Forms.Label
    Friend WithEvents lblJvAc As System.Windows.Forms.Label
    ''' <summary>
    ''' The ActiveX wrapper grid is named MSF, so code elsewhere in the class refers to the grid by
    ''' that short name.
    ''' </summary>
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents Lbllrno As System.Windows.Forms.Label
    ''' <summary>
    ''' These DataGridViewTextBoxColumn fields only hold column objects; a column shows data only
    ''' after it is added to a grid's Columns collection.
    ''' </summary>
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invdt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents partynm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cacr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents purtyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ntwt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents totamt As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim i As Integer
    ''' <summary>
    ''' The single connection is shared by every command field below.
    ''' </summary>
    Dim cn1 As SqlConnection
    ''' <summary>
    ''' Without MultipleActiveResultSets, a SqlConnection allows only one open reader at a time, so
    ''' each reader here must be closed before another command runs on the same connection.
    ''' </summary>
    Dim dr As SqlDataReader, dr1 As SqlDataReader, dr2 As SqlDataReader
    Dim drImp As SqlDataReader
    Dim cmd As SqlCommand, cmd1 As SqlCommand, cmd2 As SqlCommand
    Dim CmdImp As SqlCommand
    Dim da As SqlDataAdapter, da1 As SqlDataAdapter
    Dim dt As DataTable

    Dim k As Integer, j As Integer
    Dim CdNo As Integer
    ''' <summary>
    ''' Decimal keeps money values exact in base ten, whereas the Double fields below can carry
    ''' binary rounding error when mixed into these totals.
    ''' </summary>
    Dim tot, disamt, skimamt, vatamt, addvatamt, disper, skimper, vatper As Decimal
    Dim currdiscamt, currskimamt, currvatamt As Decimal
    Dim tot1 As Decimal
    Dim f As Integer, g As Integer, o As Integer, p As Integer, u As Integer
    Dim bno As String
    Dim purchasetype, disppurtyp As String
    Dim sql1 As String
    Dim vamt, assval, damt As Double
    Dim itcd, codeled As String
    Dim ce As String
    Dim tr As String
    Dim vatrow As String, avatrow As String, cashrow As String, skimrow As String
    Dim netamt, finalamt As Decimal
    Dim sValue As String

    Dim skiper As Double
    Dim vtper As Double
    Dim avtper As Double
    Dim URights As Module1.URR

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A disposing value of False means the call came from the finalizer, where managed objects
        ' must not be touched. The Nothing check covers a form that never created any designer
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whichever branch is taken above, so the form's window handle
        ' and child controls are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
