Namespace Inventory
Partial Class Frm_GRN
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSFTax As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblcleareanceno As System.Windows.Forms.Label
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents gridtxtpartynm As gridtxt1
    Friend WithEvents lblpartynm As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents lblgrnno As System.Windows.Forms.Label
    Friend WithEvents lblbilldt As System.Windows.Forms.Label
    Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblgrndt As System.Windows.Forms.Label
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents mtbgrndate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtgrnno As System.Windows.Forms.TextBox
    Friend WithEvents mtbbilldate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents txtrmks As System.Windows.Forms.TextBox
    Friend WithEvents lblpreparedby As System.Windows.Forms.Label
    Friend WithEvents gridtxtpreparedby As gridtxt1
    Friend WithEvents lblamt As System.Windows.Forms.Label
    Friend WithEvents lbltotalamt As System.Windows.Forms.Label
    Friend WithEvents lblpassamt As System.Windows.Forms.Label
    Friend WithEvents txtamount As System.Windows.Forms.TextBox
    Friend WithEvents txtnetamount As System.Windows.Forms.TextBox
    Friend WithEvents txtpassingamount As System.Windows.Forms.TextBox
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtsrchamt As System.Windows.Forms.TextBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents txtsrchbillno As System.Windows.Forms.TextBox
    Friend WithEvents chkbillno As System.Windows.Forms.CheckBox
End Class
End Namespace
