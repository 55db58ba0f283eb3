Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only managed components are released, and only when called through Dispose rather than a
        ' finalizer; components stays Nothing when the designer added no container-held
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form's own window handle and controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Gridtxtdspno As Inventory.gridtxt1
    Friend WithEvents chktranspoter As System.Windows.Forms.CheckBox
    Friend WithEvents txttranspoter As System.Windows.Forms.TextBox
    Friend WithEvents MSFSearch As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents LBLEFTtotweight As System.Windows.Forms.Label
    Friend WithEvents lbldispatchparty As System.Windows.Forms.Label
    Friend WithEvents GridtxtdispatchPartyNm As Inventory.gridtxt1
    Friend WithEvents GridtxtParty As Inventory.gridtxt1
    Friend WithEvents ChkParty As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These ADO.NET objects are form-level fields shared by every method of the form, so a method
    ''' that reassigns one replaces it for all the others.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    'line printing variables----
    ''' <summary>
    ''' As a Const, the 60-line limit is fixed at compile time and cannot be changed per printer or
    ''' per page.
    ''' </summary>
    Const MaxLine As Integer = 60
    Dim sValue As String
    'line printing variables end------

    Dim oldcode As String
    Dim URights As URR
End Class
End Namespace
