' Holds the designer-generated half of a Windows Forms report window: its controls, the disposal
' of its component container, and class-level working fields including a SQL command and data
' reader.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing when the designer never added a component to it,
        ' and AndAlso then skips the call; the disposing flag keeps managed cleanup off the
        ' finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whichever branch was taken, so the form's own handle and child controls are
        ' released even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, and Friend
    ''' exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents chkitemgroup As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtitemnm As gridtxt1
    Friend WithEvents GridtxtitemGroup As gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' RadioButtons exclude each other only among siblings in the same container, so the Panel that
    ''' holds each button decides which options form one group.
    ''' </summary>
    Friend WithEvents rbinwarditemsummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbstatement As System.Windows.Forms.RadioButton
    Friend WithEvents rbdetail As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnfiforate As System.Windows.Forms.Button
    Friend WithEvents rbamount As System.Windows.Forms.RadioButton
    Friend WithEvents rbqty As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents ItmSZ As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents rbPurUnitWise As System.Windows.Forms.RadioButton
    Friend WithEvents rbunitwise As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chkitemcate As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtitemCate As gridtxt1
    Friend WithEvents RbDailyTrj As System.Windows.Forms.RadioButton
    Friend WithEvents ChkChipsDisc As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveInactive As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level declares Private fields, visible to every part of this partial class and
    ''' to nothing outside it.
    ''' </summary>
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim cmd As SqlCommand
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so a reader held in a
    ''' field must be closed before another command uses that connection.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim hfqry As String
    Dim sValue As String
    Dim URights As URR
End Class
End Namespace
