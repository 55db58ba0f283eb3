' Holds the designer-side half of a Windows Forms sale-entry form: a pending-order grid,
' data-access objects for both ADODB and SqlClient, and running amount and percentage values that
' the class's methods share as instance state. Dispose releases the designer component container
' before handing off to the base form.
Imports System
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Math

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach automatically whenever this
    ''' field is assigned.
    ''' </summary>
    Friend WithEvents dgvPendingOrder As System.Windows.Forms.DataGridView

    Private i As Integer
    Private SalTyp1 As String
    Private cn1trn As ADODB.Connection
    Private cmd1trn As ADODB.Command
    Private cn1 As SqlConnection
    Private dr As SqlDataReader
    Private dr1 As SqlDataReader
    Private dr2 As SqlDataReader
    Private drImp As SqlDataReader
    Private cmd As SqlCommand
    Private cmd1 As SqlCommand
    Private cmd2 As SqlCommand
    Private CmdImp As SqlCommand
    Private da As SqlDataAdapter
    Private da1 As SqlDataAdapter
    Private dt As DataTable
    Private dat As String
    ''' <summary>
    ''' Amounts and percentages declared as Decimal keep exact base-10 arithmetic, while the Double
    ''' fields below can carry binary rounding error.
    ''' </summary>
    Private tot As Decimal
    Private CdNo As Integer
    Private disamt As Decimal
    Private skimamt As Decimal
    Private vatamt As Decimal
    Private addvatamt As Decimal
    Private disper As Decimal
    Private skimper As Decimal
    Private vatper As Decimal
    Private currdiscamt As Decimal
    Private currskimamt As Decimal
    Private currvatamt As Decimal
    Private tot1 As Decimal
    Private bno As String
    Private Saletype As String
    Private dispSaltyp As String
    Private sql1 As String
    Private vamt As Double
    Private assval As Double
    Private damt As Double
    Private itcd As String
    Private codeled As String
    Private ce As String
    Private tr As String
    Private vatrow As String
    Private avatrow As String
    Private cashrow As String
    Private skimrow As String
    Private netamt As Decimal
    Private finalamt As Decimal
    Private sValue As String
    Private skiper As Double
    Private vtper As Double
    Private avtper As Double
    Private Const MaxLine As Integer = 34
    Private URights As Module1.URR


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no components, so the check avoids a
        ' null dereference; managed objects are released only on an explicit Dispose, not from the
        ' finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both paths so the form's window handle and child controls are
        ' still released.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
