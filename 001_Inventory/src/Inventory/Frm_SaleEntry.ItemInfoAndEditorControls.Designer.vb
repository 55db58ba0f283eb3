Namespace Inventory
Partial Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents GridtxtPartyNm As gridtxt1
    Friend WithEvents TxtSet As System.Windows.Forms.TextBox
    Friend WithEvents ChkVatAmt As System.Windows.Forms.CheckBox
    Friend WithEvents cmbunit As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSet1 As System.Windows.Forms.TextBox
    Friend WithEvents paniteminfo As System.Windows.Forms.Panel
    Friend WithEvents lblitemratedisp2 As System.Windows.Forms.Label
    Friend WithEvents lbleftpartynamedisp2 As System.Windows.Forms.Label
    Friend WithEvents lbleftbilldtdisp2 As System.Windows.Forms.Label
    Friend WithEvents lbleftbillnodisp2 As System.Windows.Forms.Label
    Friend WithEvents lblitemratedisp1 As System.Windows.Forms.Label
    Friend WithEvents lbleftpartynamedisp1 As System.Windows.Forms.Label
    Friend WithEvents lbleftbilldtdisp1 As System.Windows.Forms.Label
    Friend WithEvents lbleftbillnodisp1 As System.Windows.Forms.Label
    Friend WithEvents lblitemrate As System.Windows.Forms.Label
    Friend WithEvents lbleftpartyname As System.Windows.Forms.Label
    Friend WithEvents lbleftLabel1 As System.Windows.Forms.Label
    Friend WithEvents lbleftinvno As System.Windows.Forms.Label
    Friend WithEvents lblcurrstockdisp As System.Windows.Forms.Label
    Friend WithEvents lblitemcurrstock As System.Windows.Forms.Label
    Friend WithEvents lbLeftitemsubgrpdisp As System.Windows.Forms.Label
    Friend WithEvents lblitemsubgrp As System.Windows.Forms.Label
    Friend WithEvents lbleftitemgrpdisp As System.Windows.Forms.Label
    Friend WithEvents lbleftitemgrp As System.Windows.Forms.Label
    Friend WithEvents lbleftitemnamedisp As System.Windows.Forms.Label
    Friend WithEvents lbleftitemname As System.Windows.Forms.Label
    Friend WithEvents AtxtSet As gridtxt1
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblorderno As System.Windows.Forms.Label
    Friend WithEvents txtorderno As System.Windows.Forms.TextBox
    Friend WithEvents chkimtoimvat As System.Windows.Forms.CheckBox
    Friend WithEvents chkinttran As System.Windows.Forms.CheckBox
    Friend WithEvents cbSaletype As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents cmbMcNo As System.Windows.Forms.ComboBox
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invdt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents partynm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cacr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Saltyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NtWt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents totamt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridtxtDepartment As gridtxt1
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents dgvWorkOrder As System.Windows.Forms.DataGridView
End Class
End Namespace
