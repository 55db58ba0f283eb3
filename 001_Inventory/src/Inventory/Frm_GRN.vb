' Declares the designer half of a Windows Forms form: disposal of its component container, the
' controls it hosts, and the private per-instance state its other members share. The controls are
' labels, text boxes, combo boxes, a panel, two ActiveX flex grids and grid text columns, all
' declared WithEvents so handler methods can bind to them with Handles clauses. The state fields
' hold SQL Server command, connection and transaction objects, running amounts and percentages,
' loop counters and Boolean switches. Any method on the instance reads and overwrites the same
' values.
Imports ERP.DBConnection
Imports ERP.ConReportDesign
Imports ERP.ReportDesign
Imports System.Data.SqlClient
Imports ADODB
Imports ERP.Connection_Class
Imports System.IO
Imports Microsoft.Office.Interop
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no container-owned components, so the
        ' check avoids a null dereference. Components are released only on the explicit Dispose
        ' path, not from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always reached, so the base Form releases its window handle and child controls even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblExpenses As System.Windows.Forms.Label
    Friend WithEvents txtExpenses As System.Windows.Forms.TextBox
    Friend WithEvents lblRevCap As System.Windows.Forms.Label
    Friend WithEvents lblExcAmount As System.Windows.Forms.Label
    Friend WithEvents txtExcAmount As System.Windows.Forms.TextBox
    Friend WithEvents cmbModvateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblModvateType As System.Windows.Forms.Label
    Friend WithEvents LbGrnHd As System.Windows.Forms.Label
    Friend WithEvents CmbGrnHd As System.Windows.Forms.ComboBox
    Friend WithEvents LbBillAmt As System.Windows.Forms.Label
    Friend WithEvents TxtBillAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBillAmtRmk As System.Windows.Forms.TextBox
    Friend WithEvents LbbillAmtRmk As System.Windows.Forms.Label
    Friend WithEvents PanelJv As System.Windows.Forms.Panel
    Friend WithEvents TxtJvRmk As System.Windows.Forms.TextBox
    Friend WithEvents LblRmk As System.Windows.Forms.Label
    Friend WithEvents GridtxtAcHd As Inventory.gridtxt1
    Friend WithEvents LblAcHd As System.Windows.Forms.Label
    Friend WithEvents LblDt As System.Windows.Forms.Label
    Friend WithEvents TxtJvEntNo As System.Windows.Forms.TextBox
    Friend WithEvents LblJvNo As System.Windows.Forms.Label
    ''' <summary>
    ''' AxMSFlexGrid is the .NET wrapper that hosts the ActiveX flex grid control inside this
    ''' Windows Forms form.
    ''' </summary>
    Friend WithEvents MSF001 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TxtSetJv As System.Windows.Forms.TextBox
    Friend WithEvents ChkJv As System.Windows.Forms.CheckBox
    Friend WithEvents TxtJvDiffAmt As System.Windows.Forms.TextBox
    Friend WithEvents LblDiffAmt As System.Windows.Forms.Label
    Friend WithEvents LblJvRndOff As System.Windows.Forms.Label
    Friend WithEvents TxtJvNo As System.Windows.Forms.TextBox
    Friend WithEvents LblJvAmt As System.Windows.Forms.Label
    Friend WithEvents TxtJvAmt As System.Windows.Forms.TextBox
    Friend WithEvents LblJvRndOff1 As System.Windows.Forms.Label
    Friend WithEvents gridtxtGRNNo As Inventory.gridtxt1
    ''' <summary>
    ''' Seven text columns; each one shows and edits its cell values as text.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MSFWo As AxMSFlexGridLib.AxMSFlexGrid

    ''' <summary>
    ''' This single declaration gives both names the SqlCommand type. Neither is created here, so
    ''' each stays Nothing until a method assigns it.
    ''' </summary>
    Dim cmd, cmd1 As SqlCommand
    Dim cn2 As SqlConnection
    Dim vatrow As String
    Dim avatrow As String
    Dim cashrow As String
    Dim skimrow As String
    ''' <summary>
    ''' These Double fields, and vamt, assval, damt and avat, sit beside Decimal amount fields.
    ''' Mixing the two converts between binary floating point and decimal, so a value such as 0.1
    ''' held as Double is not exact.
    ''' </summary>
    Dim skiper As Double
    Dim vtper As Double
    Dim avtper As Double
    Dim dt As String
    Dim hfqry1 As String
    Dim netamt As Decimal
    Dim finalamt As Decimal
    Dim disamt As Decimal
    Dim skimamt As Decimal
    Dim vatamt As Decimal
    Dim addvatamt As Decimal
    Dim disper As Decimal
    Dim skimper As Decimal
    Dim vatper As Decimal
    Dim vamt As Double
    Dim assval As Double
    Dim damt As Double
    ''' <summary>
    ''' Counters i, p, q, r, s and t are instance fields, not locals. If a method calls another that
    ''' loops on the same name, the caller resumes with the changed value.
    ''' </summary>
    Dim i As Integer
    Dim p As Integer
    Dim q As Integer
    Dim r As Integer
    Dim s As Integer
    Dim t As Integer
    ''' <summary>
    ''' tot and tot1 are both Decimal and start at 0 for each new form instance.
    ''' </summary>
    Dim tot, tot1 As Decimal
    Dim avat As Double
    Dim ser As String
    Dim oldcode As String
    Dim entno As Integer
    Dim bno As String
    '15-05-07
    Dim sValue As String
    Dim rejectionno As String
    'Variables and Data Type Collection
    Dim f2 As StreamWriter
    '*************************** 19-12-2008 For Grn_Head*****************************
    Dim IsGRNHead As Boolean
    '***************************22-01-2008 For RevCap*****************************
    Dim IsRevCap As Boolean
    '***************************22-01-2008 For Expenses*****************************
    Dim IsExpenses As Boolean
    '***************************05-03-2009 For ModvateType*****************************
    Dim IsModvateType As Boolean
    '***************************14-06-2011 For ExcAmount*****************************
    Dim IsExcAmount As Boolean
    '***************************13-10-2011 For Grn Amt-Bill Amt Diff Jv Saving*****************************
    Dim ISGrn_Amt_Diff_Jv As Boolean
    '---------------------- 03-05-2008-----------------------------------
    ''' <summary>
    ''' While this transaction is open on its connection, SqlClient rejects any command on that
    ''' connection whose Transaction property is not set to it.
    ''' </summary>
    Dim Trans As SqlTransaction
    Dim URights As Module1.URR
End Class
End Namespace
