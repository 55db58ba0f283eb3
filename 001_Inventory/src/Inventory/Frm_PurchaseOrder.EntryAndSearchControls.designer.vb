Namespace Inventory
Partial Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblpono As System.Windows.Forms.Label
    Friend WithEvents dtpicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents mktextboxdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblpodt As System.Windows.Forms.Label
    Friend WithEvents lblrefno As System.Windows.Forms.Label
    Friend WithEvents txtrefno As System.Windows.Forms.TextBox
    Friend WithEvents rbdtnitemnm As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnitemcd As System.Windows.Forms.RadioButton
    Friend WithEvents txtdesc As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFTpartynm As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents maipanel As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblpo1 As System.Windows.Forms.Label
    Friend WithEvents lblpo5 As System.Windows.Forms.Label
    Friend WithEvents lblpo6 As System.Windows.Forms.Label
    Friend WithEvents lblpo3 As System.Windows.Forms.Label
    Friend WithEvents lblpo2 As System.Windows.Forms.Label
    Friend WithEvents lblpo7 As System.Windows.Forms.Label
    Friend WithEvents lblpo4 As System.Windows.Forms.Label
    Friend WithEvents lblpo8 As System.Windows.Forms.Label
    Friend WithEvents lblpo9 As System.Windows.Forms.Label
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnparty As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnpodate As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnpono As System.Windows.Forms.RadioButton
    Friend WithEvents chkpono As System.Windows.Forms.CheckBox
    Friend WithEvents gridsearchpartynm As gridtxt1
    Friend WithEvents chkpartynm As System.Windows.Forms.CheckBox
    Friend WithEvents chkpoamt As System.Windows.Forms.CheckBox
    Friend WithEvents txtsearchamt As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtpo10 As gridtxt1
    Friend WithEvents gridtxtpo9 As gridtxt1
    Friend WithEvents gridtxtpo8 As gridtxt1
    Friend WithEvents gridtxtpo7 As gridtxt1
    Friend WithEvents gridtxtpo6 As gridtxt1
    Friend WithEvents gridtxtpo5 As gridtxt1
    Friend WithEvents gridtxtpo4 As gridtxt1
    Friend WithEvents gridtxtpo3 As gridtxt1
    Friend WithEvents gridtxtpo2 As gridtxt1
End Class
End Namespace
