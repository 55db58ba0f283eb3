Namespace Inventory
Partial Class Frm_GRNReport

    ''' <summary>
    ''' Lays out the report form: four tabs (register, configurable report, rate comparison,
    ''' indent to GRN; btnprint1 picks the report by TabControl1.SelectedIndex), the period and
    ''' output type below them, and the Print and Exit buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.rbgrnreg = New System.Windows.Forms.RadioButton()
        Me.rbpendgrnreg = New System.Windows.Forms.RadioButton()
        Me.rbgrnregclr = New System.Windows.Forms.RadioButton()
        Me.rbgrnregparty = New System.Windows.Forms.RadioButton()
        Me.rbgrnregitem = New System.Windows.Forms.RadioButton()
        Me.rbgrnregitemgroup = New System.Windows.Forms.RadioButton()
        Me.rbgrnregGRNHead = New System.Windows.Forms.RadioButton()
        Me.rbgrnrejection = New System.Windows.Forms.RadioButton()
        Me.RbMonthPur = New System.Windows.Forms.RadioButton()
        Me.rbjvreport = New System.Windows.Forms.RadioButton()
        Me.CmbPrtyWise = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chksummary = New System.Windows.Forms.CheckBox()
        Me.rdbtnsupplier = New System.Windows.Forms.RadioButton()
        Me.rdbtndtwise = New System.Windows.Forms.RadioButton()
        Me.rdbtnmonthdetail = New System.Windows.Forms.RadioButton()
        Me.rdbtnmonthsumm = New System.Windows.Forms.RadioButton()
        Me.rdbtnitemwise = New System.Windows.Forms.RadioButton()
        Me.chksuppliernm = New System.Windows.Forms.CheckBox()
        Me.gridtxtpartynm = New Inventory.gridtxt1()
        Me.chkitemnm = New System.Windows.Forms.CheckBox()
        Me.gridtxtitemnm = New Inventory.gridtxt1()
        Me.chkBilltype = New System.Windows.Forms.CheckBox()
        Me.cmbbilltype = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkselectall = New System.Windows.Forms.CheckBox()
        Me.chkgrnno = New System.Windows.Forms.CheckBox()
        Me.chkgrndate = New System.Windows.Forms.CheckBox()
        Me.chkbillno = New System.Windows.Forms.CheckBox()
        Me.chkbilldt = New System.Windows.Forms.CheckBox()
        Me.Chkminno = New System.Windows.Forms.CheckBox()
        Me.Chkmindt = New System.Windows.Forms.CheckBox()
        Me.ChkIcNo = New System.Windows.Forms.CheckBox()
        Me.chkPreparedBy = New System.Windows.Forms.CheckBox()
        Me.chksuppliername = New System.Windows.Forms.CheckBox()
        Me.chkitemname = New System.Windows.Forms.CheckBox()
        Me.chkunit = New System.Windows.Forms.CheckBox()
        Me.chkqty = New System.Windows.Forms.CheckBox()
        Me.ChkApqty = New System.Windows.Forms.CheckBox()
        Me.chkrate = New System.Windows.Forms.CheckBox()
        Me.chkamount = New System.Windows.Forms.CheckBox()
        Me.chknewrate = New System.Windows.Forms.CheckBox()
        Me.chknewamount = New System.Windows.Forms.CheckBox()
        Me.chkntamount = New System.Windows.Forms.CheckBox()
        Me.chkregcol = New System.Windows.Forms.CheckBox()
        Me.ChkExpns = New System.Windows.Forms.CheckBox()
        Me.Clb = New System.Windows.Forms.CheckedListBox()
        Me.Clb1 = New System.Windows.Forms.CheckedListBox()
        Me.rbRateCompare = New System.Windows.Forms.RadioButton()
        Me.chkparty = New System.Windows.Forms.CheckBox()
        Me.Gridtxtparty = New Inventory.gridtxt1()
        Me.chkitem = New System.Windows.Forms.CheckBox()
        Me.Gridtxtitem = New Inventory.gridtxt1()
        Me.Chkindent = New System.Windows.Forms.CheckBox()
        Me.gridtxtIndNo = New Inventory.gridtxt1()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SupSZ = New System.Windows.Forms.TextBox()
        Me.ItmSZ = New System.Windows.Forms.TextBox()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.Location = New System.Drawing.Point(0, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(700, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "GRN REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(5, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(690, 400)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        '
        'TabPage1
        '
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(682, 374)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "GRN Register"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Controls.Add(Me.CmbPrtyWise)
        Me.TabPage1.Controls.Add(Me.rbjvreport)
        Me.TabPage1.Controls.Add(Me.RbMonthPur)
        Me.TabPage1.Controls.Add(Me.rbgrnrejection)
        Me.TabPage1.Controls.Add(Me.rbgrnregGRNHead)
        Me.TabPage1.Controls.Add(Me.rbgrnregitemgroup)
        Me.TabPage1.Controls.Add(Me.rbgrnregitem)
        Me.TabPage1.Controls.Add(Me.rbgrnregparty)
        Me.TabPage1.Controls.Add(Me.rbgrnregclr)
        Me.TabPage1.Controls.Add(Me.rbpendgrnreg)
        Me.TabPage1.Controls.Add(Me.rbgrnreg)
        '
        'TabPage2
        '
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(682, 374)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "GRN Report"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Panel3)
        '
        'TabPage3
        '
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(682, 374)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Rate Compare"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Controls.Add(Me.Gridtxtitem)
        Me.TabPage3.Controls.Add(Me.chkitem)
        Me.TabPage3.Controls.Add(Me.Gridtxtparty)
        Me.TabPage3.Controls.Add(Me.chkparty)
        Me.TabPage3.Controls.Add(Me.rbRateCompare)
        '
        'TabPage4
        '
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(682, 374)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Indent To GRN"
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.Controls.Add(Me.gridtxtIndNo)
        Me.TabPage4.Controls.Add(Me.Chkindent)
        '
        'rbgrnreg
        '
        Me.rbgrnreg.Location = New System.Drawing.Point(20, 15)
        Me.rbgrnreg.Name = "rbgrnreg"
        Me.rbgrnreg.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnreg.TabIndex = 0
        Me.rbgrnreg.Text = "GRN Register"
        '
        'rbpendgrnreg
        '
        Me.rbpendgrnreg.Location = New System.Drawing.Point(20, 43)
        Me.rbpendgrnreg.Name = "rbpendgrnreg"
        Me.rbpendgrnreg.Size = New System.Drawing.Size(260, 24)
        Me.rbpendgrnreg.TabIndex = 1
        Me.rbpendgrnreg.Text = "Pending GRN Register"
        '
        'rbgrnregclr
        '
        Me.rbgrnregclr.Location = New System.Drawing.Point(20, 71)
        Me.rbgrnregclr.Name = "rbgrnregclr"
        Me.rbgrnregclr.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnregclr.TabIndex = 2
        Me.rbgrnregclr.Text = "GRN Register (Cleared)"
        '
        'rbgrnregparty
        '
        Me.rbgrnregparty.Location = New System.Drawing.Point(20, 99)
        Me.rbgrnregparty.Name = "rbgrnregparty"
        Me.rbgrnregparty.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnregparty.TabIndex = 3
        Me.rbgrnregparty.Text = "GRN Register Party Wise"
        '
        'rbgrnregitem
        '
        Me.rbgrnregitem.Location = New System.Drawing.Point(20, 127)
        Me.rbgrnregitem.Name = "rbgrnregitem"
        Me.rbgrnregitem.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnregitem.TabIndex = 4
        Me.rbgrnregitem.Text = "GRN Register Item Wise"
        '
        'rbgrnregitemgroup
        '
        Me.rbgrnregitemgroup.Location = New System.Drawing.Point(20, 155)
        Me.rbgrnregitemgroup.Name = "rbgrnregitemgroup"
        Me.rbgrnregitemgroup.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnregitemgroup.TabIndex = 5
        Me.rbgrnregitemgroup.Text = "GRN Register Item Group Wise"
        '
        'rbgrnregGRNHead
        '
        Me.rbgrnregGRNHead.Location = New System.Drawing.Point(20, 183)
        Me.rbgrnregGRNHead.Name = "rbgrnregGRNHead"
        Me.rbgrnregGRNHead.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnregGRNHead.TabIndex = 6
        Me.rbgrnregGRNHead.Text = "GRN Register GRN Head Wise"
        '
        'rbgrnrejection
        '
        Me.rbgrnrejection.Location = New System.Drawing.Point(20, 211)
        Me.rbgrnrejection.Name = "rbgrnrejection"
        Me.rbgrnrejection.Size = New System.Drawing.Size(260, 24)
        Me.rbgrnrejection.TabIndex = 7
        Me.rbgrnrejection.Text = "GRN Rejection"
        '
        'RbMonthPur
        '
        Me.RbMonthPur.Location = New System.Drawing.Point(20, 239)
        Me.RbMonthPur.Name = "RbMonthPur"
        Me.RbMonthPur.Size = New System.Drawing.Size(260, 24)
        Me.RbMonthPur.TabIndex = 8
        Me.RbMonthPur.Text = "Month Wise Purchase"
        '
        'rbjvreport
        '
        Me.rbjvreport.Location = New System.Drawing.Point(20, 267)
        Me.rbjvreport.Name = "rbjvreport"
        Me.rbjvreport.Size = New System.Drawing.Size(260, 24)
        Me.rbjvreport.TabIndex = 9
        Me.rbjvreport.Text = "GRN JV Report"
        '
        'CmbPrtyWise
        '
        Me.CmbPrtyWise.Location = New System.Drawing.Point(320, 15)
        Me.CmbPrtyWise.Name = "CmbPrtyWise"
        Me.CmbPrtyWise.Size = New System.Drawing.Size(200, 24)
        Me.CmbPrtyWise.TabIndex = 10
        Me.CmbPrtyWise.Text = "Party Wise"
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(5, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(260, 362)
        Me.Panel3.TabIndex = 0
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmbbilltype)
        Me.Panel3.Controls.Add(Me.chkBilltype)
        Me.Panel3.Controls.Add(Me.gridtxtitemnm)
        Me.Panel3.Controls.Add(Me.chkitemnm)
        Me.Panel3.Controls.Add(Me.gridtxtpartynm)
        Me.Panel3.Controls.Add(Me.chksuppliernm)
        Me.Panel3.Controls.Add(Me.rdbtnitemwise)
        Me.Panel3.Controls.Add(Me.rdbtnmonthsumm)
        Me.Panel3.Controls.Add(Me.rdbtnmonthdetail)
        Me.Panel3.Controls.Add(Me.rdbtndtwise)
        Me.Panel3.Controls.Add(Me.rdbtnsupplier)
        Me.Panel3.Controls.Add(Me.chksummary)
        '
        'chksummary
        '
        Me.chksummary.Location = New System.Drawing.Point(8, 6)
        Me.chksummary.Name = "chksummary"
        Me.chksummary.Size = New System.Drawing.Size(200, 22)
        Me.chksummary.TabIndex = 0
        Me.chksummary.Text = "Summary"
        '
        'rdbtnsupplier
        '
        Me.rdbtnsupplier.Location = New System.Drawing.Point(20, 32)
        Me.rdbtnsupplier.Name = "rdbtnsupplier"
        Me.rdbtnsupplier.Size = New System.Drawing.Size(200, 22)
        Me.rdbtnsupplier.TabIndex = 1
        Me.rdbtnsupplier.Text = "Supplier Wise"
        '
        'rdbtndtwise
        '
        Me.rdbtndtwise.Location = New System.Drawing.Point(20, 57)
        Me.rdbtndtwise.Name = "rdbtndtwise"
        Me.rdbtndtwise.Size = New System.Drawing.Size(200, 22)
        Me.rdbtndtwise.TabIndex = 2
        Me.rdbtndtwise.Text = "Date Wise"
        '
        'rdbtnmonthdetail
        '
        Me.rdbtnmonthdetail.Location = New System.Drawing.Point(20, 82)
        Me.rdbtnmonthdetail.Name = "rdbtnmonthdetail"
        Me.rdbtnmonthdetail.Size = New System.Drawing.Size(200, 22)
        Me.rdbtnmonthdetail.TabIndex = 3
        Me.rdbtnmonthdetail.Text = "Month Wise Detail"
        '
        'rdbtnmonthsumm
        '
        Me.rdbtnmonthsumm.Location = New System.Drawing.Point(20, 107)
        Me.rdbtnmonthsumm.Name = "rdbtnmonthsumm"
        Me.rdbtnmonthsumm.Size = New System.Drawing.Size(200, 22)
        Me.rdbtnmonthsumm.TabIndex = 4
        Me.rdbtnmonthsumm.Text = "Month Wise Summary"
        '
        'rdbtnitemwise
        '
        Me.rdbtnitemwise.Location = New System.Drawing.Point(20, 132)
        Me.rdbtnitemwise.Name = "rdbtnitemwise"
        Me.rdbtnitemwise.Size = New System.Drawing.Size(200, 22)
        Me.rdbtnitemwise.TabIndex = 5
        Me.rdbtnitemwise.Text = "Item Wise"
        '
        'chksuppliernm
        '
        Me.chksuppliernm.Location = New System.Drawing.Point(8, 162)
        Me.chksuppliernm.Name = "chksuppliernm"
        Me.chksuppliernm.Size = New System.Drawing.Size(200, 22)
        Me.chksuppliernm.TabIndex = 6
        Me.chksuppliernm.Text = "Supplier Name"
        '
        'gridtxtpartynm
        '
        Me.gridtxtpartynm.Location = New System.Drawing.Point(20, 187)
        Me.gridtxtpartynm.Name = "gridtxtpartynm"
        Me.gridtxtpartynm.Size = New System.Drawing.Size(230, 23)
        Me.gridtxtpartynm.TabIndex = 7
        Me.gridtxtpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpartynm.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkitemnm
        '
        Me.chkitemnm.Location = New System.Drawing.Point(8, 217)
        Me.chkitemnm.Name = "chkitemnm"
        Me.chkitemnm.Size = New System.Drawing.Size(200, 22)
        Me.chkitemnm.TabIndex = 8
        Me.chkitemnm.Text = "Item Name"
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.Location = New System.Drawing.Point(20, 242)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(230, 23)
        Me.gridtxtitemnm.TabIndex = 9
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkBilltype
        '
        Me.chkBilltype.Location = New System.Drawing.Point(8, 272)
        Me.chkBilltype.Name = "chkBilltype"
        Me.chkBilltype.Size = New System.Drawing.Size(200, 22)
        Me.chkBilltype.TabIndex = 10
        Me.chkBilltype.Text = "Bill Type"
        '
        'cmbbilltype
        '
        Me.cmbbilltype.Location = New System.Drawing.Point(20, 297)
        Me.cmbbilltype.Name = "cmbbilltype"
        Me.cmbbilltype.Size = New System.Drawing.Size(230, 23)
        Me.cmbbilltype.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(270, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(405, 362)
        Me.Panel2.TabIndex = 1
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Clb1)
        Me.Panel2.Controls.Add(Me.Clb)
        Me.Panel2.Controls.Add(Me.ChkExpns)
        Me.Panel2.Controls.Add(Me.chkregcol)
        Me.Panel2.Controls.Add(Me.chkntamount)
        Me.Panel2.Controls.Add(Me.chknewamount)
        Me.Panel2.Controls.Add(Me.chknewrate)
        Me.Panel2.Controls.Add(Me.chkamount)
        Me.Panel2.Controls.Add(Me.chkrate)
        Me.Panel2.Controls.Add(Me.ChkApqty)
        Me.Panel2.Controls.Add(Me.chkqty)
        Me.Panel2.Controls.Add(Me.chkunit)
        Me.Panel2.Controls.Add(Me.chkitemname)
        Me.Panel2.Controls.Add(Me.chksuppliername)
        Me.Panel2.Controls.Add(Me.chkPreparedBy)
        Me.Panel2.Controls.Add(Me.ChkIcNo)
        Me.Panel2.Controls.Add(Me.Chkmindt)
        Me.Panel2.Controls.Add(Me.Chkminno)
        Me.Panel2.Controls.Add(Me.chkbilldt)
        Me.Panel2.Controls.Add(Me.chkbillno)
        Me.Panel2.Controls.Add(Me.chkgrndate)
        Me.Panel2.Controls.Add(Me.chkgrnno)
        Me.Panel2.Controls.Add(Me.chkselectall)
        '
        'chkselectall
        '
        Me.chkselectall.Location = New System.Drawing.Point(8, 6)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(150, 22)
        Me.chkselectall.TabIndex = 0
        Me.chkselectall.Text = "Select All"
        '
        'chkgrnno
        '
        Me.chkgrnno.Location = New System.Drawing.Point(8, 32)
        Me.chkgrnno.Name = "chkgrnno"
        Me.chkgrnno.Size = New System.Drawing.Size(120, 22)
        Me.chkgrnno.TabIndex = 1
        Me.chkgrnno.Text = "GRN No"
        '
        'chkgrndate
        '
        Me.chkgrndate.Location = New System.Drawing.Point(133, 32)
        Me.chkgrndate.Name = "chkgrndate"
        Me.chkgrndate.Size = New System.Drawing.Size(120, 22)
        Me.chkgrndate.TabIndex = 2
        Me.chkgrndate.Text = "GRN Date"
        '
        'chkbillno
        '
        Me.chkbillno.Location = New System.Drawing.Point(8, 56)
        Me.chkbillno.Name = "chkbillno"
        Me.chkbillno.Size = New System.Drawing.Size(120, 22)
        Me.chkbillno.TabIndex = 3
        Me.chkbillno.Text = "Bill No"
        '
        'chkbilldt
        '
        Me.chkbilldt.Location = New System.Drawing.Point(133, 56)
        Me.chkbilldt.Name = "chkbilldt"
        Me.chkbilldt.Size = New System.Drawing.Size(120, 22)
        Me.chkbilldt.TabIndex = 4
        Me.chkbilldt.Text = "Bill Date"
        '
        'Chkminno
        '
        Me.Chkminno.Location = New System.Drawing.Point(8, 80)
        Me.Chkminno.Name = "Chkminno"
        Me.Chkminno.Size = New System.Drawing.Size(120, 22)
        Me.Chkminno.TabIndex = 5
        Me.Chkminno.Text = "MIN No"
        '
        'Chkmindt
        '
        Me.Chkmindt.Location = New System.Drawing.Point(133, 80)
        Me.Chkmindt.Name = "Chkmindt"
        Me.Chkmindt.Size = New System.Drawing.Size(120, 22)
        Me.Chkmindt.TabIndex = 6
        Me.Chkmindt.Text = "MIN Date"
        '
        'ChkIcNo
        '
        Me.ChkIcNo.Location = New System.Drawing.Point(8, 104)
        Me.ChkIcNo.Name = "ChkIcNo"
        Me.ChkIcNo.Size = New System.Drawing.Size(120, 22)
        Me.ChkIcNo.TabIndex = 7
        Me.ChkIcNo.Text = "IC No"
        '
        'chkPreparedBy
        '
        Me.chkPreparedBy.Location = New System.Drawing.Point(133, 104)
        Me.chkPreparedBy.Name = "chkPreparedBy"
        Me.chkPreparedBy.Size = New System.Drawing.Size(120, 22)
        Me.chkPreparedBy.TabIndex = 8
        Me.chkPreparedBy.Text = "Prepared By"
        '
        'chksuppliername
        '
        Me.chksuppliername.Location = New System.Drawing.Point(8, 128)
        Me.chksuppliername.Name = "chksuppliername"
        Me.chksuppliername.Size = New System.Drawing.Size(120, 22)
        Me.chksuppliername.TabIndex = 9
        Me.chksuppliername.Text = "Supplier Name"
        '
        'chkitemname
        '
        Me.chkitemname.Location = New System.Drawing.Point(133, 128)
        Me.chkitemname.Name = "chkitemname"
        Me.chkitemname.Size = New System.Drawing.Size(120, 22)
        Me.chkitemname.TabIndex = 10
        Me.chkitemname.Text = "Item Name"
        '
        'chkunit
        '
        Me.chkunit.Location = New System.Drawing.Point(8, 152)
        Me.chkunit.Name = "chkunit"
        Me.chkunit.Size = New System.Drawing.Size(120, 22)
        Me.chkunit.TabIndex = 11
        Me.chkunit.Text = "Unit"
        '
        'chkqty
        '
        Me.chkqty.Location = New System.Drawing.Point(133, 152)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(120, 22)
        Me.chkqty.TabIndex = 12
        Me.chkqty.Text = "Quantity"
        '
        'ChkApqty
        '
        Me.ChkApqty.Location = New System.Drawing.Point(8, 176)
        Me.ChkApqty.Name = "ChkApqty"
        Me.ChkApqty.Size = New System.Drawing.Size(120, 22)
        Me.ChkApqty.TabIndex = 13
        Me.ChkApqty.Text = "Approved Qty"
        '
        'chkrate
        '
        Me.chkrate.Location = New System.Drawing.Point(133, 176)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(120, 22)
        Me.chkrate.TabIndex = 14
        Me.chkrate.Text = "Rate"
        '
        'chkamount
        '
        Me.chkamount.Location = New System.Drawing.Point(8, 200)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(120, 22)
        Me.chkamount.TabIndex = 15
        Me.chkamount.Text = "Amount"
        '
        'chknewrate
        '
        Me.chknewrate.Location = New System.Drawing.Point(133, 200)
        Me.chknewrate.Name = "chknewrate"
        Me.chknewrate.Size = New System.Drawing.Size(120, 22)
        Me.chknewrate.TabIndex = 16
        Me.chknewrate.Text = "New Rate"
        '
        'chknewamount
        '
        Me.chknewamount.Location = New System.Drawing.Point(8, 224)
        Me.chknewamount.Name = "chknewamount"
        Me.chknewamount.Size = New System.Drawing.Size(120, 22)
        Me.chknewamount.TabIndex = 17
        Me.chknewamount.Text = "New Amount"
        '
        'chkntamount
        '
        Me.chkntamount.Location = New System.Drawing.Point(133, 224)
        Me.chkntamount.Name = "chkntamount"
        Me.chkntamount.Size = New System.Drawing.Size(120, 22)
        Me.chkntamount.TabIndex = 18
        Me.chkntamount.Text = "Net Amount"
        '
        'chkregcol
        '
        Me.chkregcol.Location = New System.Drawing.Point(8, 248)
        Me.chkregcol.Name = "chkregcol"
        Me.chkregcol.Size = New System.Drawing.Size(120, 22)
        Me.chkregcol.TabIndex = 19
        Me.chkregcol.Text = "Reg. Col"
        '
        'ChkExpns
        '
        Me.ChkExpns.Location = New System.Drawing.Point(133, 248)
        Me.ChkExpns.Name = "ChkExpns"
        Me.ChkExpns.Size = New System.Drawing.Size(120, 22)
        Me.ChkExpns.TabIndex = 20
        Me.ChkExpns.Text = "Expenses"
        '
        'Clb
        '
        Me.Clb.Location = New System.Drawing.Point(258, 6)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(140, 170)
        Me.Clb.TabIndex = 21
        Me.Clb.CheckOnClick = True
        '
        'Clb1
        '
        Me.Clb1.Location = New System.Drawing.Point(258, 182)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(140, 172)
        Me.Clb1.TabIndex = 22
        Me.Clb1.CheckOnClick = True
        '
        'rbRateCompare
        '
        Me.rbRateCompare.Location = New System.Drawing.Point(20, 15)
        Me.rbRateCompare.Name = "rbRateCompare"
        Me.rbRateCompare.Size = New System.Drawing.Size(250, 24)
        Me.rbRateCompare.TabIndex = 0
        Me.rbRateCompare.Text = "Rate Comparison"
        '
        'chkparty
        '
        Me.chkparty.Location = New System.Drawing.Point(20, 50)
        Me.chkparty.Name = "chkparty"
        Me.chkparty.Size = New System.Drawing.Size(120, 22)
        Me.chkparty.TabIndex = 1
        Me.chkparty.Text = "Party"
        '
        'Gridtxtparty
        '
        Me.Gridtxtparty.Location = New System.Drawing.Point(150, 50)
        Me.Gridtxtparty.Name = "Gridtxtparty"
        Me.Gridtxtparty.Size = New System.Drawing.Size(300, 23)
        Me.Gridtxtparty.TabIndex = 2
        Me.Gridtxtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtparty.TxtBkCo = System.Drawing.Color.White
        Me.Gridtxtparty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkitem
        '
        Me.chkitem.Location = New System.Drawing.Point(20, 85)
        Me.chkitem.Name = "chkitem"
        Me.chkitem.Size = New System.Drawing.Size(120, 22)
        Me.chkitem.TabIndex = 3
        Me.chkitem.Text = "Item"
        '
        'Gridtxtitem
        '
        Me.Gridtxtitem.Location = New System.Drawing.Point(150, 85)
        Me.Gridtxtitem.Name = "Gridtxtitem"
        Me.Gridtxtitem.Size = New System.Drawing.Size(300, 23)
        Me.Gridtxtitem.TabIndex = 4
        Me.Gridtxtitem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtitem.TxtBkCo = System.Drawing.Color.White
        Me.Gridtxtitem.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Chkindent
        '
        Me.Chkindent.Location = New System.Drawing.Point(20, 15)
        Me.Chkindent.Name = "Chkindent"
        Me.Chkindent.Size = New System.Drawing.Size(120, 22)
        Me.Chkindent.TabIndex = 0
        Me.Chkindent.Text = "Indent No"
        '
        'gridtxtIndNo
        '
        Me.gridtxtIndNo.Location = New System.Drawing.Point(150, 15)
        Me.gridtxtIndNo.Name = "gridtxtIndNo"
        Me.gridtxtIndNo.Size = New System.Drawing.Size(200, 23)
        Me.gridtxtIndNo.TabIndex = 1
        Me.gridtxtIndNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtIndNo.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtIndNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(5, 436)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(690, 40)
        Me.Panel4.TabIndex = 2
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.LblRight)
        Me.Panel4.Controls.Add(Me.ItmSZ)
        Me.Panel4.Controls.Add(Me.SupSZ)
        Me.Panel4.Controls.Add(Me.ComboBox1)
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        '
        'lblfrom
        '
        Me.lblfrom.Location = New System.Drawing.Point(8, 10)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(40, 20)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Location = New System.Drawing.Point(50, 8)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(110, 22)
        Me.dtpickerfrom.TabIndex = 1
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerfrom.CustomFormat = "dd/MM/yyyy"
        '
        'lblto
        '
        Me.lblto.Location = New System.Drawing.Point(170, 10)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 20)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpickerto
        '
        Me.dtpickerto.Location = New System.Drawing.Point(198, 8)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(110, 22)
        Me.dtpickerto.TabIndex = 3
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerto.CustomFormat = "dd/MM/yyyy"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(320, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(80, 22)
        Me.ComboBox1.TabIndex = 4
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        '
        'SupSZ
        '
        Me.SupSZ.Location = New System.Drawing.Point(410, 8)
        Me.SupSZ.Name = "SupSZ"
        Me.SupSZ.Size = New System.Drawing.Size(40, 22)
        Me.SupSZ.TabIndex = 5
        '
        'ItmSZ
        '
        Me.ItmSZ.Location = New System.Drawing.Point(455, 8)
        Me.ItmSZ.Name = "ItmSZ"
        Me.ItmSZ.Size = New System.Drawing.Size(40, 22)
        Me.ItmSZ.TabIndex = 6
        '
        'LblRight
        '
        Me.LblRight.Location = New System.Drawing.Point(505, 10)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(80, 20)
        Me.LblRight.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(5, 480)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(690, 42)
        Me.Panel5.TabIndex = 3
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(470, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(100, 30)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "&Print"
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(580, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(100, 30)
        Me.btnexit1.TabIndex = 1
        Me.btnexit1.Text = "E&xit"
        '
        'Frm_GRNReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 527)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_GRNReport"
        Me.Text = "GRN Report"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
