Namespace Inventory
Partial Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdbtnitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents chksummary As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtnmonthdetail As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnmonthsumm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndtwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnsupplier As System.Windows.Forms.RadioButton
    Friend WithEvents chkitemnm As System.Windows.Forms.CheckBox
    Friend WithEvents chksuppliernm As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtpartynm As gridtxt1
    Friend WithEvents gridtxtitemnm As gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkPreparedBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkgrnno As System.Windows.Forms.CheckBox
    Friend WithEvents chkgrndate As System.Windows.Forms.CheckBox
    Friend WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkregcol As System.Windows.Forms.CheckBox
    Friend WithEvents chkbillno As System.Windows.Forms.CheckBox
    Friend WithEvents chkunit As System.Windows.Forms.CheckBox
    Friend WithEvents chkntamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents chkbilldt As System.Windows.Forms.CheckBox
    Friend WithEvents chksuppliername As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemname As System.Windows.Forms.CheckBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ItmSZ As System.Windows.Forms.TextBox
    Friend WithEvents SupSZ As System.Windows.Forms.TextBox
    Friend WithEvents cmbbilltype As System.Windows.Forms.ComboBox
    Friend WithEvents chkBilltype As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbgrnregclr As System.Windows.Forms.RadioButton
    Friend WithEvents rbgrnreg As System.Windows.Forms.RadioButton
    Friend WithEvents rbgrnregitem As System.Windows.Forms.RadioButton
    Friend WithEvents rbpendgrnreg As System.Windows.Forms.RadioButton
    Friend WithEvents rbgrnregparty As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chknewrate As System.Windows.Forms.CheckBox

End Class
End Namespace
