Namespace Inventory
Partial Class Frm_MINReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents gridtxtpartynm As Inventory.gridtxt1
    Friend WithEvents chksuppliernm As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemnm As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkregcol As System.Windows.Forms.CheckBox
    Friend WithEvents chkbillno As System.Windows.Forms.CheckBox
    Friend WithEvents chkchallno As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnit As System.Windows.Forms.CheckBox
    Friend WithEvents chkntamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents chkbilldt As System.Windows.Forms.CheckBox
    Friend WithEvents chksuppliername As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemname As System.Windows.Forms.CheckBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents chkchallandate As System.Windows.Forms.CheckBox
    Friend WithEvents chkminno As System.Windows.Forms.CheckBox
    Friend WithEvents chkmindate As System.Windows.Forms.CheckBox
    Friend WithEvents chkgedate As System.Windows.Forms.CheckBox
    Friend WithEvents chkgeno As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdbtnitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents chksummary As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtnmonthdetail As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnmonthsumm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndtwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnsupplier As System.Windows.Forms.RadioButton
    Friend WithEvents chkRecievedBy As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ItmSZ As System.Windows.Forms.TextBox
    Friend WithEvents SupSZ As System.Windows.Forms.TextBox
    Friend WithEvents chktype As System.Windows.Forms.CheckBox
    Friend WithEvents cmbtype As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbminregitem1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbminregparty1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbminreg1 As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chkpodate As System.Windows.Forms.CheckBox
    Friend WithEvents chkpono As System.Windows.Forms.CheckBox
    Friend WithEvents chkuserDt As System.Windows.Forms.CheckBox
    Friend WithEvents chkminudt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAppQty As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemove0recdqty As System.Windows.Forms.CheckBox
End Class
End Namespace
