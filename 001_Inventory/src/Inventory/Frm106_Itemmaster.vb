' Declares the controls and form-level state for a Windows Forms form, and releases its component
' container when the form is disposed. The fields are instance members, so every method in the
' partial class shares the same SQL commands, readers, adapter, flags and strings rather than
' creating its own. Option Strict Off allows late binding and implicit narrowing conversions
' throughout the class, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Variable Declaration"

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach through Handles clauses, and
    ''' assigning a new control to one of these fields moves those handlers to the new instance
    ''' automatically.
    ''' </summary>
    Friend WithEvents txtlength As System.Windows.Forms.TextBox
    Friend WithEvents lbllength As System.Windows.Forms.Label
    Friend WithEvents combounit As Inventory.gridtxt1
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents chkdirectsave As System.Windows.Forms.CheckBox
    Friend WithEvents txtrate As System.Windows.Forms.TextBox
    Friend WithEvents lblrate As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblstock As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents cmbpoqty As System.Windows.Forms.ComboBox
    Friend WithEvents txtpoqty As System.Windows.Forms.TextBox
    Friend WithEvents cmbinwardqty As System.Windows.Forms.ComboBox
    Friend WithEvents txtinwardqty As System.Windows.Forms.TextBox
    Friend WithEvents lblinwardplusminus As System.Windows.Forms.Label
    Friend WithEvents BtnTranItmNm As System.Windows.Forms.Button

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblolditemname As System.Windows.Forms.Label
    Friend WithEvents lblolditemno As System.Windows.Forms.Label
    Friend WithEvents lblnewitemname As System.Windows.Forms.Label
    Friend WithEvents lblnewitemno As System.Windows.Forms.Label
    Friend WithEvents GridtxtOlditemno As Inventory.gridtxt1
    Friend WithEvents Gridtxtolditemname As Inventory.gridtxt1
    Friend WithEvents txtnewitemno As System.Windows.Forms.TextBox
    Friend WithEvents txtnewitemname As System.Windows.Forms.TextBox
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btnsaveitem As System.Windows.Forms.Button
    Friend WithEvents txtolditemcode As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxtnewitemno As Inventory.gridtxt1
    Friend WithEvents Gridtxtnewitemname As Inventory.gridtxt1
    Friend WithEvents txtnewitemcode As System.Windows.Forms.TextBox
    Friend WithEvents chkMaxQty As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAPA As System.Windows.Forms.ComboBox
    Friend WithEvents lblNewMinRate As System.Windows.Forms.Label
    Friend WithEvents txtNewMinRate As System.Windows.Forms.TextBox
    Friend WithEvents txtNewMaxRate As System.Windows.Forms.TextBox
    Friend WithEvents lblNewMaxRate As System.Windows.Forms.Label
    Friend WithEvents sendsms As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These data objects live at form level, so a SqlDataReader left open by one method stays open
    ''' for the next, and a connection without multiple active result sets rejects a second command
    ''' until that reader is closed.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand
    Dim rd1 As SqlDataReader
    Dim rd2 As SqlDataReader
    Dim rd3 As SqlDataReader
    Dim dr1 As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' A CurrencyManager tracks the current position in a bound list, so moving it changes which
    ''' row every control bound to that list shows.
    ''' </summary>
    Dim CRM As CurrencyManager
    Dim flnme As Boolean
    Dim flnmg As Boolean
    Dim flitno As Boolean

    Dim insupd As String
    Dim enggoff As Integer

    Dim URights As Module1.URR

    Dim sname As String
    Dim i As Integer

    Dim pocode As String
    Dim App_SMS As String
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check means the container is released only on an explicit Dispose call and
        ' not from the finalizer, and components stays Nothing when the designer created no
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, even when components is Nothing, so the form's own
        ' handle and child controls are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
