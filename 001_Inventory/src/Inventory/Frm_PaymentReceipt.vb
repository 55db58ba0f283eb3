' Declares the controls and shared fields of a Windows Forms form. Its Dispose override frees the
' designer's component container before letting the base form release its own resources. The
' control fields cover a tab control, several flex grids, a search grid with eight text columns,
' filter checkboxes, date pickers, sort radio buttons and command buttons. Below them sit
' form-wide fields that other members of the partial class use as shared state: SQL command,
' reader and adapter slots, string and numeric scratch values, an entry number and a rights value.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports MSScriptControlLib

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, not during finalization, so
        ' managed objects are touched only then. components stays Nothing when the designer never
        ' created the container, hence the null check.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes each component registered in it.
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the base form always gets to release its
        ' window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these fields receive their events.
    ''' Assigning a new instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    ''' <summary>
    ''' Typed as Inventory.gridtxt1 rather than a stock control. The same type is also used by
    ''' Gridtxt11, gridsearchpartynm, gridtxtentno and gridtxtAgreeNo.
    ''' </summary>
    Friend WithEvents gridpaypartynm As Inventory.gridtxt1
    ''' <summary>
    ''' AxMSFlexGrid is an ActiveX wrapper, so the form can only be created where the underlying COM
    ''' control is registered. AxMSFlexGrid2 and MSF1 carry the same requirement.
    ''' </summary>
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltransactiondt As System.Windows.Forms.Label
    Friend WithEvents lblvoucher As System.Windows.Forms.Label
    Friend WithEvents lblamount As System.Windows.Forms.Label
    Friend WithEvents lblchque As System.Windows.Forms.Label
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents lblpartynm As System.Windows.Forms.Label
    Friend WithEvents txtpayremarks As System.Windows.Forms.TextBox
    Friend WithEvents txtpaycheque As System.Windows.Forms.TextBox
    Friend WithEvents txtpayamt As System.Windows.Forms.TextBox
    Friend WithEvents txtpayvoucher As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A MaskedTextBox's Text can include mask literals and prompt characters, depending on its
    ''' TextMaskFormat setting, so code reading a date from it must allow for them.
    ''' </summary>
    Friend WithEvents mktpaydate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmbpaycashbank As System.Windows.Forms.ComboBox
    Friend WithEvents cmbpaydetail As System.Windows.Forms.ComboBox
    Friend WithEvents panelmain As System.Windows.Forms.Panel
    Friend WithEvents Gridtxt11 As Inventory.gridtxt1
    Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblbal2 As System.Windows.Forms.Label
    Friend WithEvents lblbal1 As System.Windows.Forms.Label
    Friend WithEvents dtpikerdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    ''' <summary>
    ''' The rows of this DataGridView go into the Column1 to Column8 fields declared below.
    ''' </summary>
    Friend WithEvents dgvsearch As System.Windows.Forms.DataGridView
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txtsearchcheque As System.Windows.Forms.TextBox
    Friend WithEvents lblsearchcheque As System.Windows.Forms.Label
    Friend WithEvents cmbsearchcc As System.Windows.Forms.ComboBox
    Friend WithEvents chkcashcheque As System.Windows.Forms.CheckBox
    Friend WithEvents txtsearchamt As System.Windows.Forms.TextBox
    Friend WithEvents chkamt As System.Windows.Forms.CheckBox
    Friend WithEvents txtsearchvoucher As System.Windows.Forms.TextBox
    Friend WithEvents chkvoucher As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndesc As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnasc As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnamt As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtndt As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnvoucher As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnparty As System.Windows.Forms.RadioButton
    Friend WithEvents gridsearchpartynm As Inventory.gridtxt1
    Friend WithEvents chksearchpartynm As System.Windows.Forms.CheckBox
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents panbilltobill As System.Windows.Forms.Panel
    Friend WithEvents lblbilltobill As System.Windows.Forms.Label
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblpartyname As System.Windows.Forms.Label
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents btnpayadvice As System.Windows.Forms.Button
    Friend WithEvents btnrecpayvou As System.Windows.Forms.Button
    Friend WithEvents btnchequeprint As System.Windows.Forms.Button
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents lblAgainst As System.Windows.Forms.Label
    Friend WithEvents cmbAgainst As System.Windows.Forms.ComboBox
    Friend WithEvents lblAgreeNo As System.Windows.Forms.Label
    Friend WithEvents gridtxtAgreeNo As Inventory.gridtxt1
    ''' <summary>
    ''' The order of these declarations does not set the display order of the columns in the grid.
    ''' </summary>
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These data-access fields are shared by every method of the form, so one method can overwrite
    ''' another's command or reader. Without MARS, a SqlConnection allows only one open
    ''' SqlDataReader at a time.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' In VB.NET the As clause applies to every name in the list, so both dr and dr1 are
    ''' SqlDataReader.
    ''' </summary>
    Dim dr, dr1 As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' A Dim at class level is Private. These strings start as Nothing until a method assigns them.
    ''' </summary>
    Dim cd, cd1, ch, searchcc, no, ledcd As String
    ''' <summary>
    ''' Integer fields start at 0 and keep their values between calls.
    ''' </summary>
    Dim vou, vou1 As Integer
    Dim pend As Double
    ''' <summary>
    ''' All seven names are Integer fields and start at 0.
    ''' </summary>
    Dim d, da1, day, days1, days2, days3, days4 As Integer
    ''' <summary>
    ''' Double fields start at 0.0.
    ''' </summary>
    Dim per, per1, per2, per3, per4 As Double
    Dim intrest, int, int1, int2, int3, int4 As Double
    ''' <summary>
    ''' All eight names are Strings and start as Nothing.
    ''' </summary>
    Dim gstno, cstno, regno, licno, compnm, gstdt, cstdt, regdt As String
    Dim add1, add2, add3, city, phone, mobile, emailid As String
    ''' <summary>
    ''' Eight String fields, each starting as Nothing, so code that reads one before it is assigned
    ''' gets Nothing.
    ''' </summary>
    Dim billno1, partynm, partyadd, partyadd2, partycity, partystate, billdt, billstatus As String
    Dim RemkFont As String

    Dim sValue As String
    Dim cmd1 As SqlCommand
    Dim oldcode As String
    Dim entno As Integer
    ''' <summary>
    ''' Declared without an initializer, so it holds the default value of Module1.URR until code on
    ''' the form assigns it.
    ''' </summary>
    Dim URights As Module1.URR

End Class
End Namespace
