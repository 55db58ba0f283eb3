Namespace Inventory
Partial Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbbarcode As System.Windows.Forms.Label
    Friend WithEvents cmbitemcategory As System.Windows.Forms.ComboBox
    Friend WithEvents txtpcs As System.Windows.Forms.TextBox
    Friend WithEvents lbpcs As System.Windows.Forms.Label
    Friend WithEvents txtsize As System.Windows.Forms.TextBox
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents gridtxtalternativeitem As gridtxt1
    Friend WithEvents lblalternativeitem As System.Windows.Forms.Label
    Friend WithEvents chkactiveinactive As System.Windows.Forms.CheckBox
    Friend WithEvents cbstopsale As System.Windows.Forms.CheckBox
    Friend WithEvents cbmaintstock As System.Windows.Forms.CheckBox
    Friend WithEvents lbreorderlvl As System.Windows.Forms.Label
    Friend WithEvents chkmonthlyreport As System.Windows.Forms.CheckBox
    Friend WithEvents chkweeklyreport As System.Windows.Forms.CheckBox
    Friend WithEvents chkdailyreport As System.Windows.Forms.CheckBox
    Friend WithEvents chkinspe As System.Windows.Forms.CheckBox
    Friend WithEvents lbldrawingno As System.Windows.Forms.Label
    Friend WithEvents txtimgfilenm As System.Windows.Forms.TextBox
    Friend WithEvents lblimage As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblminqty As System.Windows.Forms.Label
    Friend WithEvents ldsiscperamt As System.Windows.Forms.Label
    Friend WithEvents lbltaxgrp As System.Windows.Forms.Label
    Friend WithEvents lbllocate As System.Windows.Forms.Label
    Friend WithEvents chkalldepartment As System.Windows.Forms.CheckBox
    Friend WithEvents lbldepart As System.Windows.Forms.Label
    Friend WithEvents Gridtxttaxgrp As gridtxt1
    Friend WithEvents Gridtxtloc As gridtxt1
    Friend WithEvents Gridtxtdept As gridtxt1
    Friend WithEvents txtminqty As System.Windows.Forms.TextBox
    Friend WithEvents txtmaxqty As System.Windows.Forms.TextBox
    Friend WithEvents txtreorderlvl As System.Windows.Forms.TextBox
    Friend WithEvents txtdrawingno As System.Windows.Forms.TextBox
    Friend WithEvents cbdisc As System.Windows.Forms.ComboBox
    Friend WithEvents txtdisc As System.Windows.Forms.TextBox
    Friend WithEvents lblmaxqty As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
End Class
End Namespace
