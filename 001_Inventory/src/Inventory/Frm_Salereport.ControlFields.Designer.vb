Namespace Inventory
Partial Class Frm_Salereport
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnshow As System.Windows.Forms.Button
    Friend WithEvents chkpartynm As System.Windows.Forms.CheckBox
    Friend WithEvents chkitmnm As System.Windows.Forms.CheckBox
    Friend WithEvents gridpartynm As gridtxt1
    Friend WithEvents griditemnm As gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chksummary As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtnmonthdetail As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnmonthsumm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndtwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnparty As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents chkacchead As System.Windows.Forms.CheckBox
    Friend WithEvents gridacchead As gridtxt1
    Friend WithEvents rdbtnheadwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemdesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemname As System.Windows.Forms.CheckBox
    Friend WithEvents chkpartyname As System.Windows.Forms.CheckBox
    Friend WithEvents chkgst As System.Windows.Forms.CheckBox
    Friend WithEvents chkbilldt As System.Windows.Forms.CheckBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkntamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkremarks As System.Windows.Forms.CheckBox
    Friend WithEvents chkchallno As System.Windows.Forms.CheckBox
    Friend WithEvents chkbillno As System.Windows.Forms.CheckBox
    Friend WithEvents chkaccounthead As System.Windows.Forms.CheckBox
    Friend WithEvents chkregcol As System.Windows.Forms.CheckBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnprintguj As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnprinteng As System.Windows.Forms.RadioButton
    Friend WithEvents griditemgroup As gridtxt1
    Friend WithEvents chkitemgrp As System.Windows.Forms.CheckBox
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
