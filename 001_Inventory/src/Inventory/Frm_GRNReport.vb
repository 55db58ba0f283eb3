' Holds the designer-side part of a Windows Forms form: disposal of its component container, the
' option controls kept as WithEvents fields, and class-level working fields. These fields are the
' SQL command, the reader, the query strings and URights, and they are shared across the class's
' methods.
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when Dispose is called explicitly (disposing True) and
        ' the designer created one; on the finalizer path, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs in every case, whether or not a container existed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Friend WithEvents chknewamount As System.Windows.Forms.CheckBox
    Friend WithEvents rbgrnrejection As System.Windows.Forms.RadioButton
    Friend WithEvents RbMonthPur As System.Windows.Forms.RadioButton
    Friend WithEvents CmbPrtyWise As System.Windows.Forms.CheckBox
    Friend WithEvents rbjvreport As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Gridtxtitem As Inventory.gridtxt1
    Friend WithEvents Gridtxtparty As Inventory.gridtxt1
    Friend WithEvents chkparty As System.Windows.Forms.CheckBox
    Friend WithEvents chkitem As System.Windows.Forms.CheckBox
    Friend WithEvents rbRateCompare As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Chkindent As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtIndNo As Inventory.gridtxt1
    Friend WithEvents ChkExpns As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIcNo As System.Windows.Forms.CheckBox
    Friend WithEvents Chkmindt As System.Windows.Forms.CheckBox
    Friend WithEvents Chkminno As System.Windows.Forms.CheckBox
    Friend WithEvents ChkApqty As System.Windows.Forms.CheckBox
    Friend WithEvents rbgrnregitemgroup As System.Windows.Forms.RadioButton
    Friend WithEvents rbgrnregGRNHead As System.Windows.Forms.RadioButton

    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' A single command and reader are kept at class level, so every method that uses them shares
    ''' the same instances.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim i As Integer
    ''' <summary>Values of the URights fields (0 = not granted).</summary>
    Private Enum Permission As Byte
        No = 0
        Yes = 1
    End Enum
    Dim hfqry As String
    Dim genname As String
    Dim sql11 As String
    Dim sValue As String

    ''' <summary>
    ''' Dim at class level makes this field Private to the form.
    ''' </summary>
    Dim URights As Module1.URR
End Class
End Namespace
