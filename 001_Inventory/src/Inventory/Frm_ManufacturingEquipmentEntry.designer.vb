Namespace Inventory
Partial Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblmeecode As System.Windows.Forms.Label
    Friend WithEvents txtmeecode As System.Windows.Forms.TextBox
    Friend WithEvents lblequipmentcode As System.Windows.Forms.Label
    Friend WithEvents lblequipmentname As System.Windows.Forms.Label
    Friend WithEvents lblmestartdate As System.Windows.Forms.Label
    Friend WithEvents dtpmestartdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbmestartdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblmeenddate As System.Windows.Forms.Label
    Friend WithEvents dtpmeenddate As System.Windows.Forms.DateTimePicker
    Friend WithEvents mtbmeenddate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents IssueDetail As System.Windows.Forms.TabPage
    Friend WithEvents ConsumableItem As System.Windows.Forms.TabPage
    Friend WithEvents lbltotAmt As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Gridtxtequipmentname As Inventory.gridtxt1
    Friend WithEvents ItemList As System.Windows.Forms.TabPage
    Friend WithEvents lbltotqty As System.Windows.Forms.Label
    Friend WithEvents mtbexpcompdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpexpcompdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblexpcomdate As System.Windows.Forms.Label
    Friend WithEvents lblremaingtime As System.Windows.Forms.Label
    Friend WithEvents txtqty As System.Windows.Forms.TextBox
    Friend WithEvents lblqty As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lbltot As System.Windows.Forms.Label
    Friend WithEvents lbldocno As System.Windows.Forms.Label
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents txtdocno As System.Windows.Forms.TextBox
    Friend WithEvents GridtxtEQPNo As Inventory.gridtxt1
    Friend WithEvents AtxtsetPNo As Inventory.gridtxt1
    Friend WithEvents Atxtset As Inventory.gridtxt1
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents gridtxtsrcheqpno As Inventory.gridtxt1
    Friend WithEvents Gridtxtsrcheqpnm As Inventory.gridtxt1
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblorderby As System.Windows.Forms.Label

End Class
End Namespace
