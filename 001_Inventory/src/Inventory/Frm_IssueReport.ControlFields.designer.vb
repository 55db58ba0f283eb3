Namespace Inventory
Partial Class Frm_IssueReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents rbissheader As System.Windows.Forms.RadioButton
    Friend WithEvents rbissitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents rbissitmsummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbcostheaddeptwisecon As System.Windows.Forms.RadioButton
    Friend WithEvents rbcostheadwisecon As System.Windows.Forms.RadioButton
    Friend WithEvents rbdeptwisecon As System.Windows.Forms.RadioButton
    Friend WithEvents rbissitemmachinewise As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtcostHead As Inventory.gridtxt1
    Friend WithEvents RbDeptWisCat As System.Windows.Forms.RadioButton
    Friend WithEvents RbDeptWiseAllTran As System.Windows.Forms.RadioButton
    Friend WithEvents RbGrpWiseAllTran As System.Windows.Forms.RadioButton
    Friend WithEvents RbDeptDtWiseAllTran As System.Windows.Forms.RadioButton
    Friend WithEvents RbDeptDtItmWiseAllTran As System.Windows.Forms.RadioButton
    Friend WithEvents RbDeptCHWiseAllTran As System.Windows.Forms.RadioButton
    Friend WithEvents RbZero As System.Windows.Forms.RadioButton
    Friend WithEvents chkitemcate As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemgroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemNm As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents GridtxtitemGroup As Inventory.gridtxt1
    Friend WithEvents GridtxtitemCate As Inventory.gridtxt1
    Friend WithEvents ChkDept As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtDept As Inventory.gridtxt1
    Friend WithEvents ChkIssHd As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtIssHd As Inventory.gridtxt1
    Friend WithEvents ChkCostHd As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtCostHd As Inventory.gridtxt1
    Friend WithEvents ChkQty As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAmt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RbSummary As System.Windows.Forms.RadioButton
    Friend WithEvents Rbdetail As System.Windows.Forms.RadioButton
    Friend WithEvents RbIssQtyMisMatch As System.Windows.Forms.RadioButton
    Friend WithEvents RbItemCategory As System.Windows.Forms.RadioButton
    Friend WithEvents RbItemGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RbDepartment As System.Windows.Forms.RadioButton
    Friend WithEvents RbIssueHead As System.Windows.Forms.RadioButton
    Friend WithEvents RbCostHead As System.Windows.Forms.RadioButton
    Friend WithEvents ChkAplDisc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDisc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIssRtn As System.Windows.Forms.CheckBox
    Friend WithEvents rbtMovingIssue As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMoving As System.Windows.Forms.Panel
    Friend WithEvents lblFast As System.Windows.Forms.Label
End Class
End Namespace
