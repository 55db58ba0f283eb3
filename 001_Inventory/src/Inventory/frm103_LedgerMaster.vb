' Declares the designer-managed part of a Windows Forms form: the Dispose override, the component
' container, the WithEvents control fields and a block of form-level fields for database access
' and working values. All of these are instance members, so every method of the form shares them
' and they keep their values for as long as the form instance lives.
Imports System.Data
Imports System.Data.SqlClient

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, which is the path taken by
        ' an explicit Dispose call; on the finalizer path (False) other managed objects may
        ' already have been collected, so they are left alone.
        If disposing Then
            ' The container stays Nothing when no designer component was ever added, so this check
            ' avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the Form still frees its window handle and its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to each control's events with a Handles clause,
    ''' and Friend exposes each control to code in the same assembly.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbllastbal As System.Windows.Forms.Label
    Friend WithEvents lblclos As System.Windows.Forms.Label
    Friend WithEvents txtcreditlimit As System.Windows.Forms.TextBox
    Friend WithEvents lbllimit As System.Windows.Forms.Label
    Friend WithEvents txtaccno As System.Windows.Forms.TextBox
    Friend WithEvents lblaccno As System.Windows.Forms.Label
    Friend WithEvents txtpurlimit As System.Windows.Forms.TextBox
    Friend WithEvents lblpurlimit As System.Windows.Forms.Label
    Friend WithEvents txtsalelimit As System.Windows.Forms.TextBox
    Friend WithEvents lblsalelimit As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbbroker As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents BtnTranAcc As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtnewAcccode As System.Windows.Forms.TextBox
    Friend WithEvents txtoldAcccode As System.Windows.Forms.TextBox
    Friend WithEvents lblnewAccname As System.Windows.Forms.Label
    Friend WithEvents lblnewAccno As System.Windows.Forms.Label
    Friend WithEvents lbloldAccname As System.Windows.Forms.Label
    Friend WithEvents lbloldaccno As System.Windows.Forms.Label
    Friend WithEvents txtnewitemno As System.Windows.Forms.TextBox
    Friend WithEvents txtnewitemname As System.Windows.Forms.TextBox
    Friend WithEvents GridtxtOldAccno As gridtxt1
    Friend WithEvents GridtxtoldAccname As gridtxt1
    Friend WithEvents GridtxtnewAccno As gridtxt1
    Friend WithEvents GridtxtnewAccname As gridtxt1
    Friend WithEvents btnsaveitem As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents chkDeactive As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAPA As System.Windows.Forms.ComboBox
    Friend WithEvents txtExpPercentage As System.Windows.Forms.TextBox
    Friend WithEvents lblExpPercentage As System.Windows.Forms.Label
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents ChkSMS As System.Windows.Forms.CheckBox
    Friend WithEvents chkapprove As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllType As System.Windows.Forms.CheckBox
#End Region

#Region "Form Load"

    ''' <summary>
    ''' Only one SqlDataReader can be open on a connection at a time unless multiple active result
    ''' sets are enabled, so this shared reader must be closed before the same connection runs
    ''' another command.
    ''' </summary>
    Dim dr As System.Data.SqlClient.SqlDataReader     '*** Data Base Object to Retrieve data from tab2
    Dim cmd As SqlCommand               '*** Batch to fetch data fromDb
    Dim da As SqlDataAdapter            '*** Data base Object to fill Data in Dataset from Db
    ''' <summary>
    ''' Form-level strings start as Nothing until a method assigns them.
    ''' </summary>
    Dim acc As String
    Dim acc1 As String
    Dim acc2 As String
    Dim cd As String
    Dim cd1 As String
    Dim cd2 As String
    Dim sl As String
    Dim sl1 As String
    Dim sl2 As String
    Dim rt As String
    Dim rt1 As String
    Dim rt2 As String
    Dim i As String
    ''' <summary>
    ''' Integer fields start at 0 until assigned, so any check made before an assignment sees 0.
    ''' </summary>
    Dim chk As Integer
    Dim chk1 As Integer
    Dim chk2 As Integer
    Dim grp As String
    Dim grp1 As String
    Dim grp2 As String
    Dim subgrp As String
    Dim subgrp1 As String
    Dim subgrp2 As String
    Dim label As String
    Dim sValue As String
    Dim ledcd As String
    ' variable for Opening balance
    Dim IsApproveAccount As Boolean
    ''' <summary>
    ''' Stored as a field so every method of the form reads the same Module1.URR value.
    ''' </summary>
    Dim URights As Module1.URR
    Dim sms_string As String
    Dim ii As Integer

#End Region


End Class
End Namespace
