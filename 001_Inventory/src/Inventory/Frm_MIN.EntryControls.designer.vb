Namespace Inventory
Partial Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents txtminno As System.Windows.Forms.TextBox
    Friend WithEvents lblminno As System.Windows.Forms.Label
    Friend WithEvents lblmindate As System.Windows.Forms.Label
    Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbmindate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblsupplier As System.Windows.Forms.Label
    Friend WithEvents Gridtxtsupplier As gridtxt1
    Friend WithEvents txtsupplieradd As System.Windows.Forms.TextBox
    Friend WithEvents lbladd As System.Windows.Forms.Label
    Friend WithEvents txtvehicleno As System.Windows.Forms.TextBox
    Friend WithEvents lblvehicleno As System.Windows.Forms.Label
    Friend WithEvents lbllrno As System.Windows.Forms.Label
    Friend WithEvents txtlrno As System.Windows.Forms.TextBox
    Friend WithEvents lbltrans As System.Windows.Forms.Label
    Friend WithEvents txttransname As System.Windows.Forms.TextBox
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents dtp2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbbilldate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtchlnno As System.Windows.Forms.TextBox
    Friend WithEvents lblchallanno As System.Windows.Forms.Label
    Friend WithEvents dtp3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbchlndate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtgateentryno As System.Windows.Forms.TextBox
    Friend WithEvents lblgateentryno As System.Windows.Forms.Label
    Friend WithEvents dtp4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbgateentrydate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblReceivedby As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents txtnetamt As System.Windows.Forms.TextBox
    Friend WithEvents lblnetamt As System.Windows.Forms.Label
    Friend WithEvents txtamount As System.Windows.Forms.TextBox
    Friend WithEvents lblamount As System.Windows.Forms.Label
    Friend WithEvents MSFTax As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chksupplier As System.Windows.Forms.CheckBox
    Friend WithEvents chkminno As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkmindate As System.Windows.Forms.CheckBox
End Class
End Namespace
