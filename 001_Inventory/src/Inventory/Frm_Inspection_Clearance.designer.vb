Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbicdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txticno As System.Windows.Forms.TextBox
    Friend WithEvents lblirno As System.Windows.Forms.Label
    Friend WithEvents lblicdate As System.Windows.Forms.Label
    Friend WithEvents lblicno As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtreceiveby As System.Windows.Forms.TextBox
    Friend WithEvents lblreceiveby As System.Windows.Forms.Label
    Friend WithEvents txtchlndate As System.Windows.Forms.TextBox
    Friend WithEvents lblchallandate As System.Windows.Forms.Label
    Friend WithEvents txtbilldate As System.Windows.Forms.TextBox
    Friend WithEvents lblbilldate As System.Windows.Forms.Label
    Friend WithEvents txtchlnno As System.Windows.Forms.TextBox
    Friend WithEvents lblchallanno As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents txtdept As System.Windows.Forms.TextBox
    Friend WithEvents lbldept As System.Windows.Forms.Label
    Friend WithEvents txtrmks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents txttype As System.Windows.Forms.TextBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents txtparty As System.Windows.Forms.TextBox
    Friend WithEvents lblparty As System.Windows.Forms.Label
    Friend WithEvents txtmindate As System.Windows.Forms.TextBox
    Friend WithEvents lblmindate As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtremark As System.Windows.Forms.TextBox
    Friend WithEvents lblinspectionclearanceby As System.Windows.Forms.Label
    Friend WithEvents lblremark As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbsrchdepartment As System.Windows.Forms.RadioButton
    Friend WithEvents rbsrchpartyname As System.Windows.Forms.RadioButton
    Friend WithEvents rbsrchicno As System.Windows.Forms.RadioButton
    Friend WithEvents Gridtxtsrchpartyname As Inventory.gridtxt1
    Friend WithEvents chkpartyname As System.Windows.Forms.CheckBox
    Friend WithEvents chkdepartment As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtserchdepartment As Inventory.gridtxt1
    Friend WithEvents txtsrchserise As System.Windows.Forms.TextBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents chkicno As System.Windows.Forms.CheckBox
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtsrchicno As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxticby As Inventory.gridtxt1
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents txtentno As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtirno As Inventory.gridtxt1
    Friend WithEvents txtmsf As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents LBLEFTprint As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents chknorej As System.Windows.Forms.CheckBox
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
