Namespace Inventory
Partial Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblgpno As System.Windows.Forms.Label
    Friend WithEvents txtgetpassno As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblgpdate As System.Windows.Forms.Label
    Friend WithEvents gridtxtpartyname As Inventory.gridtxt1
    Friend WithEvents lblpartyname As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbitemname As System.Windows.Forms.RadioButton
    Friend WithEvents rbitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtvehicleno As System.Windows.Forms.TextBox
    Friend WithEvents lblvehicleno As System.Windows.Forms.Label
    Friend WithEvents txtpurpose As System.Windows.Forms.TextBox
    Friend WithEvents lblpurpose As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents cmbgatepass As System.Windows.Forms.ComboBox
    Friend WithEvents msktextbox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents txtgatecode As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents gridtxtitemname As Inventory.gridtxt1
    Friend WithEvents gridtxtitemcode As Inventory.gridtxt1
    Friend WithEvents MSFtextbox As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbsrchpartyname As System.Windows.Forms.RadioButton
    Friend WithEvents rbsrchgpno As System.Windows.Forms.RadioButton
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
End Class
End Namespace
