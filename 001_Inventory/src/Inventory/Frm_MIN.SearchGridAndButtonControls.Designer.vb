Namespace Inventory
Partial Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Friend WithEvents gridtxtsrchsupplier As Global.Inventory.gridtxt1
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbreceiveby As System.Windows.Forms.RadioButton
    Friend WithEvents rbsupplier As System.Windows.Forms.RadioButton
    Friend WithEvents rbminno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents chksrchamt As System.Windows.Forms.CheckBox
    Friend WithEvents txtsrchamount As System.Windows.Forms.TextBox
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbitemname As System.Windows.Forms.RadioButton
    Friend WithEvents rbitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Txtset As System.Windows.Forms.TextBox
    Friend WithEvents Atxtset As Global.Inventory.gridtxt1
    Friend WithEvents cmbunit As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSet1 As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtrecevby As Global.Inventory.gridtxt1
    Friend WithEvents gridtxtseries As Global.Inventory.gridtxt1
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents gridtxtseriessearch As Global.Inventory.gridtxt1
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents AtxtsetLoc As Global.Inventory.gridtxt1
    Friend WithEvents cmbcomd As System.Windows.Forms.ComboBox
    Friend WithEvents txtassval As System.Windows.Forms.TextBox
    Friend WithEvents ChkVatAmt As System.Windows.Forms.CheckBox
    Friend WithEvents txtrndoff As System.Windows.Forms.TextBox
    Friend WithEvents lblroundoff As System.Windows.Forms.Label
    Friend WithEvents cbimtoimvat As System.Windows.Forms.CheckBox
End Class
End Namespace
