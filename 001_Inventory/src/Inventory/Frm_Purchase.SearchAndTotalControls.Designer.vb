Namespace Inventory
Partial Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtinvoiceno As System.Windows.Forms.TextBox
    Friend WithEvents chkparty As System.Windows.Forms.CheckBox
    Friend WithEvents chkinvno As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtrndoff As System.Windows.Forms.TextBox
    Friend WithEvents lblroundoff As System.Windows.Forms.Label
    Friend WithEvents txtnetamt As System.Windows.Forms.TextBox
    Friend WithEvents lblrmk As System.Windows.Forms.Label
    Friend WithEvents txttotvat As System.Windows.Forms.TextBox
    Friend WithEvents lblnetamt As System.Windows.Forms.Label
    Friend WithEvents txtamt As System.Windows.Forms.TextBox
    Friend WithEvents lblamt As System.Windows.Forms.Label
    Friend WithEvents txtrmk As System.Windows.Forms.TextBox
    Friend WithEvents lbltotvat As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtother2 As System.Windows.Forms.TextBox
    Friend WithEvents lblother2 As System.Windows.Forms.Label
    Friend WithEvents cbcashbook As System.Windows.Forms.ComboBox
    Friend WithEvents lblcashbook As System.Windows.Forms.Label
    Friend WithEvents lblregcol As System.Windows.Forms.Label
    Friend WithEvents txtbook As System.Windows.Forms.TextBox
    Friend WithEvents txtadd1 As System.Windows.Forms.TextBox
    Friend WithEvents lblbook As System.Windows.Forms.Label
    Friend WithEvents lbladd As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkinttran As System.Windows.Forms.CheckBox
    Friend WithEvents cbimtoimvat As System.Windows.Forms.CheckBox
    Friend WithEvents txtorderno As System.Windows.Forms.TextBox
    Friend WithEvents lblbilldate As System.Windows.Forms.Label
    Friend WithEvents lblorderno As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblpartynm As System.Windows.Forms.Label
    Friend WithEvents txtchallanno As System.Windows.Forms.TextBox
    Friend WithEvents lblchallanno As System.Windows.Forms.Label
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
End Class
End Namespace
