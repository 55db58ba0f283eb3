Namespace Inventory
Partial Class Frm_Issue
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelmain As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents dtpickerissuedt As System.Windows.Forms.DateTimePicker
    Friend WithEvents mktissuedt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblissuedt As System.Windows.Forms.Label
    Friend WithEvents txtissueno As System.Windows.Forms.TextBox
    Friend WithEvents lblissueno As System.Windows.Forms.Label
    Friend WithEvents txtslipno As System.Windows.Forms.TextBox
    Friend WithEvents lblslipno As System.Windows.Forms.Label
    Friend WithEvents cmblifofifo As System.Windows.Forms.ComboBox
    Friend WithEvents lbllifofifo As System.Windows.Forms.Label
    Friend WithEvents griddepart As Inventory.gridtxt1
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents rbdtnitemnm As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblissueby As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents gridtxtissueby As Inventory.gridtxt1
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents gridsrchitemwise As Inventory.gridtxt1
    Friend WithEvents gridsrchdepart As Inventory.gridtxt1
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndepart As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnissueno As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnslipno As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtndate As System.Windows.Forms.RadioButton
    Friend WithEvents chkdepart As System.Windows.Forms.CheckBox
    Friend WithEvents chksearchitem As System.Windows.Forms.CheckBox
    Friend WithEvents chkslipno As System.Windows.Forms.CheckBox
    Friend WithEvents txtsrchslipno As System.Windows.Forms.TextBox
    Friend WithEvents chkissueno As System.Windows.Forms.CheckBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents txtsrchseries As System.Windows.Forms.TextBox
    Friend WithEvents txtsrchissueno As System.Windows.Forms.TextBox
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lblmachineid As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
End Class
End Namespace
