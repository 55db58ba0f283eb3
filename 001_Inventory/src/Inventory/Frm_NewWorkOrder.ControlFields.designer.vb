Namespace Inventory
Partial Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblEndDt As System.Windows.Forms.Label
    Friend WithEvents lblStartDt As System.Windows.Forms.Label
    Friend WithEvents txtOrderno As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderno As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridtxtDepartment As gridtxt1
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents GridtxtPartyNm As gridtxt1
    Friend WithEvents lblpartynm As System.Windows.Forms.Label
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtpo6 As gridtxt1
    Friend WithEvents gridtxtpo7 As gridtxt1
    Friend WithEvents gridtxtpo8 As gridtxt1
    Friend WithEvents gridtxtpo9 As gridtxt1
    Friend WithEvents gridtxtpo10 As gridtxt1
    Friend WithEvents gridtxtpo1 As gridtxt1
    Friend WithEvents gridtxtpo2 As gridtxt1
    Friend WithEvents gridtxtpo3 As gridtxt1
    Friend WithEvents gridtxtpo4 As gridtxt1
    Friend WithEvents gridtxtpo5 As gridtxt1
    Friend WithEvents lblpo10 As System.Windows.Forms.Label
    Friend WithEvents lblpo1 As System.Windows.Forms.Label
    Friend WithEvents lblpo5 As System.Windows.Forms.Label
    Friend WithEvents lblpo6 As System.Windows.Forms.Label
    Friend WithEvents lblpo3 As System.Windows.Forms.Label
    Friend WithEvents lblpo2 As System.Windows.Forms.Label
    Friend WithEvents lblpo7 As System.Windows.Forms.Label
    Friend WithEvents lblpo4 As System.Windows.Forms.Label
    Friend WithEvents lblpo8 As System.Windows.Forms.Label
    Friend WithEvents lblpo9 As System.Windows.Forms.Label
    Friend WithEvents txtset1 As System.Windows.Forms.TextBox
    Friend WithEvents DTPOrder As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents Txttotamt As System.Windows.Forms.TextBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LblRefno As System.Windows.Forms.Label
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents PnlSrch As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Btnfind As System.Windows.Forms.Button
    Friend WithEvents Gridtxtledsrch As gridtxt1
    Friend WithEvents ChkPartyNm As System.Windows.Forms.CheckBox
End Class
End Namespace
