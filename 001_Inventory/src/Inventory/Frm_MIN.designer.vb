Namespace Inventory
Partial Class Frm_MIN
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_MIN))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Atxtset = New Inventory.gridtxt1()
        Me.AtxtsetLoc = New Inventory.gridtxt1()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbsrchtype = New System.Windows.Forms.ComboBox()
        Me.chksrchtype = New System.Windows.Forms.CheckBox()
        Me.cmbminno = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnclose1 = New System.Windows.Forms.Button()
        Me.btnfind1 = New System.Windows.Forms.Button()
        Me.gridtxtseriessearch = New Inventory.gridtxt1()
        Me.lblorderby = New System.Windows.Forms.Label()
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.chkmindate = New System.Windows.Forms.CheckBox()
        Me.txtsrchamount = New System.Windows.Forms.TextBox()
        Me.chksrchamt = New System.Windows.Forms.CheckBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.rbdescending = New System.Windows.Forms.RadioButton()
        Me.rbascending = New System.Windows.Forms.RadioButton()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.rbreceiveby = New System.Windows.Forms.RadioButton()
        Me.rbsupplier = New System.Windows.Forms.RadioButton()
        Me.rbminno = New System.Windows.Forms.RadioButton()
        Me.gridtxtsrchsupplier = New Inventory.gridtxt1()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dtpto = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.chksupplier = New System.Windows.Forms.CheckBox()
        Me.chkminno = New System.Windows.Forms.CheckBox()
        Me.cmbtype = New System.Windows.Forms.ComboBox()
        Me.lbltype = New System.Windows.Forms.Label()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.dtp4 = New System.Windows.Forms.DateTimePicker()
        Me.mtbgateentrydate = New System.Windows.Forms.MaskedTextBox()
        Me.txtgateentryno = New System.Windows.Forms.TextBox()
        Me.lblgateentryno = New System.Windows.Forms.Label()
        Me.dtp3 = New System.Windows.Forms.DateTimePicker()
        Me.mtbchlndate = New System.Windows.Forms.MaskedTextBox()
        Me.txtchlnno = New System.Windows.Forms.TextBox()
        Me.lblchallanno = New System.Windows.Forms.Label()
        Me.dtp2 = New System.Windows.Forms.DateTimePicker()
        Me.mtbbilldate = New System.Windows.Forms.MaskedTextBox()
        Me.txtbillno = New System.Windows.Forms.TextBox()
        Me.lblbillno = New System.Windows.Forms.Label()
        Me.txttransname = New System.Windows.Forms.TextBox()
        Me.lbltrans = New System.Windows.Forms.Label()
        Me.txtlrno = New System.Windows.Forms.TextBox()
        Me.lbllrno = New System.Windows.Forms.Label()
        Me.txtvehicleno = New System.Windows.Forms.TextBox()
        Me.lblvehicleno = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rbitemname = New System.Windows.Forms.RadioButton()
        Me.rbitemcode = New System.Windows.Forms.RadioButton()
        Me.TxtSet1 = New System.Windows.Forms.TextBox()
        Me.gridtxtrecevby = New Inventory.gridtxt1()
        Me.txtnetamt = New System.Windows.Forms.TextBox()
        Me.lblnetamt = New System.Windows.Forms.Label()
        Me.txtamount = New System.Windows.Forms.TextBox()
        Me.lblamount = New System.Windows.Forms.Label()
        Me.lblReceivedby = New System.Windows.Forms.Label()
        Me.txtremarks = New System.Windows.Forms.TextBox()
        Me.lblremarks = New System.Windows.Forms.Label()
        Me.LBMessage = New System.Windows.Forms.Label()
        Me.lbladd = New System.Windows.Forms.Label()
        Me.lblsupplier = New System.Windows.Forms.Label()
        Me.lblmindate = New System.Windows.Forms.Label()
        Me.lblminno = New System.Windows.Forms.Label()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.lblcode = New System.Windows.Forms.Label()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btnsearch1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.cmbunit = New System.Windows.Forms.ComboBox()
        Me.Txtset = New System.Windows.Forms.TextBox()
        Me.txtassval = New System.Windows.Forms.TextBox()
        Me.lblroundoff = New System.Windows.Forms.Label()
        Me.txtrndoff = New System.Windows.Forms.TextBox()
        Me.ChkVatAmt = New System.Windows.Forms.CheckBox()
        Me.chkrate = New System.Windows.Forms.CheckBox()
        Me.cbimtoimvat = New System.Windows.Forms.CheckBox()
        Me.chksaveprint = New System.Windows.Forms.CheckBox()
        Me.lblprint = New System.Windows.Forms.Label()
        Me.cmbprint = New System.Windows.Forms.ComboBox()
        Me.gridtxtentno = New Inventory.gridtxt1()
        Me.lblExpenses = New System.Windows.Forms.Label()
        Me.txtExpenses = New System.Windows.Forms.TextBox()
        Me.lbldesc = New System.Windows.Forms.Label()
        Me.Gridtxtsupplier = New Inventory.gridtxt1()
        Me.gridtxtseries = New Inventory.gridtxt1()
        Me.txtminno = New System.Windows.Forms.TextBox()
        Me.mtbmindate = New System.Windows.Forms.MaskedTextBox()
        Me.cmbcomd = New System.Windows.Forms.ComboBox()
        Me.txtsupplieradd = New System.Windows.Forms.TextBox()
        Me.dtp1 = New System.Windows.Forms.DateTimePicker()
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.ChkAlt = New System.Windows.Forms.CheckBox()
        Me.PnlAltItm = New System.Windows.Forms.Panel()
        Me.TxtAltQty = New System.Windows.Forms.TextBox()
        Me.GridtxtAltItm = New Inventory.gridtxt1()
        Me.MSFAltItm = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.MSFTax = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.chkDeleteRow = New System.Windows.Forms.CheckBox()
        Me.lblsearch = New System.Windows.Forms.Label()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlAltItm.SuspendLayout()
        CType(Me.MSFAltItm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSFTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Atxtset)
        Me.Panel1.Controls.Add(Me.AtxtsetLoc)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.cmbtype)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.dtp4)
        Me.Panel1.Controls.Add(Me.mtbgateentrydate)
        Me.Panel1.Controls.Add(Me.txtgateentryno)
        Me.Panel1.Controls.Add(Me.lblgateentryno)
        Me.Panel1.Controls.Add(Me.dtp3)
        Me.Panel1.Controls.Add(Me.mtbchlndate)
        Me.Panel1.Controls.Add(Me.txtchlnno)
        Me.Panel1.Controls.Add(Me.lblchallanno)
        Me.Panel1.Controls.Add(Me.dtp2)
        Me.Panel1.Controls.Add(Me.mtbbilldate)
        Me.Panel1.Controls.Add(Me.txtbillno)
        Me.Panel1.Controls.Add(Me.lblbillno)
        Me.Panel1.Controls.Add(Me.txttransname)
        Me.Panel1.Controls.Add(Me.lbltrans)
        Me.Panel1.Controls.Add(Me.txtlrno)
        Me.Panel1.Controls.Add(Me.lbllrno)
        Me.Panel1.Controls.Add(Me.txtvehicleno)
        Me.Panel1.Controls.Add(Me.lblvehicleno)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.TxtSet1)
        Me.Panel1.Controls.Add(Me.gridtxtrecevby)
        Me.Panel1.Controls.Add(Me.txtnetamt)
        Me.Panel1.Controls.Add(Me.lblnetamt)
        Me.Panel1.Controls.Add(Me.txtamount)
        Me.Panel1.Controls.Add(Me.lblamount)
        Me.Panel1.Controls.Add(Me.lblReceivedby)
        Me.Panel1.Controls.Add(Me.txtremarks)
        Me.Panel1.Controls.Add(Me.lblremarks)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.lbladd)
        Me.Panel1.Controls.Add(Me.lblsupplier)
        Me.Panel1.Controls.Add(Me.lblmindate)
        Me.Panel1.Controls.Add(Me.lblminno)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.cmbunit)
        Me.Panel1.Controls.Add(Me.Txtset)
        Me.Panel1.Controls.Add(Me.txtassval)
        Me.Panel1.Controls.Add(Me.lblroundoff)
        Me.Panel1.Controls.Add(Me.txtrndoff)
        Me.Panel1.Controls.Add(Me.ChkVatAmt)
        Me.Panel1.Controls.Add(Me.chkrate)
        Me.Panel1.Controls.Add(Me.cbimtoimvat)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.lblExpenses)
        Me.Panel1.Controls.Add(Me.txtExpenses)
        Me.Panel1.Controls.Add(Me.lbldesc)
        Me.Panel1.Controls.Add(Me.Gridtxtsupplier)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.txtminno)
        Me.Panel1.Controls.Add(Me.mtbmindate)
        Me.Panel1.Controls.Add(Me.cmbcomd)
        Me.Panel1.Controls.Add(Me.txtsupplieradd)
        Me.Panel1.Controls.Add(Me.dtp1)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.ChkAlt)
        Me.Panel1.Controls.Add(Me.PnlAltItm)
        Me.Panel1.Controls.Add(Me.MSFTax)
        Me.Panel1.Controls.Add(Me.chkDeleteRow)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(755, 490)
        Me.Panel1.TabIndex = 0
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = "select cditem from MstItm "
        Me.Atxtset.Location = New System.Drawing.Point(44, 251)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(265, 23)
        Me.Atxtset.TabIndex = 547
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.Visible = False
        '
        'AtxtsetLoc
        '
        Me.AtxtsetLoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetLoc.CheckValue = False
        Me.AtxtsetLoc.DbQuery = Nothing
        Me.AtxtsetLoc.Location = New System.Drawing.Point(547, 251)
        Me.AtxtsetLoc.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetLoc.Name = "AtxtsetLoc"
        Me.AtxtsetLoc.Size = New System.Drawing.Size(183, 23)
        Me.AtxtsetLoc.TabIndex = 555
        Me.AtxtsetLoc.TabNm = Nothing
        Me.AtxtsetLoc.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetLoc.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetLoc.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmbsrchtype)
        Me.Panel3.Controls.Add(Me.chksrchtype)
        Me.Panel3.Controls.Add(Me.cmbminno)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.gridtxtseriessearch)
        Me.Panel3.Controls.Add(Me.lblorderby)
        Me.Panel3.Controls.Add(Me.MSF1)
        Me.Panel3.Controls.Add(Me.chkmindate)
        Me.Panel3.Controls.Add(Me.txtsrchamount)
        Me.Panel3.Controls.Add(Me.chksrchamt)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Controls.Add(Me.gridtxtsrchsupplier)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.chksupplier)
        Me.Panel3.Controls.Add(Me.chkminno)
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(732, 492)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(762, 482)
        Me.Panel3.TabIndex = 542
        '
        'cmbsrchtype
        '
        Me.cmbsrchtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsrchtype.Enabled = False
        Me.cmbsrchtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbsrchtype.FormattingEnabled = True
        Me.cmbsrchtype.Items.AddRange(New Object() {"Purchase Order", "Direct"})
        Me.cmbsrchtype.Location = New System.Drawing.Point(606, 24)
        Me.cmbsrchtype.Name = "cmbsrchtype"
        Me.cmbsrchtype.Size = New System.Drawing.Size(135, 24)
        Me.cmbsrchtype.TabIndex = 556
        '
        'chksrchtype
        '
        Me.chksrchtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrchtype.ForeColor = System.Drawing.Color.Blue
        Me.chksrchtype.Location = New System.Drawing.Point(514, 25)
        Me.chksrchtype.Name = "chksrchtype"
        Me.chksrchtype.Size = New System.Drawing.Size(90, 21)
        Me.chksrchtype.TabIndex = 555
        Me.chksrchtype.Text = "Type"
        Me.chksrchtype.UseVisualStyleBackColor = True
        '
        'cmbminno
        '
        Me.cmbminno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbminno.Enabled = False
        Me.cmbminno.FormattingEnabled = True
        Me.cmbminno.Location = New System.Drawing.Point(308, 0)
        Me.cmbminno.Name = "cmbminno"
        Me.cmbminno.Size = New System.Drawing.Size(118, 23)
        Me.cmbminno.TabIndex = 554
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(567, 63)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(179, 42)
        Me.Panel5.TabIndex = 553
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(93, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E &X I T"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(8, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&SEARCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'gridtxtseriessearch
        '
        Me.gridtxtseriessearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseriessearch.CheckValue = False
        Me.gridtxtseriessearch.DbQuery = Nothing
        Me.gridtxtseriessearch.Enabled = False
        Me.gridtxtseriessearch.Location = New System.Drawing.Point(273, 1)
        Me.gridtxtseriessearch.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseriessearch.Name = "gridtxtseriessearch"
        Me.gridtxtseriessearch.Size = New System.Drawing.Size(34, 23)
        Me.gridtxtseriessearch.TabIndex = 552
        Me.gridtxtseriessearch.TabNm = Nothing
        Me.gridtxtseriessearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseriessearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(38, 12)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 551
        Me.lblorderby.Text = "Order By"
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(6, 107)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(744, 327)
        Me.MSF1.TabIndex = 32
        '
        'chkmindate
        '
        Me.chkmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmindate.ForeColor = System.Drawing.Color.Navy
        Me.chkmindate.Location = New System.Drawing.Point(175, 42)
        Me.chkmindate.Name = "chkmindate"
        Me.chkmindate.Size = New System.Drawing.Size(90, 21)
        Me.chkmindate.TabIndex = 2
        Me.chkmindate.Text = "MIN Date"
        Me.chkmindate.UseVisualStyleBackColor = True
        '
        'txtsrchamount
        '
        Me.txtsrchamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchamount.Enabled = False
        Me.txtsrchamount.Location = New System.Drawing.Point(607, 1)
        Me.txtsrchamount.Name = "txtsrchamount"
        Me.txtsrchamount.Size = New System.Drawing.Size(134, 21)
        Me.txtsrchamount.TabIndex = 28
        '
        'chksrchamt
        '
        Me.chksrchamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrchamt.ForeColor = System.Drawing.Color.Navy
        Me.chksrchamt.Location = New System.Drawing.Point(514, 1)
        Me.chksrchamt.Name = "chksrchamt"
        Me.chksrchamt.Size = New System.Drawing.Size(90, 21)
        Me.chksrchamt.TabIndex = 3
        Me.chksrchamt.Text = "Amount"
        Me.chksrchamt.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(436, 63)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(128, 42)
        Me.Panel10.TabIndex = 26
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(110, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(2, 0)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(110, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbreceiveby)
        Me.Panel9.Controls.Add(Me.rbsupplier)
        Me.Panel9.Controls.Add(Me.rbminno)
        Me.Panel9.Location = New System.Drawing.Point(24, 36)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 69)
        Me.Panel9.TabIndex = 25
        '
        'rbreceiveby
        '
        Me.rbreceiveby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbreceiveby.ForeColor = System.Drawing.Color.Navy
        Me.rbreceiveby.Location = New System.Drawing.Point(8, 45)
        Me.rbreceiveby.Name = "rbreceiveby"
        Me.rbreceiveby.Size = New System.Drawing.Size(120, 21)
        Me.rbreceiveby.TabIndex = 2
        Me.rbreceiveby.Text = "Receive By"
        Me.rbreceiveby.UseVisualStyleBackColor = True
        '
        'rbsupplier
        '
        Me.rbsupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbsupplier.ForeColor = System.Drawing.Color.Navy
        Me.rbsupplier.Location = New System.Drawing.Point(8, 24)
        Me.rbsupplier.Name = "rbsupplier"
        Me.rbsupplier.Size = New System.Drawing.Size(120, 21)
        Me.rbsupplier.TabIndex = 1
        Me.rbsupplier.Text = "Supplier"
        Me.rbsupplier.UseVisualStyleBackColor = True
        '
        'rbminno
        '
        Me.rbminno.Checked = True
        Me.rbminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbminno.ForeColor = System.Drawing.Color.Navy
        Me.rbminno.Location = New System.Drawing.Point(8, 3)
        Me.rbminno.Name = "rbminno"
        Me.rbminno.Size = New System.Drawing.Size(120, 21)
        Me.rbminno.TabIndex = 0
        Me.rbminno.TabStop = True
        Me.rbminno.Text = "MIN No"
        Me.rbminno.UseVisualStyleBackColor = True
        '
        'gridtxtsrchsupplier
        '
        Me.gridtxtsrchsupplier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtsrchsupplier.CheckValue = False
        Me.gridtxtsrchsupplier.DbQuery = Nothing
        Me.gridtxtsrchsupplier.Enabled = False
        Me.gridtxtsrchsupplier.Location = New System.Drawing.Point(273, 25)
        Me.gridtxtsrchsupplier.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtsrchsupplier.Name = "gridtxtsrchsupplier"
        Me.gridtxtsrchsupplier.Size = New System.Drawing.Size(189, 23)
        Me.gridtxtsrchsupplier.TabIndex = 24
        Me.gridtxtsrchsupplier.TabNm = Nothing
        Me.gridtxtsrchsupplier.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtsrchsupplier.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(167, 63)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(266, 42)
        Me.Panel4.TabIndex = 10
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(176, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 21)
        Me.dtpto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(140, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(50, 11)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(86, 21)
        Me.dtpfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(1, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chksupplier
        '
        Me.chksupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksupplier.ForeColor = System.Drawing.Color.Blue
        Me.chksupplier.Location = New System.Drawing.Point(175, 21)
        Me.chksupplier.Name = "chksupplier"
        Me.chksupplier.Size = New System.Drawing.Size(90, 21)
        Me.chksupplier.TabIndex = 1
        Me.chksupplier.Text = "Supplier"
        Me.chksupplier.UseVisualStyleBackColor = True
        '
        'chkminno
        '
        Me.chkminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkminno.ForeColor = System.Drawing.Color.Navy
        Me.chkminno.Location = New System.Drawing.Point(175, 0)
        Me.chkminno.Name = "chkminno"
        Me.chkminno.Size = New System.Drawing.Size(90, 21)
        Me.chkminno.TabIndex = 0
        Me.chkminno.Text = "MIN No."
        Me.chkminno.UseVisualStyleBackColor = True
        '
        'cmbtype
        '
        Me.cmbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbtype.FormattingEnabled = True
        Me.cmbtype.Items.AddRange(New Object() {"Purchase Order", "Direct", "Gate Pass", "Direct Stock"})
        Me.cmbtype.Location = New System.Drawing.Point(78, 25)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(178, 24)
        Me.cmbtype.TabIndex = 0
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.Navy
        Me.lbltype.Location = New System.Drawing.Point(3, 27)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(75, 21)
        Me.lbltype.TabIndex = 3
        Me.lbltype.Text = "Type"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(531, 0)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(166, 87)
        Me.CheckedListBox1.TabIndex = 38
        '
        'dtp4
        '
        Me.dtp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp4.Location = New System.Drawing.Point(510, 120)
        Me.dtp4.Name = "dtp4"
        Me.dtp4.Size = New System.Drawing.Size(18, 22)
        Me.dtp4.TabIndex = 37
        '
        'mtbgateentrydate
        '
        Me.mtbgateentrydate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbgateentrydate.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mtbgateentrydate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbgateentrydate.Location = New System.Drawing.Point(441, 120)
        Me.mtbgateentrydate.Mask = "00/00/0000"
        Me.mtbgateentrydate.Name = "mtbgateentrydate"
        Me.mtbgateentrydate.Size = New System.Drawing.Size(69, 22)
        Me.mtbgateentrydate.TabIndex = 14
        Me.mtbgateentrydate.ValidatingType = GetType(Date)
        '
        'txtgateentryno
        '
        Me.txtgateentryno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgateentryno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtgateentryno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtgateentryno.Location = New System.Drawing.Point(376, 120)
        Me.txtgateentryno.MaxLength = 20
        Me.txtgateentryno.Name = "txtgateentryno"
        Me.txtgateentryno.Size = New System.Drawing.Size(62, 22)
        Me.txtgateentryno.TabIndex = 13
        '
        'lblgateentryno
        '
        Me.lblgateentryno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgateentryno.ForeColor = System.Drawing.Color.Navy
        Me.lblgateentryno.Location = New System.Drawing.Point(268, 124)
        Me.lblgateentryno.Name = "lblgateentryno"
        Me.lblgateentryno.Size = New System.Drawing.Size(107, 21)
        Me.lblgateentryno.TabIndex = 33
        Me.lblgateentryno.Text = "GateEntry No."
        '
        'dtp3
        '
        Me.dtp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp3.Location = New System.Drawing.Point(510, 96)
        Me.dtp3.Name = "dtp3"
        Me.dtp3.Size = New System.Drawing.Size(18, 22)
        Me.dtp3.TabIndex = 32
        '
        'mtbchlndate
        '
        Me.mtbchlndate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbchlndate.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mtbchlndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbchlndate.Location = New System.Drawing.Point(441, 96)
        Me.mtbchlndate.Mask = "00/00/0000"
        Me.mtbchlndate.Name = "mtbchlndate"
        Me.mtbchlndate.Size = New System.Drawing.Size(69, 22)
        Me.mtbchlndate.TabIndex = 12
        Me.mtbchlndate.ValidatingType = GetType(Date)
        '
        'txtchlnno
        '
        Me.txtchlnno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlnno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtchlnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtchlnno.Location = New System.Drawing.Point(376, 96)
        Me.txtchlnno.MaxLength = 20
        Me.txtchlnno.Name = "txtchlnno"
        Me.txtchlnno.Size = New System.Drawing.Size(62, 22)
        Me.txtchlnno.TabIndex = 11
        '
        'lblchallanno
        '
        Me.lblchallanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchallanno.ForeColor = System.Drawing.Color.Navy
        Me.lblchallanno.Location = New System.Drawing.Point(268, 100)
        Me.lblchallanno.Name = "lblchallanno"
        Me.lblchallanno.Size = New System.Drawing.Size(107, 21)
        Me.lblchallanno.TabIndex = 28
        Me.lblchallanno.Text = "Challan No."
        '
        'dtp2
        '
        Me.dtp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp2.Location = New System.Drawing.Point(510, 72)
        Me.dtp2.Name = "dtp2"
        Me.dtp2.Size = New System.Drawing.Size(18, 22)
        Me.dtp2.TabIndex = 27
        '
        'mtbbilldate
        '
        Me.mtbbilldate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbbilldate.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mtbbilldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbbilldate.Location = New System.Drawing.Point(441, 72)
        Me.mtbbilldate.Mask = "00/00/0000"
        Me.mtbbilldate.Name = "mtbbilldate"
        Me.mtbbilldate.Size = New System.Drawing.Size(69, 22)
        Me.mtbbilldate.TabIndex = 10
        Me.mtbbilldate.ValidatingType = GetType(Date)
        '
        'txtbillno
        '
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillno.Location = New System.Drawing.Point(376, 72)
        Me.txtbillno.MaxLength = 20
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.Size = New System.Drawing.Size(62, 22)
        Me.txtbillno.TabIndex = 9
        '
        'lblbillno
        '
        Me.lblbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbillno.ForeColor = System.Drawing.Color.Navy
        Me.lblbillno.Location = New System.Drawing.Point(268, 75)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(107, 21)
        Me.lblbillno.TabIndex = 23
        Me.lblbillno.Text = "Bill No."
        '
        'txttransname
        '
        Me.txttransname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttransname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txttransname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttransname.Location = New System.Drawing.Point(376, 0)
        Me.txttransname.MaxLength = 50
        Me.txttransname.Name = "txttransname"
        Me.txttransname.Size = New System.Drawing.Size(152, 22)
        Me.txttransname.TabIndex = 6
        '
        'lbltrans
        '
        Me.lbltrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltrans.ForeColor = System.Drawing.Color.Navy
        Me.lbltrans.Location = New System.Drawing.Point(251, 3)
        Me.lbltrans.Name = "lbltrans"
        Me.lbltrans.Size = New System.Drawing.Size(125, 21)
        Me.lbltrans.TabIndex = 21
        Me.lbltrans.Text = "Transpoter Name"
        '
        'txtlrno
        '
        Me.txtlrno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlrno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtlrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlrno.Location = New System.Drawing.Point(376, 48)
        Me.txtlrno.MaxLength = 20
        Me.txtlrno.Name = "txtlrno"
        Me.txtlrno.Size = New System.Drawing.Size(152, 22)
        Me.txtlrno.TabIndex = 8
        '
        'lbllrno
        '
        Me.lbllrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllrno.ForeColor = System.Drawing.Color.Navy
        Me.lbllrno.Location = New System.Drawing.Point(268, 51)
        Me.lbllrno.Name = "lbllrno"
        Me.lbllrno.Size = New System.Drawing.Size(107, 21)
        Me.lbllrno.TabIndex = 19
        Me.lbllrno.Text = "LR No."
        '
        'txtvehicleno
        '
        Me.txtvehicleno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtvehicleno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtvehicleno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvehicleno.Location = New System.Drawing.Point(376, 24)
        Me.txtvehicleno.MaxLength = 20
        Me.txtvehicleno.Name = "txtvehicleno"
        Me.txtvehicleno.Size = New System.Drawing.Size(152, 22)
        Me.txtvehicleno.TabIndex = 7
        '
        'lblvehicleno
        '
        Me.lblvehicleno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvehicleno.ForeColor = System.Drawing.Color.Navy
        Me.lblvehicleno.Location = New System.Drawing.Point(268, 27)
        Me.lblvehicleno.Name = "lblvehicleno"
        Me.lblvehicleno.Size = New System.Drawing.Size(107, 21)
        Me.lblvehicleno.TabIndex = 17
        Me.lblvehicleno.Text = "Vehicle No."
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbitemname)
        Me.Panel6.Controls.Add(Me.rbitemcode)
        Me.Panel6.Location = New System.Drawing.Point(656, 87)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(115, 32)
        Me.Panel6.TabIndex = 543
        Me.Panel6.Visible = False
        '
        'rbitemname
        '
        Me.rbitemname.ForeColor = System.Drawing.Color.Navy
        Me.rbitemname.Location = New System.Drawing.Point(7, 14)
        Me.rbitemname.Name = "rbitemname"
        Me.rbitemname.Size = New System.Drawing.Size(100, 21)
        Me.rbitemname.TabIndex = 1
        Me.rbitemname.TabStop = True
        Me.rbitemname.Text = "Item Name"
        Me.rbitemname.UseVisualStyleBackColor = True
        '
        'rbitemcode
        '
        Me.rbitemcode.ForeColor = System.Drawing.Color.Navy
        Me.rbitemcode.Location = New System.Drawing.Point(7, -3)
        Me.rbitemcode.Name = "rbitemcode"
        Me.rbitemcode.Size = New System.Drawing.Size(100, 21)
        Me.rbitemcode.TabIndex = 0
        Me.rbitemcode.TabStop = True
        Me.rbitemcode.Text = "Item Code"
        Me.rbitemcode.UseVisualStyleBackColor = True
        '
        'TxtSet1
        '
        Me.TxtSet1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet1.Location = New System.Drawing.Point(141, 354)
        Me.TxtSet1.Name = "TxtSet1"
        Me.TxtSet1.Size = New System.Drawing.Size(100, 22)
        Me.TxtSet1.TabIndex = 549
        Me.TxtSet1.Visible = False
        '
        'gridtxtrecevby
        '
        Me.gridtxtrecevby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtrecevby.CheckValue = False
        Me.gridtxtrecevby.DbQuery = Nothing
        Me.gridtxtrecevby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtrecevby.Location = New System.Drawing.Point(428, 341)
        Me.gridtxtrecevby.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtrecevby.Name = "gridtxtrecevby"
        Me.gridtxtrecevby.Size = New System.Drawing.Size(115, 23)
        Me.gridtxtrecevby.TabIndex = 550
        Me.gridtxtrecevby.TabNm = Nothing
        Me.gridtxtrecevby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtrecevby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtnetamt
        '
        Me.txtnetamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnetamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnetamt.Location = New System.Drawing.Point(648, 391)
        Me.txtnetamt.Name = "txtnetamt"
        Me.txtnetamt.ReadOnly = True
        Me.txtnetamt.Size = New System.Drawing.Size(104, 22)
        Me.txtnetamt.TabIndex = 48
        '
        'lblnetamt
        '
        Me.lblnetamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnetamt.ForeColor = System.Drawing.Color.Navy
        Me.lblnetamt.Location = New System.Drawing.Point(548, 391)
        Me.lblnetamt.Name = "lblnetamt"
        Me.lblnetamt.Size = New System.Drawing.Size(100, 21)
        Me.lblnetamt.TabIndex = 47
        Me.lblnetamt.Text = "Net Amount"
        '
        'txtamount
        '
        Me.txtamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtamount.Location = New System.Drawing.Point(648, 341)
        Me.txtamount.Name = "txtamount"
        Me.txtamount.ReadOnly = True
        Me.txtamount.Size = New System.Drawing.Size(104, 22)
        Me.txtamount.TabIndex = 46
        '
        'lblamount
        '
        Me.lblamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamount.ForeColor = System.Drawing.Color.Navy
        Me.lblamount.Location = New System.Drawing.Point(548, 342)
        Me.lblamount.Name = "lblamount"
        Me.lblamount.Size = New System.Drawing.Size(100, 21)
        Me.lblamount.TabIndex = 45
        Me.lblamount.Text = "Amount"
        '
        'lblReceivedby
        '
        Me.lblReceivedby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReceivedby.ForeColor = System.Drawing.Color.Blue
        Me.lblReceivedby.Location = New System.Drawing.Point(332, 341)
        Me.lblReceivedby.Name = "lblReceivedby"
        Me.lblReceivedby.Size = New System.Drawing.Size(97, 21)
        Me.lblReceivedby.TabIndex = 43
        Me.lblReceivedby.Text = "Received By"
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtremarks.Location = New System.Drawing.Point(428, 320)
        Me.txtremarks.MaxLength = 100
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(324, 22)
        Me.txtremarks.TabIndex = 42
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.Navy
        Me.lblremarks.Location = New System.Drawing.Point(337, 321)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(90, 21)
        Me.lblremarks.TabIndex = 41
        Me.lblremarks.Text = "Remarks"
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(509, 408)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(236, 21)
        Me.LBMessage.TabIndex = 544
        Me.LBMessage.Text = "Message"
        '
        'lbladd
        '
        Me.lbladd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbladd.ForeColor = System.Drawing.Color.Navy
        Me.lbladd.Location = New System.Drawing.Point(3, 124)
        Me.lbladd.Name = "lbladd"
        Me.lbladd.Size = New System.Drawing.Size(75, 21)
        Me.lbladd.TabIndex = 13
        Me.lbladd.Text = "Address"
        '
        'lblsupplier
        '
        Me.lblsupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsupplier.ForeColor = System.Drawing.Color.Blue
        Me.lblsupplier.Location = New System.Drawing.Point(3, 54)
        Me.lblsupplier.Name = "lblsupplier"
        Me.lblsupplier.Size = New System.Drawing.Size(75, 21)
        Me.lblsupplier.TabIndex = 10
        Me.lblsupplier.Text = "Supplier"
        '
        'lblmindate
        '
        Me.lblmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmindate.ForeColor = System.Drawing.Color.Navy
        Me.lblmindate.Location = New System.Drawing.Point(3, 101)
        Me.lblmindate.Name = "lblmindate"
        Me.lblmindate.Size = New System.Drawing.Size(75, 21)
        Me.lblmindate.TabIndex = 7
        Me.lblmindate.Text = "MIN Date"
        '
        'lblminno
        '
        Me.lblminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminno.ForeColor = System.Drawing.Color.Navy
        Me.lblminno.Location = New System.Drawing.Point(3, 76)
        Me.lblminno.Name = "lblminno"
        Me.lblminno.Size = New System.Drawing.Size(75, 21)
        Me.lblminno.TabIndex = 5
        Me.lblminno.Text = "MIN No."
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(78, 1)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(72, 22)
        Me.txtcode.TabIndex = 553
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Location = New System.Drawing.Point(3, 2)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(75, 21)
        Me.lblcode.TabIndex = 552
        Me.lblcode.Text = "Code"
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(4, 449)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(502, 36)
        Me.PanBtn.TabIndex = 554
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(415, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(334, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(253, 5)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(75, 23)
        Me.btnsearch1.TabIndex = 3
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(172, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(91, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'cmbunit
        '
        Me.cmbunit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbunit.FormattingEnabled = True
        Me.cmbunit.Location = New System.Drawing.Point(423, 249)
        Me.cmbunit.Name = "cmbunit"
        Me.cmbunit.Size = New System.Drawing.Size(121, 24)
        Me.cmbunit.TabIndex = 548
        Me.cmbunit.Visible = False
        '
        'Txtset
        '
        Me.Txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtset.Location = New System.Drawing.Point(320, 251)
        Me.Txtset.Name = "Txtset"
        Me.Txtset.Size = New System.Drawing.Size(100, 22)
        Me.Txtset.TabIndex = 546
        Me.Txtset.Visible = False
        '
        'txtassval
        '
        Me.txtassval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtassval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtassval.Location = New System.Drawing.Point(428, 365)
        Me.txtassval.Name = "txtassval"
        Me.txtassval.ReadOnly = True
        Me.txtassval.Size = New System.Drawing.Size(115, 22)
        Me.txtassval.TabIndex = 557
        '
        'lblroundoff
        '
        Me.lblroundoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblroundoff.ForeColor = System.Drawing.Color.Navy
        Me.lblroundoff.Location = New System.Drawing.Point(548, 367)
        Me.lblroundoff.Name = "lblroundoff"
        Me.lblroundoff.Size = New System.Drawing.Size(100, 22)
        Me.lblroundoff.TabIndex = 560
        Me.lblroundoff.Text = "Round Off"
        '
        'txtrndoff
        '
        Me.txtrndoff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrndoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrndoff.Location = New System.Drawing.Point(648, 367)
        Me.txtrndoff.Name = "txtrndoff"
        Me.txtrndoff.ReadOnly = True
        Me.txtrndoff.Size = New System.Drawing.Size(104, 22)
        Me.txtrndoff.TabIndex = 561
        '
        'ChkVatAmt
        '
        Me.ChkVatAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVatAmt.Location = New System.Drawing.Point(531, 106)
        Me.ChkVatAmt.Name = "ChkVatAmt"
        Me.ChkVatAmt.Size = New System.Drawing.Size(117, 21)
        Me.ChkVatAmt.TabIndex = 559
        Me.ChkVatAmt.Text = "VAT + Amt Calc"
        Me.ChkVatAmt.UseVisualStyleBackColor = True
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(531, 124)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(97, 21)
        Me.chkrate.TabIndex = 563
        Me.chkrate.Text = "Check Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'cbimtoimvat
        '
        Me.cbimtoimvat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbimtoimvat.Location = New System.Drawing.Point(531, 87)
        Me.cbimtoimvat.Name = "cbimtoimvat"
        Me.cbimtoimvat.Size = New System.Drawing.Size(150, 21)
        Me.cbimtoimvat.TabIndex = 562
        Me.cbimtoimvat.Text = "Item To Item Vat"
        Me.cbimtoimvat.UseVisualStyleBackColor = True
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(510, 430)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(138, 21)
        Me.chksaveprint.TabIndex = 566
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(653, 433)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(47, 21)
        Me.lblprint.TabIndex = 590
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(703, 428)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(51, 24)
        Me.cmbprint.TabIndex = 589
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(153, 1)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(98, 23)
        Me.gridtxtentno.TabIndex = 591
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'lblExpenses
        '
        Me.lblExpenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpenses.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblExpenses.Location = New System.Drawing.Point(548, 467)
        Me.lblExpenses.Name = "lblExpenses"
        Me.lblExpenses.Size = New System.Drawing.Size(80, 21)
        Me.lblExpenses.TabIndex = 599
        Me.lblExpenses.Text = "Expenses"
        Me.lblExpenses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExpenses
        '
        Me.txtExpenses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpenses.Location = New System.Drawing.Point(647, 464)
        Me.txtExpenses.MaxLength = 10
        Me.txtExpenses.Name = "txtExpenses"
        Me.txtExpenses.Size = New System.Drawing.Size(104, 22)
        Me.txtExpenses.TabIndex = 600
        '
        'lbldesc
        '
        Me.lbldesc.Location = New System.Drawing.Point(342, 311)
        Me.lbldesc.Name = "lbldesc"
        Me.lbldesc.Size = New System.Drawing.Size(405, 101)
        Me.lbldesc.TabIndex = 565
        Me.lbldesc.Text = "Label1"
        Me.lbldesc.Visible = False
        '
        'Gridtxtsupplier
        '
        Me.Gridtxtsupplier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsupplier.CheckValue = False
        Me.Gridtxtsupplier.DbQuery = Nothing
        Me.Gridtxtsupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtsupplier.Location = New System.Drawing.Point(78, 50)
        Me.Gridtxtsupplier.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtsupplier.Name = "Gridtxtsupplier"
        Me.Gridtxtsupplier.Size = New System.Drawing.Size(180, 23)
        Me.Gridtxtsupplier.TabIndex = 1
        Me.Gridtxtsupplier.TabNm = Nothing
        Me.Gridtxtsupplier.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsupplier.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseries.Location = New System.Drawing.Point(78, 74)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(100, 23)
        Me.gridtxtseries.TabIndex = 2
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtminno
        '
        Me.txtminno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtminno.Location = New System.Drawing.Point(180, 74)
        Me.txtminno.MaxLength = 5
        Me.txtminno.Name = "txtminno"
        Me.txtminno.Size = New System.Drawing.Size(75, 22)
        Me.txtminno.TabIndex = 3
        '
        'mtbmindate
        '
        Me.mtbmindate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbmindate.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mtbmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbmindate.Location = New System.Drawing.Point(78, 97)
        Me.mtbmindate.Mask = "00/00/0000"
        Me.mtbmindate.Name = "mtbmindate"
        Me.mtbmindate.Size = New System.Drawing.Size(87, 22)
        Me.mtbmindate.TabIndex = 4
        Me.mtbmindate.ValidatingType = GetType(Date)
        '
        'cmbcomd
        '
        Me.cmbcomd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbcomd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcomd.FormattingEnabled = True
        Me.cmbcomd.Location = New System.Drawing.Point(186, 95)
        Me.cmbcomd.Name = "cmbcomd"
        Me.cmbcomd.Size = New System.Drawing.Size(72, 24)
        Me.cmbcomd.TabIndex = 556
        '
        'txtsupplieradd
        '
        Me.txtsupplieradd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsupplieradd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsupplieradd.Location = New System.Drawing.Point(78, 120)
        Me.txtsupplieradd.MaxLength = 100
        Me.txtsupplieradd.Name = "txtsupplieradd"
        Me.txtsupplieradd.ReadOnly = True
        Me.txtsupplieradd.Size = New System.Drawing.Size(180, 22)
        Me.txtsupplieradd.TabIndex = 5
        '
        'dtp1
        '
        Me.dtp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp1.Location = New System.Drawing.Point(166, 97)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(17, 22)
        Me.dtp1.TabIndex = 564
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(4, 147)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(749, 155)
        Me.MSF.TabIndex = 40
        '
        'ChkAlt
        '
        Me.ChkAlt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAlt.Location = New System.Drawing.Point(641, 124)
        Me.ChkAlt.Name = "ChkAlt"
        Me.ChkAlt.Size = New System.Drawing.Size(108, 21)
        Me.ChkAlt.TabIndex = 602
        Me.ChkAlt.Text = "Alternate Item"
        Me.ChkAlt.UseVisualStyleBackColor = True
        '
        'PnlAltItm
        '
        Me.PnlAltItm.Controls.Add(Me.TxtAltQty)
        Me.PnlAltItm.Controls.Add(Me.GridtxtAltItm)
        Me.PnlAltItm.Controls.Add(Me.MSFAltItm)
        Me.PnlAltItm.Location = New System.Drawing.Point(3, 307)
        Me.PnlAltItm.Name = "PnlAltItm"
        Me.PnlAltItm.Size = New System.Drawing.Size(327, 135)
        Me.PnlAltItm.TabIndex = 558
        Me.PnlAltItm.Visible = False
        '
        'TxtAltQty
        '
        Me.TxtAltQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAltQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAltQty.Location = New System.Drawing.Point(191, 76)
        Me.TxtAltQty.Name = "TxtAltQty"
        Me.TxtAltQty.Size = New System.Drawing.Size(62, 22)
        Me.TxtAltQty.TabIndex = 557
        Me.TxtAltQty.Visible = False
        '
        'GridtxtAltItm
        '
        Me.GridtxtAltItm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtAltItm.CheckValue = False
        Me.GridtxtAltItm.DbQuery = Nothing
        Me.GridtxtAltItm.Location = New System.Drawing.Point(12, 62)
        Me.GridtxtAltItm.Margin = New System.Windows.Forms.Padding(4)
        Me.GridtxtAltItm.Name = "GridtxtAltItm"
        Me.GridtxtAltItm.Size = New System.Drawing.Size(173, 23)
        Me.GridtxtAltItm.TabIndex = 556
        Me.GridtxtAltItm.TabNm = Nothing
        Me.GridtxtAltItm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtAltItm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtAltItm.Visible = False
        '
        'MSFAltItm
        '
        Me.MSFAltItm.Location = New System.Drawing.Point(5, 4)
        Me.MSFAltItm.Name = "MSFAltItm"
        Me.MSFAltItm.OcxState = CType(resources.GetObject("MSFAltItm.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFAltItm.Size = New System.Drawing.Size(319, 124)
        Me.MSFAltItm.TabIndex = 0
        '
        'MSFTax
        '
        Me.MSFTax.Location = New System.Drawing.Point(4, 307)
        Me.MSFTax.Name = "MSFTax"
        Me.MSFTax.OcxState = CType(resources.GetObject("MSFTax.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFTax.Size = New System.Drawing.Size(331, 108)
        Me.MSFTax.TabIndex = 538
        '
        'chkDeleteRow
        '
        Me.chkDeleteRow.Location = New System.Drawing.Point(177, 308)
        Me.chkDeleteRow.Name = "chkDeleteRow"
        Me.chkDeleteRow.Size = New System.Drawing.Size(109, 20)
        Me.chkDeleteRow.TabIndex = 601
        Me.chkDeleteRow.Text = "Remove Row"
        Me.chkDeleteRow.UseVisualStyleBackColor = True
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(2, 3)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(770, 28)
        Me.lblsearch.TabIndex = 547
        Me.lblsearch.Text = "Material  Inward  Note  (MIN) Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-70, 3)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(834, 28)
        Me.lbltitle.TabIndex = 3
        Me.lbltitle.Text = "Material  Inward  Note  (MIN)"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(778, 3)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 546
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 557
        Me.LblRight.Text = "Rights"
        '
        'Frm_MIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 526)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblsearch)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_MIN"
        Me.Text = "MIN"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlAltItm.ResumeLayout(False)
        Me.PnlAltItm.PerformLayout()
        CType(Me.MSFAltItm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSFTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
