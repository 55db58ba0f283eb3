Namespace Inventory
Partial Class Frm_Indent
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents cmbindenttype As System.Windows.Forms.ComboBox
    Friend WithEvents lblIndenttype As System.Windows.Forms.Label
    Friend WithEvents txtindentno As System.Windows.Forms.TextBox
    Friend WithEvents lblindentno As System.Windows.Forms.Label
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents lblhead As System.Windows.Forms.Label
    Friend WithEvents dtpicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblindentdate As System.Windows.Forms.Label
    Friend WithEvents lblindentby As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtserchindentno As System.Windows.Forms.TextBox
    Friend WithEvents chkindentno As System.Windows.Forms.CheckBox
    Friend WithEvents chkdepartment As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtprickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbdepartment As System.Windows.Forms.RadioButton
    Friend WithEvents rbindentno As System.Windows.Forms.RadioButton
    Friend WithEvents rbindentby As System.Windows.Forms.RadioButton
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtserchdepartment As Inventory.gridtxt1
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents rbitemname As System.Windows.Forms.RadioButton
    Friend WithEvents gridtxtdepartment As Inventory.gridtxt1
    Friend WithEvents gridtxtindentby As Inventory.gridtxt1
    Friend WithEvents txtsrchserise As System.Windows.Forms.TextBox
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents txtcodeno As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFTheadname As System.Windows.Forms.Label
    Friend WithEvents griditemname As Inventory.gridtxt1
    Friend WithEvents txtmsfindent As System.Windows.Forms.TextBox
    Friend WithEvents dtpmsf As System.Windows.Forms.DateTimePicker
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents cmbrecords As System.Windows.Forms.ComboBox
    Friend WithEvents lblrecords As System.Windows.Forms.Label
    Friend WithEvents griditemcode As Inventory.gridtxt1

#End Region
End Class
End Namespace
