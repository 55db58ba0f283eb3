Namespace Inventory
Partial Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents Atxtset As gridtxt1
    Friend WithEvents chkdelete As System.Windows.Forms.CheckBox
    Friend WithEvents lblprevendorforpurchase As System.Windows.Forms.Label
    Friend WithEvents lbldesc As System.Windows.Forms.Label
    Friend WithEvents txtpodesc As System.Windows.Forms.TextBox
    Friend WithEvents txtdesc As System.Windows.Forms.TextBox
    Friend WithEvents lblpodesc As System.Windows.Forms.Label
    Friend WithEvents Gridtxt1 As gridtxt1
    Friend WithEvents Gridtxtbrand As gridtxt1
    Friend WithEvents txtpurrate As System.Windows.Forms.TextBox
    Friend WithEvents lblpur As System.Windows.Forms.Label
    Friend WithEvents lblsalerate As System.Windows.Forms.Label
    Friend WithEvents txtsalerate As System.Windows.Forms.TextBox
    Friend WithEvents lblbrandname As System.Windows.Forms.Label
    Friend WithEvents lblitemgrp As System.Windows.Forms.Label
    Friend WithEvents txtbarcode As System.Windows.Forms.TextBox
    Friend WithEvents lbweight As System.Windows.Forms.Label
    Friend WithEvents Gridtxtprodgrp As gridtxt1
    Friend WithEvents txtweight As System.Windows.Forms.TextBox
    Friend WithEvents txtaliase As System.Windows.Forms.TextBox
    Friend WithEvents txtitemnamee As System.Windows.Forms.TextBox
    Friend WithEvents lblprodgrp As System.Windows.Forms.Label
    Friend WithEvents txthsncode As System.Windows.Forms.TextBox
    Friend WithEvents txtitemno As System.Windows.Forms.TextBox
    Friend WithEvents dgvitem As System.Windows.Forms.DataGridView
    Friend WithEvents lblhsncode As System.Windows.Forms.Label
    Friend WithEvents lblItemcategory As System.Windows.Forms.Label
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblaliasnm As System.Windows.Forms.Label
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents lblitemno As System.Windows.Forms.Label
    Friend WithEvents lblpoplusminus As System.Windows.Forms.Label
    Friend WithEvents lblsize As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents txtprodunit As System.Windows.Forms.TextBox
    Friend WithEvents lblpurcahseunit As System.Windows.Forms.Label
    Friend WithEvents Gridtxtpurchaseunit As gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtheight As System.Windows.Forms.TextBox
    Friend WithEvents lblheight As System.Windows.Forms.Label
    Friend WithEvents txtwidth As System.Windows.Forms.TextBox
    Friend WithEvents lblwidth As System.Windows.Forms.Label
End Class
End Namespace
