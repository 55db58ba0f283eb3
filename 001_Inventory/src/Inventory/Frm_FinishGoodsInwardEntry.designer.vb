Namespace Inventory
Partial Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FinishGoodsInwardEntry))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtremarks = New System.Windows.Forms.TextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.chkchallanno = New System.Windows.Forms.CheckBox
        Me.chkEQPNo = New System.Windows.Forms.CheckBox
        Me.txtsrchchallanno = New System.Windows.Forms.TextBox
        Me.Gridtxtsrcheqpno = New gridtxt1
        Me.chkinwdate = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbInwby = New System.Windows.Forms.RadioButton
        Me.rbInwDate = New System.Windows.Forms.RadioButton
        Me.rbEQPno = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtp = New System.Windows.Forms.DateTimePicker
        Me.mtbdate = New System.Windows.Forms.MaskedTextBox
        Me.lbldate = New System.Windows.Forms.Label
        Me.lblInwBy = New System.Windows.Forms.Label
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtpackno = New System.Windows.Forms.TextBox
        Me.lblPackingNo = New System.Windows.Forms.Label
        Me.txtchlnno = New System.Windows.Forms.TextBox
        Me.lblchallanNo = New System.Windows.Forms.Label
        Me.lblFGno = New System.Windows.Forms.Label
        Me.lblqty = New System.Windows.Forms.Label
        Me.lblmacname = New System.Windows.Forms.Label
        Me.lblMacNo = New System.Windows.Forms.Label
        Me.txtfgicode = New System.Windows.Forms.TextBox
        Me.lblFGICode = New System.Windows.Forms.Label
        Me.GridtxtmacNo = New gridtxt1
        Me.Gridtxtmacname = New gridtxt1
        Me.gridtxtFGNo = New gridtxt1
        Me.txtqty = New System.Windows.Forms.TextBox
        Me.Txtset = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GridtxtInwBy = New gridtxt1
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.lblsearch = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 567
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(704, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 566
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(847, 28)
        Me.lbltitle.TabIndex = 565
        Me.lbltitle.Text = "Finish Goods Inward Entry   ( FGIE )"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtremarks)
        Me.Panel1.Controls.Add(Me.lblremarks)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.dtp)
        Me.Panel1.Controls.Add(Me.mtbdate)
        Me.Panel1.Controls.Add(Me.lbldate)
        Me.Panel1.Controls.Add(Me.lblInwBy)
        Me.Panel1.Controls.Add(Me.MSF1)
        Me.Panel1.Controls.Add(Me.txtpackno)
        Me.Panel1.Controls.Add(Me.lblPackingNo)
        Me.Panel1.Controls.Add(Me.txtchlnno)
        Me.Panel1.Controls.Add(Me.lblchallanNo)
        Me.Panel1.Controls.Add(Me.lblFGno)
        Me.Panel1.Controls.Add(Me.lblqty)
        Me.Panel1.Controls.Add(Me.lblmacname)
        Me.Panel1.Controls.Add(Me.lblMacNo)
        Me.Panel1.Controls.Add(Me.txtfgicode)
        Me.Panel1.Controls.Add(Me.lblFGICode)
        Me.Panel1.Controls.Add(Me.GridtxtmacNo)
        Me.Panel1.Controls.Add(Me.Gridtxtmacname)
        Me.Panel1.Controls.Add(Me.gridtxtFGNo)
        Me.Panel1.Controls.Add(Me.txtqty)
        Me.Panel1.Controls.Add(Me.Txtset)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.GridtxtInwBy)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(2, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 395)
        Me.Panel1.TabIndex = 568
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtremarks.Location = New System.Drawing.Point(468, 327)
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(249, 22)
        Me.txtremarks.TabIndex = 582
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblremarks.Location = New System.Drawing.Point(384, 328)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(72, 21)
        Me.lblremarks.TabIndex = 581
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MSF2)
        Me.Panel2.Controls.Add(Me.chkchallanno)
        Me.Panel2.Controls.Add(Me.chkEQPNo)
        Me.Panel2.Controls.Add(Me.txtsrchchallanno)
        Me.Panel2.Controls.Add(Me.Gridtxtsrcheqpno)
        Me.Panel2.Controls.Add(Me.chkinwdate)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Location = New System.Drawing.Point(741, 390)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(834, 395)
        Me.Panel2.TabIndex = 580
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(3, 125)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(823, 262)
        Me.MSF2.TabIndex = 576
        '
        'chkchallanno
        '
        Me.chkchallanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchallanno.ForeColor = System.Drawing.Color.Navy
        Me.chkchallanno.Location = New System.Drawing.Point(152, 28)
        Me.chkchallanno.Name = "chkchallanno"
        Me.chkchallanno.Size = New System.Drawing.Size(150, 21)
        Me.chkchallanno.TabIndex = 575
        Me.chkchallanno.Text = "Challan No"
        Me.chkchallanno.UseVisualStyleBackColor = True
        '
        'chkEQPNo
        '
        Me.chkEQPNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEQPNo.ForeColor = System.Drawing.Color.Navy
        Me.chkEQPNo.Location = New System.Drawing.Point(152, 3)
        Me.chkEQPNo.Name = "chkEQPNo"
        Me.chkEQPNo.Size = New System.Drawing.Size(150, 21)
        Me.chkEQPNo.TabIndex = 574
        Me.chkEQPNo.Text = "Equipment No"
        Me.chkEQPNo.UseVisualStyleBackColor = True
        '
        'txtsrchchallanno
        '
        Me.txtsrchchallanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchchallanno.Location = New System.Drawing.Point(303, 28)
        Me.txtsrchchallanno.Name = "txtsrchchallanno"
        Me.txtsrchchallanno.Size = New System.Drawing.Size(162, 22)
        Me.txtsrchchallanno.TabIndex = 573
        '
        'Gridtxtsrcheqpno
        '
        Me.Gridtxtsrcheqpno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsrcheqpno.CheckValue = False
        Me.Gridtxtsrcheqpno.DbQuery = Nothing
        Me.Gridtxtsrcheqpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtsrcheqpno.Location = New System.Drawing.Point(303, 2)
        Me.Gridtxtsrcheqpno.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtsrcheqpno.Name = "Gridtxtsrcheqpno"
        Me.Gridtxtsrcheqpno.Size = New System.Drawing.Size(162, 23)
        Me.Gridtxtsrcheqpno.TabIndex = 560
        Me.Gridtxtsrcheqpno.TabNm = Nothing
        Me.Gridtxtsrcheqpno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrcheqpno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkinwdate
        '
        Me.chkinwdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinwdate.ForeColor = System.Drawing.Color.Navy
        Me.chkinwdate.Location = New System.Drawing.Point(152, 53)
        Me.chkinwdate.Name = "chkinwdate"
        Me.chkinwdate.Size = New System.Drawing.Size(90, 21)
        Me.chkinwdate.TabIndex = 559
        Me.chkinwdate.Text = "Inw Date"
        Me.chkinwdate.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(612, 80)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(193, 42)
        Me.Panel5.TabIndex = 558
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(103, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E &X I T"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(12, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&SEARCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(18, 29)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 557
        Me.lblorderby.Text = "Order By"
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(456, 80)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(153, 42)
        Me.Panel10.TabIndex = 556
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(20, 19)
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
        Me.rbascending.Location = New System.Drawing.Point(20, 1)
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
        Me.Panel9.Controls.Add(Me.rbInwby)
        Me.Panel9.Controls.Add(Me.rbInwDate)
        Me.Panel9.Controls.Add(Me.rbEQPno)
        Me.Panel9.Location = New System.Drawing.Point(4, 53)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 69)
        Me.Panel9.TabIndex = 555
        '
        'rbInwby
        '
        Me.rbInwby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbInwby.ForeColor = System.Drawing.Color.Navy
        Me.rbInwby.Location = New System.Drawing.Point(9, 44)
        Me.rbInwby.Name = "rbInwby"
        Me.rbInwby.Size = New System.Drawing.Size(120, 21)
        Me.rbInwby.TabIndex = 2
        Me.rbInwby.Text = "Inw By"
        Me.rbInwby.UseVisualStyleBackColor = True
        '
        'rbInwDate
        '
        Me.rbInwDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbInwDate.ForeColor = System.Drawing.Color.Navy
        Me.rbInwDate.Location = New System.Drawing.Point(9, 23)
        Me.rbInwDate.Name = "rbInwDate"
        Me.rbInwDate.Size = New System.Drawing.Size(120, 21)
        Me.rbInwDate.TabIndex = 1
        Me.rbInwDate.Text = "Inw Date"
        Me.rbInwDate.UseVisualStyleBackColor = True
        '
        'rbEQPno
        '
        Me.rbEQPno.Checked = True
        Me.rbEQPno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbEQPno.ForeColor = System.Drawing.Color.Navy
        Me.rbEQPno.Location = New System.Drawing.Point(9, 2)
        Me.rbEQPno.Name = "rbEQPno"
        Me.rbEQPno.Size = New System.Drawing.Size(120, 21)
        Me.rbEQPno.TabIndex = 0
        Me.rbEQPno.TabStop = True
        Me.rbEQPno.Text = "EQP No"
        Me.rbEQPno.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(147, 80)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(306, 42)
        Me.Panel4.TabIndex = 554
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(197, 8)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(101, 22)
        Me.dtpto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(160, 11)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(55, 8)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(101, 22)
        Me.dtpfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(6, 11)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtp
        '
        Me.dtp.Location = New System.Drawing.Point(483, 29)
        Me.dtp.Name = "dtp"
        Me.dtp.Size = New System.Drawing.Size(17, 22)
        Me.dtp.TabIndex = 579
        '
        'mtbdate
        '
        Me.mtbdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbdate.Location = New System.Drawing.Point(377, 29)
        Me.mtbdate.Mask = "00/00/0000"
        Me.mtbdate.Name = "mtbdate"
        Me.mtbdate.Size = New System.Drawing.Size(106, 22)
        Me.mtbdate.TabIndex = 578
        Me.mtbdate.ValidatingType = GetType(Date)
        '
        'lbldate
        '
        Me.lbldate.ForeColor = System.Drawing.Color.Navy
        Me.lbldate.Location = New System.Drawing.Point(263, 31)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(115, 21)
        Me.lbldate.TabIndex = 577
        Me.lbldate.Text = "Date"
        '
        'lblInwBy
        '
        Me.lblInwBy.ForeColor = System.Drawing.Color.Navy
        Me.lblInwBy.Location = New System.Drawing.Point(4, 329)
        Me.lblInwBy.Name = "lblInwBy"
        Me.lblInwBy.Size = New System.Drawing.Size(115, 21)
        Me.lblInwBy.TabIndex = 575
        Me.lblInwBy.Text = "Inward By"
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(6, 201)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(733, 120)
        Me.MSF1.TabIndex = 574
        Me.MSF1.Visible = False
        '
        'txtpackno
        '
        Me.txtpackno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpackno.Location = New System.Drawing.Point(634, 54)
        Me.txtpackno.Name = "txtpackno"
        Me.txtpackno.Size = New System.Drawing.Size(156, 22)
        Me.txtpackno.TabIndex = 573
        '
        'lblPackingNo
        '
        Me.lblPackingNo.ForeColor = System.Drawing.Color.Navy
        Me.lblPackingNo.Location = New System.Drawing.Point(506, 57)
        Me.lblPackingNo.Name = "lblPackingNo"
        Me.lblPackingNo.Size = New System.Drawing.Size(122, 21)
        Me.lblPackingNo.TabIndex = 572
        Me.lblPackingNo.Text = "Packing No"
        '
        'txtchlnno
        '
        Me.txtchlnno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlnno.Location = New System.Drawing.Point(377, 54)
        Me.txtchlnno.Name = "txtchlnno"
        Me.txtchlnno.Size = New System.Drawing.Size(123, 22)
        Me.txtchlnno.TabIndex = 571
        '
        'lblchallanNo
        '
        Me.lblchallanNo.ForeColor = System.Drawing.Color.Navy
        Me.lblchallanNo.Location = New System.Drawing.Point(263, 57)
        Me.lblchallanNo.Name = "lblchallanNo"
        Me.lblchallanNo.Size = New System.Drawing.Size(115, 21)
        Me.lblchallanNo.TabIndex = 570
        Me.lblchallanNo.Text = "Challan No"
        '
        'lblFGno
        '
        Me.lblFGno.ForeColor = System.Drawing.Color.Navy
        Me.lblFGno.Location = New System.Drawing.Point(4, 31)
        Me.lblFGno.Name = "lblFGno"
        Me.lblFGno.Size = New System.Drawing.Size(130, 21)
        Me.lblFGno.TabIndex = 547
        Me.lblFGno.Text = "Machine No."
        '
        'lblqty
        '
        Me.lblqty.ForeColor = System.Drawing.Color.Navy
        Me.lblqty.Location = New System.Drawing.Point(3, 57)
        Me.lblqty.Name = "lblqty"
        Me.lblqty.Size = New System.Drawing.Size(130, 21)
        Me.lblqty.TabIndex = 546
        Me.lblqty.Text = "Qty  (Set)"
        Me.lblqty.Visible = False
        '
        'lblmacname
        '
        Me.lblmacname.ForeColor = System.Drawing.Color.Navy
        Me.lblmacname.Location = New System.Drawing.Point(502, 6)
        Me.lblmacname.Name = "lblmacname"
        Me.lblmacname.Size = New System.Drawing.Size(130, 21)
        Me.lblmacname.TabIndex = 545
        Me.lblmacname.Text = "Equipment Name"
        '
        'lblMacNo
        '
        Me.lblMacNo.ForeColor = System.Drawing.Color.Navy
        Me.lblMacNo.Location = New System.Drawing.Point(264, 6)
        Me.lblMacNo.Name = "lblMacNo"
        Me.lblMacNo.Size = New System.Drawing.Size(114, 21)
        Me.lblMacNo.TabIndex = 544
        Me.lblMacNo.Text = "Equipment No."
        '
        'txtfgicode
        '
        Me.txtfgicode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfgicode.Location = New System.Drawing.Point(135, 3)
        Me.txtfgicode.Name = "txtfgicode"
        Me.txtfgicode.ReadOnly = True
        Me.txtfgicode.Size = New System.Drawing.Size(126, 22)
        Me.txtfgicode.TabIndex = 102
        '
        'lblFGICode
        '
        Me.lblFGICode.ForeColor = System.Drawing.Color.Navy
        Me.lblFGICode.Location = New System.Drawing.Point(4, 4)
        Me.lblFGICode.Name = "lblFGICode"
        Me.lblFGICode.Size = New System.Drawing.Size(130, 21)
        Me.lblFGICode.TabIndex = 101
        Me.lblFGICode.Text = "FGI Code"
        '
        'GridtxtmacNo
        '
        Me.GridtxtmacNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtmacNo.CheckValue = False
        Me.GridtxtmacNo.DbQuery = Nothing
        Me.GridtxtmacNo.Location = New System.Drawing.Point(379, 2)
        Me.GridtxtmacNo.Margin = New System.Windows.Forms.Padding(5)
        Me.GridtxtmacNo.Name = "GridtxtmacNo"
        Me.GridtxtmacNo.Size = New System.Drawing.Size(123, 23)
        Me.GridtxtmacNo.TabIndex = 541
        Me.GridtxtmacNo.TabNm = Nothing
        Me.GridtxtmacNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtmacNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtmacname
        '
        Me.Gridtxtmacname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtmacname.CheckValue = False
        Me.Gridtxtmacname.DbQuery = Nothing
        Me.Gridtxtmacname.Location = New System.Drawing.Point(633, 2)
        Me.Gridtxtmacname.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtmacname.Name = "Gridtxtmacname"
        Me.Gridtxtmacname.Size = New System.Drawing.Size(194, 22)
        Me.Gridtxtmacname.TabIndex = 542
        Me.Gridtxtmacname.TabNm = Nothing
        Me.Gridtxtmacname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtmacname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtFGNo
        '
        Me.gridtxtFGNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtFGNo.CheckValue = False
        Me.gridtxtFGNo.DbQuery = Nothing
        Me.gridtxtFGNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtFGNo.Location = New System.Drawing.Point(135, 28)
        Me.gridtxtFGNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtFGNo.Name = "gridtxtFGNo"
        Me.gridtxtFGNo.Size = New System.Drawing.Size(126, 23)
        Me.gridtxtFGNo.TabIndex = 0
        Me.gridtxtFGNo.TabNm = Nothing
        Me.gridtxtFGNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtFGNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtqty
        '
        Me.txtqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtqty.Location = New System.Drawing.Point(135, 54)
        Me.txtqty.Name = "txtqty"
        Me.txtqty.ReadOnly = True
        Me.txtqty.Size = New System.Drawing.Size(126, 22)
        Me.txtqty.TabIndex = 543
        Me.txtqty.Visible = False
        '
        'Txtset
        '
        Me.Txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtset.Location = New System.Drawing.Point(383, 192)
        Me.Txtset.Name = "Txtset"
        Me.Txtset.Size = New System.Drawing.Size(100, 22)
        Me.Txtset.TabIndex = 569
        Me.Txtset.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 81)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(822, 243)
        Me.MSF.TabIndex = 568
        '
        'GridtxtInwBy
        '
        Me.GridtxtInwBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtInwBy.CheckValue = False
        Me.GridtxtInwBy.DbQuery = Nothing
        Me.GridtxtInwBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtInwBy.Location = New System.Drawing.Point(120, 327)
        Me.GridtxtInwBy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtInwBy.Name = "GridtxtInwBy"
        Me.GridtxtInwBy.Size = New System.Drawing.Size(201, 23)
        Me.GridtxtInwBy.TabIndex = 576
        Me.GridtxtInwBy.TabNm = Nothing
        Me.GridtxtInwBy.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtInwBy.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Location = New System.Drawing.Point(6, 353)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(477, 36)
        Me.PanBtn.TabIndex = 566
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(5, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(83, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(161, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(239, 6)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(75, 23)
        Me.btnsearch1.TabIndex = 3
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(317, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(395, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-3, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(848, 28)
        Me.lblsearch.TabIndex = 569
        Me.lblsearch.Text = "Finish Goods Inward ( FGI )  Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'Frm_FinishGoodsInwardEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 430)
        Me.Controls.Add(Me.lblsearch)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_FinishGoodsInwardEntry"
        Me.Text = "FinishGoodsInwardEntry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
End Namespace
