Namespace Inventory
Partial Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtequipmentno As System.Windows.Forms.TextBox
    Friend WithEvents lblequipmentno As System.Windows.Forms.Label
    Friend WithEvents txtsaledesc As System.Windows.Forms.TextBox
    Friend WithEvents lblsaledesc As System.Windows.Forms.Label
    Friend WithEvents txtsize As System.Windows.Forms.TextBox
    Friend WithEvents lblsize As System.Windows.Forms.Label
    Friend WithEvents txtweight As System.Windows.Forms.TextBox
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents txtcdequipment As System.Windows.Forms.TextBox
    Friend WithEvents lblcdequipment As System.Windows.Forms.Label
    Friend WithEvents dgvitem As System.Windows.Forms.DataGridView
    Friend WithEvents TC1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkdelete As System.Windows.Forms.CheckBox
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltotalqty As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbpartname As System.Windows.Forms.RadioButton
    Friend WithEvents rbpartno As System.Windows.Forms.RadioButton
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtset1 As System.Windows.Forms.TextBox
    Friend WithEvents lbltotqty As System.Windows.Forms.Label
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtset2 As System.Windows.Forms.TextBox
    Friend WithEvents lbltotqty1 As System.Windows.Forms.Label
End Class
End Namespace
