Namespace Inventory
    Partial Class Frm_GRN
        Inherits System.Windows.Forms.Form

        Friend WithEvents chkgrno As System.Windows.Forms.CheckBox
        Friend WithEvents gridtxtsrchpartynm As gridtxt1
        Friend WithEvents chkpartynm As System.Windows.Forms.CheckBox
        Friend WithEvents Panel5 As System.Windows.Forms.Panel
        Friend WithEvents rbdtnamt As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtnbillno As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtnpartynm As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtngrdate As System.Windows.Forms.RadioButton
        Friend WithEvents rbdtngrno As System.Windows.Forms.RadioButton
        Friend WithEvents PanBtn As System.Windows.Forms.Panel
        Friend WithEvents btnexit1 As System.Windows.Forms.Button
        Friend WithEvents btnprint1 As System.Windows.Forms.Button
        Friend WithEvents btnsearch1 As System.Windows.Forms.Button
        Friend WithEvents btndelete1 As System.Windows.Forms.Button
        Friend WithEvents btnsave1 As System.Windows.Forms.Button
        Friend WithEvents btnnew1 As System.Windows.Forms.Button
        Friend WithEvents panelmain As System.Windows.Forms.Panel
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents btnclose1 As System.Windows.Forms.Button
        Friend WithEvents btnfind1 As System.Windows.Forms.Button
        Friend WithEvents txtcode As System.Windows.Forms.TextBox
        Friend WithEvents lblcode As System.Windows.Forms.Label
        Friend WithEvents gridtxtseries As gridtxt1
        Friend WithEvents gridtxtseriessearch As gridtxt1
        Friend WithEvents txtassval As System.Windows.Forms.TextBox
        Friend WithEvents cmbcomd As System.Windows.Forms.ComboBox
        Friend WithEvents cbimtoimvat As System.Windows.Forms.CheckBox
        Friend WithEvents Txtset As System.Windows.Forms.TextBox
        Friend WithEvents TxtSet1 As System.Windows.Forms.TextBox
        Friend WithEvents ChkVatAmt As System.Windows.Forms.CheckBox
        Friend WithEvents chkrate As System.Windows.Forms.CheckBox
        Friend WithEvents lblroundoff As System.Windows.Forms.Label
        Friend WithEvents txtrndoff As System.Windows.Forms.TextBox
        Friend WithEvents cmbGrnno As System.Windows.Forms.ComboBox
        Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
        Friend WithEvents lblbilltype As System.Windows.Forms.Label
        Friend WithEvents cmbbilltype As System.Windows.Forms.ComboBox
        Friend WithEvents lblregcol As System.Windows.Forms.Label
        Friend WithEvents GridtxtRegCol As gridtxt1
        Friend WithEvents lbldesc As System.Windows.Forms.Label
        Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
        Friend WithEvents lblprint As System.Windows.Forms.Label
        Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
        Friend WithEvents LblRight As System.Windows.Forms.Label
        Friend WithEvents gridtxtentno As gridtxt1
        Friend WithEvents Pri1 As System.Windows.Forms.Button
        Friend WithEvents DGV As System.Windows.Forms.DataGridView
        Friend WithEvents btnshow As System.Windows.Forms.Button
        Friend WithEvents cmbRevCap As System.Windows.Forms.ComboBox
    End Class
End Namespace
