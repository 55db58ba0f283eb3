Namespace Inventory
Partial Class Frm_SaleEntry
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
    Friend WithEvents lblassval As System.Windows.Forms.Label
    Friend WithEvents Gridtxtparty As Inventory.gridtxt1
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
    Friend WithEvents cmbSaltype As System.Windows.Forms.ComboBox
    Friend WithEvents cmbcashcredit As System.Windows.Forms.ComboBox
    Friend WithEvents btnclose As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnfind As AxJeweledBut.AxJeweledButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtPassingAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblPassingAmt As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents gridtxtJVAc As Inventory.gridtxt1
    Friend WithEvents txtJVRemark As System.Windows.Forms.TextBox
    Friend WithEvents txtJVAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblJVDesc As System.Windows.Forms.Label
    Friend WithEvents lblJvAc As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents btnnew As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnsave As AxJeweledBut.AxJeweledButton
    Friend WithEvents btndelete As AxJeweledBut.AxJeweledButton
    Friend WithEvents btnsearch As AxJeweledBut.AxJeweledButton

End Class
End Namespace
