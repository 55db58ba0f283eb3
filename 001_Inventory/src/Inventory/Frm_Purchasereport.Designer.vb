Namespace Inventory
Partial Class Frm_Purchasereport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnshow = New System.Windows.Forms.Button
        Me.chkpartynm = New System.Windows.Forms.CheckBox
        Me.chkitmnm = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rdbtnitemwise = New System.Windows.Forms.RadioButton
        Me.rdbtnheadwise = New System.Windows.Forms.RadioButton
        Me.chksummary = New System.Windows.Forms.CheckBox
        Me.rdbtnmonthdetail = New System.Windows.Forms.RadioButton
        Me.rdbtnmonthsumm = New System.Windows.Forms.RadioButton
        Me.rdbtndtwise = New System.Windows.Forms.RadioButton
        Me.rdbtnparty = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.btnexit = New System.Windows.Forms.Button
        Me.chkacchead = New System.Windows.Forms.CheckBox
        Me.chkrate = New System.Windows.Forms.CheckBox
        Me.chkqty = New System.Windows.Forms.CheckBox
        Me.chkitemdesc = New System.Windows.Forms.CheckBox
        Me.chkitemname = New System.Windows.Forms.CheckBox
        Me.chkpartyname = New System.Windows.Forms.CheckBox
        Me.chkgst = New System.Windows.Forms.CheckBox
        Me.chkbilldt = New System.Windows.Forms.CheckBox
        Me.chkselectall = New System.Windows.Forms.CheckBox
        Me.chkamount = New System.Windows.Forms.CheckBox
        Me.chkntamount = New System.Windows.Forms.CheckBox
        Me.chkremarks = New System.Windows.Forms.CheckBox
        Me.chkchallno = New System.Windows.Forms.CheckBox
        Me.chkbillno = New System.Windows.Forms.CheckBox
        Me.chkaccounthead = New System.Windows.Forms.CheckBox
        Me.chkregcol = New System.Windows.Forms.CheckBox
        Me.Clb = New System.Windows.Forms.CheckedListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkbook = New System.Windows.Forms.CheckBox
        Me.Clb1 = New System.Windows.Forms.CheckedListBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.rbdtnprintguj = New System.Windows.Forms.RadioButton
        Me.rbdtnprinteng = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkitemgrp = New System.Windows.Forms.CheckBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.gridpartynm = New gridtxt1
        Me.griditemnm = New gridtxt1
        Me.gridacchead = New gridtxt1
        Me.griditemgroup = New gridtxt1
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnshow
        '
        Me.btnshow.Location = New System.Drawing.Point(19, 5)
        Me.btnshow.Name = "btnshow"
        Me.btnshow.Size = New System.Drawing.Size(75, 25)
        Me.btnshow.TabIndex = 22
        Me.btnshow.Text = "S H O W"
        Me.btnshow.UseVisualStyleBackColor = True
        '
        'chkpartynm
        '
        Me.chkpartynm.Location = New System.Drawing.Point(117, 9)
        Me.chkpartynm.Name = "chkpartynm"
        Me.chkpartynm.Size = New System.Drawing.Size(117, 20)
        Me.chkpartynm.TabIndex = 0
        Me.chkpartynm.Text = "Party Name"
        Me.chkpartynm.UseVisualStyleBackColor = True
        '
        'chkitmnm
        '
        Me.chkitmnm.Location = New System.Drawing.Point(117, 33)
        Me.chkitmnm.Name = "chkitmnm"
        Me.chkitmnm.Size = New System.Drawing.Size(117, 20)
        Me.chkitmnm.TabIndex = 1
        Me.chkitmnm.Text = "Item Name"
        Me.chkitmnm.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rdbtnitemwise)
        Me.Panel2.Controls.Add(Me.rdbtnheadwise)
        Me.Panel2.Controls.Add(Me.chksummary)
        Me.Panel2.Controls.Add(Me.rdbtnmonthdetail)
        Me.Panel2.Controls.Add(Me.rdbtnmonthsumm)
        Me.Panel2.Controls.Add(Me.rdbtndtwise)
        Me.Panel2.Controls.Add(Me.rdbtnparty)
        Me.Panel2.Location = New System.Drawing.Point(421, 107)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(187, 288)
        Me.Panel2.TabIndex = 44
        '
        'rdbtnitemwise
        '
        Me.rdbtnitemwise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtnitemwise.Location = New System.Drawing.Point(8, 147)
        Me.rdbtnitemwise.Name = "rdbtnitemwise"
        Me.rdbtnitemwise.Size = New System.Drawing.Size(176, 20)
        Me.rdbtnitemwise.TabIndex = 30
        Me.rdbtnitemwise.TabStop = True
        Me.rdbtnitemwise.Text = "Item Name Wise"
        Me.rdbtnitemwise.UseVisualStyleBackColor = True
        '
        'rdbtnheadwise
        '
        Me.rdbtnheadwise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtnheadwise.Location = New System.Drawing.Point(8, 123)
        Me.rdbtnheadwise.Name = "rdbtnheadwise"
        Me.rdbtnheadwise.Size = New System.Drawing.Size(176, 20)
        Me.rdbtnheadwise.TabIndex = 29
        Me.rdbtnheadwise.TabStop = True
        Me.rdbtnheadwise.Text = "Acc.Head Wise"
        Me.rdbtnheadwise.UseVisualStyleBackColor = True
        '
        'chksummary
        '
        Me.chksummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chksummary.Location = New System.Drawing.Point(4, 2)
        Me.chksummary.Name = "chksummary"
        Me.chksummary.Size = New System.Drawing.Size(108, 20)
        Me.chksummary.TabIndex = 28
        Me.chksummary.Text = "Summary"
        Me.chksummary.UseVisualStyleBackColor = True
        '
        'rdbtnmonthdetail
        '
        Me.rdbtnmonthdetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtnmonthdetail.Location = New System.Drawing.Point(8, 99)
        Me.rdbtnmonthdetail.Name = "rdbtnmonthdetail"
        Me.rdbtnmonthdetail.Size = New System.Drawing.Size(176, 20)
        Me.rdbtnmonthdetail.TabIndex = 3
        Me.rdbtnmonthdetail.TabStop = True
        Me.rdbtnmonthdetail.Text = "Monthwise Detail"
        Me.rdbtnmonthdetail.UseVisualStyleBackColor = True
        '
        'rdbtnmonthsumm
        '
        Me.rdbtnmonthsumm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtnmonthsumm.Location = New System.Drawing.Point(8, 75)
        Me.rdbtnmonthsumm.Name = "rdbtnmonthsumm"
        Me.rdbtnmonthsumm.Size = New System.Drawing.Size(176, 20)
        Me.rdbtnmonthsumm.TabIndex = 2
        Me.rdbtnmonthsumm.TabStop = True
        Me.rdbtnmonthsumm.Text = "MonthWise Summary"
        Me.rdbtnmonthsumm.UseVisualStyleBackColor = True
        '
        'rdbtndtwise
        '
        Me.rdbtndtwise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtndtwise.Location = New System.Drawing.Point(8, 51)
        Me.rdbtndtwise.Name = "rdbtndtwise"
        Me.rdbtndtwise.Size = New System.Drawing.Size(176, 20)
        Me.rdbtndtwise.TabIndex = 1
        Me.rdbtndtwise.TabStop = True
        Me.rdbtndtwise.Text = "Date Wise"
        Me.rdbtndtwise.UseVisualStyleBackColor = True
        '
        'rdbtnparty
        '
        Me.rdbtnparty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbtnparty.Location = New System.Drawing.Point(8, 27)
        Me.rdbtnparty.Name = "rdbtnparty"
        Me.rdbtnparty.Size = New System.Drawing.Size(176, 20)
        Me.rdbtnparty.TabIndex = 0
        Me.rdbtnparty.TabStop = True
        Me.rdbtnparty.Text = "Party Wise"
        Me.rdbtnparty.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.dtpickerfrom)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(121, 401)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(277, 37)
        Me.Panel3.TabIndex = 45
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(176, 7)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(54, 7)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(150, 12)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 20)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(7, 12)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(49, 20)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(104, 5)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(75, 25)
        Me.btnexit.TabIndex = 47
        Me.btnexit.Text = "E X I T"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'chkacchead
        '
        Me.chkacchead.Location = New System.Drawing.Point(117, 57)
        Me.chkacchead.Name = "chkacchead"
        Me.chkacchead.Size = New System.Drawing.Size(117, 20)
        Me.chkacchead.TabIndex = 2
        Me.chkacchead.Text = "Account Head"
        Me.chkacchead.UseVisualStyleBackColor = True
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(11, 195)
        Me.chkrate.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(108, 20)
        Me.chkrate.TabIndex = 29
        Me.chkrate.Text = "Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'chkqty
        '
        Me.chkqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkqty.Location = New System.Drawing.Point(11, 171)
        Me.chkqty.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(108, 20)
        Me.chkqty.TabIndex = 30
        Me.chkqty.Text = "Qty."
        Me.chkqty.UseVisualStyleBackColor = True
        '
        'chkitemdesc
        '
        Me.chkitemdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemdesc.Location = New System.Drawing.Point(11, 147)
        Me.chkitemdesc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkitemdesc.Name = "chkitemdesc"
        Me.chkitemdesc.Size = New System.Drawing.Size(108, 20)
        Me.chkitemdesc.TabIndex = 31
        Me.chkitemdesc.Text = "Item Cate."
        Me.chkitemdesc.UseVisualStyleBackColor = True
        '
        'chkitemname
        '
        Me.chkitemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemname.Location = New System.Drawing.Point(11, 123)
        Me.chkitemname.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkitemname.Name = "chkitemname"
        Me.chkitemname.Size = New System.Drawing.Size(108, 20)
        Me.chkitemname.TabIndex = 32
        Me.chkitemname.Text = "Item Name"
        Me.chkitemname.UseVisualStyleBackColor = True
        '
        'chkpartyname
        '
        Me.chkpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartyname.Location = New System.Drawing.Point(11, 99)
        Me.chkpartyname.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkpartyname.Name = "chkpartyname"
        Me.chkpartyname.Size = New System.Drawing.Size(108, 20)
        Me.chkpartyname.TabIndex = 33
        Me.chkpartyname.Text = "Party Name"
        Me.chkpartyname.UseVisualStyleBackColor = True
        '
        'chkgst
        '
        Me.chkgst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkgst.Location = New System.Drawing.Point(11, 75)
        Me.chkgst.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkgst.Name = "chkgst"
        Me.chkgst.Size = New System.Drawing.Size(108, 20)
        Me.chkgst.TabIndex = 34
        Me.chkgst.Text = "GST"
        Me.chkgst.UseVisualStyleBackColor = True
        '
        'chkbilldt
        '
        Me.chkbilldt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbilldt.Location = New System.Drawing.Point(11, 51)
        Me.chkbilldt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkbilldt.Name = "chkbilldt"
        Me.chkbilldt.Size = New System.Drawing.Size(108, 20)
        Me.chkbilldt.TabIndex = 35
        Me.chkbilldt.Text = "Bill Date"
        Me.chkbilldt.UseVisualStyleBackColor = True
        '
        'chkselectall
        '
        Me.chkselectall.Location = New System.Drawing.Point(2, 2)
        Me.chkselectall.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(108, 20)
        Me.chkselectall.TabIndex = 27
        Me.chkselectall.Text = "Select All"
        Me.chkselectall.UseVisualStyleBackColor = True
        '
        'chkamount
        '
        Me.chkamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamount.Location = New System.Drawing.Point(11, 219)
        Me.chkamount.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(108, 20)
        Me.chkamount.TabIndex = 42
        Me.chkamount.Text = "Amount"
        Me.chkamount.UseVisualStyleBackColor = True
        '
        'chkntamount
        '
        Me.chkntamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkntamount.Location = New System.Drawing.Point(11, 243)
        Me.chkntamount.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkntamount.Name = "chkntamount"
        Me.chkntamount.Size = New System.Drawing.Size(108, 20)
        Me.chkntamount.TabIndex = 41
        Me.chkntamount.Text = "Net Amount"
        Me.chkntamount.UseVisualStyleBackColor = True
        '
        'chkremarks
        '
        Me.chkremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkremarks.Location = New System.Drawing.Point(11, 267)
        Me.chkremarks.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkremarks.Name = "chkremarks"
        Me.chkremarks.Size = New System.Drawing.Size(108, 20)
        Me.chkremarks.TabIndex = 40
        Me.chkremarks.Text = "Remarks"
        Me.chkremarks.UseVisualStyleBackColor = True
        '
        'chkchallno
        '
        Me.chkchallno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchallno.Location = New System.Drawing.Point(123, 27)
        Me.chkchallno.Name = "chkchallno"
        Me.chkchallno.Size = New System.Drawing.Size(127, 20)
        Me.chkchallno.TabIndex = 39
        Me.chkchallno.Text = "Challan No."
        Me.chkchallno.UseVisualStyleBackColor = True
        '
        'chkbillno
        '
        Me.chkbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbillno.Location = New System.Drawing.Point(11, 27)
        Me.chkbillno.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkbillno.Name = "chkbillno"
        Me.chkbillno.Size = New System.Drawing.Size(108, 20)
        Me.chkbillno.TabIndex = 36
        Me.chkbillno.Text = "Bill No."
        Me.chkbillno.UseVisualStyleBackColor = True
        '
        'chkaccounthead
        '
        Me.chkaccounthead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkaccounthead.Location = New System.Drawing.Point(123, 51)
        Me.chkaccounthead.Name = "chkaccounthead"
        Me.chkaccounthead.Size = New System.Drawing.Size(127, 20)
        Me.chkaccounthead.TabIndex = 43
        Me.chkaccounthead.Text = "Account Head"
        Me.chkaccounthead.UseVisualStyleBackColor = True
        '
        'chkregcol
        '
        Me.chkregcol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkregcol.Location = New System.Drawing.Point(265, 51)
        Me.chkregcol.Name = "chkregcol"
        Me.chkregcol.Size = New System.Drawing.Size(108, 20)
        Me.chkregcol.TabIndex = 46
        Me.chkregcol.Text = "RegCol"
        Me.chkregcol.UseVisualStyleBackColor = True
        '
        'Clb
        '
        Me.Clb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb.FormattingEnabled = True
        Me.Clb.Location = New System.Drawing.Point(265, 75)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(140, 135)
        Me.Clb.TabIndex = 47
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkbook)
        Me.Panel1.Controls.Add(Me.Clb1)
        Me.Panel1.Controls.Add(Me.Clb)
        Me.Panel1.Controls.Add(Me.chkregcol)
        Me.Panel1.Controls.Add(Me.chkaccounthead)
        Me.Panel1.Controls.Add(Me.chkbillno)
        Me.Panel1.Controls.Add(Me.chkchallno)
        Me.Panel1.Controls.Add(Me.chkremarks)
        Me.Panel1.Controls.Add(Me.chkntamount)
        Me.Panel1.Controls.Add(Me.chkamount)
        Me.Panel1.Controls.Add(Me.chkselectall)
        Me.Panel1.Controls.Add(Me.chkbilldt)
        Me.Panel1.Controls.Add(Me.chkgst)
        Me.Panel1.Controls.Add(Me.chkpartyname)
        Me.Panel1.Controls.Add(Me.chkitemname)
        Me.Panel1.Controls.Add(Me.chkitemdesc)
        Me.Panel1.Controls.Add(Me.chkqty)
        Me.Panel1.Controls.Add(Me.chkrate)
        Me.Panel1.Location = New System.Drawing.Point(5, 107)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(411, 288)
        Me.Panel1.TabIndex = 43
        '
        'chkbook
        '
        Me.chkbook.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbook.Location = New System.Drawing.Point(265, 27)
        Me.chkbook.Name = "chkbook"
        Me.chkbook.Size = New System.Drawing.Size(127, 20)
        Me.chkbook.TabIndex = 49
        Me.chkbook.Tag = ChrW(127)
        Me.chkbook.Text = "Book"
        Me.chkbook.UseVisualStyleBackColor = True
        '
        'Clb1
        '
        Me.Clb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb1.FormattingEnabled = True
        Me.Clb1.Location = New System.Drawing.Point(123, 75)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(140, 135)
        Me.Clb1.TabIndex = 48
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.gridpartynm)
        Me.Panel4.Controls.Add(Me.ComboBox1)
        Me.Panel4.Controls.Add(Me.rbdtnprintguj)
        Me.Panel4.Controls.Add(Me.rbdtnprinteng)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.chkpartynm)
        Me.Panel4.Controls.Add(Me.chkitmnm)
        Me.Panel4.Controls.Add(Me.chkacchead)
        Me.Panel4.Controls.Add(Me.chkitemgrp)
        Me.Panel4.Controls.Add(Me.griditemnm)
        Me.Panel4.Controls.Add(Me.gridacchead)
        Me.Panel4.Controls.Add(Me.griditemgroup)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Location = New System.Drawing.Point(5, 30)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(616, 445)
        Me.Panel4.TabIndex = 50
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(13, 410)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(101, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'rbdtnprintguj
        '
        Me.rbdtnprintguj.Location = New System.Drawing.Point(535, 41)
        Me.rbdtnprintguj.Name = "rbdtnprintguj"
        Me.rbdtnprintguj.Size = New System.Drawing.Size(71, 20)
        Me.rbdtnprintguj.TabIndex = 9
        Me.rbdtnprintguj.TabStop = True
        Me.rbdtnprintguj.Text = "Print (Guj)"
        Me.rbdtnprintguj.UseVisualStyleBackColor = True
        Me.rbdtnprintguj.Visible = False
        '
        'rbdtnprinteng
        '
        Me.rbdtnprinteng.Location = New System.Drawing.Point(535, 14)
        Me.rbdtnprinteng.Name = "rbdtnprinteng"
        Me.rbdtnprinteng.Size = New System.Drawing.Size(74, 20)
        Me.rbdtnprinteng.TabIndex = 8
        Me.rbdtnprinteng.TabStop = True
        Me.rbdtnprinteng.Text = "Print (Eng)"
        Me.rbdtnprinteng.UseVisualStyleBackColor = True
        Me.rbdtnprinteng.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit)
        Me.Panel5.Controls.Add(Me.btnshow)
        Me.Panel5.Location = New System.Drawing.Point(404, 401)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 50
        '
        'chkitemgrp
        '
        Me.chkitemgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemgrp.Location = New System.Drawing.Point(117, 82)
        Me.chkitemgrp.Name = "chkitemgrp"
        Me.chkitemgrp.Size = New System.Drawing.Size(117, 20)
        Me.chkitemgrp.TabIndex = 3
        Me.chkitemgrp.Text = "Item Group"
        Me.chkitemgrp.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(678, 28)
        Me.lbltitle.TabIndex = 567
        Me.lbltitle.Text = "P U R C H A S E   R E P O R T"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridpartynm
        '
        Me.gridpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpartynm.CheckValue = False
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Location = New System.Drawing.Point(240, 6)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(258, 20)
        Me.gridpartynm.TabIndex = 4
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'griditemnm
        '
        Me.griditemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.griditemnm.CheckValue = False
        Me.griditemnm.DbQuery = Nothing
        Me.griditemnm.Location = New System.Drawing.Point(240, 31)
        Me.griditemnm.Name = "griditemnm"
        Me.griditemnm.Size = New System.Drawing.Size(258, 20)
        Me.griditemnm.TabIndex = 5
        Me.griditemnm.TabNm = Nothing
        Me.griditemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griditemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridacchead
        '
        Me.gridacchead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridacchead.CheckValue = False
        Me.gridacchead.DbQuery = Nothing
        Me.gridacchead.Location = New System.Drawing.Point(240, 56)
        Me.gridacchead.Name = "gridacchead"
        Me.gridacchead.Size = New System.Drawing.Size(258, 20)
        Me.gridacchead.TabIndex = 6
        Me.gridacchead.TabNm = Nothing
        Me.gridacchead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridacchead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'griditemgroup
        '
        Me.griditemgroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.griditemgroup.CheckValue = False
        Me.griditemgroup.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = Mst" & _
            "Grp.CdGrp where  MstGrp.GrpNme  = 'SALES BOOK' "
        Me.griditemgroup.Enabled = False
        Me.griditemgroup.Location = New System.Drawing.Point(242, 82)
        Me.griditemgroup.Margin = New System.Windows.Forms.Padding(5)
        Me.griditemgroup.Name = "griditemgroup"
        Me.griditemgroup.Size = New System.Drawing.Size(258, 20)
        Me.griditemgroup.TabIndex = 7
        Me.griditemgroup.TabNm = "MstLedger"
        Me.griditemgroup.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griditemgroup.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_Purchasereport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 480)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "Frm_Purchasereport"
        Me.Text = "Purchase Report"
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
