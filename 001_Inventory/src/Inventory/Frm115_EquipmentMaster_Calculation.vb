' Designer half of a Windows Forms class: Dispose releases the designer component container before
' the base form cleanup, and the fields declare the form's controls and its class-level
' data-access and string state. Controls are declared WithEvents so that event handlers in the
' class can attach to them, and the untyped-looking Dim fields are private to the class and shared
' by all of its methods.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Font
Imports MSScriptControl
Imports ADODB

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True) and only if
        ' it was created, so finalization never touches other managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the form's own handle and resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Atxtset2 As Inventory.gridtxt1
    Friend WithEvents Atxtset1 As Inventory.gridtxt1
    Friend WithEvents AtxtsetPNo2 As Inventory.gridtxt1
    Friend WithEvents Atxtset As Inventory.gridtxt1
    Friend WithEvents AtxtsetPNo1 As Inventory.gridtxt1
    Friend WithEvents AtxtsetPNo As Inventory.gridtxt1
    Friend WithEvents txts As System.Windows.Forms.TextBox
    Friend WithEvents lblset As System.Windows.Forms.Label
    Friend WithEvents TxtFoot As System.Windows.Forms.TextBox
    Friend WithEvents lblfoot As System.Windows.Forms.Label
    Friend WithEvents txtext2 As System.Windows.Forms.TextBox
    Friend WithEvents lblext2 As System.Windows.Forms.Label
    Friend WithEvents txtext1 As System.Windows.Forms.TextBox
    Friend WithEvents lblext1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblEqpName As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Btnsave As System.Windows.Forms.Button
    ''' <summary>
    ''' An ActiveX wrapper, so the underlying COM grid control must be registered on the machine.
    ''' </summary>
    Friend WithEvents MSFCAL As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Btnshow As System.Windows.Forms.Button
    Friend WithEvents txteqpno As System.Windows.Forms.TextBox
    Friend WithEvents lbleqpno As System.Windows.Forms.Label
    Friend WithEvents txtset3 As System.Windows.Forms.TextBox
    Friend WithEvents btnprint As System.Windows.Forms.Button
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents chkphydis As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' In VB.NET one As clause types every name in the list, so cmd, cmd1 and cmd2 are all
    ''' SqlCommand.
    ''' </summary>
    Dim cmd, cmd1, cmd2 As SqlCommand
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, so it must be closed before another command
    ''' uses that connection unless multiple active result sets are enabled.
    ''' </summary>
    Dim dr1, dr2, dr3 As SqlDataReader
    Dim da As SqlDataAdapter
    Dim insupd As String
    Dim rowind As Integer
    Dim dr As SqlDataReader
    Dim t1, t2, t3, t4, t5, t6 As String
    Dim i As Integer
    Dim hfqry As String
    Dim genname As String
    Dim sValue As String
    Dim URights As Module1.URR

End Class
End Namespace
