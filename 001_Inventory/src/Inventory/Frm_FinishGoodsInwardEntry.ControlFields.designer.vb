Namespace Inventory
Partial Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtfgicode As System.Windows.Forms.TextBox
    Friend WithEvents lblFGICode As System.Windows.Forms.Label
    Friend WithEvents GridtxtmacNo As Inventory.gridtxt1
    Friend WithEvents lblFGno As System.Windows.Forms.Label
    Friend WithEvents lblqty As System.Windows.Forms.Label
    Friend WithEvents lblmacname As System.Windows.Forms.Label
    Friend WithEvents lblMacNo As System.Windows.Forms.Label
    Friend WithEvents gridtxtFGNo As Inventory.gridtxt1
    Friend WithEvents Gridtxtmacname As Inventory.gridtxt1
    Friend WithEvents txtqty As System.Windows.Forms.TextBox
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Txtset As System.Windows.Forms.TextBox
    Friend WithEvents lblchallanNo As System.Windows.Forms.Label
    Friend WithEvents txtpackno As System.Windows.Forms.TextBox
    Friend WithEvents lblPackingNo As System.Windows.Forms.Label
    Friend WithEvents txtchlnno As System.Windows.Forms.TextBox
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblInwBy As System.Windows.Forms.Label
    Friend WithEvents GridtxtInwBy As Inventory.gridtxt1
    Friend WithEvents mtbdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbInwby As System.Windows.Forms.RadioButton
    Friend WithEvents rbInwDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbEQPno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkinwdate As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtsrcheqpno As Inventory.gridtxt1
    Friend WithEvents txtsrchchallanno As System.Windows.Forms.TextBox
    Friend WithEvents chkEQPNo As System.Windows.Forms.CheckBox
    Friend WithEvents chkchallanno As System.Windows.Forms.CheckBox
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
End Class
End Namespace
