Namespace Inventory
Partial Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbluserid As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblusernm As System.Windows.Forms.Label
    Friend WithEvents lbldesig As System.Windows.Forms.Label
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents txtuserid As System.Windows.Forms.TextBox
    Friend WithEvents txtusernm As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lboxregistration As System.Windows.Forms.ListBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents griddept As Inventory.gridtxt1
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtpreemail As System.Windows.Forms.TextBox
    Friend WithEvents lbemail As System.Windows.Forms.Label
    Friend WithEvents txtpremobile As System.Windows.Forms.TextBox
    Friend WithEvents lbmobile As System.Windows.Forms.Label
    Friend WithEvents txtprephone As System.Windows.Forms.TextBox
    Friend WithEvents lbphone As System.Windows.Forms.Label
    Friend WithEvents txtprecity As System.Windows.Forms.TextBox
    Friend WithEvents lbcity As System.Windows.Forms.Label
    Friend WithEvents txtprestate As System.Windows.Forms.TextBox
    Friend WithEvents lbstate As System.Windows.Forms.Label
    Friend WithEvents txtpredistrict As System.Windows.Forms.TextBox
    Friend WithEvents lbdistrict As System.Windows.Forms.Label
    Friend WithEvents txtpreadd2 As System.Windows.Forms.TextBox
    Friend WithEvents txtpreadd1 As System.Windows.Forms.TextBox
    Friend WithEvents lbaddress As System.Windows.Forms.Label
    Friend WithEvents gridcate As Inventory.gridtxt1
    Friend WithEvents lblcategory As System.Windows.Forms.Label
    Friend WithEvents mktresdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mktjoindt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mktbirthdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblbirthdt As System.Windows.Forms.Label
    Friend WithEvents lblresigndt As System.Windows.Forms.Label
    Friend WithEvents lbljoindt As System.Windows.Forms.Label
    Friend WithEvents dtpresdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpjoindt As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpbirthdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents txtbloodgrp As System.Windows.Forms.TextBox
    Friend WithEvents lblbloodgroup As System.Windows.Forms.Label
    Friend WithEvents cmbstatus As System.Windows.Forms.ComboBox
    Friend WithEvents tbc As System.Windows.Forms.TabControl
    Friend WithEvents tbc1 As System.Windows.Forms.TabPage
End Class
End Namespace
