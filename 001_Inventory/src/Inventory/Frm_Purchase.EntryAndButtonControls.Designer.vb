Namespace Inventory
Partial Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtother1 As System.Windows.Forms.TextBox
    Friend WithEvents lblother1 As System.Windows.Forms.Label
    Friend WithEvents cmbbilltype As System.Windows.Forms.ComboBox
    Friend WithEvents lblbilltype As System.Windows.Forms.Label
    Friend WithEvents lblpurhead As System.Windows.Forms.Label
    Friend WithEvents txtassval As System.Windows.Forms.TextBox
    Friend WithEvents lblassval As System.Windows.Forms.Label
    Friend WithEvents GridtxtPartyNm As gridtxt1
    Friend WithEvents GridtxtRegCol As gridtxt1
    Friend WithEvents TxtSet As System.Windows.Forms.TextBox
    Friend WithEvents AtxtSet As gridtxt1
    Friend WithEvents dtpbilldt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Gridtxtparty As gridtxt1
    Friend WithEvents ChkVatAmt As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtPurHead As gridtxt1
    Friend WithEvents cmbunit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbcomd As System.Windows.Forms.ComboBox
    Friend WithEvents lblcomd As System.Windows.Forms.Label
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TxtSet1 As System.Windows.Forms.TextBox
    Friend WithEvents lbltrans As System.Windows.Forms.Label
    Friend WithEvents txttrans As System.Windows.Forms.TextBox
    Friend WithEvents txtlrno As System.Windows.Forms.TextBox
    Friend WithEvents cbpurchasetype As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbdes As System.Windows.Forms.RadioButton
    Friend WithEvents rbasc As System.Windows.Forms.RadioButton
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents rbamt As System.Windows.Forms.RadioButton
    Friend WithEvents rbbilldate As System.Windows.Forms.RadioButton
    Friend WithEvents rbbillno As System.Windows.Forms.RadioButton
    Friend WithEvents rbparty As System.Windows.Forms.RadioButton
    Friend WithEvents txtamount As System.Windows.Forms.TextBox
    Friend WithEvents cbamt As System.Windows.Forms.CheckBox
    Friend WithEvents cbcashcredit As System.Windows.Forms.CheckBox
    Friend WithEvents title As System.Windows.Forms.Label
    Friend WithEvents cmbpurtype As System.Windows.Forms.ComboBox
    Friend WithEvents cmbcashcredit As System.Windows.Forms.ComboBox
    Friend WithEvents btnsearch As AxJeweledBut.AxJeweledButton
    Friend WithEvents btndelete As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnsave As AxJeweledBut.AxJeweledButton
End Class
End Namespace
