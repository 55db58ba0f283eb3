Namespace Inventory
Partial Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Purchase))
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column39 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column41 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.invno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column43 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.invdt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column52 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.partynm = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column45 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cacr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.purtyp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ntwt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column49 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.totamt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkdate = New System.Windows.Forms.CheckBox
        Me.txtinvoiceno = New System.Windows.Forms.TextBox
        Me.chkparty = New System.Windows.Forms.CheckBox
        Me.chkinvno = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnclose = New AxJeweledBut.AxJeweledButton
        Me.btnfind = New AxJeweledBut.AxJeweledButton
        Me.cmbcashcredit = New System.Windows.Forms.ComboBox
        Me.cmbpurtype = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdes = New System.Windows.Forms.RadioButton
        Me.rbasc = New System.Windows.Forms.RadioButton
        Me.title = New System.Windows.Forms.Label
        Me.cbcashcredit = New System.Windows.Forms.CheckBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.rbamt = New System.Windows.Forms.RadioButton
        Me.rbbilldate = New System.Windows.Forms.RadioButton
        Me.rbbillno = New System.Windows.Forms.RadioButton
        Me.rbparty = New System.Windows.Forms.RadioButton
        Me.lblassval = New System.Windows.Forms.Label
        Me.txtamount = New System.Windows.Forms.TextBox
        Me.cbamt = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.txtJVRemark = New System.Windows.Forms.TextBox
        Me.txtJVAmt = New System.Windows.Forms.TextBox
        Me.lblJVDesc = New System.Windows.Forms.Label
        Me.lblJvAc = New System.Windows.Forms.Label
        Me.TxtSet1 = New System.Windows.Forms.TextBox
        Me.cmbunit = New System.Windows.Forms.ComboBox
        Me.ChkVatAmt = New System.Windows.Forms.CheckBox
        Me.TxtSet = New System.Windows.Forms.TextBox
        Me.txtassval = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit = New AxJeweledBut.AxJeweledButton
        Me.btnsearch = New AxJeweledBut.AxJeweledButton
        Me.btndelete = New AxJeweledBut.AxJeweledButton
        Me.btnsave = New AxJeweledBut.AxJeweledButton
        Me.btnnew = New AxJeweledBut.AxJeweledButton
        Me.lblmessage = New System.Windows.Forms.Label
        Me.lblpartynm = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cbcashbook = New System.Windows.Forms.ComboBox
        Me.lblcashbook = New System.Windows.Forms.Label
        Me.txtother2 = New System.Windows.Forms.TextBox
        Me.lblother2 = New System.Windows.Forms.Label
        Me.txtbook = New System.Windows.Forms.TextBox
        Me.txtadd1 = New System.Windows.Forms.TextBox
        Me.lblbook = New System.Windows.Forms.Label
        Me.lbladd = New System.Windows.Forms.Label
        Me.cmbcomd = New System.Windows.Forms.ComboBox
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.paniteminfo = New System.Windows.Forms.Panel
        Me.lblitemratedisp2 = New System.Windows.Forms.Label
        Me.lbLeftpartynamedisp2 = New System.Windows.Forms.Label
        Me.lbLeftbilldtdisp2 = New System.Windows.Forms.Label
        Me.lbLeftbillnodisp2 = New System.Windows.Forms.Label
        Me.lblitemratedisp1 = New System.Windows.Forms.Label
        Me.lbLeftpartynamedisp1 = New System.Windows.Forms.Label
        Me.lbLeftbilldtdisp1 = New System.Windows.Forms.Label
        Me.lbLeftbillnodisp1 = New System.Windows.Forms.Label
        Me.lblitemrate = New System.Windows.Forms.Label
        Me.lbLeftpartyname = New System.Windows.Forms.Label
        Me.lbLeftLabel1 = New System.Windows.Forms.Label
        Me.lbLeftinvno = New System.Windows.Forms.Label
        Me.lblcurrstockdisp = New System.Windows.Forms.Label
        Me.lblitemcurrstock = New System.Windows.Forms.Label
        Me.lbLeftitemsubgrpdisp = New System.Windows.Forms.Label
        Me.lblitemsubgrp = New System.Windows.Forms.Label
        Me.lbLeftitemgrpdisp = New System.Windows.Forms.Label
        Me.lbLeftitemgrp = New System.Windows.Forms.Label
        Me.lbLeftitemnamedisp = New System.Windows.Forms.Label
        Me.lbLeftitemname = New System.Windows.Forms.Label
        Me.txtnetamt = New System.Windows.Forms.TextBox
        Me.txttotvat = New System.Windows.Forms.TextBox
        Me.lblnetamt = New System.Windows.Forms.Label
        Me.txtamt = New System.Windows.Forms.TextBox
        Me.lblamt = New System.Windows.Forms.Label
        Me.txtrmk = New System.Windows.Forms.TextBox
        Me.lblrmk = New System.Windows.Forms.Label
        Me.lblPassingAmt = New System.Windows.Forms.Label
        Me.txtrndoff = New System.Windows.Forms.TextBox
        Me.txtPassingAmt = New System.Windows.Forms.TextBox
        Me.lblroundoff = New System.Windows.Forms.Label
        Me.lbltotvat = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblcomd = New System.Windows.Forms.Label
        Me.lblregcol = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txttrans = New System.Windows.Forms.TextBox
        Me.txtlrno = New System.Windows.Forms.TextBox
        Me.cbpurchasetype = New System.Windows.Forms.ComboBox
        Me.dtpbilldt = New System.Windows.Forms.MaskedTextBox
        Me.chkinttran = New System.Windows.Forms.CheckBox
        Me.cbimtoimvat = New System.Windows.Forms.CheckBox
        Me.txtorderno = New System.Windows.Forms.TextBox
        Me.lblbilldate = New System.Windows.Forms.Label
        Me.lblorderno = New System.Windows.Forms.Label
        Me.txtbillno = New System.Windows.Forms.TextBox
        Me.lblbillno = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.txtchallanno = New System.Windows.Forms.TextBox
        Me.lblchallanno = New System.Windows.Forms.Label
        Me.cmbtype = New System.Windows.Forms.ComboBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.txtother1 = New System.Windows.Forms.TextBox
        Me.lblother1 = New System.Windows.Forms.Label
        Me.cmbbilltype = New System.Windows.Forms.ComboBox
        Me.lblbilltype = New System.Windows.Forms.Label
        Me.lblpurhead = New System.Windows.Forms.Label
        Me.lbltrans = New System.Windows.Forms.Label
        Me.Lbllrno = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Gridtxtparty = New gridtxt1
        Me.gridtxtJVAc = New gridtxt1
        Me.AtxtSet = New gridtxt1
        Me.GridtxtPartyNm = New gridtxt1
        Me.GridtxtRegCol = New gridtxt1
        Me.GridtxtPurHead = New gridtxt1
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.btnclose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnfind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.btnexit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnsearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btndelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnsave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnnew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.paniteminfo.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DGV.ColumnHeadersHeight = 20
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column38, Me.Column39, Me.type, Me.Column41, Me.invno, Me.Column43, Me.invdt, Me.Column52, Me.partynm, Me.Column45, Me.cacr, Me.purtyp, Me.ntwt, Me.Column49, Me.totamt})
        Me.DGV.Location = New System.Drawing.Point(4, 130)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(779, 308)
        Me.DGV.StandardTab = True
        Me.DGV.TabIndex = 5
        '
        'Column38
        '
        Me.Column38.HeaderText = "Entno"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        Me.Column38.Visible = False
        Me.Column38.Width = 5
        '
        'Column39
        '
        Me.Column39.HeaderText = ""
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        Me.Column39.Visible = False
        Me.Column39.Width = 5
        '
        'type
        '
        Me.type.HeaderText = "Type"
        Me.type.Name = "type"
        Me.type.ReadOnly = True
        Me.type.Width = 50
        '
        'Column41
        '
        Me.Column41.HeaderText = ""
        Me.Column41.Name = "Column41"
        Me.Column41.ReadOnly = True
        Me.Column41.Visible = False
        Me.Column41.Width = 5
        '
        'invno
        '
        Me.invno.HeaderText = "Invoice No"
        Me.invno.Name = "invno"
        Me.invno.ReadOnly = True
        Me.invno.Width = 70
        '
        'Column43
        '
        Me.Column43.HeaderText = ""
        Me.Column43.Name = "Column43"
        Me.Column43.ReadOnly = True
        Me.Column43.Visible = False
        Me.Column43.Width = 5
        '
        'invdt
        '
        Me.invdt.HeaderText = "Date"
        Me.invdt.Name = "invdt"
        Me.invdt.ReadOnly = True
        Me.invdt.Width = 80
        '
        'Column52
        '
        Me.Column52.HeaderText = ""
        Me.Column52.Name = "Column52"
        Me.Column52.ReadOnly = True
        Me.Column52.Visible = False
        Me.Column52.Width = 5
        '
        'partynm
        '
        Me.partynm.HeaderText = "Party Name"
        Me.partynm.Name = "partynm"
        Me.partynm.ReadOnly = True
        Me.partynm.Width = 265
        '
        'Column45
        '
        Me.Column45.HeaderText = ""
        Me.Column45.Name = "Column45"
        Me.Column45.ReadOnly = True
        Me.Column45.Visible = False
        Me.Column45.Width = 5
        '
        'cacr
        '
        Me.cacr.HeaderText = "Ca/Cr"
        Me.cacr.Name = "cacr"
        Me.cacr.ReadOnly = True
        Me.cacr.Width = 70
        '
        'purtyp
        '
        Me.purtyp.HeaderText = "Pur Type"
        Me.purtyp.Name = "purtyp"
        Me.purtyp.ReadOnly = True
        Me.purtyp.Width = 70
        '
        'ntwt
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ntwt.DefaultCellStyle = DataGridViewCellStyle1
        Me.ntwt.HeaderText = "Amount"
        Me.ntwt.Name = "ntwt"
        Me.ntwt.ReadOnly = True
        Me.ntwt.Width = 70
        '
        'Column49
        '
        Me.Column49.HeaderText = ""
        Me.Column49.Name = "Column49"
        Me.Column49.ReadOnly = True
        Me.Column49.Visible = False
        Me.Column49.Width = 5
        '
        'totamt
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.totamt.DefaultCellStyle = DataGridViewCellStyle2
        Me.totamt.HeaderText = "Total Amount"
        Me.totamt.Name = "totamt"
        Me.totamt.ReadOnly = True
        Me.totamt.Width = 90
        '
        'chkdate
        '
        Me.chkdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdate.ForeColor = System.Drawing.Color.Blue
        Me.chkdate.Location = New System.Drawing.Point(13, -2)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(61, 20)
        Me.chkdate.TabIndex = 2
        Me.chkdate.Text = "Date"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'txtinvoiceno
        '
        Me.txtinvoiceno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtinvoiceno.Enabled = False
        Me.txtinvoiceno.Location = New System.Drawing.Point(320, 3)
        Me.txtinvoiceno.MaxLength = 50
        Me.txtinvoiceno.Name = "txtinvoiceno"
        Me.txtinvoiceno.Size = New System.Drawing.Size(200, 20)
        Me.txtinvoiceno.TabIndex = 46
        '
        'chkparty
        '
        Me.chkparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkparty.ForeColor = System.Drawing.Color.Blue
        Me.chkparty.Location = New System.Drawing.Point(223, 28)
        Me.chkparty.Name = "chkparty"
        Me.chkparty.Size = New System.Drawing.Size(100, 21)
        Me.chkparty.TabIndex = 1
        Me.chkparty.Text = "Party"
        Me.chkparty.UseVisualStyleBackColor = True
        '
        'chkinvno
        '
        Me.chkinvno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinvno.ForeColor = System.Drawing.Color.Blue
        Me.chkinvno.Location = New System.Drawing.Point(223, 5)
        Me.chkinvno.Name = "chkinvno"
        Me.chkinvno.Size = New System.Drawing.Size(100, 18)
        Me.chkinvno.TabIndex = 0
        Me.chkinvno.Text = "Invoice No"
        Me.chkinvno.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpto)
        Me.GroupBox1.Controls.Add(Me.dtpfrom)
        Me.GroupBox1.Controls.Add(Me.lblto)
        Me.GroupBox1.Controls.Add(Me.lblfrom)
        Me.GroupBox1.Controls.Add(Me.chkdate)
        Me.GroupBox1.Location = New System.Drawing.Point(108, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(278, 43)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        '
        'dtpto
        '
        Me.dtpto.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpto.Location = New System.Drawing.Point(176, 17)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(95, 20)
        Me.dtpto.TabIndex = 3
        '
        'dtpfrom
        '
        Me.dtpfrom.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfrom.Location = New System.Drawing.Point(51, 17)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(95, 20)
        Me.dtpfrom.TabIndex = 1
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Blue
        Me.lblto.Location = New System.Drawing.Point(146, 19)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(30, 18)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Blue
        Me.lblfrom.Location = New System.Drawing.Point(1, 19)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(47, 18)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.Control
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.btnclose)
        Me.Panel6.Controls.Add(Me.btnfind)
        Me.Panel6.Controls.Add(Me.Gridtxtparty)
        Me.Panel6.Controls.Add(Me.cmbcashcredit)
        Me.Panel6.Controls.Add(Me.cmbpurtype)
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Controls.Add(Me.title)
        Me.Panel6.Controls.Add(Me.cbcashcredit)
        Me.Panel6.Controls.Add(Me.Panel8)
        Me.Panel6.Controls.Add(Me.txtinvoiceno)
        Me.Panel6.Controls.Add(Me.lblassval)
        Me.Panel6.Controls.Add(Me.GroupBox1)
        Me.Panel6.Controls.Add(Me.chkparty)
        Me.Panel6.Controls.Add(Me.txtamount)
        Me.Panel6.Controls.Add(Me.DGV)
        Me.Panel6.Controls.Add(Me.chkinvno)
        Me.Panel6.Controls.Add(Me.cbamt)
        Me.Panel6.Location = New System.Drawing.Point(801, 508)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(788, 463)
        Me.Panel6.TabIndex = 52
        '
        'btnclose
        '
        Me.btnclose.Enabled = True
        Me.btnclose.Location = New System.Drawing.Point(660, 94)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.OcxState = CType(resources.GetObject("btnclose.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnclose.Size = New System.Drawing.Size(77, 25)
        Me.btnclose.TabIndex = 4
        '
        'btnfind
        '
        Me.btnfind.Enabled = True
        Me.btnfind.Location = New System.Drawing.Point(575, 94)
        Me.btnfind.Name = "btnfind"
        Me.btnfind.OcxState = CType(resources.GetObject("btnfind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnfind.Size = New System.Drawing.Size(77, 25)
        Me.btnfind.TabIndex = 3
        '
        'cmbcashcredit
        '
        Me.cmbcashcredit.Enabled = False
        Me.cmbcashcredit.FormattingEnabled = True
        Me.cmbcashcredit.Items.AddRange(New Object() {"CREDIT", "CASH"})
        Me.cmbcashcredit.Location = New System.Drawing.Point(656, 2)
        Me.cmbcashcredit.Name = "cmbcashcredit"
        Me.cmbcashcredit.Size = New System.Drawing.Size(81, 21)
        Me.cmbcashcredit.TabIndex = 62
        '
        'cmbpurtype
        '
        Me.cmbpurtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpurtype.FormattingEnabled = True
        Me.cmbpurtype.Items.AddRange(New Object() {"REGULAR", "PESTISIDE", "FOOD"})
        Me.cmbpurtype.Location = New System.Drawing.Point(616, 54)
        Me.cmbpurtype.Name = "cmbpurtype"
        Me.cmbpurtype.Size = New System.Drawing.Size(121, 21)
        Me.cmbpurtype.TabIndex = 61
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdes)
        Me.Panel3.Controls.Add(Me.rbasc)
        Me.Panel3.Location = New System.Drawing.Point(410, 57)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(110, 56)
        Me.Panel3.TabIndex = 54
        '
        'rbdes
        '
        Me.rbdes.ForeColor = System.Drawing.Color.Blue
        Me.rbdes.Location = New System.Drawing.Point(1, 30)
        Me.rbdes.Name = "rbdes"
        Me.rbdes.Size = New System.Drawing.Size(111, 21)
        Me.rbdes.TabIndex = 1
        Me.rbdes.Text = "Descending"
        Me.rbdes.UseVisualStyleBackColor = True
        '
        'rbasc
        '
        Me.rbasc.Checked = True
        Me.rbasc.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbasc.ForeColor = System.Drawing.Color.Blue
        Me.rbasc.Location = New System.Drawing.Point(1, 3)
        Me.rbasc.Name = "rbasc"
        Me.rbasc.Size = New System.Drawing.Size(102, 21)
        Me.rbasc.TabIndex = 0
        Me.rbasc.TabStop = True
        Me.rbasc.Text = "Ascending"
        Me.rbasc.UseVisualStyleBackColor = True
        '
        'title
        '
        Me.title.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.title.Location = New System.Drawing.Point(8, 4)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(157, 23)
        Me.title.TabIndex = 60
        Me.title.Text = "PURCHASE SEARCH"
        '
        'cbcashcredit
        '
        Me.cbcashcredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbcashcredit.ForeColor = System.Drawing.Color.Blue
        Me.cbcashcredit.Location = New System.Drawing.Point(543, 3)
        Me.cbcashcredit.Name = "cbcashcredit"
        Me.cbcashcredit.Size = New System.Drawing.Size(115, 20)
        Me.cbcashcredit.TabIndex = 56
        Me.cbcashcredit.Text = "Cash/Credit"
        Me.cbcashcredit.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.rbamt)
        Me.Panel8.Controls.Add(Me.rbbilldate)
        Me.Panel8.Controls.Add(Me.rbbillno)
        Me.Panel8.Controls.Add(Me.rbparty)
        Me.Panel8.Location = New System.Drawing.Point(5, 31)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(88, 92)
        Me.Panel8.TabIndex = 55
        '
        'rbamt
        '
        Me.rbamt.ForeColor = System.Drawing.Color.Blue
        Me.rbamt.Location = New System.Drawing.Point(4, 67)
        Me.rbamt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbamt.Name = "rbamt"
        Me.rbamt.Size = New System.Drawing.Size(89, 20)
        Me.rbamt.TabIndex = 3
        Me.rbamt.Text = "Amount"
        Me.rbamt.UseVisualStyleBackColor = True
        '
        'rbbilldate
        '
        Me.rbbilldate.Checked = True
        Me.rbbilldate.ForeColor = System.Drawing.Color.Blue
        Me.rbbilldate.Location = New System.Drawing.Point(4, 25)
        Me.rbbilldate.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbbilldate.Name = "rbbilldate"
        Me.rbbilldate.Size = New System.Drawing.Size(89, 20)
        Me.rbbilldate.TabIndex = 2
        Me.rbbilldate.TabStop = True
        Me.rbbilldate.Text = "Bill Date"
        Me.rbbilldate.UseVisualStyleBackColor = True
        '
        'rbbillno
        '
        Me.rbbillno.ForeColor = System.Drawing.Color.Blue
        Me.rbbillno.Location = New System.Drawing.Point(4, 46)
        Me.rbbillno.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbbillno.Name = "rbbillno"
        Me.rbbillno.Size = New System.Drawing.Size(89, 20)
        Me.rbbillno.TabIndex = 1
        Me.rbbillno.Text = "Bill No"
        Me.rbbillno.UseVisualStyleBackColor = True
        '
        'rbparty
        '
        Me.rbparty.ForeColor = System.Drawing.Color.Blue
        Me.rbparty.Location = New System.Drawing.Point(4, 4)
        Me.rbparty.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbparty.Name = "rbparty"
        Me.rbparty.Size = New System.Drawing.Size(89, 20)
        Me.rbparty.TabIndex = 0
        Me.rbparty.Text = "Party"
        Me.rbparty.UseVisualStyleBackColor = True
        '
        'lblassval
        '
        Me.lblassval.AutoSize = True
        Me.lblassval.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblassval.ForeColor = System.Drawing.Color.Red
        Me.lblassval.Location = New System.Drawing.Point(699, 441)
        Me.lblassval.Name = "lblassval"
        Me.lblassval.Size = New System.Drawing.Size(18, 20)
        Me.lblassval.TabIndex = 52
        Me.lblassval.Text = "0"
        '
        'txtamount
        '
        Me.txtamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamount.Enabled = False
        Me.txtamount.Location = New System.Drawing.Point(656, 29)
        Me.txtamount.MaxLength = 50
        Me.txtamount.Name = "txtamount"
        Me.txtamount.Size = New System.Drawing.Size(81, 20)
        Me.txtamount.TabIndex = 59
        '
        'cbamt
        '
        Me.cbamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbamt.ForeColor = System.Drawing.Color.Blue
        Me.cbamt.Location = New System.Drawing.Point(543, 29)
        Me.cbamt.Name = "cbamt"
        Me.cbamt.Size = New System.Drawing.Size(115, 20)
        Me.cbamt.TabIndex = 57
        Me.cbamt.Text = "Amount"
        Me.cbamt.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Panel9)
        Me.Panel7.Controls.Add(Me.AtxtSet)
        Me.Panel7.Controls.Add(Me.TxtSet1)
        Me.Panel7.Controls.Add(Me.cmbunit)
        Me.Panel7.Controls.Add(Me.ChkVatAmt)
        Me.Panel7.Controls.Add(Me.TxtSet)
        Me.Panel7.Controls.Add(Me.GridtxtPartyNm)
        Me.Panel7.Controls.Add(Me.txtassval)
        Me.Panel7.Controls.Add(Me.Panel5)
        Me.Panel7.Controls.Add(Me.lblmessage)
        Me.Panel7.Controls.Add(Me.lblpartynm)
        Me.Panel7.Controls.Add(Me.Panel2)
        Me.Panel7.Controls.Add(Me.GridtxtRegCol)
        Me.Panel7.Controls.Add(Me.cmbcomd)
        Me.Panel7.Controls.Add(Me.MSF1)
        Me.Panel7.Controls.Add(Me.Panel4)
        Me.Panel7.Controls.Add(Me.MSF)
        Me.Panel7.Controls.Add(Me.lblcomd)
        Me.Panel7.Controls.Add(Me.lblregcol)
        Me.Panel7.Controls.Add(Me.Panel1)
        Me.Panel7.Location = New System.Drawing.Point(1, 32)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(788, 467)
        Me.Panel7.TabIndex = 53
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.gridtxtJVAc)
        Me.Panel9.Controls.Add(Me.txtJVRemark)
        Me.Panel9.Controls.Add(Me.txtJVAmt)
        Me.Panel9.Controls.Add(Me.lblJVDesc)
        Me.Panel9.Controls.Add(Me.lblJvAc)
        Me.Panel9.Location = New System.Drawing.Point(416, 413)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(366, 48)
        Me.Panel9.TabIndex = 117
        '
        'txtJVRemark
        '
        Me.txtJVRemark.Location = New System.Drawing.Point(82, 26)
        Me.txtJVRemark.Name = "txtJVRemark"
        Me.txtJVRemark.Size = New System.Drawing.Size(278, 20)
        Me.txtJVRemark.TabIndex = 3
        '
        'txtJVAmt
        '
        Me.txtJVAmt.AcceptsReturn = True
        Me.txtJVAmt.Location = New System.Drawing.Point(301, 1)
        Me.txtJVAmt.Name = "txtJVAmt"
        Me.txtJVAmt.ReadOnly = True
        Me.txtJVAmt.Size = New System.Drawing.Size(59, 20)
        Me.txtJVAmt.TabIndex = 2
        '
        'lblJVDesc
        '
        Me.lblJVDesc.Location = New System.Drawing.Point(-1, 29)
        Me.lblJVDesc.Name = "lblJVDesc"
        Me.lblJVDesc.Size = New System.Drawing.Size(85, 18)
        Me.lblJVDesc.TabIndex = 1
        Me.lblJVDesc.Text = "JV Remark"
        '
        'lblJvAc
        '
        Me.lblJvAc.Location = New System.Drawing.Point(-1, 3)
        Me.lblJvAc.Name = "lblJvAc"
        Me.lblJvAc.Size = New System.Drawing.Size(85, 18)
        Me.lblJvAc.TabIndex = 0
        Me.lblJvAc.Text = "JV A/c"
        '
        'TxtSet1
        '
        Me.TxtSet1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSet1.Location = New System.Drawing.Point(161, 346)
        Me.TxtSet1.MaxLength = 50
        Me.TxtSet1.Name = "TxtSet1"
        Me.TxtSet1.Size = New System.Drawing.Size(100, 20)
        Me.TxtSet1.TabIndex = 24
        Me.TxtSet1.Visible = False
        '
        'cmbunit
        '
        Me.cmbunit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbunit.FormattingEnabled = True
        Me.cmbunit.Location = New System.Drawing.Point(76, 224)
        Me.cmbunit.Name = "cmbunit"
        Me.cmbunit.Size = New System.Drawing.Size(121, 21)
        Me.cmbunit.TabIndex = 22
        Me.cmbunit.Visible = False
        '
        'ChkVatAmt
        '
        Me.ChkVatAmt.Location = New System.Drawing.Point(515, 118)
        Me.ChkVatAmt.Name = "ChkVatAmt"
        Me.ChkVatAmt.Size = New System.Drawing.Size(139, 18)
        Me.ChkVatAmt.TabIndex = 23
        Me.ChkVatAmt.Text = "VAT + Amt Calc"
        Me.ChkVatAmt.UseVisualStyleBackColor = True
        '
        'TxtSet
        '
        Me.TxtSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet.Location = New System.Drawing.Point(454, 224)
        Me.TxtSet.MaxLength = 50
        Me.TxtSet.Name = "TxtSet"
        Me.TxtSet.Size = New System.Drawing.Size(89, 20)
        Me.TxtSet.TabIndex = 21
        Me.TxtSet.TabStop = False
        Me.TxtSet.Visible = False
        '
        'txtassval
        '
        Me.txtassval.AcceptsTab = True
        Me.txtassval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtassval.Location = New System.Drawing.Point(799, 345)
        Me.txtassval.MaxLength = 50
        Me.txtassval.Name = "txtassval"
        Me.txtassval.Size = New System.Drawing.Size(100, 20)
        Me.txtassval.TabIndex = 89
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit)
        Me.Panel5.Controls.Add(Me.btnsearch)
        Me.Panel5.Controls.Add(Me.btndelete)
        Me.Panel5.Controls.Add(Me.btnsave)
        Me.Panel5.Controls.Add(Me.btnnew)
        Me.Panel5.Location = New System.Drawing.Point(5, 413)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(408, 48)
        Me.Panel5.TabIndex = 27
        '
        'btnexit
        '
        Me.btnexit.Enabled = True
        Me.btnexit.Location = New System.Drawing.Point(321, 11)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.OcxState = CType(resources.GetObject("btnexit.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnexit.Size = New System.Drawing.Size(77, 25)
        Me.btnexit.TabIndex = 4
        '
        'btnsearch
        '
        Me.btnsearch.Enabled = True
        Me.btnsearch.Location = New System.Drawing.Point(243, 11)
        Me.btnsearch.Name = "btnsearch"
        Me.btnsearch.OcxState = CType(resources.GetObject("btnsearch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnsearch.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch.TabIndex = 3
        '
        'btndelete
        '
        Me.btndelete.Enabled = True
        Me.btndelete.Location = New System.Drawing.Point(165, 11)
        Me.btndelete.Name = "btndelete"
        Me.btndelete.OcxState = CType(resources.GetObject("btndelete.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btndelete.Size = New System.Drawing.Size(77, 25)
        Me.btndelete.TabIndex = 2
        '
        'btnsave
        '
        Me.btnsave.Enabled = True
        Me.btnsave.Location = New System.Drawing.Point(87, 11)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.OcxState = CType(resources.GetObject("btnsave.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnsave.Size = New System.Drawing.Size(77, 25)
        Me.btnsave.TabIndex = 1
        '
        'btnnew
        '
        Me.btnnew.Enabled = True
        Me.btnnew.Location = New System.Drawing.Point(9, 11)
        Me.btnnew.Name = "btnnew"
        Me.btnnew.OcxState = CType(resources.GetObject("btnnew.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnnew.Size = New System.Drawing.Size(77, 25)
        Me.btnnew.TabIndex = 0
        '
        'lblmessage
        '
        Me.lblmessage.AutoSize = True
        Me.lblmessage.ForeColor = System.Drawing.Color.Red
        Me.lblmessage.Location = New System.Drawing.Point(423, 424)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(147, 13)
        Me.lblmessage.TabIndex = 62
        Me.lblmessage.Text = "Please Enter Purchase Head "
        Me.lblmessage.Visible = False
        '
        'lblpartynm
        '
        Me.lblpartynm.ForeColor = System.Drawing.Color.Blue
        Me.lblpartynm.Location = New System.Drawing.Point(3, 141)
        Me.lblpartynm.Name = "lblpartynm"
        Me.lblpartynm.Size = New System.Drawing.Size(73, 18)
        Me.lblpartynm.TabIndex = 10
        Me.lblpartynm.Text = "Party Name"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cbcashbook)
        Me.Panel2.Controls.Add(Me.lblcashbook)
        Me.Panel2.Controls.Add(Me.txtother2)
        Me.Panel2.Controls.Add(Me.lblother2)
        Me.Panel2.Controls.Add(Me.txtbook)
        Me.Panel2.Controls.Add(Me.txtadd1)
        Me.Panel2.Controls.Add(Me.lblbook)
        Me.Panel2.Controls.Add(Me.lbladd)
        Me.Panel2.Location = New System.Drawing.Point(513, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(269, 109)
        Me.Panel2.TabIndex = 13
        '
        'cbcashbook
        '
        Me.cbcashbook.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbcashbook.FormattingEnabled = True
        Me.cbcashbook.Location = New System.Drawing.Point(83, 53)
        Me.cbcashbook.Name = "cbcashbook"
        Me.cbcashbook.Size = New System.Drawing.Size(180, 21)
        Me.cbcashbook.TabIndex = 16
        '
        'lblcashbook
        '
        Me.lblcashbook.Location = New System.Drawing.Point(4, 56)
        Me.lblcashbook.Name = "lblcashbook"
        Me.lblcashbook.Size = New System.Drawing.Size(74, 18)
        Me.lblcashbook.TabIndex = 4
        Me.lblcashbook.Text = "Cash Book"
        '
        'txtother2
        '
        Me.txtother2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother2.Location = New System.Drawing.Point(83, 79)
        Me.txtother2.MaxLength = 30
        Me.txtother2.Name = "txtother2"
        Me.txtother2.Size = New System.Drawing.Size(180, 20)
        Me.txtother2.TabIndex = 17
        '
        'lblother2
        '
        Me.lblother2.Location = New System.Drawing.Point(4, 81)
        Me.lblother2.Name = "lblother2"
        Me.lblother2.Size = New System.Drawing.Size(74, 18)
        Me.lblother2.TabIndex = 4
        Me.lblother2.Text = "Other2"
        '
        'txtbook
        '
        Me.txtbook.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbook.Location = New System.Drawing.Point(83, 29)
        Me.txtbook.MaxLength = 40
        Me.txtbook.Name = "txtbook"
        Me.txtbook.Size = New System.Drawing.Size(180, 20)
        Me.txtbook.TabIndex = 15
        '
        'txtadd1
        '
        Me.txtadd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtadd1.Location = New System.Drawing.Point(83, 4)
        Me.txtadd1.MaxLength = 40
        Me.txtadd1.Name = "txtadd1"
        Me.txtadd1.Size = New System.Drawing.Size(180, 20)
        Me.txtadd1.TabIndex = 14
        '
        'lblbook
        '
        Me.lblbook.Location = New System.Drawing.Point(4, 31)
        Me.lblbook.Name = "lblbook"
        Me.lblbook.Size = New System.Drawing.Size(74, 18)
        Me.lblbook.TabIndex = 3
        Me.lblbook.Text = "Book"
        '
        'lbladd
        '
        Me.lbladd.Location = New System.Drawing.Point(4, 6)
        Me.lbladd.Name = "lbladd"
        Me.lbladd.Size = New System.Drawing.Size(74, 18)
        Me.lbladd.TabIndex = 3
        Me.lbladd.Text = "Address"
        '
        'cmbcomd
        '
        Me.cmbcomd.Enabled = False
        Me.cmbcomd.FormattingEnabled = True
        Me.cmbcomd.ItemHeight = 13
        Me.cmbcomd.Location = New System.Drawing.Point(435, 138)
        Me.cmbcomd.MaxLength = 50
        Me.cmbcomd.Name = "cmbcomd"
        Me.cmbcomd.Size = New System.Drawing.Size(117, 21)
        Me.cmbcomd.TabIndex = 115
        Me.cmbcomd.Visible = False
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(2, 301)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(278, 106)
        Me.MSF1.TabIndex = 23
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.paniteminfo)
        Me.Panel4.Controls.Add(Me.txtnetamt)
        Me.Panel4.Controls.Add(Me.txttotvat)
        Me.Panel4.Controls.Add(Me.lblnetamt)
        Me.Panel4.Controls.Add(Me.txtamt)
        Me.Panel4.Controls.Add(Me.lblamt)
        Me.Panel4.Controls.Add(Me.txtrmk)
        Me.Panel4.Controls.Add(Me.lblrmk)
        Me.Panel4.Controls.Add(Me.lblPassingAmt)
        Me.Panel4.Controls.Add(Me.txtrndoff)
        Me.Panel4.Controls.Add(Me.txtPassingAmt)
        Me.Panel4.Controls.Add(Me.lblroundoff)
        Me.Panel4.Controls.Add(Me.lbltotvat)
        Me.Panel4.Location = New System.Drawing.Point(292, 303)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(490, 106)
        Me.Panel4.TabIndex = 25
        '
        'paniteminfo
        '
        Me.paniteminfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paniteminfo.Controls.Add(Me.lblitemratedisp2)
        Me.paniteminfo.Controls.Add(Me.lbLeftpartynamedisp2)
        Me.paniteminfo.Controls.Add(Me.lbLeftbilldtdisp2)
        Me.paniteminfo.Controls.Add(Me.lbLeftbillnodisp2)
        Me.paniteminfo.Controls.Add(Me.lblitemratedisp1)
        Me.paniteminfo.Controls.Add(Me.lbLeftpartynamedisp1)
        Me.paniteminfo.Controls.Add(Me.lbLeftbilldtdisp1)
        Me.paniteminfo.Controls.Add(Me.lbLeftbillnodisp1)
        Me.paniteminfo.Controls.Add(Me.lblitemrate)
        Me.paniteminfo.Controls.Add(Me.lbLeftpartyname)
        Me.paniteminfo.Controls.Add(Me.lbLeftLabel1)
        Me.paniteminfo.Controls.Add(Me.lbLeftinvno)
        Me.paniteminfo.Controls.Add(Me.lblcurrstockdisp)
        Me.paniteminfo.Controls.Add(Me.lblitemcurrstock)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemsubgrpdisp)
        Me.paniteminfo.Controls.Add(Me.lblitemsubgrp)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemgrpdisp)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemgrp)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemnamedisp)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemname)
        Me.paniteminfo.Location = New System.Drawing.Point(0, 0)
        Me.paniteminfo.Name = "paniteminfo"
        Me.paniteminfo.Size = New System.Drawing.Size(490, 106)
        Me.paniteminfo.TabIndex = 116
        '
        'lblitemratedisp2
        '
        Me.lblitemratedisp2.AutoSize = True
        Me.lblitemratedisp2.Location = New System.Drawing.Point(409, 79)
        Me.lblitemratedisp2.Name = "lblitemratedisp2"
        Me.lblitemratedisp2.Size = New System.Drawing.Size(60, 13)
        Me.lblitemratedisp2.TabIndex = 19
        Me.lblitemratedisp2.Text = "Label2       "
        '
        'lbLeftpartynamedisp2
        '
        Me.lbLeftpartynamedisp2.Location = New System.Drawing.Point(142, 79)
        Me.lbLeftpartynamedisp2.Name = "lbLeftpartynamedisp2"
        Me.lbLeftpartynamedisp2.Size = New System.Drawing.Size(258, 13)
        Me.lbLeftpartynamedisp2.TabIndex = 18
        Me.lbLeftpartynamedisp2.Text = "Label2                             "
        '
        'lbLeftbilldtdisp2
        '
        Me.lbLeftbilldtdisp2.Location = New System.Drawing.Point(74, 79)
        Me.lbLeftbilldtdisp2.Name = "lbLeftbilldtdisp2"
        Me.lbLeftbilldtdisp2.Size = New System.Drawing.Size(66, 13)
        Me.lbLeftbilldtdisp2.TabIndex = 17
        Me.lbLeftbilldtdisp2.Text = "Label2         "
        '
        'lbLeftbillnodisp2
        '
        Me.lbLeftbillnodisp2.Location = New System.Drawing.Point(2, 80)
        Me.lbLeftbillnodisp2.Name = "lbLeftbillnodisp2"
        Me.lbLeftbillnodisp2.Size = New System.Drawing.Size(72, 13)
        Me.lbLeftbillnodisp2.TabIndex = 16
        Me.lbLeftbillnodisp2.Text = "Label2        "
        '
        'lblitemratedisp1
        '
        Me.lblitemratedisp1.AutoSize = True
        Me.lblitemratedisp1.Location = New System.Drawing.Point(409, 61)
        Me.lblitemratedisp1.Name = "lblitemratedisp1"
        Me.lblitemratedisp1.Size = New System.Drawing.Size(60, 13)
        Me.lblitemratedisp1.TabIndex = 15
        Me.lblitemratedisp1.Text = "Label2       "
        '
        'lbLeftpartynamedisp1
        '
        Me.lbLeftpartynamedisp1.Location = New System.Drawing.Point(142, 61)
        Me.lbLeftpartynamedisp1.Name = "lbLeftpartynamedisp1"
        Me.lbLeftpartynamedisp1.Size = New System.Drawing.Size(258, 13)
        Me.lbLeftpartynamedisp1.TabIndex = 14
        Me.lbLeftpartynamedisp1.Text = "Label2                             "
        '
        'lbLeftbilldtdisp1
        '
        Me.lbLeftbilldtdisp1.Location = New System.Drawing.Point(74, 61)
        Me.lbLeftbilldtdisp1.Name = "lbLeftbilldtdisp1"
        Me.lbLeftbilldtdisp1.Size = New System.Drawing.Size(66, 13)
        Me.lbLeftbilldtdisp1.TabIndex = 13
        Me.lbLeftbilldtdisp1.Text = "Label2         "
        '
        'lbLeftbillnodisp1
        '
        Me.lbLeftbillnodisp1.Location = New System.Drawing.Point(2, 62)
        Me.lbLeftbillnodisp1.Name = "lbLeftbillnodisp1"
        Me.lbLeftbillnodisp1.Size = New System.Drawing.Size(72, 13)
        Me.lbLeftbillnodisp1.TabIndex = 12
        Me.lbLeftbillnodisp1.Text = "Label2        "
        '
        'lblitemrate
        '
        Me.lblitemrate.Location = New System.Drawing.Point(409, 42)
        Me.lblitemrate.Name = "lblitemrate"
        Me.lblitemrate.Size = New System.Drawing.Size(65, 13)
        Me.lblitemrate.TabIndex = 11
        Me.lblitemrate.Text = "Item Rate    "
        '
        'lbLeftpartyname
        '
        Me.lbLeftpartyname.Location = New System.Drawing.Point(142, 42)
        Me.lbLeftpartyname.Name = "lbLeftpartyname"
        Me.lbLeftpartyname.Size = New System.Drawing.Size(127, 13)
        Me.lbLeftpartyname.TabIndex = 10
        Me.lbLeftpartyname.Text = "Party Name                      "
        '
        'lbLeftLabel1
        '
        Me.lbLeftLabel1.Location = New System.Drawing.Point(74, 42)
        Me.lbLeftLabel1.Name = "lbLeftLabel1"
        Me.lbLeftLabel1.Size = New System.Drawing.Size(64, 13)
        Me.lbLeftLabel1.TabIndex = 9
        Me.lbLeftLabel1.Text = "Bill Date      "
        '
        'lbLeftinvno
        '
        Me.lbLeftinvno.Location = New System.Drawing.Point(2, 42)
        Me.lbLeftinvno.Name = "lbLeftinvno"
        Me.lbLeftinvno.Size = New System.Drawing.Size(72, 13)
        Me.lbLeftinvno.TabIndex = 8
        Me.lbLeftinvno.Text = "Bill No           "
        '
        'lblcurrstockdisp
        '
        Me.lblcurrstockdisp.AutoSize = True
        Me.lblcurrstockdisp.Location = New System.Drawing.Point(409, 5)
        Me.lblcurrstockdisp.Name = "lblcurrstockdisp"
        Me.lblcurrstockdisp.Size = New System.Drawing.Size(39, 13)
        Me.lblcurrstockdisp.TabIndex = 7
        Me.lblcurrstockdisp.Text = "Label1"
        '
        'lblitemcurrstock
        '
        Me.lblitemcurrstock.AutoSize = True
        Me.lblitemcurrstock.Location = New System.Drawing.Point(342, 5)
        Me.lblitemcurrstock.Name = "lblitemcurrstock"
        Me.lblitemcurrstock.Size = New System.Drawing.Size(66, 13)
        Me.lblitemcurrstock.TabIndex = 6
        Me.lblitemcurrstock.Text = "Curr. Stock :"
        '
        'lbLeftitemsubgrpdisp
        '
        Me.lbLeftitemsubgrpdisp.Location = New System.Drawing.Point(409, 24)
        Me.lbLeftitemsubgrpdisp.Name = "lbLeftitemsubgrpdisp"
        Me.lbLeftitemsubgrpdisp.Size = New System.Drawing.Size(75, 13)
        Me.lbLeftitemsubgrpdisp.TabIndex = 5
        Me.lbLeftitemsubgrpdisp.Text = "Label1"
        '
        'lblitemsubgrp
        '
        Me.lblitemsubgrp.AutoSize = True
        Me.lblitemsubgrp.Location = New System.Drawing.Point(321, 24)
        Me.lblitemsubgrp.Name = "lblitemsubgrp"
        Me.lblitemsubgrp.Size = New System.Drawing.Size(87, 13)
        Me.lblitemsubgrp.TabIndex = 4
        Me.lblitemsubgrp.Text = "Item Sub Group :"
        '
        'lbLeftitemgrpdisp
        '
        Me.lbLeftitemgrpdisp.Location = New System.Drawing.Point(74, 26)
        Me.lbLeftitemgrpdisp.Name = "lbLeftitemgrpdisp"
        Me.lbLeftitemgrpdisp.Size = New System.Drawing.Size(245, 13)
        Me.lbLeftitemgrpdisp.TabIndex = 3
        Me.lbLeftitemgrpdisp.Text = "Label1"
        '
        'lbLeftitemgrp
        '
        Me.lbLeftitemgrp.Location = New System.Drawing.Point(2, 24)
        Me.lbLeftitemgrp.Name = "lbLeftitemgrp"
        Me.lbLeftitemgrp.Size = New System.Drawing.Size(72, 13)
        Me.lbLeftitemgrp.TabIndex = 2
        Me.lbLeftitemgrp.Text = "Item Group :"
        '
        'lbLeftitemnamedisp
        '
        Me.lbLeftitemnamedisp.Location = New System.Drawing.Point(74, 7)
        Me.lbLeftitemnamedisp.Name = "lbLeftitemnamedisp"
        Me.lbLeftitemnamedisp.Size = New System.Drawing.Size(267, 13)
        Me.lbLeftitemnamedisp.TabIndex = 1
        Me.lbLeftitemnamedisp.Text = "Label1"
        '
        'lbLeftitemname
        '
        Me.lbLeftitemname.Location = New System.Drawing.Point(2, 7)
        Me.lbLeftitemname.Name = "lbLeftitemname"
        Me.lbLeftitemname.Size = New System.Drawing.Size(72, 13)
        Me.lbLeftitemname.TabIndex = 0
        Me.lbLeftitemname.Text = "Item Name :"
        '
        'txtnetamt
        '
        Me.txtnetamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnetamt.Enabled = False
        Me.txtnetamt.Location = New System.Drawing.Point(105, 80)
        Me.txtnetamt.Name = "txtnetamt"
        Me.txtnetamt.Size = New System.Drawing.Size(100, 20)
        Me.txtnetamt.TabIndex = 33
        Me.txtnetamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txttotvat
        '
        Me.txttotvat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttotvat.Enabled = False
        Me.txttotvat.Location = New System.Drawing.Point(291, 54)
        Me.txttotvat.Name = "txttotvat"
        Me.txttotvat.Size = New System.Drawing.Size(111, 20)
        Me.txttotvat.TabIndex = 31
        Me.txttotvat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txttotvat.Visible = False
        '
        'lblnetamt
        '
        Me.lblnetamt.Location = New System.Drawing.Point(12, 82)
        Me.lblnetamt.Name = "lblnetamt"
        Me.lblnetamt.Size = New System.Drawing.Size(89, 18)
        Me.lblnetamt.TabIndex = 11
        Me.lblnetamt.Text = "Net Amount"
        '
        'txtamt
        '
        Me.txtamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamt.Enabled = False
        Me.txtamt.Location = New System.Drawing.Point(105, 28)
        Me.txtamt.Name = "txtamt"
        Me.txtamt.Size = New System.Drawing.Size(100, 20)
        Me.txtamt.TabIndex = 30
        Me.txtamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblamt
        '
        Me.lblamt.Location = New System.Drawing.Point(12, 30)
        Me.lblamt.Name = "lblamt"
        Me.lblamt.Size = New System.Drawing.Size(89, 18)
        Me.lblamt.TabIndex = 9
        Me.lblamt.Text = "Amount"
        '
        'txtrmk
        '
        Me.txtrmk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrmk.Location = New System.Drawing.Point(105, 3)
        Me.txtrmk.MaxLength = 50
        Me.txtrmk.Name = "txtrmk"
        Me.txtrmk.Size = New System.Drawing.Size(378, 20)
        Me.txtrmk.TabIndex = 26
        '
        'lblrmk
        '
        Me.lblrmk.Location = New System.Drawing.Point(12, 6)
        Me.lblrmk.Name = "lblrmk"
        Me.lblrmk.Size = New System.Drawing.Size(89, 18)
        Me.lblrmk.TabIndex = 9
        Me.lblrmk.Text = "Remarks"
        '
        'lblPassingAmt
        '
        Me.lblPassingAmt.Location = New System.Drawing.Point(216, 82)
        Me.lblPassingAmt.Name = "lblPassingAmt"
        Me.lblPassingAmt.Size = New System.Drawing.Size(71, 18)
        Me.lblPassingAmt.TabIndex = 34
        Me.lblPassingAmt.Text = "Pass.Amt"
        '
        'txtrndoff
        '
        Me.txtrndoff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrndoff.Enabled = False
        Me.txtrndoff.Location = New System.Drawing.Point(105, 54)
        Me.txtrndoff.Name = "txtrndoff"
        Me.txtrndoff.Size = New System.Drawing.Size(100, 20)
        Me.txtrndoff.TabIndex = 32
        Me.txtrndoff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPassingAmt
        '
        Me.txtPassingAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassingAmt.Location = New System.Drawing.Point(291, 80)
        Me.txtPassingAmt.Name = "txtPassingAmt"
        Me.txtPassingAmt.Size = New System.Drawing.Size(111, 20)
        Me.txtPassingAmt.TabIndex = 35
        Me.txtPassingAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblroundoff
        '
        Me.lblroundoff.Location = New System.Drawing.Point(12, 56)
        Me.lblroundoff.Name = "lblroundoff"
        Me.lblroundoff.Size = New System.Drawing.Size(89, 18)
        Me.lblroundoff.TabIndex = 12
        Me.lblroundoff.Text = "Round Off"
        '
        'lbltotvat
        '
        Me.lbltotvat.Location = New System.Drawing.Point(216, 56)
        Me.lbltotvat.Name = "lbltotvat"
        Me.lbltotvat.Size = New System.Drawing.Size(71, 18)
        Me.lbltotvat.TabIndex = 10
        Me.lbltotvat.Text = "Total VAT"
        Me.lbltotvat.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 164)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(779, 135)
        Me.MSF.TabIndex = 19
        '
        'lblcomd
        '
        Me.lblcomd.ForeColor = System.Drawing.Color.Blue
        Me.lblcomd.Location = New System.Drawing.Point(366, 141)
        Me.lblcomd.Name = "lblcomd"
        Me.lblcomd.Size = New System.Drawing.Size(67, 18)
        Me.lblcomd.TabIndex = 66
        Me.lblcomd.Text = "Commodity"
        Me.lblcomd.Visible = False
        '
        'lblregcol
        '
        Me.lblregcol.ForeColor = System.Drawing.Color.Blue
        Me.lblregcol.Location = New System.Drawing.Point(575, 141)
        Me.lblregcol.Name = "lblregcol"
        Me.lblregcol.Size = New System.Drawing.Size(67, 18)
        Me.lblregcol.TabIndex = 3
        Me.lblregcol.Text = "Reg. Col."
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GridtxtPurHead)
        Me.Panel1.Controls.Add(Me.txttrans)
        Me.Panel1.Controls.Add(Me.txtlrno)
        Me.Panel1.Controls.Add(Me.cbpurchasetype)
        Me.Panel1.Controls.Add(Me.dtpbilldt)
        Me.Panel1.Controls.Add(Me.chkinttran)
        Me.Panel1.Controls.Add(Me.cbimtoimvat)
        Me.Panel1.Controls.Add(Me.txtorderno)
        Me.Panel1.Controls.Add(Me.lblbilldate)
        Me.Panel1.Controls.Add(Me.lblorderno)
        Me.Panel1.Controls.Add(Me.txtbillno)
        Me.Panel1.Controls.Add(Me.lblbillno)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.txtchallanno)
        Me.Panel1.Controls.Add(Me.lblchallanno)
        Me.Panel1.Controls.Add(Me.cmbtype)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Controls.Add(Me.txtother1)
        Me.Panel1.Controls.Add(Me.lblother1)
        Me.Panel1.Controls.Add(Me.cmbbilltype)
        Me.Panel1.Controls.Add(Me.lblbilltype)
        Me.Panel1.Controls.Add(Me.lblpurhead)
        Me.Panel1.Controls.Add(Me.lbltrans)
        Me.Panel1.Controls.Add(Me.Lbllrno)
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(504, 131)
        Me.Panel1.TabIndex = 0
        '
        'txttrans
        '
        Me.txttrans.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttrans.Location = New System.Drawing.Point(112, 103)
        Me.txttrans.MaxLength = 50
        Me.txttrans.Name = "txttrans"
        Me.txttrans.Size = New System.Drawing.Size(89, 20)
        Me.txttrans.TabIndex = 9
        '
        'txtlrno
        '
        Me.txtlrno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlrno.Location = New System.Drawing.Point(271, 103)
        Me.txtlrno.MaxLength = 50
        Me.txtlrno.Name = "txtlrno"
        Me.txtlrno.Size = New System.Drawing.Size(85, 20)
        Me.txtlrno.TabIndex = 17
        '
        'cbpurchasetype
        '
        Me.cbpurchasetype.FormattingEnabled = True
        Me.cbpurchasetype.ItemHeight = 13
        Me.cbpurchasetype.Items.AddRange(New Object() {"REGULAR", "PESTISIDE", "FOOD"})
        Me.cbpurchasetype.Location = New System.Drawing.Point(378, 103)
        Me.cbpurchasetype.Name = "cbpurchasetype"
        Me.cbpurchasetype.Size = New System.Drawing.Size(120, 21)
        Me.cbpurchasetype.TabIndex = 23
        Me.cbpurchasetype.Visible = False
        '
        'dtpbilldt
        '
        Me.dtpbilldt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpbilldt.Location = New System.Drawing.Point(271, 55)
        Me.dtpbilldt.Mask = "00/00/0000"
        Me.dtpbilldt.Name = "dtpbilldt"
        Me.dtpbilldt.Size = New System.Drawing.Size(85, 20)
        Me.dtpbilldt.TabIndex = 13
        Me.dtpbilldt.ValidatingType = GetType(Date)
        '
        'chkinttran
        '
        Me.chkinttran.Location = New System.Drawing.Point(403, 48)
        Me.chkinttran.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkinttran.Name = "chkinttran"
        Me.chkinttran.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkinttran.Size = New System.Drawing.Size(89, 17)
        Me.chkinttran.TabIndex = 20
        Me.chkinttran.Text = "Int. Transport"
        Me.chkinttran.UseVisualStyleBackColor = True
        Me.chkinttran.Visible = False
        '
        'cbimtoimvat
        '
        Me.cbimtoimvat.Checked = True
        Me.cbimtoimvat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbimtoimvat.Location = New System.Drawing.Point(358, 28)
        Me.cbimtoimvat.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbimtoimvat.Name = "cbimtoimvat"
        Me.cbimtoimvat.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbimtoimvat.Size = New System.Drawing.Size(145, 20)
        Me.cbimtoimvat.TabIndex = 19
        Me.cbimtoimvat.Text = "Item To Item Vat"
        Me.cbimtoimvat.UseVisualStyleBackColor = True
        '
        'txtorderno
        '
        Me.txtorderno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorderno.Location = New System.Drawing.Point(426, 56)
        Me.txtorderno.MaxLength = 50
        Me.txtorderno.Name = "txtorderno"
        Me.txtorderno.Size = New System.Drawing.Size(72, 20)
        Me.txtorderno.TabIndex = 22
        '
        'lblbilldate
        '
        Me.lblbilldate.Location = New System.Drawing.Point(206, 55)
        Me.lblbilldate.Name = "lblbilldate"
        Me.lblbilldate.Padding = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblbilldate.Size = New System.Drawing.Size(61, 18)
        Me.lblbilldate.TabIndex = 12
        Me.lblbilldate.Text = "Date"
        '
        'lblorderno
        '
        Me.lblorderno.Location = New System.Drawing.Point(356, 56)
        Me.lblorderno.Name = "lblorderno"
        Me.lblorderno.Size = New System.Drawing.Size(62, 18)
        Me.lblorderno.TabIndex = 21
        Me.lblorderno.Text = "Order No"
        '
        'txtbillno
        '
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.Location = New System.Drawing.Point(112, 55)
        Me.txtbillno.MaxLength = 15
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.Size = New System.Drawing.Size(89, 20)
        Me.txtbillno.TabIndex = 5
        '
        'lblbillno
        '
        Me.lblbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbillno.ForeColor = System.Drawing.Color.Navy
        Me.lblbillno.Location = New System.Drawing.Point(5, 55)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lblbillno.Size = New System.Drawing.Size(103, 18)
        Me.lblbillno.TabIndex = 4
        Me.lblbillno.Text = "Bill No"
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(359, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(119, 21)
        Me.txtcode.TabIndex = 18
        '
        'txtchallanno
        '
        Me.txtchallanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchallanno.Location = New System.Drawing.Point(112, 79)
        Me.txtchallanno.MaxLength = 50
        Me.txtchallanno.Name = "txtchallanno"
        Me.txtchallanno.Size = New System.Drawing.Size(89, 20)
        Me.txtchallanno.TabIndex = 7
        '
        'lblchallanno
        '
        Me.lblchallanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchallanno.ForeColor = System.Drawing.Color.Navy
        Me.lblchallanno.Location = New System.Drawing.Point(5, 79)
        Me.lblchallanno.Name = "lblchallanno"
        Me.lblchallanno.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lblchallanno.Size = New System.Drawing.Size(103, 18)
        Me.lblchallanno.TabIndex = 6
        Me.lblchallanno.Text = "Challan No"
        '
        'cmbtype
        '
        Me.cmbtype.FormattingEnabled = True
        Me.cmbtype.Items.AddRange(New Object() {"CREDIT", "CASH"})
        Me.cmbtype.Location = New System.Drawing.Point(112, 28)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(89, 21)
        Me.cmbtype.TabIndex = 3
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.Navy
        Me.lbltype.Location = New System.Drawing.Point(5, 28)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lbltype.Size = New System.Drawing.Size(103, 18)
        Me.lbltype.TabIndex = 2
        Me.lbltype.Text = "Cash/Credit"
        Me.lbltype.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtother1
        '
        Me.txtother1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother1.Location = New System.Drawing.Point(271, 79)
        Me.txtother1.MaxLength = 30
        Me.txtother1.Name = "txtother1"
        Me.txtother1.Size = New System.Drawing.Size(85, 20)
        Me.txtother1.TabIndex = 15
        '
        'lblother1
        '
        Me.lblother1.Location = New System.Drawing.Point(206, 79)
        Me.lblother1.Name = "lblother1"
        Me.lblother1.Padding = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblother1.Size = New System.Drawing.Size(61, 18)
        Me.lblother1.TabIndex = 14
        Me.lblother1.Text = "Other1"
        '
        'cmbbilltype
        '
        Me.cmbbilltype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbilltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbbilltype.FormattingEnabled = True
        Me.cmbbilltype.Location = New System.Drawing.Point(271, 28)
        Me.cmbbilltype.Name = "cmbbilltype"
        Me.cmbbilltype.Size = New System.Drawing.Size(85, 21)
        Me.cmbbilltype.TabIndex = 11
        '
        'lblbilltype
        '
        Me.lblbilltype.Location = New System.Drawing.Point(206, 28)
        Me.lblbilltype.Name = "lblbilltype"
        Me.lblbilltype.Padding = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblbilltype.Size = New System.Drawing.Size(61, 18)
        Me.lblbilltype.TabIndex = 10
        Me.lblbilltype.Text = "Bill Type"
        '
        'lblpurhead
        '
        Me.lblpurhead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpurhead.ForeColor = System.Drawing.Color.Blue
        Me.lblpurhead.Location = New System.Drawing.Point(5, 3)
        Me.lblpurhead.Name = "lblpurhead"
        Me.lblpurhead.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lblpurhead.Size = New System.Drawing.Size(103, 18)
        Me.lblpurhead.TabIndex = 0
        Me.lblpurhead.Text = "Purchase Head"
        '
        'lbltrans
        '
        Me.lbltrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltrans.ForeColor = System.Drawing.Color.Navy
        Me.lbltrans.Location = New System.Drawing.Point(5, 103)
        Me.lbltrans.Name = "lbltrans"
        Me.lbltrans.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lbltrans.Size = New System.Drawing.Size(103, 18)
        Me.lbltrans.TabIndex = 8
        Me.lbltrans.Text = "Transporter"
        '
        'Lbllrno
        '
        Me.Lbllrno.Location = New System.Drawing.Point(206, 103)
        Me.Lbllrno.Name = "Lbllrno"
        Me.Lbllrno.Padding = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.Lbllrno.Size = New System.Drawing.Size(61, 18)
        Me.Lbllrno.TabIndex = 16
        Me.Lbllrno.Text = "LR"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Red
        Me.lblmode.Location = New System.Drawing.Point(667, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(120, 20)
        Me.lblmode.TabIndex = 63
        Me.lblmode.Text = "INSERT MODE"
        Me.lblmode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(826, 430)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(794, 28)
        Me.lbltitle.TabIndex = 565
        Me.lbltitle.Text = "PURCHASE ENTRY"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(4, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 567
        Me.LblRight.Text = "Rights"
        '
        'Gridtxtparty
        '
        Me.Gridtxtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtparty.CheckValue = False
        Me.Gridtxtparty.DbQuery = "select PartyNm from TrnPur"
        Me.Gridtxtparty.Enabled = False
        Me.Gridtxtparty.Location = New System.Drawing.Point(320, 26)
        Me.Gridtxtparty.Name = "Gridtxtparty"
        Me.Gridtxtparty.Size = New System.Drawing.Size(200, 20)
        Me.Gridtxtparty.TabIndex = 53
        Me.Gridtxtparty.TabNm = "TrnPur"
        Me.Gridtxtparty.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtparty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtJVAc
        '
        Me.gridtxtJVAc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtJVAc.CausesValidation = False
        Me.gridtxtJVAc.CheckValue = False
        Me.gridtxtJVAc.DbQuery = "select itemnme from mstitm"
        Me.gridtxtJVAc.Location = New System.Drawing.Point(82, 0)
        Me.gridtxtJVAc.Name = "gridtxtJVAc"
        Me.gridtxtJVAc.Size = New System.Drawing.Size(212, 21)
        Me.gridtxtJVAc.TabIndex = 21
        Me.gridtxtJVAc.TabNm = "Mstitm"
        Me.gridtxtJVAc.TabStop = False
        Me.gridtxtJVAc.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtJVAc.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtSet
        '
        Me.AtxtSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtSet.CausesValidation = False
        Me.AtxtSet.CheckValue = False
        Me.AtxtSet.DbQuery = "select itemnme from mstitm"
        Me.AtxtSet.Location = New System.Drawing.Point(219, 224)
        Me.AtxtSet.Name = "AtxtSet"
        Me.AtxtSet.Size = New System.Drawing.Size(197, 21)
        Me.AtxtSet.TabIndex = 20
        Me.AtxtSet.TabNm = "Mstitm"
        Me.AtxtSet.TabStop = False
        Me.AtxtSet.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.Visible = False
        '
        'GridtxtPartyNm
        '
        Me.GridtxtPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPartyNm.CheckValue = False
        Me.GridtxtPartyNm.DbQuery = "select LedNme,CdLed from MstLedger"
        Me.GridtxtPartyNm.Location = New System.Drawing.Point(76, 139)
        Me.GridtxtPartyNm.Name = "GridtxtPartyNm"
        Me.GridtxtPartyNm.Size = New System.Drawing.Size(433, 20)
        Me.GridtxtPartyNm.TabIndex = 12
        Me.GridtxtPartyNm.TabNm = "MstLedger"
        Me.GridtxtPartyNm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtRegCol
        '
        Me.GridtxtRegCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtRegCol.CheckValue = False
        Me.GridtxtRegCol.DbQuery = "select Name from mstgen where MStName = 'REGCOLOUM'"
        Me.GridtxtRegCol.Location = New System.Drawing.Point(643, 139)
        Me.GridtxtRegCol.Name = "GridtxtRegCol"
        Me.GridtxtRegCol.Size = New System.Drawing.Size(139, 20)
        Me.GridtxtRegCol.TabIndex = 18
        Me.GridtxtRegCol.TabNm = "MstGen"
        Me.GridtxtRegCol.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtRegCol.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtPurHead
        '
        Me.GridtxtPurHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPurHead.CheckValue = False
        Me.GridtxtPurHead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = Ms" & _
            "tGrp.CdGrp where tablename='Ledger' and MstGrp.GrpNme  = 'PURCHASE BOOK'"
        Me.GridtxtPurHead.Location = New System.Drawing.Point(112, 3)
        Me.GridtxtPurHead.Name = "GridtxtPurHead"
        Me.GridtxtPurHead.Size = New System.Drawing.Size(244, 20)
        Me.GridtxtPurHead.TabIndex = 1
        Me.GridtxtPurHead.TabNm = "MstLedger"
        Me.GridtxtPurHead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPurHead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_Purchase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(805, 545)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_Purchase"
        Me.Text = "Purchase"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.btnclose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnfind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.btnexit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnsearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btndelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnsave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnnew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.paniteminfo.ResumeLayout(False)
        Me.paniteminfo.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
