' Declares the controls of an employee form as a Windows Forms designer partial class, together
' with private fields for SQL Server data-access objects and string and integer working values.
' Its Dispose override releases the designer's component container before passing disposal to the
' base Form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ERP.Connection_Library.OnlineConnection

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these fields, and assigning a
    ''' different control to one of them moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents tbc2 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtimgfilenm As System.Windows.Forms.TextBox
    Friend WithEvents lblimage As System.Windows.Forms.Label
    Friend WithEvents txtpercity As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtperadd1 As System.Windows.Forms.TextBox
    Friend WithEvents txtperadd2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtperdistrict As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtperphone As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtperemail As System.Windows.Forms.TextBox
    Friend WithEvents txtpermob As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtperstate As System.Windows.Forms.TextBox
    Friend WithEvents txtref As System.Windows.Forms.TextBox
    Friend WithEvents lblrefernce As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gridtxtdesig As gridtxt1

    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label

    ''' <summary>
    ''' A reader kept in a field holds its connection busy until it is closed, so it has to be
    ''' closed before another command runs on that same connection.
    ''' </summary>
    Private dr As SqlDataReader
    Private cmd As SqlCommand
    Private da As SqlDataAdapter
    Private ds As DataSet
    Private sValue As String
    Private depid As String
    Private depid1 As String
    Private cateid As String
    Private cateid1 As String
    Private i As Integer
    Private u As Integer
    Private birth As String
    Private join As String
    Private epname As String
    Private desigid As String
    Private retrdisg As String
    Private URights As Module1.URR

    ''' <summary>
    ''' The attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, so managed components are
        ' left alone, and components stays Nothing when the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's window handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
