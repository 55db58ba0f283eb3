Namespace Inventory
Partial Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SaleEntry))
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
        Me.Saltyp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NtWt = New System.Windows.Forms.DataGridViewTextBoxColumn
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
        Me.Gridtxtparty = New Inventory.gridtxt1
        Me.cmbcashcredit = New System.Windows.Forms.ComboBox
        Me.cmbSaltype = New System.Windows.Forms.ComboBox
        Me.title = New System.Windows.Forms.Label
        Me.cbamt = New System.Windows.Forms.CheckBox
        Me.cbcashcredit = New System.Windows.Forms.CheckBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.rbamt = New System.Windows.Forms.RadioButton
        Me.rbbilldate = New System.Windows.Forms.RadioButton
        Me.rbbillno = New System.Windows.Forms.RadioButton
        Me.rbparty = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdes = New System.Windows.Forms.RadioButton
        Me.rbasc = New System.Windows.Forms.RadioButton
        Me.lblassval = New System.Windows.Forms.Label
        Me.txtamount = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.gridtxtJVAc = New Inventory.gridtxt1
        Me.txtJVRemark = New System.Windows.Forms.TextBox
        Me.txtJVAmt = New System.Windows.Forms.TextBox
        Me.lblJVDesc = New System.Windows.Forms.Label
        Me.lblJvAc = New System.Windows.Forms.Label
        Me.txtPassingAmt = New System.Windows.Forms.TextBox
        Me.lblPassingAmt = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.btnnew = New AxJeweledBut.AxJeweledButton
        Me.btnsave = New AxJeweledBut.AxJeweledButton
        Me.btndelete = New AxJeweledBut.AxJeweledButton
        Me.btnsearch = New AxJeweledBut.AxJeweledButton
        Me.btnexit = New AxJeweledBut.AxJeweledButton
        Me.btnPrint = New AxJeweledBut.AxJeweledButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.txtrndoff = New System.Windows.Forms.TextBox
        Me.lblroundoff = New System.Windows.Forms.Label
        Me.txtnetamt = New System.Windows.Forms.TextBox
        Me.lblrmk = New System.Windows.Forms.Label
        Me.txttotvat = New System.Windows.Forms.TextBox
        Me.lblnetamt = New System.Windows.Forms.Label
        Me.txtamt = New System.Windows.Forms.TextBox
        Me.lblamt = New System.Windows.Forms.Label
        Me.txtrmk = New System.Windows.Forms.TextBox
        Me.lbltotvat = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GridtxtSalHead = New Inventory.gridtxt1
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.cmbEntryType = New System.Windows.Forms.ComboBox
        Me.lblEntType = New System.Windows.Forms.Label
        Me.lbltrans = New System.Windows.Forms.Label
        Me.txttrans = New System.Windows.Forms.TextBox
        Me.lbllrno = New System.Windows.Forms.Label
        Me.txtchallanno = New System.Windows.Forms.TextBox
        Me.txtlrno = New System.Windows.Forms.TextBox
        Me.lblother1 = New System.Windows.Forms.Label
        Me.txtother1 = New System.Windows.Forms.TextBox
        Me.dtpbilldt = New System.Windows.Forms.MaskedTextBox
        Me.lblchallanno = New System.Windows.Forms.Label
        Me.lblbilldate = New System.Windows.Forms.Label
        Me.txtbillno = New System.Windows.Forms.TextBox
        Me.lblbillno = New System.Windows.Forms.Label
        Me.cmbtype = New System.Windows.Forms.ComboBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.cmbbilltype = New System.Windows.Forms.ComboBox
        Me.lblbilltype = New System.Windows.Forms.Label
        Me.lblSalhead = New System.Windows.Forms.Label
        Me.cmbcomd = New System.Windows.Forms.ComboBox
        Me.lblcomd = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.gridtxtDepartment = New Inventory.gridtxt1
        Me.GridtxtPartyNm = New Inventory.gridtxt1
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.txtother2 = New System.Windows.Forms.TextBox
        Me.lblother2 = New System.Windows.Forms.Label
        Me.cbcashbook = New System.Windows.Forms.ComboBox
        Me.lblcashbook = New System.Windows.Forms.Label
        Me.txtbook = New System.Windows.Forms.TextBox
        Me.txtadd1 = New System.Windows.Forms.TextBox
        Me.lblbook = New System.Windows.Forms.Label
        Me.lbladd = New System.Windows.Forms.Label
        Me.lblpartynm = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblregcol = New System.Windows.Forms.Label
        Me.txtassval = New System.Windows.Forms.TextBox
        Me.TxtSet = New System.Windows.Forms.TextBox
        Me.ChkVatAmt = New System.Windows.Forms.CheckBox
        Me.cmbunit = New System.Windows.Forms.ComboBox
        Me.TxtSet1 = New System.Windows.Forms.TextBox
        Me.paniteminfo = New System.Windows.Forms.Panel
        Me.lblitemratedisp2 = New System.Windows.Forms.Label
        Me.lbleftpartynamedisp2 = New System.Windows.Forms.Label
        Me.lbleftbilldtdisp2 = New System.Windows.Forms.Label
        Me.lbleftbillnodisp2 = New System.Windows.Forms.Label
        Me.lblitemratedisp1 = New System.Windows.Forms.Label
        Me.lbleftpartynamedisp1 = New System.Windows.Forms.Label
        Me.lbleftbilldtdisp1 = New System.Windows.Forms.Label
        Me.lbleftbillnodisp1 = New System.Windows.Forms.Label
        Me.lblitemrate = New System.Windows.Forms.Label
        Me.lbleftpartyname = New System.Windows.Forms.Label
        Me.lbleftLabel1 = New System.Windows.Forms.Label
        Me.lbleftinvno = New System.Windows.Forms.Label
        Me.lblcurrstockdisp = New System.Windows.Forms.Label
        Me.lblitemcurrstock = New System.Windows.Forms.Label
        Me.lbLeftitemsubgrpdisp = New System.Windows.Forms.Label
        Me.lblitemsubgrp = New System.Windows.Forms.Label
        Me.lbleftitemgrpdisp = New System.Windows.Forms.Label
        Me.lbleftitemgrp = New System.Windows.Forms.Label
        Me.lbleftitemnamedisp = New System.Windows.Forms.Label
        Me.lbleftitemname = New System.Windows.Forms.Label
        Me.dgvPendingOrder = New System.Windows.Forms.DataGridView
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.lblorderno = New System.Windows.Forms.Label
        Me.txtorderno = New System.Windows.Forms.TextBox
        Me.chkimtoimvat = New System.Windows.Forms.CheckBox
        Me.chkinttran = New System.Windows.Forms.CheckBox
        Me.cbSaletype = New System.Windows.Forms.ComboBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.cmbMcNo = New System.Windows.Forms.ComboBox
        Me.AtxtSet = New Inventory.gridtxt1
        Me.lblmessage = New System.Windows.Forms.Label
        Me.GridtxtRegCol = New Inventory.gridtxt1
        Me.LblRight = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.dgvWorkOrder = New System.Windows.Forms.DataGridView
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.btnclose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnfind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnnew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnsave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btndelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnsearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnexit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.paniteminfo.SuspendLayout()
        CType(Me.dgvPendingOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.dgvWorkOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DGV.ColumnHeadersHeight = 20
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column38, Me.Column39, Me.type, Me.Column41, Me.invno, Me.Column43, Me.invdt, Me.Column52, Me.partynm, Me.Column45, Me.cacr, Me.Saltyp, Me.NtWt, Me.Column49, Me.totamt})
        Me.DGV.Location = New System.Drawing.Point(4, 111)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(770, 333)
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
        Me.type.Width = 55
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
        Me.invno.Width = 80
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
        Me.partynm.Width = 300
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
        Me.cacr.Width = 75
        '
        'Saltyp
        '
        Me.Saltyp.HeaderText = "Sal Type"
        Me.Saltyp.Name = "Saltyp"
        Me.Saltyp.ReadOnly = True
        Me.Saltyp.Visible = False
        Me.Saltyp.Width = 70
        '
        'NtWt
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NtWt.DefaultCellStyle = DataGridViewCellStyle1
        Me.NtWt.HeaderText = "Amount"
        Me.NtWt.Name = "NtWt"
        Me.NtWt.ReadOnly = True
        Me.NtWt.Width = 70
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
        Me.chkdate.Location = New System.Drawing.Point(13, -3)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(72, 20)
        Me.chkdate.TabIndex = 2
        Me.chkdate.Text = "Date"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'txtinvoiceno
        '
        Me.txtinvoiceno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtinvoiceno.Enabled = False
        Me.txtinvoiceno.Location = New System.Drawing.Point(260, 4)
        Me.txtinvoiceno.MaxLength = 50
        Me.txtinvoiceno.Name = "txtinvoiceno"
        Me.txtinvoiceno.Size = New System.Drawing.Size(98, 20)
        Me.txtinvoiceno.TabIndex = 46
        '
        'chkparty
        '
        Me.chkparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkparty.ForeColor = System.Drawing.Color.Blue
        Me.chkparty.Location = New System.Drawing.Point(131, 27)
        Me.chkparty.Name = "chkparty"
        Me.chkparty.Size = New System.Drawing.Size(123, 20)
        Me.chkparty.TabIndex = 1
        Me.chkparty.Text = "Party"
        Me.chkparty.UseVisualStyleBackColor = True
        '
        'chkinvno
        '
        Me.chkinvno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinvno.ForeColor = System.Drawing.Color.Blue
        Me.chkinvno.Location = New System.Drawing.Point(130, 4)
        Me.chkinvno.Name = "chkinvno"
        Me.chkinvno.Size = New System.Drawing.Size(123, 20)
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
        Me.GroupBox1.Location = New System.Drawing.Point(117, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 53)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        '
        'dtpto
        '
        Me.dtpto.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpto.Location = New System.Drawing.Point(241, 25)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(85, 20)
        Me.dtpto.TabIndex = 3
        '
        'dtpfrom
        '
        Me.dtpfrom.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfrom.Location = New System.Drawing.Point(85, 25)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(82, 20)
        Me.dtpfrom.TabIndex = 1
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Blue
        Me.lblto.Location = New System.Drawing.Point(193, 24)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(27, 20)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Blue
        Me.lblfrom.Location = New System.Drawing.Point(12, 24)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(46, 20)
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
        Me.Panel6.Controls.Add(Me.cmbSaltype)
        Me.Panel6.Controls.Add(Me.title)
        Me.Panel6.Controls.Add(Me.cbamt)
        Me.Panel6.Controls.Add(Me.cbcashcredit)
        Me.Panel6.Controls.Add(Me.Panel8)
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Controls.Add(Me.chkinvno)
        Me.Panel6.Controls.Add(Me.txtinvoiceno)
        Me.Panel6.Controls.Add(Me.lblassval)
        Me.Panel6.Controls.Add(Me.GroupBox1)
        Me.Panel6.Controls.Add(Me.chkparty)
        Me.Panel6.Controls.Add(Me.txtamount)
        Me.Panel6.Controls.Add(Me.DGV)
        Me.Panel6.Location = New System.Drawing.Point(4, 514)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(779, 473)
        Me.Panel6.TabIndex = 52
        '
        'btnclose
        '
        Me.btnclose.Enabled = True
        Me.btnclose.Location = New System.Drawing.Point(697, 77)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.OcxState = CType(resources.GetObject("btnclose.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnclose.Size = New System.Drawing.Size(77, 25)
        Me.btnclose.TabIndex = 4
        '
        'btnfind
        '
        Me.btnfind.Enabled = True
        Me.btnfind.Location = New System.Drawing.Point(616, 77)
        Me.btnfind.Name = "btnfind"
        Me.btnfind.OcxState = CType(resources.GetObject("btnfind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnfind.Size = New System.Drawing.Size(77, 25)
        Me.btnfind.TabIndex = 3
        '
        'Gridtxtparty
        '
        Me.Gridtxtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtparty.CheckValue = False
        Me.Gridtxtparty.DbQuery = "select PartyNm from TrnSale"
        Me.Gridtxtparty.Enabled = False
        Me.Gridtxtparty.Location = New System.Drawing.Point(260, 27)
        Me.Gridtxtparty.Name = "Gridtxtparty"
        Me.Gridtxtparty.Size = New System.Drawing.Size(292, 20)
        Me.Gridtxtparty.TabIndex = 53
        Me.Gridtxtparty.TabNm = "TrnSale"
        Me.Gridtxtparty.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtparty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'cmbcashcredit
        '
        Me.cmbcashcredit.Enabled = False
        Me.cmbcashcredit.FormattingEnabled = True
        Me.cmbcashcredit.Items.AddRange(New Object() {"CREDIT", "CASH"})
        Me.cmbcashcredit.Location = New System.Drawing.Point(693, 5)
        Me.cmbcashcredit.Name = "cmbcashcredit"
        Me.cmbcashcredit.Size = New System.Drawing.Size(81, 21)
        Me.cmbcashcredit.TabIndex = 62
        '
        'cmbSaltype
        '
        Me.cmbSaltype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaltype.FormattingEnabled = True
        Me.cmbSaltype.Items.AddRange(New Object() {"REGULAR", "PESTISIDE", "FOOD"})
        Me.cmbSaltype.Location = New System.Drawing.Point(653, 50)
        Me.cmbSaltype.Name = "cmbSaltype"
        Me.cmbSaltype.Size = New System.Drawing.Size(121, 21)
        Me.cmbSaltype.TabIndex = 61
        Me.cmbSaltype.Visible = False
        '
        'title
        '
        Me.title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.title.Location = New System.Drawing.Point(8, 4)
        Me.title.Name = "title"
        Me.title.Size = New System.Drawing.Size(118, 18)
        Me.title.TabIndex = 60
        Me.title.Text = "SALE SEARCH"
        Me.title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbamt
        '
        Me.cbamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbamt.ForeColor = System.Drawing.Color.Blue
        Me.cbamt.Location = New System.Drawing.Point(558, 28)
        Me.cbamt.Name = "cbamt"
        Me.cbamt.Size = New System.Drawing.Size(129, 20)
        Me.cbamt.TabIndex = 57
        Me.cbamt.Text = "Amount"
        Me.cbamt.UseVisualStyleBackColor = True
        '
        'cbcashcredit
        '
        Me.cbcashcredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbcashcredit.ForeColor = System.Drawing.Color.Blue
        Me.cbcashcredit.Location = New System.Drawing.Point(558, 5)
        Me.cbcashcredit.Name = "cbcashcredit"
        Me.cbcashcredit.Size = New System.Drawing.Size(129, 20)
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
        Me.Panel8.Size = New System.Drawing.Size(106, 77)
        Me.Panel8.TabIndex = 55
        '
        'rbamt
        '
        Me.rbamt.ForeColor = System.Drawing.Color.Blue
        Me.rbamt.Location = New System.Drawing.Point(4, 57)
        Me.rbamt.Name = "rbamt"
        Me.rbamt.Size = New System.Drawing.Size(96, 17)
        Me.rbamt.TabIndex = 3
        Me.rbamt.Text = "Amount"
        Me.rbamt.UseVisualStyleBackColor = True
        '
        'rbbilldate
        '
        Me.rbbilldate.Checked = True
        Me.rbbilldate.ForeColor = System.Drawing.Color.Blue
        Me.rbbilldate.Location = New System.Drawing.Point(5, 22)
        Me.rbbilldate.Name = "rbbilldate"
        Me.rbbilldate.Size = New System.Drawing.Size(96, 17)
        Me.rbbilldate.TabIndex = 2
        Me.rbbilldate.TabStop = True
        Me.rbbilldate.Text = "Bill Date"
        Me.rbbilldate.UseVisualStyleBackColor = True
        '
        'rbbillno
        '
        Me.rbbillno.ForeColor = System.Drawing.Color.Blue
        Me.rbbillno.Location = New System.Drawing.Point(4, 39)
        Me.rbbillno.Name = "rbbillno"
        Me.rbbillno.Size = New System.Drawing.Size(96, 17)
        Me.rbbillno.TabIndex = 1
        Me.rbbillno.Text = "Bill No"
        Me.rbbillno.UseVisualStyleBackColor = True
        '
        'rbparty
        '
        Me.rbparty.ForeColor = System.Drawing.Color.Blue
        Me.rbparty.Location = New System.Drawing.Point(4, 4)
        Me.rbparty.Name = "rbparty"
        Me.rbparty.Size = New System.Drawing.Size(96, 17)
        Me.rbparty.TabIndex = 0
        Me.rbparty.Text = "Party"
        Me.rbparty.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdes)
        Me.Panel3.Controls.Add(Me.rbasc)
        Me.Panel3.Location = New System.Drawing.Point(466, 60)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(143, 46)
        Me.Panel3.TabIndex = 54
        '
        'rbdes
        '
        Me.rbdes.ForeColor = System.Drawing.Color.Blue
        Me.rbdes.Location = New System.Drawing.Point(6, 25)
        Me.rbdes.Name = "rbdes"
        Me.rbdes.Size = New System.Drawing.Size(110, 17)
        Me.rbdes.TabIndex = 1
        Me.rbdes.Text = "Descending"
        Me.rbdes.UseVisualStyleBackColor = True
        '
        'rbasc
        '
        Me.rbasc.Checked = True
        Me.rbasc.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbasc.ForeColor = System.Drawing.Color.Blue
        Me.rbasc.Location = New System.Drawing.Point(6, 2)
        Me.rbasc.Name = "rbasc"
        Me.rbasc.Size = New System.Drawing.Size(110, 20)
        Me.rbasc.TabIndex = 0
        Me.rbasc.TabStop = True
        Me.rbasc.Text = "Ascending"
        Me.rbasc.UseVisualStyleBackColor = True
        '
        'lblassval
        '
        Me.lblassval.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblassval.ForeColor = System.Drawing.Color.Red
        Me.lblassval.Location = New System.Drawing.Point(664, 447)
        Me.lblassval.Name = "lblassval"
        Me.lblassval.Size = New System.Drawing.Size(106, 20)
        Me.lblassval.TabIndex = 52
        Me.lblassval.Text = "0"
        Me.lblassval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtamount
        '
        Me.txtamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamount.Enabled = False
        Me.txtamount.Location = New System.Drawing.Point(693, 28)
        Me.txtamount.MaxLength = 50
        Me.txtamount.Name = "txtamount"
        Me.txtamount.Size = New System.Drawing.Size(81, 20)
        Me.txtamount.TabIndex = 59
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.gridtxtJVAc)
        Me.Panel9.Controls.Add(Me.txtJVRemark)
        Me.Panel9.Controls.Add(Me.txtJVAmt)
        Me.Panel9.Controls.Add(Me.lblJVDesc)
        Me.Panel9.Controls.Add(Me.lblJvAc)
        Me.Panel9.Location = New System.Drawing.Point(805, 308)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(320, 48)
        Me.Panel9.TabIndex = 117
        '
        'gridtxtJVAc
        '
        Me.gridtxtJVAc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtJVAc.CausesValidation = False
        Me.gridtxtJVAc.CheckValue = False
        Me.gridtxtJVAc.DbQuery = "select itemnme from mstitm"
        Me.gridtxtJVAc.Location = New System.Drawing.Point(61, 5)
        Me.gridtxtJVAc.Name = "gridtxtJVAc"
        Me.gridtxtJVAc.Size = New System.Drawing.Size(202, 21)
        Me.gridtxtJVAc.TabIndex = 21
        Me.gridtxtJVAc.TabNm = "Mstitm"
        Me.gridtxtJVAc.TabStop = False
        Me.gridtxtJVAc.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtJVAc.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtJVRemark
        '
        Me.txtJVRemark.Location = New System.Drawing.Point(61, 26)
        Me.txtJVRemark.Name = "txtJVRemark"
        Me.txtJVRemark.Size = New System.Drawing.Size(256, 20)
        Me.txtJVRemark.TabIndex = 3
        '
        'txtJVAmt
        '
        Me.txtJVAmt.AcceptsReturn = True
        Me.txtJVAmt.Location = New System.Drawing.Point(269, 5)
        Me.txtJVAmt.Name = "txtJVAmt"
        Me.txtJVAmt.ReadOnly = True
        Me.txtJVAmt.Size = New System.Drawing.Size(48, 20)
        Me.txtJVAmt.TabIndex = 2
        '
        'lblJVDesc
        '
        Me.lblJVDesc.AutoSize = True
        Me.lblJVDesc.Location = New System.Drawing.Point(2, 29)
        Me.lblJVDesc.Name = "lblJVDesc"
        Me.lblJVDesc.Size = New System.Drawing.Size(59, 13)
        Me.lblJVDesc.TabIndex = 1
        Me.lblJVDesc.Text = "JV Remark"
        '
        'lblJvAc
        '
        Me.lblJvAc.AutoSize = True
        Me.lblJvAc.Location = New System.Drawing.Point(2, 8)
        Me.lblJvAc.Name = "lblJvAc"
        Me.lblJvAc.Size = New System.Drawing.Size(40, 13)
        Me.lblJvAc.TabIndex = 0
        Me.lblJvAc.Text = "JV A/c"
        '
        'txtPassingAmt
        '
        Me.txtPassingAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassingAmt.Location = New System.Drawing.Point(849, 268)
        Me.txtPassingAmt.Name = "txtPassingAmt"
        Me.txtPassingAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtPassingAmt.TabIndex = 35
        '
        'lblPassingAmt
        '
        Me.lblPassingAmt.AutoSize = True
        Me.lblPassingAmt.Location = New System.Drawing.Point(793, 271)
        Me.lblPassingAmt.Name = "lblPassingAmt"
        Me.lblPassingAmt.Size = New System.Drawing.Size(51, 13)
        Me.lblPassingAmt.TabIndex = 34
        Me.lblPassingAmt.Text = "Pass.Amt"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(805, 361)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(4, 183)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(772, 135)
        Me.MSF.TabIndex = 10
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(4, 324)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(281, 106)
        Me.MSF1.TabIndex = 14
        '
        'btnnew
        '
        Me.btnnew.Enabled = True
        Me.btnnew.Location = New System.Drawing.Point(2, 5)
        Me.btnnew.Name = "btnnew"
        Me.btnnew.OcxState = CType(resources.GetObject("btnnew.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnnew.Size = New System.Drawing.Size(77, 25)
        Me.btnnew.TabIndex = 0
        '
        'btnsave
        '
        Me.btnsave.Enabled = True
        Me.btnsave.Location = New System.Drawing.Point(80, 5)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.OcxState = CType(resources.GetObject("btnsave.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnsave.Size = New System.Drawing.Size(77, 25)
        Me.btnsave.TabIndex = 1
        '
        'btndelete
        '
        Me.btndelete.Enabled = True
        Me.btndelete.Location = New System.Drawing.Point(158, 5)
        Me.btndelete.Name = "btndelete"
        Me.btndelete.OcxState = CType(resources.GetObject("btndelete.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btndelete.Size = New System.Drawing.Size(77, 25)
        Me.btndelete.TabIndex = 2
        '
        'btnsearch
        '
        Me.btnsearch.Enabled = True
        Me.btnsearch.Location = New System.Drawing.Point(236, 5)
        Me.btnsearch.Name = "btnsearch"
        Me.btnsearch.OcxState = CType(resources.GetObject("btnsearch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnsearch.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch.TabIndex = 3
        '
        'btnexit
        '
        Me.btnexit.Enabled = True
        Me.btnexit.Location = New System.Drawing.Point(392, 5)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.OcxState = CType(resources.GetObject("btnexit.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnexit.Size = New System.Drawing.Size(77, 25)
        Me.btnexit.TabIndex = 4
        '
        'btnPrint
        '
        Me.btnPrint.Enabled = True
        Me.btnPrint.Location = New System.Drawing.Point(314, 5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.OcxState = CType(resources.GetObject("btnPrint.OcxState"), System.Windows.Forms.AxHost.State)
        Me.btnPrint.Size = New System.Drawing.Size(77, 25)
        Me.btnPrint.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.txtrndoff)
        Me.Panel4.Controls.Add(Me.lblroundoff)
        Me.Panel4.Controls.Add(Me.txtnetamt)
        Me.Panel4.Controls.Add(Me.lblrmk)
        Me.Panel4.Controls.Add(Me.txttotvat)
        Me.Panel4.Controls.Add(Me.lblnetamt)
        Me.Panel4.Controls.Add(Me.txtamt)
        Me.Panel4.Controls.Add(Me.lblamt)
        Me.Panel4.Controls.Add(Me.txtrmk)
        Me.Panel4.Controls.Add(Me.lbltotvat)
        Me.Panel4.Location = New System.Drawing.Point(286, 324)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(490, 106)
        Me.Panel4.TabIndex = 25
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
        'lblroundoff
        '
        Me.lblroundoff.AutoSize = True
        Me.lblroundoff.Location = New System.Drawing.Point(12, 56)
        Me.lblroundoff.Name = "lblroundoff"
        Me.lblroundoff.Size = New System.Drawing.Size(56, 13)
        Me.lblroundoff.TabIndex = 12
        Me.lblroundoff.Text = "Round Off"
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
        'lblrmk
        '
        Me.lblrmk.AutoSize = True
        Me.lblrmk.Location = New System.Drawing.Point(12, 6)
        Me.lblrmk.Name = "lblrmk"
        Me.lblrmk.Size = New System.Drawing.Size(49, 13)
        Me.lblrmk.TabIndex = 9
        Me.lblrmk.Text = "Remarks"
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
        Me.lblnetamt.AutoSize = True
        Me.lblnetamt.Location = New System.Drawing.Point(12, 82)
        Me.lblnetamt.Name = "lblnetamt"
        Me.lblnetamt.Size = New System.Drawing.Size(63, 13)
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
        Me.lblamt.AutoSize = True
        Me.lblamt.Location = New System.Drawing.Point(12, 30)
        Me.lblamt.Name = "lblamt"
        Me.lblamt.Size = New System.Drawing.Size(43, 13)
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
        'lbltotvat
        '
        Me.lbltotvat.AutoSize = True
        Me.lbltotvat.Location = New System.Drawing.Point(216, 56)
        Me.lbltotvat.Name = "lbltotvat"
        Me.lbltotvat.Size = New System.Drawing.Size(55, 13)
        Me.lbltotvat.TabIndex = 10
        Me.lbltotvat.Text = "Total VAT"
        Me.lbltotvat.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GridtxtSalHead)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.cmbEntryType)
        Me.Panel1.Controls.Add(Me.lblEntType)
        Me.Panel1.Controls.Add(Me.lbltrans)
        Me.Panel1.Controls.Add(Me.txttrans)
        Me.Panel1.Controls.Add(Me.lbllrno)
        Me.Panel1.Controls.Add(Me.txtchallanno)
        Me.Panel1.Controls.Add(Me.txtlrno)
        Me.Panel1.Controls.Add(Me.lblother1)
        Me.Panel1.Controls.Add(Me.txtother1)
        Me.Panel1.Controls.Add(Me.dtpbilldt)
        Me.Panel1.Controls.Add(Me.lblchallanno)
        Me.Panel1.Controls.Add(Me.lblbilldate)
        Me.Panel1.Controls.Add(Me.txtbillno)
        Me.Panel1.Controls.Add(Me.lblbillno)
        Me.Panel1.Controls.Add(Me.cmbtype)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Controls.Add(Me.cmbbilltype)
        Me.Panel1.Controls.Add(Me.lblbilltype)
        Me.Panel1.Controls.Add(Me.lblSalhead)
        Me.Panel1.Location = New System.Drawing.Point(2, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(307, 153)
        Me.Panel1.TabIndex = 0
        '
        'GridtxtSalHead
        '
        Me.GridtxtSalHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtSalHead.CheckValue = False
        Me.GridtxtSalHead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = Mst" & _
            "Grp.CdGrp where tablename='Ledger' and MstGrp.GrpNme  = 'Sale BOOK'"
        Me.GridtxtSalHead.Location = New System.Drawing.Point(101, 28)
        Me.GridtxtSalHead.Name = "GridtxtSalHead"
        Me.GridtxtSalHead.Size = New System.Drawing.Size(199, 20)
        Me.GridtxtSalHead.TabIndex = 3
        Me.GridtxtSalHead.TabNm = "MstLedger"
        Me.GridtxtSalHead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtSalHead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(220, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(81, 21)
        Me.txtcode.TabIndex = 0
        '
        'cmbEntryType
        '
        Me.cmbEntryType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEntryType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEntryType.FormattingEnabled = True
        Me.cmbEntryType.Items.AddRange(New Object() {"Work Order", "Direct"})
        Me.cmbEntryType.Location = New System.Drawing.Point(101, 3)
        Me.cmbEntryType.Name = "cmbEntryType"
        Me.cmbEntryType.Size = New System.Drawing.Size(118, 21)
        Me.cmbEntryType.TabIndex = 1
        '
        'lblEntType
        '
        Me.lblEntType.Location = New System.Drawing.Point(2, 6)
        Me.lblEntType.Name = "lblEntType"
        Me.lblEntType.Size = New System.Drawing.Size(96, 18)
        Me.lblEntType.TabIndex = 0
        Me.lblEntType.Text = "Bill Type"
        Me.lblEntType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltrans
        '
        Me.lbltrans.Location = New System.Drawing.Point(1, 128)
        Me.lbltrans.Name = "lbltrans"
        Me.lbltrans.Size = New System.Drawing.Size(96, 18)
        Me.lbltrans.TabIndex = 10
        Me.lbltrans.Text = "Transporter"
        Me.lbltrans.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txttrans
        '
        Me.txttrans.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttrans.Location = New System.Drawing.Point(101, 125)
        Me.txttrans.MaxLength = 50
        Me.txttrans.Name = "txttrans"
        Me.txttrans.Size = New System.Drawing.Size(68, 20)
        Me.txttrans.TabIndex = 11
        '
        'lbllrno
        '
        Me.lbllrno.Location = New System.Drawing.Point(171, 128)
        Me.lbllrno.Name = "lbllrno"
        Me.lbllrno.Size = New System.Drawing.Size(61, 19)
        Me.lbllrno.TabIndex = 18
        Me.lbllrno.Text = "LR No"
        Me.lbllrno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtchallanno
        '
        Me.txtchallanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchallanno.Location = New System.Drawing.Point(101, 101)
        Me.txtchallanno.MaxLength = 50
        Me.txtchallanno.Name = "txtchallanno"
        Me.txtchallanno.Size = New System.Drawing.Size(68, 20)
        Me.txtchallanno.TabIndex = 9
        '
        'txtlrno
        '
        Me.txtlrno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlrno.Location = New System.Drawing.Point(236, 126)
        Me.txtlrno.MaxLength = 50
        Me.txtlrno.Name = "txtlrno"
        Me.txtlrno.Size = New System.Drawing.Size(66, 20)
        Me.txtlrno.TabIndex = 19
        '
        'lblother1
        '
        Me.lblother1.Location = New System.Drawing.Point(171, 103)
        Me.lblother1.Name = "lblother1"
        Me.lblother1.Size = New System.Drawing.Size(61, 19)
        Me.lblother1.TabIndex = 16
        Me.lblother1.Text = "Other1"
        Me.lblother1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtother1
        '
        Me.txtother1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother1.Location = New System.Drawing.Point(236, 102)
        Me.txtother1.MaxLength = 30
        Me.txtother1.Name = "txtother1"
        Me.txtother1.Size = New System.Drawing.Size(66, 20)
        Me.txtother1.TabIndex = 17
        '
        'dtpbilldt
        '
        Me.dtpbilldt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpbilldt.Location = New System.Drawing.Point(236, 78)
        Me.dtpbilldt.Mask = "00/00/0000"
        Me.dtpbilldt.Name = "dtpbilldt"
        Me.dtpbilldt.Size = New System.Drawing.Size(66, 20)
        Me.dtpbilldt.TabIndex = 15
        Me.dtpbilldt.ValidatingType = GetType(Date)
        '
        'lblchallanno
        '
        Me.lblchallanno.Location = New System.Drawing.Point(1, 103)
        Me.lblchallanno.Name = "lblchallanno"
        Me.lblchallanno.Size = New System.Drawing.Size(96, 18)
        Me.lblchallanno.TabIndex = 8
        Me.lblchallanno.Text = "Challan No"
        Me.lblchallanno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbilldate
        '
        Me.lblbilldate.Location = New System.Drawing.Point(171, 78)
        Me.lblbilldate.Name = "lblbilldate"
        Me.lblbilldate.Size = New System.Drawing.Size(61, 19)
        Me.lblbilldate.TabIndex = 14
        Me.lblbilldate.Text = "Date"
        Me.lblbilldate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbillno
        '
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.Location = New System.Drawing.Point(101, 77)
        Me.txtbillno.MaxLength = 15
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.Size = New System.Drawing.Size(68, 20)
        Me.txtbillno.TabIndex = 7
        '
        'lblbillno
        '
        Me.lblbillno.Location = New System.Drawing.Point(1, 78)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(96, 18)
        Me.lblbillno.TabIndex = 6
        Me.lblbillno.Text = "Bill No"
        Me.lblbillno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbtype
        '
        Me.cmbtype.FormattingEnabled = True
        Me.cmbtype.Items.AddRange(New Object() {"CREDIT", "CASH"})
        Me.cmbtype.Location = New System.Drawing.Point(101, 52)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(68, 21)
        Me.cmbtype.TabIndex = 5
        '
        'lbltype
        '
        Me.lbltype.Location = New System.Drawing.Point(1, 53)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(96, 18)
        Me.lbltype.TabIndex = 4
        Me.lbltype.Text = "Cash/Credit"
        Me.lbltype.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbbilltype
        '
        Me.cmbbilltype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbilltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbbilltype.FormattingEnabled = True
        Me.cmbbilltype.Location = New System.Drawing.Point(236, 53)
        Me.cmbbilltype.Name = "cmbbilltype"
        Me.cmbbilltype.Size = New System.Drawing.Size(66, 21)
        Me.cmbbilltype.TabIndex = 13
        '
        'lblbilltype
        '
        Me.lblbilltype.Location = New System.Drawing.Point(171, 53)
        Me.lblbilltype.Name = "lblbilltype"
        Me.lblbilltype.Size = New System.Drawing.Size(61, 19)
        Me.lblbilltype.TabIndex = 12
        Me.lblbilltype.Text = "Bill Type"
        Me.lblbilltype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSalhead
        '
        Me.lblSalhead.BackColor = System.Drawing.SystemColors.Control
        Me.lblSalhead.ForeColor = System.Drawing.Color.Blue
        Me.lblSalhead.Location = New System.Drawing.Point(1, 28)
        Me.lblSalhead.Name = "lblSalhead"
        Me.lblSalhead.Size = New System.Drawing.Size(96, 18)
        Me.lblSalhead.TabIndex = 2
        Me.lblSalhead.Text = "Sale Head"
        Me.lblSalhead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbcomd
        '
        Me.cmbcomd.Enabled = False
        Me.cmbcomd.FormattingEnabled = True
        Me.cmbcomd.ItemHeight = 13
        Me.cmbcomd.Items.AddRange(New Object() {"SALE"})
        Me.cmbcomd.Location = New System.Drawing.Point(305, 177)
        Me.cmbcomd.MaxLength = 50
        Me.cmbcomd.Name = "cmbcomd"
        Me.cmbcomd.Size = New System.Drawing.Size(108, 21)
        Me.cmbcomd.TabIndex = 6
        Me.cmbcomd.Visible = False
        '
        'lblcomd
        '
        Me.lblcomd.ForeColor = System.Drawing.Color.Blue
        Me.lblcomd.Location = New System.Drawing.Point(244, 181)
        Me.lblcomd.Name = "lblcomd"
        Me.lblcomd.Size = New System.Drawing.Size(58, 13)
        Me.lblcomd.TabIndex = 5
        Me.lblcomd.Text = "Commodity"
        Me.lblcomd.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.gridtxtDepartment)
        Me.Panel2.Controls.Add(Me.GridtxtPartyNm)
        Me.Panel2.Controls.Add(Me.lblDepartment)
        Me.Panel2.Controls.Add(Me.txtother2)
        Me.Panel2.Controls.Add(Me.lblother2)
        Me.Panel2.Controls.Add(Me.cbcashbook)
        Me.Panel2.Controls.Add(Me.lblcashbook)
        Me.Panel2.Controls.Add(Me.txtbook)
        Me.Panel2.Controls.Add(Me.txtadd1)
        Me.Panel2.Controls.Add(Me.lblbook)
        Me.Panel2.Controls.Add(Me.lbladd)
        Me.Panel2.Controls.Add(Me.lblpartynm)
        Me.Panel2.Location = New System.Drawing.Point(311, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(357, 153)
        Me.Panel2.TabIndex = 4
        '
        'gridtxtDepartment
        '
        Me.gridtxtDepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtDepartment.CausesValidation = False
        Me.gridtxtDepartment.CheckValue = False
        Me.gridtxtDepartment.DbQuery = "select itemnme from mstitm"
        Me.gridtxtDepartment.Location = New System.Drawing.Point(72, 3)
        Me.gridtxtDepartment.Name = "gridtxtDepartment"
        Me.gridtxtDepartment.Size = New System.Drawing.Size(281, 20)
        Me.gridtxtDepartment.TabIndex = 95
        Me.gridtxtDepartment.TabNm = "Mstitm"
        Me.gridtxtDepartment.TabStop = False
        Me.gridtxtDepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtDepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtPartyNm
        '
        Me.GridtxtPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPartyNm.CheckValue = False
        Me.GridtxtPartyNm.DbQuery = "select LedNme,CdLed from MstLedger"
        Me.GridtxtPartyNm.Location = New System.Drawing.Point(72, 27)
        Me.GridtxtPartyNm.Name = "GridtxtPartyNm"
        Me.GridtxtPartyNm.Size = New System.Drawing.Size(280, 20)
        Me.GridtxtPartyNm.TabIndex = 2
        Me.GridtxtPartyNm.TabNm = "MstLedger"
        Me.GridtxtPartyNm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblDepartment
        '
        Me.lblDepartment.Location = New System.Drawing.Point(-4, 3)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(77, 13)
        Me.lblDepartment.TabIndex = 94
        Me.lblDepartment.Text = "Department"
        '
        'txtother2
        '
        Me.txtother2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother2.Location = New System.Drawing.Point(72, 124)
        Me.txtother2.MaxLength = 30
        Me.txtother2.Name = "txtother2"
        Me.txtother2.Size = New System.Drawing.Size(280, 20)
        Me.txtother2.TabIndex = 7
        '
        'lblother2
        '
        Me.lblother2.Location = New System.Drawing.Point(-4, 124)
        Me.lblother2.Name = "lblother2"
        Me.lblother2.Size = New System.Drawing.Size(77, 13)
        Me.lblother2.TabIndex = 6
        Me.lblother2.Text = "Other2"
        '
        'cbcashbook
        '
        Me.cbcashbook.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbcashbook.FormattingEnabled = True
        Me.cbcashbook.Location = New System.Drawing.Point(72, 99)
        Me.cbcashbook.Name = "cbcashbook"
        Me.cbcashbook.Size = New System.Drawing.Size(280, 21)
        Me.cbcashbook.TabIndex = 5
        '
        'lblcashbook
        '
        Me.lblcashbook.Location = New System.Drawing.Point(-4, 99)
        Me.lblcashbook.Name = "lblcashbook"
        Me.lblcashbook.Size = New System.Drawing.Size(77, 13)
        Me.lblcashbook.TabIndex = 4
        Me.lblcashbook.Text = "Cash Book"
        '
        'txtbook
        '
        Me.txtbook.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbook.Location = New System.Drawing.Point(72, 75)
        Me.txtbook.MaxLength = 40
        Me.txtbook.Name = "txtbook"
        Me.txtbook.Size = New System.Drawing.Size(280, 20)
        Me.txtbook.TabIndex = 3
        '
        'txtadd1
        '
        Me.txtadd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtadd1.Location = New System.Drawing.Point(72, 51)
        Me.txtadd1.MaxLength = 40
        Me.txtadd1.Name = "txtadd1"
        Me.txtadd1.Size = New System.Drawing.Size(280, 20)
        Me.txtadd1.TabIndex = 1
        '
        'lblbook
        '
        Me.lblbook.Location = New System.Drawing.Point(-4, 78)
        Me.lblbook.Name = "lblbook"
        Me.lblbook.Size = New System.Drawing.Size(77, 13)
        Me.lblbook.TabIndex = 2
        Me.lblbook.Text = "Book"
        '
        'lbladd
        '
        Me.lbladd.Location = New System.Drawing.Point(-4, 51)
        Me.lbladd.Name = "lbladd"
        Me.lbladd.Size = New System.Drawing.Size(77, 13)
        Me.lbladd.TabIndex = 0
        Me.lbladd.Text = "Address"
        '
        'lblpartynm
        '
        Me.lblpartynm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpartynm.Location = New System.Drawing.Point(-4, 27)
        Me.lblpartynm.Name = "lblpartynm"
        Me.lblpartynm.Size = New System.Drawing.Size(77, 13)
        Me.lblpartynm.TabIndex = 1
        Me.lblpartynm.Text = "Party Name"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnPrint)
        Me.Panel5.Controls.Add(Me.btnexit)
        Me.Panel5.Controls.Add(Me.btnsearch)
        Me.Panel5.Controls.Add(Me.btndelete)
        Me.Panel5.Controls.Add(Me.btnsave)
        Me.Panel5.Controls.Add(Me.btnnew)
        Me.Panel5.Location = New System.Drawing.Point(4, 435)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(475, 36)
        Me.Panel5.TabIndex = 27
        '
        'lblregcol
        '
        Me.lblregcol.ForeColor = System.Drawing.Color.Blue
        Me.lblregcol.Location = New System.Drawing.Point(472, 180)
        Me.lblregcol.Name = "lblregcol"
        Me.lblregcol.Size = New System.Drawing.Size(73, 19)
        Me.lblregcol.TabIndex = 7
        Me.lblregcol.Text = "Reg. Col."
        Me.lblregcol.Visible = False
        '
        'txtassval
        '
        Me.txtassval.AcceptsTab = True
        Me.txtassval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtassval.Location = New System.Drawing.Point(619, 438)
        Me.txtassval.MaxLength = 50
        Me.txtassval.Name = "txtassval"
        Me.txtassval.Size = New System.Drawing.Size(85, 20)
        Me.txtassval.TabIndex = 89
        Me.txtassval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSet
        '
        Me.TxtSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet.Location = New System.Drawing.Point(456, 255)
        Me.TxtSet.MaxLength = 50
        Me.TxtSet.Name = "TxtSet"
        Me.TxtSet.Size = New System.Drawing.Size(89, 20)
        Me.TxtSet.TabIndex = 13
        Me.TxtSet.TabStop = False
        Me.TxtSet.Visible = False
        '
        'ChkVatAmt
        '
        Me.ChkVatAmt.Location = New System.Drawing.Point(648, 163)
        Me.ChkVatAmt.Name = "ChkVatAmt"
        Me.ChkVatAmt.Size = New System.Drawing.Size(127, 17)
        Me.ChkVatAmt.TabIndex = 9
        Me.ChkVatAmt.Text = "VAT + Amt Calc"
        Me.ChkVatAmt.UseVisualStyleBackColor = True
        '
        'cmbunit
        '
        Me.cmbunit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbunit.FormattingEnabled = True
        Me.cmbunit.Location = New System.Drawing.Point(76, 254)
        Me.cmbunit.Name = "cmbunit"
        Me.cmbunit.Size = New System.Drawing.Size(121, 21)
        Me.cmbunit.TabIndex = 11
        Me.cmbunit.Visible = False
        '
        'TxtSet1
        '
        Me.TxtSet1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSet1.Location = New System.Drawing.Point(74, 369)
        Me.TxtSet1.MaxLength = 50
        Me.TxtSet1.Name = "TxtSet1"
        Me.TxtSet1.Size = New System.Drawing.Size(100, 20)
        Me.TxtSet1.TabIndex = 15
        Me.TxtSet1.Visible = False
        '
        'paniteminfo
        '
        Me.paniteminfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paniteminfo.Controls.Add(Me.lblitemratedisp2)
        Me.paniteminfo.Controls.Add(Me.lbleftpartynamedisp2)
        Me.paniteminfo.Controls.Add(Me.lbleftbilldtdisp2)
        Me.paniteminfo.Controls.Add(Me.lbleftbillnodisp2)
        Me.paniteminfo.Controls.Add(Me.lblitemratedisp1)
        Me.paniteminfo.Controls.Add(Me.lbleftpartynamedisp1)
        Me.paniteminfo.Controls.Add(Me.lbleftbilldtdisp1)
        Me.paniteminfo.Controls.Add(Me.lbleftbillnodisp1)
        Me.paniteminfo.Controls.Add(Me.lblitemrate)
        Me.paniteminfo.Controls.Add(Me.lbleftpartyname)
        Me.paniteminfo.Controls.Add(Me.lbleftLabel1)
        Me.paniteminfo.Controls.Add(Me.lbleftinvno)
        Me.paniteminfo.Controls.Add(Me.lblcurrstockdisp)
        Me.paniteminfo.Controls.Add(Me.lblitemcurrstock)
        Me.paniteminfo.Controls.Add(Me.lbLeftitemsubgrpdisp)
        Me.paniteminfo.Controls.Add(Me.lblitemsubgrp)
        Me.paniteminfo.Controls.Add(Me.lbleftitemgrpdisp)
        Me.paniteminfo.Controls.Add(Me.lbleftitemgrp)
        Me.paniteminfo.Controls.Add(Me.lbleftitemnamedisp)
        Me.paniteminfo.Controls.Add(Me.lbleftitemname)
        Me.paniteminfo.Location = New System.Drawing.Point(286, 323)
        Me.paniteminfo.Name = "paniteminfo"
        Me.paniteminfo.Size = New System.Drawing.Size(490, 106)
        Me.paniteminfo.TabIndex = 16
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
        'lbleftpartynamedisp2
        '
        Me.lbleftpartynamedisp2.Location = New System.Drawing.Point(142, 79)
        Me.lbleftpartynamedisp2.Name = "lbleftpartynamedisp2"
        Me.lbleftpartynamedisp2.Size = New System.Drawing.Size(258, 13)
        Me.lbleftpartynamedisp2.TabIndex = 18
        Me.lbleftpartynamedisp2.Text = "Label2                             "
        '
        'lbleftbilldtdisp2
        '
        Me.lbleftbilldtdisp2.Location = New System.Drawing.Point(74, 79)
        Me.lbleftbilldtdisp2.Name = "lbleftbilldtdisp2"
        Me.lbleftbilldtdisp2.Size = New System.Drawing.Size(66, 13)
        Me.lbleftbilldtdisp2.TabIndex = 17
        Me.lbleftbilldtdisp2.Text = "Label2         "
        '
        'lbleftbillnodisp2
        '
        Me.lbleftbillnodisp2.Location = New System.Drawing.Point(2, 80)
        Me.lbleftbillnodisp2.Name = "lbleftbillnodisp2"
        Me.lbleftbillnodisp2.Size = New System.Drawing.Size(72, 13)
        Me.lbleftbillnodisp2.TabIndex = 16
        Me.lbleftbillnodisp2.Text = "Label2        "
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
        'lbleftpartynamedisp1
        '
        Me.lbleftpartynamedisp1.Location = New System.Drawing.Point(142, 61)
        Me.lbleftpartynamedisp1.Name = "lbleftpartynamedisp1"
        Me.lbleftpartynamedisp1.Size = New System.Drawing.Size(258, 13)
        Me.lbleftpartynamedisp1.TabIndex = 14
        Me.lbleftpartynamedisp1.Text = "Label2                             "
        '
        'lbleftbilldtdisp1
        '
        Me.lbleftbilldtdisp1.Location = New System.Drawing.Point(74, 61)
        Me.lbleftbilldtdisp1.Name = "lbleftbilldtdisp1"
        Me.lbleftbilldtdisp1.Size = New System.Drawing.Size(66, 13)
        Me.lbleftbilldtdisp1.TabIndex = 13
        Me.lbleftbilldtdisp1.Text = "Label2         "
        '
        'lbleftbillnodisp1
        '
        Me.lbleftbillnodisp1.Location = New System.Drawing.Point(2, 62)
        Me.lbleftbillnodisp1.Name = "lbleftbillnodisp1"
        Me.lbleftbillnodisp1.Size = New System.Drawing.Size(72, 13)
        Me.lbleftbillnodisp1.TabIndex = 12
        Me.lbleftbillnodisp1.Text = "Label2        "
        '
        'lblitemrate
        '
        Me.lblitemrate.Location = New System.Drawing.Point(409, 42)
        Me.lblitemrate.Name = "lblitemrate"
        Me.lblitemrate.Size = New System.Drawing.Size(65, 13)
        Me.lblitemrate.TabIndex = 11
        Me.lblitemrate.Text = "Item Rate    "
        '
        'lbleftpartyname
        '
        Me.lbleftpartyname.Location = New System.Drawing.Point(142, 42)
        Me.lbleftpartyname.Name = "lbleftpartyname"
        Me.lbleftpartyname.Size = New System.Drawing.Size(127, 13)
        Me.lbleftpartyname.TabIndex = 10
        Me.lbleftpartyname.Text = "Party Name                      "
        '
        'lbleftLabel1
        '
        Me.lbleftLabel1.Location = New System.Drawing.Point(74, 42)
        Me.lbleftLabel1.Name = "lbleftLabel1"
        Me.lbleftLabel1.Size = New System.Drawing.Size(64, 13)
        Me.lbleftLabel1.TabIndex = 9
        Me.lbleftLabel1.Text = "Bill Date      "
        '
        'lbleftinvno
        '
        Me.lbleftinvno.Location = New System.Drawing.Point(2, 42)
        Me.lbleftinvno.Name = "lbleftinvno"
        Me.lbleftinvno.Size = New System.Drawing.Size(72, 13)
        Me.lbleftinvno.TabIndex = 8
        Me.lbleftinvno.Text = "Bill No           "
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
        'lbleftitemgrpdisp
        '
        Me.lbleftitemgrpdisp.Location = New System.Drawing.Point(74, 26)
        Me.lbleftitemgrpdisp.Name = "lbleftitemgrpdisp"
        Me.lbleftitemgrpdisp.Size = New System.Drawing.Size(245, 13)
        Me.lbleftitemgrpdisp.TabIndex = 3
        Me.lbleftitemgrpdisp.Text = "Label1"
        '
        'lbleftitemgrp
        '
        Me.lbleftitemgrp.Location = New System.Drawing.Point(2, 24)
        Me.lbleftitemgrp.Name = "lbleftitemgrp"
        Me.lbleftitemgrp.Size = New System.Drawing.Size(72, 13)
        Me.lbleftitemgrp.TabIndex = 2
        Me.lbleftitemgrp.Text = "Item Group :"
        '
        'lbleftitemnamedisp
        '
        Me.lbleftitemnamedisp.Location = New System.Drawing.Point(74, 7)
        Me.lbleftitemnamedisp.Name = "lbleftitemnamedisp"
        Me.lbleftitemnamedisp.Size = New System.Drawing.Size(267, 13)
        Me.lbleftitemnamedisp.TabIndex = 1
        Me.lbleftitemnamedisp.Text = "Label1"
        '
        'lbleftitemname
        '
        Me.lbleftitemname.Location = New System.Drawing.Point(2, 7)
        Me.lbleftitemname.Name = "lbleftitemname"
        Me.lbleftitemname.Size = New System.Drawing.Size(72, 13)
        Me.lbleftitemname.TabIndex = 0
        Me.lbleftitemname.Text = "Item Name :"
        '
        'dgvPendingOrder
        '
        Me.dgvPendingOrder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPendingOrder.Location = New System.Drawing.Point(578, 250)
        Me.dgvPendingOrder.Name = "dgvPendingOrder"
        Me.dgvPendingOrder.Size = New System.Drawing.Size(774, 148)
        Me.dgvPendingOrder.TabIndex = 91
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.CheckedListBox1)
        Me.Panel10.Controls.Add(Me.lblorderno)
        Me.Panel10.Controls.Add(Me.txtorderno)
        Me.Panel10.Controls.Add(Me.chkimtoimvat)
        Me.Panel10.Controls.Add(Me.chkinttran)
        Me.Panel10.Controls.Add(Me.cbSaletype)
        Me.Panel10.Location = New System.Drawing.Point(669, 6)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(109, 153)
        Me.Panel10.TabIndex = 3
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(5, 30)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(94, 94)
        Me.CheckedListBox1.TabIndex = 3
        '
        'lblorderno
        '
        Me.lblorderno.AutoSize = True
        Me.lblorderno.Location = New System.Drawing.Point(2, 54)
        Me.lblorderno.Name = "lblorderno"
        Me.lblorderno.Size = New System.Drawing.Size(50, 13)
        Me.lblorderno.TabIndex = 4
        Me.lblorderno.Text = "Order No"
        Me.lblorderno.Visible = False
        '
        'txtorderno
        '
        Me.txtorderno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorderno.Location = New System.Drawing.Point(57, 53)
        Me.txtorderno.MaxLength = 50
        Me.txtorderno.Name = "txtorderno"
        Me.txtorderno.Size = New System.Drawing.Size(56, 20)
        Me.txtorderno.TabIndex = 5
        Me.txtorderno.Visible = False
        '
        'chkimtoimvat
        '
        Me.chkimtoimvat.Location = New System.Drawing.Point(2, 7)
        Me.chkimtoimvat.Name = "chkimtoimvat"
        Me.chkimtoimvat.Size = New System.Drawing.Size(106, 17)
        Me.chkimtoimvat.TabIndex = 1
        Me.chkimtoimvat.Text = "Item To Item Vat"
        Me.chkimtoimvat.UseVisualStyleBackColor = True
        '
        'chkinttran
        '
        Me.chkinttran.AutoSize = True
        Me.chkinttran.Location = New System.Drawing.Point(5, 27)
        Me.chkinttran.Name = "chkinttran"
        Me.chkinttran.Size = New System.Drawing.Size(89, 17)
        Me.chkinttran.TabIndex = 2
        Me.chkinttran.Text = "Int. Transport"
        Me.chkinttran.UseVisualStyleBackColor = True
        Me.chkinttran.Visible = False
        '
        'cbSaletype
        '
        Me.cbSaletype.Enabled = False
        Me.cbSaletype.FormattingEnabled = True
        Me.cbSaletype.ItemHeight = 13
        Me.cbSaletype.Items.AddRange(New Object() {"REGULAR"})
        Me.cbSaletype.Location = New System.Drawing.Point(6, 127)
        Me.cbSaletype.Name = "cbSaletype"
        Me.cbSaletype.Size = New System.Drawing.Size(93, 21)
        Me.cbSaletype.TabIndex = 6
        Me.cbSaletype.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.cmbMcNo)
        Me.Panel7.Controls.Add(Me.dgvPendingOrder)
        Me.Panel7.Controls.Add(Me.Panel10)
        Me.Panel7.Controls.Add(Me.AtxtSet)
        Me.Panel7.Controls.Add(Me.paniteminfo)
        Me.Panel7.Controls.Add(Me.TxtSet1)
        Me.Panel7.Controls.Add(Me.cmbunit)
        Me.Panel7.Controls.Add(Me.ChkVatAmt)
        Me.Panel7.Controls.Add(Me.TxtSet)
        Me.Panel7.Controls.Add(Me.txtassval)
        Me.Panel7.Controls.Add(Me.lblregcol)
        Me.Panel7.Controls.Add(Me.Panel5)
        Me.Panel7.Controls.Add(Me.lblmessage)
        Me.Panel7.Controls.Add(Me.Panel2)
        Me.Panel7.Controls.Add(Me.GridtxtRegCol)
        Me.Panel7.Controls.Add(Me.lblcomd)
        Me.Panel7.Controls.Add(Me.cmbcomd)
        Me.Panel7.Controls.Add(Me.Panel1)
        Me.Panel7.Controls.Add(Me.MSF1)
        Me.Panel7.Controls.Add(Me.Panel4)
        Me.Panel7.Controls.Add(Me.MSF)
        Me.Panel7.Location = New System.Drawing.Point(4, 34)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(783, 474)
        Me.Panel7.TabIndex = 0
        '
        'cmbMcNo
        '
        Me.cmbMcNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbMcNo.FormattingEnabled = True
        Me.cmbMcNo.Location = New System.Drawing.Point(422, 228)
        Me.cmbMcNo.Name = "cmbMcNo"
        Me.cmbMcNo.Size = New System.Drawing.Size(121, 21)
        Me.cmbMcNo.TabIndex = 90
        Me.cmbMcNo.Visible = False
        '
        'AtxtSet
        '
        Me.AtxtSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtSet.CausesValidation = False
        Me.AtxtSet.CheckValue = False
        Me.AtxtSet.DbQuery = "select itemnme from mstitm"
        Me.AtxtSet.Location = New System.Drawing.Point(220, 254)
        Me.AtxtSet.Name = "AtxtSet"
        Me.AtxtSet.Size = New System.Drawing.Size(197, 21)
        Me.AtxtSet.TabIndex = 12
        Me.AtxtSet.TabNm = "Mstitm"
        Me.AtxtSet.TabStop = False
        Me.AtxtSet.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.Visible = False
        '
        'lblmessage
        '
        Me.lblmessage.ForeColor = System.Drawing.Color.Red
        Me.lblmessage.Location = New System.Drawing.Point(481, 439)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(135, 19)
        Me.lblmessage.TabIndex = 62
        Me.lblmessage.Text = "Please Enter Sale Head "
        Me.lblmessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblmessage.Visible = False
        '
        'GridtxtRegCol
        '
        Me.GridtxtRegCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtRegCol.CheckValue = False
        Me.GridtxtRegCol.DbQuery = "select Name from mstgen where MStName = 'REGCOLOUM'"
        Me.GridtxtRegCol.Enabled = False
        Me.GridtxtRegCol.Location = New System.Drawing.Point(547, 179)
        Me.GridtxtRegCol.Name = "GridtxtRegCol"
        Me.GridtxtRegCol.Size = New System.Drawing.Size(85, 20)
        Me.GridtxtRegCol.TabIndex = 8
        Me.GridtxtRegCol.TabNm = "MstGen"
        Me.GridtxtRegCol.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtRegCol.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtRegCol.Visible = False
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(6, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 566
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-10, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(810, 32)
        Me.lbltitle.TabIndex = 564
        Me.lbltitle.Text = "S A L E   E N T R Y "
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(649, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 567
        Me.lblmode.Text = "INSERT MODE"
        '
        'dgvWorkOrder
        '
        Me.dgvWorkOrder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWorkOrder.Location = New System.Drawing.Point(828, 78)
        Me.dgvWorkOrder.Name = "dgvWorkOrder"
        Me.dgvWorkOrder.Size = New System.Drawing.Size(240, 150)
        Me.dgvWorkOrder.TabIndex = 91
        '
        'Frm_SaleEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 514)
        Me.Controls.Add(Me.dgvWorkOrder)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.txtPassingAmt)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.lblPassingAmt)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_SaleEntry"
        Me.Tag = "213"
        Me.Text = "Sale"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.btnclose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnfind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnnew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnsave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btndelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnsearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnexit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.paniteminfo.ResumeLayout(False)
        Me.paniteminfo.PerformLayout()
        CType(Me.dgvPendingOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.dgvWorkOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
