' Declares part of a Windows form that keeps a SQL Server command and connection, Decimal and
' Double totals and rates, several strings and flags, and the designer's controls, including two
' flex grids each paired with a grid text editor. Every field is form-level, so all methods of the
' class share them between calls. Option Strict Off lets implicit narrowing conversions and late
' binding compile.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One As clause covers every name in the list, so cmd and cmd1 are both SqlCommand.
    ''' </summary>
    Private cmd, cmd1 As SqlCommand
    Private Const MaxLine As Integer = 60
    Dim cn1 As SqlConnection
    Dim dt As String
    Dim tot As Decimal
    Dim disamt As Decimal
    Dim skimamt As Decimal
    Dim vatamt As Decimal
    Dim addvatamt As Decimal
    Dim disper As Decimal
    Dim skimper As Decimal
    Dim vatper As Decimal
    ''' <summary>
    ''' vamt, assval and damt are Double while the totals above are Decimal, so arithmetic mixing
    ''' them converts implicitly.
    ''' </summary>
    Dim vamt As Double
    Dim assval As Double
    Dim damt As Double
    Dim i As Integer
    Dim bno As String
    ''' <summary>
    ''' All four names are String, since the single As clause applies to each.
    ''' </summary>
    Dim vatrow, avatrow, cashrow, skimrow As String
    Dim skiper As Double
    Dim vtper As Double
    Dim avtper As Double
    ''' <summary>
    ''' tot1, netamt and finalamt are all Decimal.
    ''' </summary>
    Dim tot1, netamt, finalamt As Decimal

    Dim itcd As String
    Dim codeled As String
    Dim hfqry1 As String
    Dim ce As String
    Dim tr As String
    Dim ser As String
    Dim oldcode As String
    Dim entno As Integer
    Dim avat As Double
    Dim sValue As String
    Private URights As Module1.URR
    Dim EnggOff As Integer
    Dim LN As Boolean
    Dim fl As Integer
    Dim flag As Boolean
    Dim dr1 As SqlDataReader
#Region "Windows Form Designer generated code "

    Friend WithEvents cmbminno As System.Windows.Forms.ComboBox
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents lbldesc As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbsrchtype As System.Windows.Forms.ComboBox
    Friend WithEvents chksrchtype As System.Windows.Forms.CheckBox
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As gridtxt1
    Friend WithEvents lblExpenses As System.Windows.Forms.Label
    Friend WithEvents txtExpenses As System.Windows.Forms.TextBox
    Friend WithEvents chkDeleteRow As System.Windows.Forms.CheckBox
    Friend WithEvents PnlAltItm As System.Windows.Forms.Panel
    Friend WithEvents MSFAltItm As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TxtAltQty As System.Windows.Forms.TextBox
    Friend WithEvents GridtxtAltItm As gridtxt1
    Friend WithEvents ChkAlt As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from a finalizer, and managed objects must not be touched
        ' then; components stays Nothing if the designer created none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
End Namespace
