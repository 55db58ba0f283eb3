Namespace Inventory
Partial Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm106_Itemmaster))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lbbarcode = New System.Windows.Forms.Label
        Me.cmbitemcategory = New System.Windows.Forms.ComboBox
        Me.txtpcs = New System.Windows.Forms.TextBox
        Me.lbpcs = New System.Windows.Forms.Label
        Me.txtsize = New System.Windows.Forms.TextBox
        Me.tc1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtnewitemcode = New System.Windows.Forms.TextBox
        Me.txtolditemcode = New System.Windows.Forms.TextBox
        Me.lblnewitemname = New System.Windows.Forms.Label
        Me.lblnewitemno = New System.Windows.Forms.Label
        Me.lblolditemname = New System.Windows.Forms.Label
        Me.lblolditemno = New System.Windows.Forms.Label
        Me.txtnewitemno = New System.Windows.Forms.TextBox
        Me.txtnewitemname = New System.Windows.Forms.TextBox
        Me.btnsaveitem = New System.Windows.Forms.Button
        Me.btnclose = New System.Windows.Forms.Button
        Me.lblNewMinRate = New System.Windows.Forms.Label
        Me.txtNewMinRate = New System.Windows.Forms.TextBox
        Me.txtNewMaxRate = New System.Windows.Forms.TextBox
        Me.lblNewMaxRate = New System.Windows.Forms.Label
        Me.chkMaxQty = New System.Windows.Forms.CheckBox
        Me.BtnBrowse = New System.Windows.Forms.Button
        Me.lblalternativeitem = New System.Windows.Forms.Label
        Me.chkactiveinactive = New System.Windows.Forms.CheckBox
        Me.cbstopsale = New System.Windows.Forms.CheckBox
        Me.cbmaintstock = New System.Windows.Forms.CheckBox
        Me.lbreorderlvl = New System.Windows.Forms.Label
        Me.chkmonthlyreport = New System.Windows.Forms.CheckBox
        Me.chkweeklyreport = New System.Windows.Forms.CheckBox
        Me.chkdailyreport = New System.Windows.Forms.CheckBox
        Me.chkinspe = New System.Windows.Forms.CheckBox
        Me.lbldrawingno = New System.Windows.Forms.Label
        Me.txtimgfilenm = New System.Windows.Forms.TextBox
        Me.lblimage = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblminqty = New System.Windows.Forms.Label
        Me.ldsiscperamt = New System.Windows.Forms.Label
        Me.lbltaxgrp = New System.Windows.Forms.Label
        Me.lbllocate = New System.Windows.Forms.Label
        Me.chkalldepartment = New System.Windows.Forms.CheckBox
        Me.lbldepart = New System.Windows.Forms.Label
        Me.txtminqty = New System.Windows.Forms.TextBox
        Me.txtreorderlvl = New System.Windows.Forms.TextBox
        Me.txtdrawingno = New System.Windows.Forms.TextBox
        Me.cbdisc = New System.Windows.Forms.ComboBox
        Me.txtdisc = New System.Windows.Forms.TextBox
        Me.lblmaxqty = New System.Windows.Forms.Label
        Me.txtmaxqty = New System.Windows.Forms.TextBox
        Me.txtrate = New System.Windows.Forms.TextBox
        Me.lblrate = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkdelete = New System.Windows.Forms.CheckBox
        Me.lblprevendorforpurchase = New System.Windows.Forms.Label
        Me.lbldesc = New System.Windows.Forms.Label
        Me.txtpodesc = New System.Windows.Forms.TextBox
        Me.txtdesc = New System.Windows.Forms.TextBox
        Me.lblpodesc = New System.Windows.Forms.Label
        Me.txtpurrate = New System.Windows.Forms.TextBox
        Me.lblpur = New System.Windows.Forms.Label
        Me.lblsalerate = New System.Windows.Forms.Label
        Me.txtsalerate = New System.Windows.Forms.TextBox
        Me.lblbrandname = New System.Windows.Forms.Label
        Me.lblitemgrp = New System.Windows.Forms.Label
        Me.txtbarcode = New System.Windows.Forms.TextBox
        Me.lbweight = New System.Windows.Forms.Label
        Me.txtweight = New System.Windows.Forms.TextBox
        Me.txtaliase = New System.Windows.Forms.TextBox
        Me.txtitemnamee = New System.Windows.Forms.TextBox
        Me.lblprodgrp = New System.Windows.Forms.Label
        Me.txthsncode = New System.Windows.Forms.TextBox
        Me.txtitemno = New System.Windows.Forms.TextBox
        Me.dgvitem = New System.Windows.Forms.DataGridView
        Me.lblhsncode = New System.Windows.Forms.Label
        Me.lblItemcategory = New System.Windows.Forms.Label
        Me.lblunit = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblaliasnm = New System.Windows.Forms.Label
        Me.lblname = New System.Windows.Forms.Label
        Me.lblitemno = New System.Windows.Forms.Label
        Me.lblpoplusminus = New System.Windows.Forms.Label
        Me.lblsize = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.txtprodunit = New System.Windows.Forms.TextBox
        Me.lblpurcahseunit = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.sendsms = New System.Windows.Forms.CheckBox
        Me.cmbAPA = New System.Windows.Forms.ComboBox
        Me.txtlength = New System.Windows.Forms.TextBox
        Me.lbllength = New System.Windows.Forms.Label
        Me.BtnTranItmNm = New System.Windows.Forms.Button
        Me.lblstock = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.chkdirectsave = New System.Windows.Forms.CheckBox
        Me.lblwidth = New System.Windows.Forms.Label
        Me.txtwidth = New System.Windows.Forms.TextBox
        Me.lblheight = New System.Windows.Forms.Label
        Me.txtheight = New System.Windows.Forms.TextBox
        Me.cmbinwardqty = New System.Windows.Forms.ComboBox
        Me.txtinwardqty = New System.Windows.Forms.TextBox
        Me.cmbpoqty = New System.Windows.Forms.ComboBox
        Me.txtpoqty = New System.Windows.Forms.TextBox
        Me.lblinwardplusminus = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.combounit = New gridtxt1
        Me.Gridtxtpurchaseunit = New gridtxt1
        Me.Gridtxt1 = New gridtxt1
        Me.Gridtxtbrand = New gridtxt1
        Me.GridtxtOlditemno = New gridtxt1
        Me.Gridtxtolditemname = New gridtxt1
        Me.Gridtxtnewitemno = New gridtxt1
        Me.Gridtxtnewitemname = New gridtxt1
        Me.Gridtxttaxgrp = New gridtxt1
        Me.gridtxtalternativeitem = New gridtxt1
        Me.Gridtxtloc = New gridtxt1
        Me.Gridtxtdept = New gridtxt1
        Me.Atxtset = New gridtxt1
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Gridtxtprodgrp = New gridtxt1
        Me.tc1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lbbarcode
        '
        Me.lbbarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbbarcode.ForeColor = System.Drawing.Color.Navy
        Me.lbbarcode.Location = New System.Drawing.Point(241, 167)
        Me.lbbarcode.Name = "lbbarcode"
        Me.lbbarcode.Size = New System.Drawing.Size(100, 21)
        Me.lbbarcode.TabIndex = 52
        Me.lbbarcode.Text = "Bar Code"
        '
        'cmbitemcategory
        '
        Me.cmbitemcategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbitemcategory.FormattingEnabled = True
        Me.cmbitemcategory.Location = New System.Drawing.Point(108, 166)
        Me.cmbitemcategory.Name = "cmbitemcategory"
        Me.cmbitemcategory.Size = New System.Drawing.Size(157, 21)
        Me.cmbitemcategory.TabIndex = 9
        '
        'txtpcs
        '
        Me.txtpcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpcs.Location = New System.Drawing.Point(346, 113)
        Me.txtpcs.MaxLength = 8
        Me.txtpcs.Name = "txtpcs"
        Me.txtpcs.Size = New System.Drawing.Size(77, 22)
        Me.txtpcs.TabIndex = 6
        '
        'lbpcs
        '
        Me.lbpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbpcs.ForeColor = System.Drawing.Color.Navy
        Me.lbpcs.Location = New System.Drawing.Point(279, 117)
        Me.lbpcs.Name = "lbpcs"
        Me.lbpcs.Size = New System.Drawing.Size(65, 21)
        Me.lbpcs.TabIndex = 6
        Me.lbpcs.Text = "Pcs"
        '
        'txtsize
        '
        Me.txtsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsize.Location = New System.Drawing.Point(520, 4)
        Me.txtsize.MaxLength = 20
        Me.txtsize.Name = "txtsize"
        Me.txtsize.Size = New System.Drawing.Size(196, 22)
        Me.txtsize.TabIndex = 8
        Me.txtsize.Visible = False
        '
        'tc1
        '
        Me.tc1.Controls.Add(Me.TabPage1)
        Me.tc1.Controls.Add(Me.TabPage2)
        Me.tc1.Location = New System.Drawing.Point(2, 269)
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(736, 243)
        Me.tc1.TabIndex = 72
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.lblNewMinRate)
        Me.TabPage1.Controls.Add(Me.txtNewMinRate)
        Me.TabPage1.Controls.Add(Me.txtNewMaxRate)
        Me.TabPage1.Controls.Add(Me.lblNewMaxRate)
        Me.TabPage1.Controls.Add(Me.chkMaxQty)
        Me.TabPage1.Controls.Add(Me.BtnBrowse)
        Me.TabPage1.Controls.Add(Me.lblalternativeitem)
        Me.TabPage1.Controls.Add(Me.chkactiveinactive)
        Me.TabPage1.Controls.Add(Me.cbstopsale)
        Me.TabPage1.Controls.Add(Me.cbmaintstock)
        Me.TabPage1.Controls.Add(Me.lbreorderlvl)
        Me.TabPage1.Controls.Add(Me.chkmonthlyreport)
        Me.TabPage1.Controls.Add(Me.chkweeklyreport)
        Me.TabPage1.Controls.Add(Me.chkdailyreport)
        Me.TabPage1.Controls.Add(Me.chkinspe)
        Me.TabPage1.Controls.Add(Me.lbldrawingno)
        Me.TabPage1.Controls.Add(Me.txtimgfilenm)
        Me.TabPage1.Controls.Add(Me.lblimage)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.lblminqty)
        Me.TabPage1.Controls.Add(Me.ldsiscperamt)
        Me.TabPage1.Controls.Add(Me.lbltaxgrp)
        Me.TabPage1.Controls.Add(Me.lbllocate)
        Me.TabPage1.Controls.Add(Me.chkalldepartment)
        Me.TabPage1.Controls.Add(Me.lbldepart)
        Me.TabPage1.Controls.Add(Me.Gridtxttaxgrp)
        Me.TabPage1.Controls.Add(Me.gridtxtalternativeitem)
        Me.TabPage1.Controls.Add(Me.Gridtxtloc)
        Me.TabPage1.Controls.Add(Me.Gridtxtdept)
        Me.TabPage1.Controls.Add(Me.txtminqty)
        Me.TabPage1.Controls.Add(Me.txtreorderlvl)
        Me.TabPage1.Controls.Add(Me.txtdrawingno)
        Me.TabPage1.Controls.Add(Me.cbdisc)
        Me.TabPage1.Controls.Add(Me.txtdisc)
        Me.TabPage1.Controls.Add(Me.lblmaxqty)
        Me.TabPage1.Controls.Add(Me.txtmaxqty)
        Me.TabPage1.Controls.Add(Me.txtrate)
        Me.TabPage1.Controls.Add(Me.lblrate)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(728, 217)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = ".                          General                        ."
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtnewitemcode)
        Me.Panel1.Controls.Add(Me.txtolditemcode)
        Me.Panel1.Controls.Add(Me.lblnewitemname)
        Me.Panel1.Controls.Add(Me.lblnewitemno)
        Me.Panel1.Controls.Add(Me.lblolditemname)
        Me.Panel1.Controls.Add(Me.lblolditemno)
        Me.Panel1.Controls.Add(Me.txtnewitemno)
        Me.Panel1.Controls.Add(Me.txtnewitemname)
        Me.Panel1.Controls.Add(Me.GridtxtOlditemno)
        Me.Panel1.Controls.Add(Me.Gridtxtolditemname)
        Me.Panel1.Controls.Add(Me.Gridtxtnewitemno)
        Me.Panel1.Controls.Add(Me.Gridtxtnewitemname)
        Me.Panel1.Controls.Add(Me.btnsaveitem)
        Me.Panel1.Controls.Add(Me.btnclose)
        Me.Panel1.Location = New System.Drawing.Point(480, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 200)
        Me.Panel1.TabIndex = 566
        '
        'txtnewitemcode
        '
        Me.txtnewitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewitemcode.Location = New System.Drawing.Point(313, 62)
        Me.txtnewitemcode.Name = "txtnewitemcode"
        Me.txtnewitemcode.ReadOnly = True
        Me.txtnewitemcode.Size = New System.Drawing.Size(100, 20)
        Me.txtnewitemcode.TabIndex = 15
        '
        'txtolditemcode
        '
        Me.txtolditemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtolditemcode.Location = New System.Drawing.Point(313, 14)
        Me.txtolditemcode.Name = "txtolditemcode"
        Me.txtolditemcode.ReadOnly = True
        Me.txtolditemcode.Size = New System.Drawing.Size(100, 20)
        Me.txtolditemcode.TabIndex = 12
        '
        'lblnewitemname
        '
        Me.lblnewitemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnewitemname.ForeColor = System.Drawing.Color.Navy
        Me.lblnewitemname.Location = New System.Drawing.Point(7, 88)
        Me.lblnewitemname.Name = "lblnewitemname"
        Me.lblnewitemname.Size = New System.Drawing.Size(127, 21)
        Me.lblnewitemname.TabIndex = 5
        Me.lblnewitemname.Text = "New Item Name"
        '
        'lblnewitemno
        '
        Me.lblnewitemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnewitemno.ForeColor = System.Drawing.Color.Navy
        Me.lblnewitemno.Location = New System.Drawing.Point(7, 64)
        Me.lblnewitemno.Name = "lblnewitemno"
        Me.lblnewitemno.Size = New System.Drawing.Size(127, 21)
        Me.lblnewitemno.TabIndex = 4
        Me.lblnewitemno.Text = "New Item No."
        '
        'lblolditemname
        '
        Me.lblolditemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblolditemname.ForeColor = System.Drawing.Color.Navy
        Me.lblolditemname.Location = New System.Drawing.Point(7, 40)
        Me.lblolditemname.Name = "lblolditemname"
        Me.lblolditemname.Size = New System.Drawing.Size(127, 21)
        Me.lblolditemname.TabIndex = 3
        Me.lblolditemname.Text = "Old Item Name"
        '
        'lblolditemno
        '
        Me.lblolditemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblolditemno.ForeColor = System.Drawing.Color.Navy
        Me.lblolditemno.Location = New System.Drawing.Point(7, 16)
        Me.lblolditemno.Name = "lblolditemno"
        Me.lblolditemno.Size = New System.Drawing.Size(127, 21)
        Me.lblolditemno.TabIndex = 2
        Me.lblolditemno.Text = "Old Item No."
        '
        'txtnewitemno
        '
        Me.txtnewitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewitemno.Location = New System.Drawing.Point(429, 145)
        Me.txtnewitemno.Name = "txtnewitemno"
        Me.txtnewitemno.Size = New System.Drawing.Size(145, 20)
        Me.txtnewitemno.TabIndex = 8
        Me.txtnewitemno.Visible = False
        '
        'txtnewitemname
        '
        Me.txtnewitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewitemname.Location = New System.Drawing.Point(429, 171)
        Me.txtnewitemname.Name = "txtnewitemname"
        Me.txtnewitemname.Size = New System.Drawing.Size(278, 20)
        Me.txtnewitemname.TabIndex = 9
        Me.txtnewitemname.Visible = False
        '
        'btnsaveitem
        '
        Me.btnsaveitem.Location = New System.Drawing.Point(94, 132)
        Me.btnsaveitem.Name = "btnsaveitem"
        Me.btnsaveitem.Size = New System.Drawing.Size(142, 23)
        Me.btnsaveitem.TabIndex = 10
        Me.btnsaveitem.Text = "Transfer Item Name"
        Me.btnsaveitem.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(261, 127)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 23)
        Me.btnclose.TabIndex = 11
        Me.btnclose.Text = "Exit"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'lblNewMinRate
        '
        Me.lblNewMinRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewMinRate.ForeColor = System.Drawing.Color.Navy
        Me.lblNewMinRate.Location = New System.Drawing.Point(0, 159)
        Me.lblNewMinRate.Name = "lblNewMinRate"
        Me.lblNewMinRate.Size = New System.Drawing.Size(125, 21)
        Me.lblNewMinRate.TabIndex = 568
        Me.lblNewMinRate.Text = "Min. Rate (New)"
        '
        'txtNewMinRate
        '
        Me.txtNewMinRate.BackColor = System.Drawing.Color.Coral
        Me.txtNewMinRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewMinRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewMinRate.Location = New System.Drawing.Point(131, 156)
        Me.txtNewMinRate.MaxLength = 8
        Me.txtNewMinRate.Name = "txtNewMinRate"
        Me.txtNewMinRate.Size = New System.Drawing.Size(60, 22)
        Me.txtNewMinRate.TabIndex = 567
        Me.txtNewMinRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNewMaxRate
        '
        Me.txtNewMaxRate.BackColor = System.Drawing.Color.Khaki
        Me.txtNewMaxRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewMaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewMaxRate.Location = New System.Drawing.Point(276, 156)
        Me.txtNewMaxRate.MaxLength = 8
        Me.txtNewMaxRate.Name = "txtNewMaxRate"
        Me.txtNewMaxRate.Size = New System.Drawing.Size(60, 22)
        Me.txtNewMaxRate.TabIndex = 570
        Me.txtNewMaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNewMaxRate
        '
        Me.lblNewMaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewMaxRate.ForeColor = System.Drawing.Color.Navy
        Me.lblNewMaxRate.Location = New System.Drawing.Point(194, 157)
        Me.lblNewMaxRate.Name = "lblNewMaxRate"
        Me.lblNewMaxRate.Size = New System.Drawing.Size(82, 21)
        Me.lblNewMaxRate.TabIndex = 569
        Me.lblNewMaxRate.Text = "Max. Rate (New)"
        '
        'chkMaxQty
        '
        Me.chkMaxQty.Location = New System.Drawing.Point(335, 111)
        Me.chkMaxQty.Name = "chkMaxQty"
        Me.chkMaxQty.Size = New System.Drawing.Size(14, 17)
        Me.chkMaxQty.TabIndex = 16
        Me.chkMaxQty.Text = "Max. Qty"
        Me.chkMaxQty.UseVisualStyleBackColor = True
        Me.chkMaxQty.Visible = False
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(660, 3)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(64, 23)
        Me.BtnBrowse.TabIndex = 513
        Me.BtnBrowse.Text = "&Browse"
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'lblalternativeitem
        '
        Me.lblalternativeitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblalternativeitem.ForeColor = System.Drawing.Color.Blue
        Me.lblalternativeitem.Location = New System.Drawing.Point(-1, 35)
        Me.lblalternativeitem.Name = "lblalternativeitem"
        Me.lblalternativeitem.Size = New System.Drawing.Size(125, 21)
        Me.lblalternativeitem.TabIndex = 510
        Me.lblalternativeitem.Text = "Alternative Item"
        '
        'chkactiveinactive
        '
        Me.chkactiveinactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkactiveinactive.ForeColor = System.Drawing.Color.Navy
        Me.chkactiveinactive.Location = New System.Drawing.Point(346, 44)
        Me.chkactiveinactive.Name = "chkactiveinactive"
        Me.chkactiveinactive.Size = New System.Drawing.Size(135, 21)
        Me.chkactiveinactive.TabIndex = 28
        Me.chkactiveinactive.Text = "Inactive"
        Me.chkactiveinactive.UseVisualStyleBackColor = True
        '
        'cbstopsale
        '
        Me.cbstopsale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbstopsale.ForeColor = System.Drawing.Color.Navy
        Me.cbstopsale.Location = New System.Drawing.Point(346, 65)
        Me.cbstopsale.Name = "cbstopsale"
        Me.cbstopsale.Size = New System.Drawing.Size(135, 21)
        Me.cbstopsale.TabIndex = 29
        Me.cbstopsale.Text = "Stop Sale"
        Me.cbstopsale.UseVisualStyleBackColor = True
        '
        'cbmaintstock
        '
        Me.cbmaintstock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbmaintstock.ForeColor = System.Drawing.Color.Navy
        Me.cbmaintstock.Location = New System.Drawing.Point(346, 23)
        Me.cbmaintstock.Name = "cbmaintstock"
        Me.cbmaintstock.Size = New System.Drawing.Size(135, 21)
        Me.cbmaintstock.TabIndex = 27
        Me.cbmaintstock.Text = "Maintain Stock"
        Me.cbmaintstock.UseVisualStyleBackColor = True
        '
        'lbreorderlvl
        '
        Me.lbreorderlvl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbreorderlvl.ForeColor = System.Drawing.Color.Navy
        Me.lbreorderlvl.Location = New System.Drawing.Point(-1, 135)
        Me.lbreorderlvl.Name = "lbreorderlvl"
        Me.lbreorderlvl.Size = New System.Drawing.Size(125, 21)
        Me.lbreorderlvl.TabIndex = 87
        Me.lbreorderlvl.Text = "Min. Rate"
        '
        'chkmonthlyreport
        '
        Me.chkmonthlyreport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmonthlyreport.ForeColor = System.Drawing.Color.Navy
        Me.chkmonthlyreport.Location = New System.Drawing.Point(346, 170)
        Me.chkmonthlyreport.Name = "chkmonthlyreport"
        Me.chkmonthlyreport.Size = New System.Drawing.Size(135, 21)
        Me.chkmonthlyreport.TabIndex = 34
        Me.chkmonthlyreport.Text = "Painting"
        Me.chkmonthlyreport.UseVisualStyleBackColor = True
        '
        'chkweeklyreport
        '
        Me.chkweeklyreport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkweeklyreport.ForeColor = System.Drawing.Color.Navy
        Me.chkweeklyreport.Location = New System.Drawing.Point(346, 149)
        Me.chkweeklyreport.Name = "chkweeklyreport"
        Me.chkweeklyreport.Size = New System.Drawing.Size(135, 21)
        Me.chkweeklyreport.TabIndex = 33
        Me.chkweeklyreport.Text = "Packing"
        Me.chkweeklyreport.UseVisualStyleBackColor = True
        '
        'chkdailyreport
        '
        Me.chkdailyreport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdailyreport.ForeColor = System.Drawing.Color.Navy
        Me.chkdailyreport.Location = New System.Drawing.Point(346, 128)
        Me.chkdailyreport.Name = "chkdailyreport"
        Me.chkdailyreport.Size = New System.Drawing.Size(135, 21)
        Me.chkdailyreport.TabIndex = 32
        Me.chkdailyreport.Text = "Daily Report"
        Me.chkdailyreport.UseVisualStyleBackColor = True
        '
        'chkinspe
        '
        Me.chkinspe.Checked = True
        Me.chkinspe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinspe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinspe.ForeColor = System.Drawing.Color.Navy
        Me.chkinspe.Location = New System.Drawing.Point(346, 107)
        Me.chkinspe.Name = "chkinspe"
        Me.chkinspe.Size = New System.Drawing.Size(135, 21)
        Me.chkinspe.TabIndex = 31
        Me.chkinspe.Text = "Inspection"
        Me.chkinspe.UseVisualStyleBackColor = True
        '
        'lbldrawingno
        '
        Me.lbldrawingno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldrawingno.ForeColor = System.Drawing.Color.Navy
        Me.lbldrawingno.Location = New System.Drawing.Point(-1, 159)
        Me.lbldrawingno.Name = "lbldrawingno"
        Me.lbldrawingno.Size = New System.Drawing.Size(125, 21)
        Me.lbldrawingno.TabIndex = 79
        Me.lbldrawingno.Text = "Catlog / Drawing "
        '
        'txtimgfilenm
        '
        Me.txtimgfilenm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtimgfilenm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtimgfilenm.Location = New System.Drawing.Point(551, 3)
        Me.txtimgfilenm.MaxLength = 300
        Me.txtimgfilenm.Name = "txtimgfilenm"
        Me.txtimgfilenm.Size = New System.Drawing.Size(108, 22)
        Me.txtimgfilenm.TabIndex = 35
        '
        'lblimage
        '
        Me.lblimage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblimage.ForeColor = System.Drawing.Color.Navy
        Me.lblimage.Location = New System.Drawing.Point(428, 5)
        Me.lblimage.Name = "lblimage"
        Me.lblimage.Size = New System.Drawing.Size(121, 21)
        Me.lblimage.TabIndex = 77
        Me.lblimage.Text = "Image File Name"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(507, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(217, 177)
        Me.PictureBox1.TabIndex = 76
        Me.PictureBox1.TabStop = False
        '
        'lblminqty
        '
        Me.lblminqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminqty.ForeColor = System.Drawing.Color.Navy
        Me.lblminqty.Location = New System.Drawing.Point(-1, 110)
        Me.lblminqty.Name = "lblminqty"
        Me.lblminqty.Size = New System.Drawing.Size(125, 21)
        Me.lblminqty.TabIndex = 66
        Me.lblminqty.Text = "Min. Qty"
        '
        'ldsiscperamt
        '
        Me.ldsiscperamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ldsiscperamt.ForeColor = System.Drawing.Color.Navy
        Me.ldsiscperamt.Location = New System.Drawing.Point(-1, 184)
        Me.ldsiscperamt.Name = "ldsiscperamt"
        Me.ldsiscperamt.Size = New System.Drawing.Size(125, 21)
        Me.ldsiscperamt.TabIndex = 73
        Me.ldsiscperamt.Text = "Disc(% / Amt)"
        '
        'lbltaxgrp
        '
        Me.lbltaxgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltaxgrp.ForeColor = System.Drawing.Color.Blue
        Me.lbltaxgrp.Location = New System.Drawing.Point(-1, 11)
        Me.lbltaxgrp.Name = "lbltaxgrp"
        Me.lbltaxgrp.Size = New System.Drawing.Size(125, 21)
        Me.lbltaxgrp.TabIndex = 9
        Me.lbltaxgrp.Text = "Tax Group"
        '
        'lbllocate
        '
        Me.lbllocate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllocate.ForeColor = System.Drawing.Color.Blue
        Me.lbllocate.Location = New System.Drawing.Point(-1, 61)
        Me.lbllocate.Name = "lbllocate"
        Me.lbllocate.Size = New System.Drawing.Size(125, 21)
        Me.lbllocate.TabIndex = 11
        Me.lbllocate.Text = "Def. Location"
        '
        'chkalldepartment
        '
        Me.chkalldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkalldepartment.ForeColor = System.Drawing.Color.Navy
        Me.chkalldepartment.Location = New System.Drawing.Point(346, 86)
        Me.chkalldepartment.Name = "chkalldepartment"
        Me.chkalldepartment.Size = New System.Drawing.Size(135, 21)
        Me.chkalldepartment.TabIndex = 30
        Me.chkalldepartment.Text = "All Department"
        Me.chkalldepartment.UseVisualStyleBackColor = True
        '
        'lbldepart
        '
        Me.lbldepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepart.ForeColor = System.Drawing.Color.Blue
        Me.lbldepart.Location = New System.Drawing.Point(-1, 86)
        Me.lbldepart.Name = "lbldepart"
        Me.lbldepart.Size = New System.Drawing.Size(125, 21)
        Me.lbldepart.TabIndex = 14
        Me.lbldepart.Text = "Department"
        '
        'txtminqty
        '
        Me.txtminqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtminqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtminqty.Location = New System.Drawing.Point(131, 108)
        Me.txtminqty.MaxLength = 8
        Me.txtminqty.Name = "txtminqty"
        Me.txtminqty.Size = New System.Drawing.Size(60, 22)
        Me.txtminqty.TabIndex = 21
        Me.txtminqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtreorderlvl
        '
        Me.txtreorderlvl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtreorderlvl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtreorderlvl.Location = New System.Drawing.Point(131, 132)
        Me.txtreorderlvl.MaxLength = 8
        Me.txtreorderlvl.Name = "txtreorderlvl"
        Me.txtreorderlvl.Size = New System.Drawing.Size(60, 22)
        Me.txtreorderlvl.TabIndex = 23
        Me.txtreorderlvl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtdrawingno
        '
        Me.txtdrawingno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdrawingno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdrawingno.Location = New System.Drawing.Point(131, 156)
        Me.txtdrawingno.MaxLength = 15
        Me.txtdrawingno.Name = "txtdrawingno"
        Me.txtdrawingno.Size = New System.Drawing.Size(205, 22)
        Me.txtdrawingno.TabIndex = 24
        '
        'cbdisc
        '
        Me.cbdisc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbdisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbdisc.FormattingEnabled = True
        Me.cbdisc.Items.AddRange(New Object() {"Disc(%)", "Disc Amt"})
        Me.cbdisc.Location = New System.Drawing.Point(131, 180)
        Me.cbdisc.Name = "cbdisc"
        Me.cbdisc.Size = New System.Drawing.Size(127, 24)
        Me.cbdisc.TabIndex = 25
        '
        'txtdisc
        '
        Me.txtdisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdisc.Location = New System.Drawing.Point(265, 181)
        Me.txtdisc.MaxLength = 8
        Me.txtdisc.Name = "txtdisc"
        Me.txtdisc.Size = New System.Drawing.Size(71, 22)
        Me.txtdisc.TabIndex = 26
        '
        'lblmaxqty
        '
        Me.lblmaxqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmaxqty.ForeColor = System.Drawing.Color.Navy
        Me.lblmaxqty.Location = New System.Drawing.Point(191, 109)
        Me.lblmaxqty.Name = "lblmaxqty"
        Me.lblmaxqty.Size = New System.Drawing.Size(84, 21)
        Me.lblmaxqty.TabIndex = 67
        Me.lblmaxqty.Text = "Max. Qty"
        '
        'txtmaxqty
        '
        Me.txtmaxqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmaxqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmaxqty.Location = New System.Drawing.Point(275, 108)
        Me.txtmaxqty.MaxLength = 8
        Me.txtmaxqty.Name = "txtmaxqty"
        Me.txtmaxqty.Size = New System.Drawing.Size(60, 22)
        Me.txtmaxqty.TabIndex = 22
        Me.txtmaxqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtrate
        '
        Me.txtrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrate.Location = New System.Drawing.Point(275, 132)
        Me.txtrate.MaxLength = 8
        Me.txtrate.Name = "txtrate"
        Me.txtrate.Size = New System.Drawing.Size(60, 22)
        Me.txtrate.TabIndex = 512
        Me.txtrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblrate
        '
        Me.lblrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrate.ForeColor = System.Drawing.Color.Navy
        Me.lblrate.Location = New System.Drawing.Point(193, 133)
        Me.lblrate.Name = "lblrate"
        Me.lblrate.Size = New System.Drawing.Size(82, 21)
        Me.lblrate.TabIndex = 511
        Me.lblrate.Text = "Max. Rate"
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.Atxtset)
        Me.TabPage2.Controls.Add(Me.chkdelete)
        Me.TabPage2.Controls.Add(Me.lblprevendorforpurchase)
        Me.TabPage2.Controls.Add(Me.lbldesc)
        Me.TabPage2.Controls.Add(Me.txtpodesc)
        Me.TabPage2.Controls.Add(Me.txtdesc)
        Me.TabPage2.Controls.Add(Me.lblpodesc)
        Me.TabPage2.Controls.Add(Me.MSF)
        Me.TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(728, 217)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "                    General1                    "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkdelete
        '
        Me.chkdelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkdelete.Location = New System.Drawing.Point(627, 8)
        Me.chkdelete.Name = "chkdelete"
        Me.chkdelete.Size = New System.Drawing.Size(89, 21)
        Me.chkdelete.TabIndex = 76
        Me.chkdelete.Text = "Delete"
        Me.chkdelete.UseVisualStyleBackColor = True
        '
        'lblprevendorforpurchase
        '
        Me.lblprevendorforpurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprevendorforpurchase.ForeColor = System.Drawing.Color.Navy
        Me.lblprevendorforpurchase.Location = New System.Drawing.Point(391, 9)
        Me.lblprevendorforpurchase.Name = "lblprevendorforpurchase"
        Me.lblprevendorforpurchase.Size = New System.Drawing.Size(226, 21)
        Me.lblprevendorforpurchase.TabIndex = 72
        Me.lblprevendorforpurchase.Text = "Prefer Vendor For Purchase"
        '
        'lbldesc
        '
        Me.lbldesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldesc.ForeColor = System.Drawing.Color.Navy
        Me.lbldesc.Location = New System.Drawing.Point(3, 10)
        Me.lbldesc.Name = "lbldesc"
        Me.lbldesc.Size = New System.Drawing.Size(95, 21)
        Me.lbldesc.TabIndex = 43
        Me.lbldesc.Text = "Description"
        '
        'txtpodesc
        '
        Me.txtpodesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpodesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpodesc.Location = New System.Drawing.Point(99, 103)
        Me.txtpodesc.MaxLength = 100
        Me.txtpodesc.Multiline = True
        Me.txtpodesc.Name = "txtpodesc"
        Me.txtpodesc.Size = New System.Drawing.Size(283, 99)
        Me.txtpodesc.TabIndex = 37
        '
        'txtdesc
        '
        Me.txtdesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdesc.Location = New System.Drawing.Point(99, 6)
        Me.txtdesc.MaxLength = 100
        Me.txtdesc.Multiline = True
        Me.txtdesc.Name = "txtdesc"
        Me.txtdesc.Size = New System.Drawing.Size(283, 95)
        Me.txtdesc.TabIndex = 36
        '
        'lblpodesc
        '
        Me.lblpodesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpodesc.ForeColor = System.Drawing.Color.Navy
        Me.lblpodesc.Location = New System.Drawing.Point(3, 107)
        Me.lblpodesc.Name = "lblpodesc"
        Me.lblpodesc.Size = New System.Drawing.Size(95, 21)
        Me.lblpodesc.TabIndex = 67
        Me.lblpodesc.Text = "P.O. Desc."
        '
        'txtpurrate
        '
        Me.txtpurrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpurrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpurrate.Location = New System.Drawing.Point(641, 513)
        Me.txtpurrate.MaxLength = 8
        Me.txtpurrate.Name = "txtpurrate"
        Me.txtpurrate.Size = New System.Drawing.Size(14, 22)
        Me.txtpurrate.TabIndex = 18
        Me.txtpurrate.Visible = False
        '
        'lblpur
        '
        Me.lblpur.AutoSize = True
        Me.lblpur.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpur.ForeColor = System.Drawing.Color.Navy
        Me.lblpur.Location = New System.Drawing.Point(576, 515)
        Me.lblpur.Name = "lblpur"
        Me.lblpur.Size = New System.Drawing.Size(63, 16)
        Me.lblpur.TabIndex = 12
        Me.lblpur.Text = "Pur. Rate"
        Me.lblpur.Visible = False
        '
        'lblsalerate
        '
        Me.lblsalerate.AutoSize = True
        Me.lblsalerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsalerate.ForeColor = System.Drawing.Color.Navy
        Me.lblsalerate.Location = New System.Drawing.Point(661, 514)
        Me.lblsalerate.Name = "lblsalerate"
        Me.lblsalerate.Size = New System.Drawing.Size(68, 16)
        Me.lblsalerate.TabIndex = 15
        Me.lblsalerate.Text = "Sale Rate"
        Me.lblsalerate.Visible = False
        '
        'txtsalerate
        '
        Me.txtsalerate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsalerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsalerate.Location = New System.Drawing.Point(724, 514)
        Me.txtsalerate.MaxLength = 8
        Me.txtsalerate.Name = "txtsalerate"
        Me.txtsalerate.Size = New System.Drawing.Size(14, 22)
        Me.txtsalerate.TabIndex = 19
        Me.txtsalerate.Visible = False
        '
        'lblbrandname
        '
        Me.lblbrandname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbrandname.ForeColor = System.Drawing.Color.Blue
        Me.lblbrandname.Location = New System.Drawing.Point(-2, 220)
        Me.lblbrandname.Name = "lblbrandname"
        Me.lblbrandname.Size = New System.Drawing.Size(110, 21)
        Me.lblbrandname.TabIndex = 8
        Me.lblbrandname.Text = "Brand Name"
        '
        'lblitemgrp
        '
        Me.lblitemgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemgrp.ForeColor = System.Drawing.Color.Blue
        Me.lblitemgrp.Location = New System.Drawing.Point(-2, 194)
        Me.lblitemgrp.Name = "lblitemgrp"
        Me.lblitemgrp.Size = New System.Drawing.Size(110, 21)
        Me.lblitemgrp.TabIndex = 7
        Me.lblitemgrp.Text = "Item Group"
        '
        'txtbarcode
        '
        Me.txtbarcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbarcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtbarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbarcode.Location = New System.Drawing.Point(346, 166)
        Me.txtbarcode.MaxLength = 30
        Me.txtbarcode.Name = "txtbarcode"
        Me.txtbarcode.Size = New System.Drawing.Size(78, 22)
        Me.txtbarcode.TabIndex = 10
        '
        'lbweight
        '
        Me.lbweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbweight.ForeColor = System.Drawing.Color.Navy
        Me.lbweight.Location = New System.Drawing.Point(41, 143)
        Me.lbweight.Name = "lbweight"
        Me.lbweight.Size = New System.Drawing.Size(65, 21)
        Me.lbweight.TabIndex = 53
        Me.lbweight.Text = "Weight"
        '
        'txtweight
        '
        Me.txtweight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtweight.Location = New System.Drawing.Point(108, 140)
        Me.txtweight.MaxLength = 8
        Me.txtweight.Name = "txtweight"
        Me.txtweight.Size = New System.Drawing.Size(77, 22)
        Me.txtweight.TabIndex = 7
        Me.txtweight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtaliase
        '
        Me.txtaliase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaliase.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtaliase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaliase.Location = New System.Drawing.Point(108, 56)
        Me.txtaliase.MaxLength = 50
        Me.txtaliase.Name = "txtaliase"
        Me.txtaliase.Size = New System.Drawing.Size(316, 22)
        Me.txtaliase.TabIndex = 3
        '
        'txtitemnamee
        '
        Me.txtitemnamee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtitemnamee.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtitemnamee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitemnamee.Location = New System.Drawing.Point(108, 29)
        Me.txtitemnamee.MaxLength = 50
        Me.txtitemnamee.Name = "txtitemnamee"
        Me.txtitemnamee.Size = New System.Drawing.Size(316, 22)
        Me.txtitemnamee.TabIndex = 2
        '
        'lblprodgrp
        '
        Me.lblprodgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprodgrp.ForeColor = System.Drawing.Color.Blue
        Me.lblprodgrp.Location = New System.Drawing.Point(-2, 97)
        Me.lblprodgrp.Name = "lblprodgrp"
        Me.lblprodgrp.Size = New System.Drawing.Size(110, 21)
        Me.lblprodgrp.TabIndex = 10
        Me.lblprodgrp.Text = "Prod. Group"
        '
        'txthsncode
        '
        Me.txthsncode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthsncode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txthsncode.Location = New System.Drawing.Point(306, 3)
        Me.txthsncode.MaxLength = 10
        Me.txthsncode.Name = "txthsncode"
        Me.txthsncode.Size = New System.Drawing.Size(118, 22)
        Me.txthsncode.TabIndex = 1
        '
        'txtitemno
        '
        Me.txtitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtitemno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtitemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitemno.Location = New System.Drawing.Point(108, 3)
        Me.txtitemno.MaxLength = 12
        Me.txtitemno.Name = "txtitemno"
        Me.txtitemno.Size = New System.Drawing.Size(109, 22)
        Me.txtitemno.TabIndex = 0
        '
        'dgvitem
        '
        Me.dgvitem.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvitem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvitem.Location = New System.Drawing.Point(429, 27)
        Me.dgvitem.MultiSelect = False
        Me.dgvitem.Name = "dgvitem"
        Me.dgvitem.ReadOnly = True
        Me.dgvitem.RowHeadersVisible = False
        Me.dgvitem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvitem.Size = New System.Drawing.Size(306, 190)
        Me.dgvitem.TabIndex = 46
        '
        'lblhsncode
        '
        Me.lblhsncode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhsncode.ForeColor = System.Drawing.Color.Navy
        Me.lblhsncode.Location = New System.Drawing.Point(224, 5)
        Me.lblhsncode.Name = "lblhsncode"
        Me.lblhsncode.Size = New System.Drawing.Size(82, 21)
        Me.lblhsncode.TabIndex = 3
        Me.lblhsncode.Text = "HSN Code"
        '
        'lblItemcategory
        '
        Me.lblItemcategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemcategory.ForeColor = System.Drawing.Color.Navy
        Me.lblItemcategory.Location = New System.Drawing.Point(-2, 168)
        Me.lblItemcategory.Name = "lblItemcategory"
        Me.lblItemcategory.Size = New System.Drawing.Size(110, 21)
        Me.lblItemcategory.TabIndex = 74
        Me.lblItemcategory.Text = "Item Cat."
        '
        'lblunit
        '
        Me.lblunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunit.ForeColor = System.Drawing.Color.Blue
        Me.lblunit.Location = New System.Drawing.Point(-2, 115)
        Me.lblunit.Name = "lblunit"
        Me.lblunit.Size = New System.Drawing.Size(110, 21)
        Me.lblunit.TabIndex = 5
        Me.lblunit.Text = "Unit"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(430, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(88, 22)
        Me.txtcode.TabIndex = 256
        '
        'lblaliasnm
        '
        Me.lblaliasnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblaliasnm.ForeColor = System.Drawing.Color.Navy
        Me.lblaliasnm.Location = New System.Drawing.Point(-2, 58)
        Me.lblaliasnm.Name = "lblaliasnm"
        Me.lblaliasnm.Size = New System.Drawing.Size(110, 21)
        Me.lblaliasnm.TabIndex = 4
        Me.lblaliasnm.Text = "Alias"
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.ForeColor = System.Drawing.Color.Navy
        Me.lblname.Location = New System.Drawing.Point(-2, 31)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(110, 21)
        Me.lblname.TabIndex = 2
        Me.lblname.Text = "Name"
        '
        'lblitemno
        '
        Me.lblitemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemno.ForeColor = System.Drawing.Color.Navy
        Me.lblitemno.Location = New System.Drawing.Point(-2, 5)
        Me.lblitemno.Name = "lblitemno"
        Me.lblitemno.Size = New System.Drawing.Size(110, 21)
        Me.lblitemno.TabIndex = 1
        Me.lblitemno.Text = "Item No."
        '
        'lblpoplusminus
        '
        Me.lblpoplusminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpoplusminus.ForeColor = System.Drawing.Color.Navy
        Me.lblpoplusminus.Location = New System.Drawing.Point(-2, 246)
        Me.lblpoplusminus.Name = "lblpoplusminus"
        Me.lblpoplusminus.Size = New System.Drawing.Size(150, 21)
        Me.lblpoplusminus.TabIndex = 0
        Me.lblpoplusminus.Text = "+/- POQty(% / Amt)"
        '
        'lblsize
        '
        Me.lblsize.AutoSize = True
        Me.lblsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsize.ForeColor = System.Drawing.Color.Navy
        Me.lblsize.Location = New System.Drawing.Point(484, 7)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(34, 16)
        Me.lblsize.TabIndex = 63
        Me.lblsize.Text = "Size"
        Me.lblsize.Visible = False
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(362, 517)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(194, 21)
        Me.LBMessage.TabIndex = 507
        Me.LBMessage.Text = "Message"
        '
        'txtprodunit
        '
        Me.txtprodunit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtprodunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtprodunit.Location = New System.Drawing.Point(346, 95)
        Me.txtprodunit.MaxLength = 9
        Me.txtprodunit.Name = "txtprodunit"
        Me.txtprodunit.ReadOnly = True
        Me.txtprodunit.Size = New System.Drawing.Size(77, 22)
        Me.txtprodunit.TabIndex = 556
        '
        'lblpurcahseunit
        '
        Me.lblpurcahseunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpurcahseunit.ForeColor = System.Drawing.Color.Blue
        Me.lblpurcahseunit.Location = New System.Drawing.Point(-2, 145)
        Me.lblpurcahseunit.Name = "lblpurcahseunit"
        Me.lblpurcahseunit.Size = New System.Drawing.Size(110, 21)
        Me.lblpurcahseunit.TabIndex = 508
        Me.lblpurcahseunit.Text = "Purcahse Unit"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.sendsms)
        Me.Panel2.Controls.Add(Me.cmbAPA)
        Me.Panel2.Controls.Add(Me.combounit)
        Me.Panel2.Controls.Add(Me.txtweight)
        Me.Panel2.Controls.Add(Me.Gridtxtpurchaseunit)
        Me.Panel2.Controls.Add(Me.txtlength)
        Me.Panel2.Controls.Add(Me.lbllength)
        Me.Panel2.Controls.Add(Me.BtnTranItmNm)
        Me.Panel2.Controls.Add(Me.lblstock)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.PanBtn)
        Me.Panel2.Controls.Add(Me.chkdirectsave)
        Me.Panel2.Controls.Add(Me.txtprodunit)
        Me.Panel2.Controls.Add(Me.LBMessage)
        Me.Panel2.Controls.Add(Me.lblitemno)
        Me.Panel2.Controls.Add(Me.lblname)
        Me.Panel2.Controls.Add(Me.lblaliasnm)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.lblunit)
        Me.Panel2.Controls.Add(Me.lblItemcategory)
        Me.Panel2.Controls.Add(Me.lblhsncode)
        Me.Panel2.Controls.Add(Me.dgvitem)
        Me.Panel2.Controls.Add(Me.txtitemno)
        Me.Panel2.Controls.Add(Me.txthsncode)
        Me.Panel2.Controls.Add(Me.txtitemnamee)
        Me.Panel2.Controls.Add(Me.txtaliase)
        Me.Panel2.Controls.Add(Me.txtbarcode)
        Me.Panel2.Controls.Add(Me.lblitemgrp)
        Me.Panel2.Controls.Add(Me.lblbrandname)
        Me.Panel2.Controls.Add(Me.txtsalerate)
        Me.Panel2.Controls.Add(Me.lblsalerate)
        Me.Panel2.Controls.Add(Me.lblpur)
        Me.Panel2.Controls.Add(Me.txtpurrate)
        Me.Panel2.Controls.Add(Me.txtsize)
        Me.Panel2.Controls.Add(Me.txtpcs)
        Me.Panel2.Controls.Add(Me.lblwidth)
        Me.Panel2.Controls.Add(Me.txtwidth)
        Me.Panel2.Controls.Add(Me.lblheight)
        Me.Panel2.Controls.Add(Me.txtheight)
        Me.Panel2.Controls.Add(Me.cmbitemcategory)
        Me.Panel2.Controls.Add(Me.Gridtxt1)
        Me.Panel2.Controls.Add(Me.Gridtxtbrand)
        Me.Panel2.Controls.Add(Me.lbweight)
        Me.Panel2.Controls.Add(Me.lbpcs)
        Me.Panel2.Controls.Add(Me.lbbarcode)
        Me.Panel2.Controls.Add(Me.lblsize)
        Me.Panel2.Controls.Add(Me.cmbinwardqty)
        Me.Panel2.Controls.Add(Me.txtinwardqty)
        Me.Panel2.Controls.Add(Me.cmbpoqty)
        Me.Panel2.Controls.Add(Me.txtpoqty)
        Me.Panel2.Controls.Add(Me.tc1)
        Me.Panel2.Controls.Add(Me.lblpoplusminus)
        Me.Panel2.Controls.Add(Me.lblinwardplusminus)
        Me.Panel2.Controls.Add(Me.lblpurcahseunit)
        Me.Panel2.Controls.Add(Me.lblprodgrp)
        Me.Panel2.Controls.Add(Me.Gridtxtprodgrp)
        Me.Panel2.Location = New System.Drawing.Point(2, 34)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(743, 576)
        Me.Panel2.TabIndex = 63
        '
        'sendsms
        '
        Me.sendsms.Checked = True
        Me.sendsms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sendsms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sendsms.Location = New System.Drawing.Point(456, 220)
        Me.sendsms.Name = "sendsms"
        Me.sendsms.Size = New System.Drawing.Size(85, 16)
        Me.sendsms.TabIndex = 567
        Me.sendsms.Text = "Send SMS"
        Me.sendsms.UseVisualStyleBackColor = True
        '
        'cmbAPA
        '
        Me.cmbAPA.FormattingEnabled = True
        Me.cmbAPA.Items.AddRange(New Object() {"All", "Approved", "Pending"})
        Me.cmbAPA.Location = New System.Drawing.Point(523, 3)
        Me.cmbAPA.Name = "cmbAPA"
        Me.cmbAPA.Size = New System.Drawing.Size(129, 21)
        Me.cmbAPA.TabIndex = 566
        '
        'txtlength
        '
        Me.txtlength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlength.Location = New System.Drawing.Point(108, 84)
        Me.txtlength.MaxLength = 8
        Me.txtlength.Name = "txtlength"
        Me.txtlength.Size = New System.Drawing.Size(63, 22)
        Me.txtlength.TabIndex = 14
        Me.txtlength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbllength
        '
        Me.lbllength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllength.ForeColor = System.Drawing.Color.Navy
        Me.lbllength.Location = New System.Drawing.Point(-2, 86)
        Me.lbllength.Name = "lbllength"
        Me.lbllength.Size = New System.Drawing.Size(110, 21)
        Me.lbllength.TabIndex = 514
        Me.lbllength.Text = "Length(mm)"
        '
        'BtnTranItmNm
        '
        Me.BtnTranItmNm.Location = New System.Drawing.Point(591, 542)
        Me.BtnTranItmNm.Name = "BtnTranItmNm"
        Me.BtnTranItmNm.Size = New System.Drawing.Size(148, 23)
        Me.BtnTranItmNm.TabIndex = 565
        Me.BtnTranItmNm.Text = "Transfer Item Name"
        Me.BtnTranItmNm.UseVisualStyleBackColor = True
        '
        'lblstock
        '
        Me.lblstock.Location = New System.Drawing.Point(520, 2)
        Me.lblstock.Name = "lblstock"
        Me.lblstock.Size = New System.Drawing.Size(215, 21)
        Me.lblstock.TabIndex = 559
        Me.lblstock.Text = "Label1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(660, 218)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 558
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(2, 514)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(354, 44)
        Me.PanBtn.TabIndex = 556
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(260, 9)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(179, 9)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(98, 9)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(17, 9)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'chkdirectsave
        '
        Me.chkdirectsave.Location = New System.Drawing.Point(615, 242)
        Me.chkdirectsave.Name = "chkdirectsave"
        Me.chkdirectsave.Size = New System.Drawing.Size(125, 21)
        Me.chkdirectsave.TabIndex = 557
        Me.chkdirectsave.Text = "Direct Save"
        Me.chkdirectsave.UseVisualStyleBackColor = True
        '
        'lblwidth
        '
        Me.lblwidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwidth.ForeColor = System.Drawing.Color.Navy
        Me.lblwidth.Location = New System.Drawing.Point(172, 86)
        Me.lblwidth.Name = "lblwidth"
        Me.lblwidth.Size = New System.Drawing.Size(58, 21)
        Me.lblwidth.TabIndex = 516
        Me.lblwidth.Text = "Width"
        '
        'txtwidth
        '
        Me.txtwidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtwidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtwidth.Location = New System.Drawing.Point(231, 84)
        Me.txtwidth.MaxLength = 8
        Me.txtwidth.Name = "txtwidth"
        Me.txtwidth.Size = New System.Drawing.Size(65, 22)
        Me.txtwidth.TabIndex = 15
        Me.txtwidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblheight
        '
        Me.lblheight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblheight.ForeColor = System.Drawing.Color.Navy
        Me.lblheight.Location = New System.Drawing.Point(298, 86)
        Me.lblheight.Name = "lblheight"
        Me.lblheight.Size = New System.Drawing.Size(60, 21)
        Me.lblheight.TabIndex = 518
        Me.lblheight.Text = "Height"
        '
        'txtheight
        '
        Me.txtheight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtheight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtheight.Location = New System.Drawing.Point(358, 84)
        Me.txtheight.MaxLength = 8
        Me.txtheight.Name = "txtheight"
        Me.txtheight.Size = New System.Drawing.Size(65, 22)
        Me.txtheight.TabIndex = 16
        Me.txtheight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbinwardqty
        '
        Me.cmbinwardqty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbinwardqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbinwardqty.FormattingEnabled = True
        Me.cmbinwardqty.Items.AddRange(New Object() {"Qty(%)", "Qty"})
        Me.cmbinwardqty.Location = New System.Drawing.Point(456, 243)
        Me.cmbinwardqty.Name = "cmbinwardqty"
        Me.cmbinwardqty.Size = New System.Drawing.Size(59, 24)
        Me.cmbinwardqty.TabIndex = 563
        '
        'txtinwardqty
        '
        Me.txtinwardqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtinwardqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtinwardqty.Location = New System.Drawing.Point(515, 243)
        Me.txtinwardqty.MaxLength = 8
        Me.txtinwardqty.Name = "txtinwardqty"
        Me.txtinwardqty.Size = New System.Drawing.Size(71, 22)
        Me.txtinwardqty.TabIndex = 564
        Me.txtinwardqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbpoqty
        '
        Me.cmbpoqty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpoqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpoqty.FormattingEnabled = True
        Me.cmbpoqty.Items.AddRange(New Object() {"Qty(%)", "Qty"})
        Me.cmbpoqty.Location = New System.Drawing.Point(148, 243)
        Me.cmbpoqty.Name = "cmbpoqty"
        Me.cmbpoqty.Size = New System.Drawing.Size(63, 24)
        Me.cmbpoqty.TabIndex = 560
        '
        'txtpoqty
        '
        Me.txtpoqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpoqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpoqty.Location = New System.Drawing.Point(214, 243)
        Me.txtpoqty.MaxLength = 8
        Me.txtpoqty.Name = "txtpoqty"
        Me.txtpoqty.Size = New System.Drawing.Size(71, 22)
        Me.txtpoqty.TabIndex = 561
        Me.txtpoqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblinwardplusminus
        '
        Me.lblinwardplusminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinwardplusminus.ForeColor = System.Drawing.Color.Navy
        Me.lblinwardplusminus.Location = New System.Drawing.Point(288, 246)
        Me.lblinwardplusminus.Name = "lblinwardplusminus"
        Me.lblinwardplusminus.Size = New System.Drawing.Size(168, 21)
        Me.lblinwardplusminus.TabIndex = 562
        Me.lblinwardplusminus.Text = "+/- InwardQty(% / Amt)"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(1, -3)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(741, 28)
        Me.lbltitle.TabIndex = 74
        Me.lbltitle.Text = "ITEM  MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(607, 3)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 75
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(19, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 503
        Me.LblRight.Text = "Rights"
        '
        'combounit
        '
        Me.combounit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.combounit.CheckValue = False
        Me.combounit.DbQuery = "select Name,MstID from MstGen"
        Me.combounit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combounit.Location = New System.Drawing.Point(108, 113)
        Me.combounit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.combounit.Name = "combounit"
        Me.combounit.Size = New System.Drawing.Size(130, 24)
        Me.combounit.TabIndex = 5
        Me.combounit.TabNm = "MstGen"
        Me.combounit.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.combounit.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtpurchaseunit
        '
        Me.Gridtxtpurchaseunit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtpurchaseunit.CheckValue = False
        Me.Gridtxtpurchaseunit.DbQuery = ""
        Me.Gridtxtpurchaseunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtpurchaseunit.Location = New System.Drawing.Point(231, 142)
        Me.Gridtxtpurchaseunit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtpurchaseunit.Name = "Gridtxtpurchaseunit"
        Me.Gridtxtpurchaseunit.Size = New System.Drawing.Size(130, 24)
        Me.Gridtxtpurchaseunit.TabIndex = 13
        Me.Gridtxtpurchaseunit.TabNm = "MstGen"
        Me.Gridtxtpurchaseunit.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtpurchaseunit.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt1
        '
        Me.Gridtxt1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt1.CheckValue = False
        Me.Gridtxt1.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt1.Location = New System.Drawing.Point(108, 192)
        Me.Gridtxt1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxt1.Name = "Gridtxt1"
        Me.Gridtxt1.Size = New System.Drawing.Size(316, 24)
        Me.Gridtxt1.TabIndex = 11
        Me.Gridtxt1.TabNm = "MstGen"
        Me.Gridtxt1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtbrand
        '
        Me.Gridtxtbrand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtbrand.CheckValue = False
        Me.Gridtxtbrand.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxtbrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtbrand.Location = New System.Drawing.Point(108, 218)
        Me.Gridtxtbrand.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtbrand.Name = "Gridtxtbrand"
        Me.Gridtxtbrand.Size = New System.Drawing.Size(316, 24)
        Me.Gridtxtbrand.TabIndex = 12
        Me.Gridtxtbrand.TabNm = "MstGen"
        Me.Gridtxtbrand.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtbrand.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtOlditemno
        '
        Me.GridtxtOlditemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtOlditemno.CheckValue = False
        Me.GridtxtOlditemno.DbQuery = Nothing
        Me.GridtxtOlditemno.Location = New System.Drawing.Point(135, 14)
        Me.GridtxtOlditemno.Name = "GridtxtOlditemno"
        Me.GridtxtOlditemno.Size = New System.Drawing.Size(145, 21)
        Me.GridtxtOlditemno.TabIndex = 6
        Me.GridtxtOlditemno.TabNm = Nothing
        Me.GridtxtOlditemno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtOlditemno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtolditemname
        '
        Me.Gridtxtolditemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtolditemname.CheckValue = False
        Me.Gridtxtolditemname.DbQuery = Nothing
        Me.Gridtxtolditemname.Location = New System.Drawing.Point(135, 38)
        Me.Gridtxtolditemname.Name = "Gridtxtolditemname"
        Me.Gridtxtolditemname.Size = New System.Drawing.Size(278, 21)
        Me.Gridtxtolditemname.TabIndex = 7
        Me.Gridtxtolditemname.TabNm = Nothing
        Me.Gridtxtolditemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtolditemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtnewitemno
        '
        Me.Gridtxtnewitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtnewitemno.CheckValue = False
        Me.Gridtxtnewitemno.DbQuery = Nothing
        Me.Gridtxtnewitemno.Location = New System.Drawing.Point(135, 62)
        Me.Gridtxtnewitemno.Name = "Gridtxtnewitemno"
        Me.Gridtxtnewitemno.Size = New System.Drawing.Size(145, 20)
        Me.Gridtxtnewitemno.TabIndex = 13
        Me.Gridtxtnewitemno.TabNm = Nothing
        Me.Gridtxtnewitemno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtnewitemno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtnewitemname
        '
        Me.Gridtxtnewitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtnewitemname.CheckValue = False
        Me.Gridtxtnewitemname.DbQuery = Nothing
        Me.Gridtxtnewitemname.Location = New System.Drawing.Point(135, 86)
        Me.Gridtxtnewitemname.Name = "Gridtxtnewitemname"
        Me.Gridtxtnewitemname.Size = New System.Drawing.Size(278, 20)
        Me.Gridtxtnewitemname.TabIndex = 14
        Me.Gridtxtnewitemname.TabNm = Nothing
        Me.Gridtxtnewitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtnewitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxttaxgrp
        '
        Me.Gridtxttaxgrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxttaxgrp.CheckValue = False
        Me.Gridtxttaxgrp.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxttaxgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxttaxgrp.Location = New System.Drawing.Point(131, 8)
        Me.Gridtxttaxgrp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxttaxgrp.Name = "Gridtxttaxgrp"
        Me.Gridtxttaxgrp.Size = New System.Drawing.Size(205, 22)
        Me.Gridtxttaxgrp.TabIndex = 17
        Me.Gridtxttaxgrp.TabNm = "MstGen"
        Me.Gridtxttaxgrp.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxttaxgrp.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtalternativeitem
        '
        Me.gridtxtalternativeitem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtalternativeitem.CheckValue = False
        Me.gridtxtalternativeitem.DbQuery = "select MstID,Name from MstGen"
        Me.gridtxtalternativeitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtalternativeitem.Location = New System.Drawing.Point(131, 33)
        Me.gridtxtalternativeitem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtalternativeitem.Name = "gridtxtalternativeitem"
        Me.gridtxtalternativeitem.Size = New System.Drawing.Size(204, 23)
        Me.gridtxtalternativeitem.TabIndex = 18
        Me.gridtxtalternativeitem.TabNm = "MstGen"
        Me.gridtxtalternativeitem.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtalternativeitem.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtloc
        '
        Me.Gridtxtloc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtloc.CheckValue = False
        Me.Gridtxtloc.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxtloc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtloc.Location = New System.Drawing.Point(131, 58)
        Me.Gridtxtloc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtloc.Name = "Gridtxtloc"
        Me.Gridtxtloc.Size = New System.Drawing.Size(204, 23)
        Me.Gridtxtloc.TabIndex = 19
        Me.Gridtxtloc.TabNm = "MstGen"
        Me.Gridtxtloc.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtloc.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtdept
        '
        Me.Gridtxtdept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdept.CheckValue = False
        Me.Gridtxtdept.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxtdept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtdept.Location = New System.Drawing.Point(131, 83)
        Me.Gridtxtdept.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtdept.Name = "Gridtxtdept"
        Me.Gridtxtdept.Size = New System.Drawing.Size(204, 24)
        Me.Gridtxtdept.TabIndex = 20
        Me.Gridtxtdept.TabNm = "MstGen"
        Me.Gridtxtdept.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(417, 84)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(231, 26)
        Me.Atxtset.TabIndex = 75
        Me.Atxtset.TabNm = "MstLedger"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(388, 28)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(333, 175)
        Me.MSF.TabIndex = 71
        '
        'Gridtxtprodgrp
        '
        Me.Gridtxtprodgrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtprodgrp.CheckValue = False
        Me.Gridtxtprodgrp.DbQuery = "select MstID,Name from MstGen"
        Me.Gridtxtprodgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtprodgrp.Location = New System.Drawing.Point(108, 95)
        Me.Gridtxtprodgrp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtprodgrp.Name = "Gridtxtprodgrp"
        Me.Gridtxtprodgrp.Size = New System.Drawing.Size(237, 24)
        Me.Gridtxtprodgrp.TabIndex = 4
        Me.Gridtxtprodgrp.TabNm = "MstGen"
        Me.Gridtxtprodgrp.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtprodgrp.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm106_Itemmaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(749, 611)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm106_Itemmaster"
        Me.Text = "Itemmaster"
        Me.tc1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
