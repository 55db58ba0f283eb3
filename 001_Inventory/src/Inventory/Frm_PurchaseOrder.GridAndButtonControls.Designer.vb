Namespace Inventory
Partial Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Friend WithEvents gridtxtpo1 As Inventory.gridtxt1
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtpono As System.Windows.Forms.TextBox
    Friend WithEvents cmbpotype As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chklistindentno As System.Windows.Forms.CheckedListBox
    Friend WithEvents msf2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents txtsearchseries As System.Windows.Forms.TextBox
    Friend WithEvents txtsearchpono As System.Windows.Forms.TextBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtprickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents lblpo10 As System.Windows.Forms.Label
    Friend WithEvents txtpomsf As System.Windows.Forms.TextBox
    Friend WithEvents txtpocode As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents MSF3 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtpomsf2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblfinalamt As System.Windows.Forms.Label
    Friend WithEvents gridtxtitemname As Inventory.gridtxt1
    Friend WithEvents gridtxtitemcode As Inventory.gridtxt1
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents txtdispamt As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFTINFO As System.Windows.Forms.Label
    Friend WithEvents lbldepart As System.Windows.Forms.Label
    Friend WithEvents gridtxtdepartment As Inventory.gridtxt1
    Friend WithEvents gridpartynm As Inventory.gridtxt1
    Friend WithEvents gridtxtemployee As Inventory.gridtxt1
    Friend WithEvents LBLEFTemployeenm As System.Windows.Forms.Label
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox

End Class
End Namespace
