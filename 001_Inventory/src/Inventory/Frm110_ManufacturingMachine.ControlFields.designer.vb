Namespace Inventory
Partial Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbpartname As System.Windows.Forms.RadioButton
    Friend WithEvents rbpartno As System.Windows.Forms.RadioButton
    Friend WithEvents txtspec5 As System.Windows.Forms.TextBox
    Friend WithEvents txtspec4 As System.Windows.Forms.TextBox
    Friend WithEvents txtspec3 As System.Windows.Forms.TextBox
    Friend WithEvents txtspec2 As System.Windows.Forms.TextBox
    Friend WithEvents txtspec1 As System.Windows.Forms.TextBox
    Friend WithEvents lblspecification As System.Windows.Forms.Label
    Friend WithEvents txtsaledesc As System.Windows.Forms.TextBox
    Friend WithEvents lblsaledesc As System.Windows.Forms.Label
    Friend WithEvents txtsize As System.Windows.Forms.TextBox
    Friend WithEvents lblsize As System.Windows.Forms.Label
    Friend WithEvents txtweight As System.Windows.Forms.TextBox
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents txtcdmachine As System.Windows.Forms.TextBox
    Friend WithEvents lblcdmachine As System.Windows.Forms.Label
    Friend WithEvents TC1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents lbltotalqty As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltotqty As System.Windows.Forms.Label
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltqty As System.Windows.Forms.Label
    Friend WithEvents AtxtsetPNo As Inventory.gridtxt1
    Friend WithEvents Atxtset As Inventory.gridtxt1
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents AtxtsetPNo1 As Inventory.gridtxt1
    Friend WithEvents Atxtset1 As Inventory.gridtxt1
    Friend WithEvents txtset1 As System.Windows.Forms.TextBox
    Friend WithEvents AtxtsetPNo2 As Inventory.gridtxt1
End Class
End Namespace
