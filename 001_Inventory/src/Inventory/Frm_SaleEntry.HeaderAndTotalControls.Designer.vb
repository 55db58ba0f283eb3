Namespace Inventory
Partial Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnexit As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnPrint As AxJeweledBut.AxJeweledButton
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents cmbEntryType As System.Windows.Forms.ComboBox
    Friend WithEvents lblEntType As System.Windows.Forms.Label
    Friend WithEvents lbltrans As System.Windows.Forms.Label
    Friend WithEvents txttrans As System.Windows.Forms.TextBox
    Friend WithEvents lbllrno As System.Windows.Forms.Label
    Friend WithEvents txtchallanno As System.Windows.Forms.TextBox
    Friend WithEvents GridtxtSalHead As gridtxt1
    Friend WithEvents txtlrno As System.Windows.Forms.TextBox
    Friend WithEvents lblother1 As System.Windows.Forms.Label
    Friend WithEvents txtother1 As System.Windows.Forms.TextBox
    Friend WithEvents dtpbilldt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblchallanno As System.Windows.Forms.Label
    Friend WithEvents lblbilldate As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents cmbbilltype As System.Windows.Forms.ComboBox
    Friend WithEvents lblbilltype As System.Windows.Forms.Label
    Friend WithEvents lblSalhead As System.Windows.Forms.Label
    Friend WithEvents cmbcomd As System.Windows.Forms.ComboBox
    Friend WithEvents lblcomd As System.Windows.Forms.Label
    Friend WithEvents GridtxtRegCol As gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtother2 As System.Windows.Forms.TextBox
    Friend WithEvents lblother2 As System.Windows.Forms.Label
    Friend WithEvents cbcashbook As System.Windows.Forms.ComboBox
    Friend WithEvents lblcashbook As System.Windows.Forms.Label
    Friend WithEvents txtbook As System.Windows.Forms.TextBox
    Friend WithEvents txtadd1 As System.Windows.Forms.TextBox
    Friend WithEvents lblbook As System.Windows.Forms.Label
    Friend WithEvents lbladd As System.Windows.Forms.Label
    Friend WithEvents lblpartynm As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblregcol As System.Windows.Forms.Label
    Friend WithEvents txtassval As System.Windows.Forms.TextBox
End Class
End Namespace
