Namespace Inventory
Partial Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblissueno As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblissuedt As System.Windows.Forms.Label
    Friend WithEvents mktissuedt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpickerissuedt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblslipno As System.Windows.Forms.Label
    Friend WithEvents txtslipno As System.Windows.Forms.TextBox
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents lblissueby As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtissreturnby As Inventory.gridtxt1
    Friend WithEvents panelmain As System.Windows.Forms.Panel
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents chksearchdt As System.Windows.Forms.CheckBox
    Friend WithEvents chkslipno As System.Windows.Forms.CheckBox
    Friend WithEvents txtsrchslipno As System.Windows.Forms.TextBox
    Friend WithEvents chkissueretno As System.Windows.Forms.CheckBox
    Friend WithEvents chkdepart As System.Windows.Forms.CheckBox
    Friend WithEvents chksearchitem As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndesc As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndate As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtndepart As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnissueno As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnslipno As System.Windows.Forms.RadioButton
    Friend WithEvents gridsrchdepart As Inventory.gridtxt1
    Friend WithEvents gridsrchitemwise As Inventory.gridtxt1
    Friend WithEvents txtissreturn As System.Windows.Forms.TextBox
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents txtsrchseries As System.Windows.Forms.TextBox
    Friend WithEvents txtsrchretissueno As System.Windows.Forms.TextBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtissueno As Inventory.gridtxt1
    Friend WithEvents gridtxtreturnseries As Inventory.gridtxt1
    Friend WithEvents txtcode As System.Windows.Forms.TextBox

End Class
End Namespace
