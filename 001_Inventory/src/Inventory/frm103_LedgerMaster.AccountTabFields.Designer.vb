Namespace Inventory
Partial Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtsalesman As System.Windows.Forms.TextBox
    Friend WithEvents lbsalesman As System.Windows.Forms.Label
    Friend WithEvents txtbroker As System.Windows.Forms.TextBox
    Friend WithEvents txtarea As System.Windows.Forms.TextBox
    Friend WithEvents lbarea As System.Windows.Forms.Label
    Friend WithEvents lbsaletype As System.Windows.Forms.Label
    Friend WithEvents txtduedays As System.Windows.Forms.TextBox
    Friend WithEvents lbsalestatus As System.Windows.Forms.Label
    Friend WithEvents lblopenbal As System.Windows.Forms.Label
    Friend WithEvents chbbill As System.Windows.Forms.CheckBox
    Friend WithEvents txtbal As System.Windows.Forms.TextBox
    Friend WithEvents combosaletype As System.Windows.Forms.ComboBox
    Friend WithEvents combosalestatus As System.Windows.Forms.ComboBox
    Friend WithEvents lbduedays As System.Windows.Forms.Label
    Friend WithEvents combogrprate As System.Windows.Forms.ComboBox
    Friend WithEvents txtdueper As System.Windows.Forms.TextBox
    Friend WithEvents lbdueper As System.Windows.Forms.Label
    Friend WithEvents lbgrprate As System.Windows.Forms.Label
    Friend WithEvents txtother2 As System.Windows.Forms.TextBox
    Friend WithEvents lbother2 As System.Windows.Forms.Label
    Friend WithEvents txtother1 As System.Windows.Forms.TextBox
    Friend WithEvents lbother1 As System.Windows.Forms.Label
    Friend WithEvents txtother5 As System.Windows.Forms.TextBox
    Friend WithEvents lbother5 As System.Windows.Forms.Label
    Friend WithEvents txtother4 As System.Windows.Forms.TextBox
    Friend WithEvents lbother4 As System.Windows.Forms.Label
    Friend WithEvents txtother3 As System.Windows.Forms.TextBox
    Friend WithEvents lbother3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents combocrdr As System.Windows.Forms.ComboBox
    Friend WithEvents lboxledger As System.Windows.Forms.ListBox
    Friend WithEvents txtledgercode As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxt12 As Inventory.gridtxt1
    Friend WithEvents Gridtxt13 As Inventory.gridtxt1
    Friend WithEvents chkgst As System.Windows.Forms.CheckBox
    Friend WithEvents chkstax As System.Windows.Forms.CheckBox
    Friend WithEvents chkcst As System.Windows.Forms.CheckBox
    Friend WithEvents mktstaxdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mktcstdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mktgstdate As System.Windows.Forms.MaskedTextBox
End Class
End Namespace
