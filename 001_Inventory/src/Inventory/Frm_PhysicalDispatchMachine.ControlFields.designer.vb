Namespace Inventory
Partial Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblcontactno As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents lblTruckno As System.Windows.Forms.Label
    Friend WithEvents lbltranspoternm As System.Windows.Forms.Label
    Friend WithEvents lbldispatchno As System.Windows.Forms.Label
    Friend WithEvents txtcodeno As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxtdispatchno As Inventory.gridtxt1
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents lbldrivernm As System.Windows.Forms.Label
    Friend WithEvents txttranspoternm As System.Windows.Forms.TextBox
    Friend WithEvents txtcontactno As System.Windows.Forms.TextBox
    Friend WithEvents txtdrivernm As System.Windows.Forms.TextBox
    Friend WithEvents txttruckno As System.Windows.Forms.TextBox
    Friend WithEvents lblphysicaldispdate As System.Windows.Forms.Label
    Friend WithEvents mtbphysicaldispdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblphysicaldispno As System.Windows.Forms.Label
    Friend WithEvents Gridtxtphysicaldispseries As Inventory.gridtxt1
    Friend WithEvents txtphysicaldispno As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFT As System.Windows.Forms.Label
    Friend WithEvents DTP1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Txtset As System.Windows.Forms.TextBox
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents chkpdpno As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbpdpdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbdspno As System.Windows.Forms.RadioButton
    Friend WithEvents rbpdpno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkpdpdate As System.Windows.Forms.CheckBox
    Friend WithEvents cmbpdpnosearch As System.Windows.Forms.ComboBox
    Friend WithEvents chkdspno As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtpdpnosearch As Inventory.gridtxt1
End Class
End Namespace
