' A designer-generated partial Windows Forms class that declares the form's child controls as
' WithEvents fields and releases its component container when the form is disposed. It also keeps
' form-level state shared by the form's other partial code: two SQL command objects, string and
' integer working fields, a line-count constant and two unsized string arrays. The controls
' include text, masked-text, date-picker and combo inputs, check and radio boxes, button panels
' and two ActiveX flex grids.
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Namespace Inventory
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class Frm_Encloser
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and only if the designer actually created it; it stays Nothing when no component
            ' needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The base call sits outside the If, so the form releases its own controls and window
            ' handle in both the disposing and the finalizing path.
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Fields declared WithEvents let Handles clauses bind event procedures to them, and
        ''' assigning a new control to a field moves those bindings to that control.
        ''' </summary>
        Friend WithEvents LblRight As System.Windows.Forms.Label
        Friend WithEvents lblmode As System.Windows.Forms.Label
        Friend WithEvents lbltitle As System.Windows.Forms.Label
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents txtencno As System.Windows.Forms.TextBox
        Friend WithEvents mtbencdate As System.Windows.Forms.MaskedTextBox
        Friend WithEvents lblencdt As System.Windows.Forms.Label
        Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
        Friend WithEvents lblencno As System.Windows.Forms.Label
        Friend WithEvents lblcode As System.Windows.Forms.Label
        Friend WithEvents txtcode As System.Windows.Forms.TextBox
        Friend WithEvents gridtxtseries As Inventory.gridtxt1
        Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
        Friend WithEvents lblgrnno As System.Windows.Forms.Label
        Friend WithEvents txttotpassamt As System.Windows.Forms.TextBox
        Friend WithEvents lbltotpassamt As System.Windows.Forms.Label
        Friend WithEvents LBMessage As System.Windows.Forms.Label
        Friend WithEvents PanBtn As System.Windows.Forms.Panel
        Friend WithEvents btnexit1 As System.Windows.Forms.Button
        Friend WithEvents btnprint1 As System.Windows.Forms.Button
        Friend WithEvents btnsearch1 As System.Windows.Forms.Button
        Friend WithEvents btndelete1 As System.Windows.Forms.Button
        Friend WithEvents btnsave1 As System.Windows.Forms.Button
        Friend WithEvents btnnew1 As System.Windows.Forms.Button
        Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
        Friend WithEvents lblprint As System.Windows.Forms.Label
        Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents Panel3 As System.Windows.Forms.Panel
        Friend WithEvents btnclose1 As System.Windows.Forms.Button
        Friend WithEvents btnfind1 As System.Windows.Forms.Button
        Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
        Friend WithEvents chkencno As System.Windows.Forms.CheckBox
        Friend WithEvents Panel5 As System.Windows.Forms.Panel
        Friend WithEvents rbdtnamt As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtnencdate As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtnencno As System.Windows.Forms.RadioButton
        Friend WithEvents lblorderby As System.Windows.Forms.Label
        Friend WithEvents gridtxtseriessearch As Inventory.gridtxt1
        Friend WithEvents cmbencno As System.Windows.Forms.ComboBox
        Friend WithEvents Panel4 As System.Windows.Forms.Panel
        Friend WithEvents lblfrom As System.Windows.Forms.Label
        Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
        Friend WithEvents lblto As System.Windows.Forms.Label
        Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
        Friend WithEvents Panel6 As System.Windows.Forms.Panel
        Friend WithEvents rbascending As System.Windows.Forms.RadioButton
        Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
        Friend WithEvents lblsearch As System.Windows.Forms.Label
        ''' <summary>
        ''' These are AxHost wrappers around an ActiveX control, so the form can only be created
        ''' where that COM control is registered.
        ''' </summary>
        Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
        Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid

#Region "  Declaration  "

        ''GLOBAL DECLARATION

        Private cmd As SqlCommand
        ''' <summary>
        ''' Command objects are held at form scope, so they live on between calls and one method can
        ''' reuse a command another method built.
        ''' </summary>
        Private cmd1 As SqlCommand
        Private hfqry1 As String
        Dim ser As String
        Dim oldcode As String
        ''' <summary>
        ''' At class level Dim declares a private field, so these behave the same as the Private
        ''' fields above.
        ''' </summary>
        Dim entno As Integer
        Dim bno As String
        ''' <summary>
        ''' Being Const, 34 is fixed when the code is compiled and cannot be changed at run time.
        ''' </summary>
        Private Const MaxLine As Integer = 34
        Dim URights As URR
        ''' <summary>
        ''' These arrays have no bounds, so they are Nothing until a ReDim or an assignment;
        ''' indexing them before that throws a NullReferenceException.
        ''' </summary>
        Dim grno() As String
        Dim grser() As String
        Dim cnt As Integer

#End Region

    End Class
End Namespace
