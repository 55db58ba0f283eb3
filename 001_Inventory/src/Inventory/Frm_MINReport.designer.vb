Namespace Inventory
Partial Class Frm_MINReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbtype = New System.Windows.Forms.ComboBox
        Me.chktype = New System.Windows.Forms.CheckBox
        Me.ItmSZ = New System.Windows.Forms.TextBox
        Me.SupSZ = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdbtnitemwise = New System.Windows.Forms.RadioButton
        Me.chksummary = New System.Windows.Forms.CheckBox
        Me.rdbtnmonthdetail = New System.Windows.Forms.RadioButton
        Me.rdbtnmonthsumm = New System.Windows.Forms.RadioButton
        Me.rdbtndtwise = New System.Windows.Forms.RadioButton
        Me.rdbtnsupplier = New System.Windows.Forms.RadioButton
        Me.chk0RecdQtyRemove = New System.Windows.Forms.CheckBox
        Me.chkitemnm = New System.Windows.Forms.CheckBox
        Me.chksuppliernm = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ChkAppQty = New System.Windows.Forms.CheckBox
        Me.chkminudt = New System.Windows.Forms.CheckBox
        Me.chkuserDt = New System.Windows.Forms.CheckBox
        Me.chkpodate = New System.Windows.Forms.CheckBox
        Me.chkpono = New System.Windows.Forms.CheckBox
        Me.chkminno = New System.Windows.Forms.CheckBox
        Me.chkmindate = New System.Windows.Forms.CheckBox
        Me.chkbillno = New System.Windows.Forms.CheckBox
        Me.chkchallno = New System.Windows.Forms.CheckBox
        Me.chkUnit = New System.Windows.Forms.CheckBox
        Me.chkselectall = New System.Windows.Forms.CheckBox
        Me.chkbilldt = New System.Windows.Forms.CheckBox
        Me.chkitemname = New System.Windows.Forms.CheckBox
        Me.chkntamount = New System.Windows.Forms.CheckBox
        Me.chkRecievedBy = New System.Windows.Forms.CheckBox
        Me.chkregcol = New System.Windows.Forms.CheckBox
        Me.Clb1 = New System.Windows.Forms.CheckedListBox
        Me.Clb = New System.Windows.Forms.CheckedListBox
        Me.chkchallandate = New System.Windows.Forms.CheckBox
        Me.chkgeno = New System.Windows.Forms.CheckBox
        Me.chkgedate = New System.Windows.Forms.CheckBox
        Me.chksuppliername = New System.Windows.Forms.CheckBox
        Me.chkqty = New System.Windows.Forms.CheckBox
        Me.chkrate = New System.Windows.Forms.CheckBox
        Me.chkamount = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.rbMinRegItGroup = New System.Windows.Forms.RadioButton
        Me.chkRemove0recdqty = New System.Windows.Forms.CheckBox
        Me.rbminreg1 = New System.Windows.Forms.RadioButton
        Me.rbminregitem1 = New System.Windows.Forms.RadioButton
        Me.rbminregparty1 = New System.Windows.Forms.RadioButton
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.LblRight = New System.Windows.Forms.Label
        Me.gridtxtitemnm = New Inventory.gridtxt1
        Me.gridtxtpartynm = New Inventory.gridtxt1
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbtype
        '
        Me.cmbtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbtype.FormattingEnabled = True
        Me.cmbtype.Items.AddRange(New Object() {"Purchase Order", "GatePass Return", "Direct"})
        Me.cmbtype.Location = New System.Drawing.Point(117, 5)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(178, 24)
        Me.cmbtype.TabIndex = 120
        '
        'chktype
        '
        Me.chktype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktype.Location = New System.Drawing.Point(6, 5)
        Me.chktype.Name = "chktype"
        Me.chktype.Size = New System.Drawing.Size(110, 21)
        Me.chktype.TabIndex = 119
        Me.chktype.Text = "Type"
        Me.chktype.UseVisualStyleBackColor = True
        '
        'ItmSZ
        '
        Me.ItmSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItmSZ.Location = New System.Drawing.Point(415, 58)
        Me.ItmSZ.MaxLength = 2
        Me.ItmSZ.Name = "ItmSZ"
        Me.ItmSZ.Size = New System.Drawing.Size(35, 20)
        Me.ItmSZ.TabIndex = 118
        '
        'SupSZ
        '
        Me.SupSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SupSZ.Location = New System.Drawing.Point(415, 32)
        Me.SupSZ.MaxLength = 2
        Me.SupSZ.Name = "SupSZ"
        Me.SupSZ.Size = New System.Drawing.Size(35, 20)
        Me.SupSZ.TabIndex = 117
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(67, 387)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 116
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rdbtnitemwise)
        Me.Panel3.Controls.Add(Me.chksummary)
        Me.Panel3.Controls.Add(Me.rdbtnmonthdetail)
        Me.Panel3.Controls.Add(Me.rdbtnmonthsumm)
        Me.Panel3.Controls.Add(Me.rdbtndtwise)
        Me.Panel3.Controls.Add(Me.rdbtnsupplier)
        Me.Panel3.Location = New System.Drawing.Point(501, 89)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(177, 229)
        Me.Panel3.TabIndex = 110
        Me.Panel3.Visible = False
        '
        'rdbtnitemwise
        '
        Me.rdbtnitemwise.Location = New System.Drawing.Point(19, 105)
        Me.rdbtnitemwise.Name = "rdbtnitemwise"
        Me.rdbtnitemwise.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnitemwise.TabIndex = 30
        Me.rdbtnitemwise.TabStop = True
        Me.rdbtnitemwise.Text = "Item Name Wise"
        Me.rdbtnitemwise.UseVisualStyleBackColor = True
        '
        'chksummary
        '
        Me.chksummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksummary.Location = New System.Drawing.Point(4, 3)
        Me.chksummary.Name = "chksummary"
        Me.chksummary.Size = New System.Drawing.Size(100, 21)
        Me.chksummary.TabIndex = 28
        Me.chksummary.Text = "Summary"
        Me.chksummary.UseVisualStyleBackColor = True
        '
        'rdbtnmonthdetail
        '
        Me.rdbtnmonthdetail.Location = New System.Drawing.Point(19, 84)
        Me.rdbtnmonthdetail.Name = "rdbtnmonthdetail"
        Me.rdbtnmonthdetail.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnmonthdetail.TabIndex = 3
        Me.rdbtnmonthdetail.TabStop = True
        Me.rdbtnmonthdetail.Text = "Monthwise Detail"
        Me.rdbtnmonthdetail.UseVisualStyleBackColor = True
        '
        'rdbtnmonthsumm
        '
        Me.rdbtnmonthsumm.Location = New System.Drawing.Point(19, 63)
        Me.rdbtnmonthsumm.Name = "rdbtnmonthsumm"
        Me.rdbtnmonthsumm.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnmonthsumm.TabIndex = 2
        Me.rdbtnmonthsumm.TabStop = True
        Me.rdbtnmonthsumm.Text = "MonthWise Summary"
        Me.rdbtnmonthsumm.UseVisualStyleBackColor = True
        '
        'rdbtndtwise
        '
        Me.rdbtndtwise.Location = New System.Drawing.Point(19, 42)
        Me.rdbtndtwise.Name = "rdbtndtwise"
        Me.rdbtndtwise.Size = New System.Drawing.Size(150, 21)
        Me.rdbtndtwise.TabIndex = 1
        Me.rdbtndtwise.TabStop = True
        Me.rdbtndtwise.Text = "Date Wise"
        Me.rdbtndtwise.UseVisualStyleBackColor = True
        '
        'rdbtnsupplier
        '
        Me.rdbtnsupplier.Location = New System.Drawing.Point(19, 21)
        Me.rdbtnsupplier.Name = "rdbtnsupplier"
        Me.rdbtnsupplier.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnsupplier.TabIndex = 0
        Me.rdbtnsupplier.TabStop = True
        Me.rdbtnsupplier.Text = "Supplier Wise"
        Me.rdbtnsupplier.UseVisualStyleBackColor = True
        '
        'chk0RecdQtyRemove
        '
        Me.chk0RecdQtyRemove.AutoSize = True
        Me.chk0RecdQtyRemove.Location = New System.Drawing.Point(501, 61)
        Me.chk0RecdQtyRemove.Name = "chk0RecdQtyRemove"
        Me.chk0RecdQtyRemove.Size = New System.Drawing.Size(116, 17)
        Me.chk0RecdQtyRemove.TabIndex = 122
        Me.chk0RecdQtyRemove.Text = "Ignore 0 Recd. Qty"
        Me.chk0RecdQtyRemove.UseVisualStyleBackColor = True
        '
        'chkitemnm
        '
        Me.chkitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemnm.Location = New System.Drawing.Point(6, 56)
        Me.chkitemnm.Name = "chkitemnm"
        Me.chkitemnm.Size = New System.Drawing.Size(110, 21)
        Me.chkitemnm.TabIndex = 105
        Me.chkitemnm.Text = "Item Name"
        Me.chkitemnm.UseVisualStyleBackColor = True
        '
        'chksuppliernm
        '
        Me.chksuppliernm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksuppliernm.Location = New System.Drawing.Point(6, 31)
        Me.chksuppliernm.Name = "chksuppliernm"
        Me.chksuppliernm.Size = New System.Drawing.Size(110, 21)
        Me.chksuppliernm.TabIndex = 103
        Me.chksuppliernm.Text = "Supplier Name"
        Me.chksuppliernm.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ChkAppQty)
        Me.Panel2.Controls.Add(Me.chkminudt)
        Me.Panel2.Controls.Add(Me.chkuserDt)
        Me.Panel2.Controls.Add(Me.chkpodate)
        Me.Panel2.Controls.Add(Me.chkpono)
        Me.Panel2.Controls.Add(Me.chkminno)
        Me.Panel2.Controls.Add(Me.chkmindate)
        Me.Panel2.Controls.Add(Me.chkbillno)
        Me.Panel2.Controls.Add(Me.chkchallno)
        Me.Panel2.Controls.Add(Me.chkUnit)
        Me.Panel2.Controls.Add(Me.chkselectall)
        Me.Panel2.Controls.Add(Me.chkbilldt)
        Me.Panel2.Controls.Add(Me.chkitemname)
        Me.Panel2.Controls.Add(Me.chkntamount)
        Me.Panel2.Controls.Add(Me.chkRecievedBy)
        Me.Panel2.Controls.Add(Me.chkregcol)
        Me.Panel2.Controls.Add(Me.Clb1)
        Me.Panel2.Controls.Add(Me.Clb)
        Me.Panel2.Controls.Add(Me.chkchallandate)
        Me.Panel2.Controls.Add(Me.chkgeno)
        Me.Panel2.Controls.Add(Me.chkgedate)
        Me.Panel2.Controls.Add(Me.chksuppliername)
        Me.Panel2.Controls.Add(Me.chkqty)
        Me.Panel2.Controls.Add(Me.chkrate)
        Me.Panel2.Controls.Add(Me.chkamount)
        Me.Panel2.Location = New System.Drawing.Point(6, 84)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(490, 229)
        Me.Panel2.TabIndex = 109
        '
        'ChkAppQty
        '
        Me.ChkAppQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAppQty.Location = New System.Drawing.Point(166, 5)
        Me.ChkAppQty.Name = "ChkAppQty"
        Me.ChkAppQty.Size = New System.Drawing.Size(150, 21)
        Me.ChkAppQty.TabIndex = 59
        Me.ChkAppQty.Text = "App Qty."
        Me.ChkAppQty.UseVisualStyleBackColor = True
        '
        'chkminudt
        '
        Me.chkminudt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkminudt.Location = New System.Drawing.Point(324, 73)
        Me.chkminudt.Name = "chkminudt"
        Me.chkminudt.Size = New System.Drawing.Size(150, 21)
        Me.chkminudt.TabIndex = 58
        Me.chkminudt.Text = "MIN Date/Time"
        Me.chkminudt.UseVisualStyleBackColor = True
        '
        'chkuserDt
        '
        Me.chkuserDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkuserDt.Location = New System.Drawing.Point(324, 4)
        Me.chkuserDt.Name = "chkuserDt"
        Me.chkuserDt.Size = New System.Drawing.Size(150, 21)
        Me.chkuserDt.TabIndex = 57
        Me.chkuserDt.Text = "PO User Date"
        Me.chkuserDt.UseVisualStyleBackColor = True
        '
        'chkpodate
        '
        Me.chkpodate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpodate.Location = New System.Drawing.Point(324, 39)
        Me.chkpodate.Name = "chkpodate"
        Me.chkpodate.Size = New System.Drawing.Size(150, 21)
        Me.chkpodate.TabIndex = 56
        Me.chkpodate.Text = "P.O.Date"
        Me.chkpodate.UseVisualStyleBackColor = True
        '
        'chkpono
        '
        Me.chkpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpono.Location = New System.Drawing.Point(324, 22)
        Me.chkpono.Name = "chkpono"
        Me.chkpono.Size = New System.Drawing.Size(150, 21)
        Me.chkpono.TabIndex = 55
        Me.chkpono.Text = "P.O.NO."
        Me.chkpono.UseVisualStyleBackColor = True
        '
        'chkminno
        '
        Me.chkminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkminno.Location = New System.Drawing.Point(11, 24)
        Me.chkminno.Name = "chkminno"
        Me.chkminno.Size = New System.Drawing.Size(150, 21)
        Me.chkminno.TabIndex = 51
        Me.chkminno.Text = "MIN No."
        Me.chkminno.UseVisualStyleBackColor = True
        '
        'chkmindate
        '
        Me.chkmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmindate.Location = New System.Drawing.Point(11, 42)
        Me.chkmindate.Name = "chkmindate"
        Me.chkmindate.Size = New System.Drawing.Size(150, 21)
        Me.chkmindate.TabIndex = 50
        Me.chkmindate.Text = "MIN Date"
        Me.chkmindate.UseVisualStyleBackColor = True
        '
        'chkbillno
        '
        Me.chkbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbillno.Location = New System.Drawing.Point(11, 60)
        Me.chkbillno.Name = "chkbillno"
        Me.chkbillno.Size = New System.Drawing.Size(150, 21)
        Me.chkbillno.TabIndex = 36
        Me.chkbillno.Text = "Bill No."
        Me.chkbillno.UseVisualStyleBackColor = True
        '
        'chkchallno
        '
        Me.chkchallno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchallno.Location = New System.Drawing.Point(11, 97)
        Me.chkchallno.Name = "chkchallno"
        Me.chkchallno.Size = New System.Drawing.Size(150, 21)
        Me.chkchallno.TabIndex = 39
        Me.chkchallno.Text = "Challan No."
        Me.chkchallno.UseVisualStyleBackColor = True
        '
        'chkUnit
        '
        Me.chkUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnit.Location = New System.Drawing.Point(11, 205)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(150, 21)
        Me.chkUnit.TabIndex = 40
        Me.chkUnit.Text = "Unit"
        Me.chkUnit.UseVisualStyleBackColor = True
        '
        'chkselectall
        '
        Me.chkselectall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkselectall.Location = New System.Drawing.Point(2, 5)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(100, 21)
        Me.chkselectall.TabIndex = 27
        Me.chkselectall.Text = "Select All"
        Me.chkselectall.UseVisualStyleBackColor = True
        '
        'chkbilldt
        '
        Me.chkbilldt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbilldt.Location = New System.Drawing.Point(11, 78)
        Me.chkbilldt.Name = "chkbilldt"
        Me.chkbilldt.Size = New System.Drawing.Size(150, 21)
        Me.chkbilldt.TabIndex = 35
        Me.chkbilldt.Text = "Bill Date"
        Me.chkbilldt.UseVisualStyleBackColor = True
        '
        'chkitemname
        '
        Me.chkitemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemname.Location = New System.Drawing.Point(11, 189)
        Me.chkitemname.Name = "chkitemname"
        Me.chkitemname.Size = New System.Drawing.Size(150, 21)
        Me.chkitemname.TabIndex = 32
        Me.chkitemname.Text = "Item Name"
        Me.chkitemname.UseVisualStyleBackColor = True
        '
        'chkntamount
        '
        Me.chkntamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkntamount.Location = New System.Drawing.Point(166, 78)
        Me.chkntamount.Name = "chkntamount"
        Me.chkntamount.Size = New System.Drawing.Size(150, 21)
        Me.chkntamount.TabIndex = 41
        Me.chkntamount.Text = "Net Amount"
        Me.chkntamount.UseVisualStyleBackColor = True
        '
        'chkRecievedBy
        '
        Me.chkRecievedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecievedBy.Location = New System.Drawing.Point(324, 57)
        Me.chkRecievedBy.Name = "chkRecievedBy"
        Me.chkRecievedBy.Size = New System.Drawing.Size(150, 21)
        Me.chkRecievedBy.TabIndex = 54
        Me.chkRecievedBy.Text = "Received By"
        Me.chkRecievedBy.UseVisualStyleBackColor = True
        '
        'chkregcol
        '
        Me.chkregcol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkregcol.Location = New System.Drawing.Point(324, 91)
        Me.chkregcol.Name = "chkregcol"
        Me.chkregcol.Size = New System.Drawing.Size(150, 21)
        Me.chkregcol.TabIndex = 46
        Me.chkregcol.Text = "RegCol"
        Me.chkregcol.UseVisualStyleBackColor = True
        Me.chkregcol.Visible = False
        '
        'Clb1
        '
        Me.Clb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb1.FormattingEnabled = True
        Me.Clb1.Location = New System.Drawing.Point(166, 110)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(150, 116)
        Me.Clb1.TabIndex = 48
        '
        'Clb
        '
        Me.Clb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb.FormattingEnabled = True
        Me.Clb.Location = New System.Drawing.Point(319, 112)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(150, 116)
        Me.Clb.TabIndex = 47
        Me.Clb.Visible = False
        '
        'chkchallandate
        '
        Me.chkchallandate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchallandate.Location = New System.Drawing.Point(11, 116)
        Me.chkchallandate.Name = "chkchallandate"
        Me.chkchallandate.Size = New System.Drawing.Size(150, 21)
        Me.chkchallandate.TabIndex = 49
        Me.chkchallandate.Text = "Challan Date"
        Me.chkchallandate.UseVisualStyleBackColor = True
        '
        'chkgeno
        '
        Me.chkgeno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkgeno.Location = New System.Drawing.Point(11, 134)
        Me.chkgeno.Name = "chkgeno"
        Me.chkgeno.Size = New System.Drawing.Size(150, 21)
        Me.chkgeno.TabIndex = 52
        Me.chkgeno.Text = "Gate Entry No."
        Me.chkgeno.UseVisualStyleBackColor = True
        '
        'chkgedate
        '
        Me.chkgedate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkgedate.Location = New System.Drawing.Point(11, 153)
        Me.chkgedate.Name = "chkgedate"
        Me.chkgedate.Size = New System.Drawing.Size(150, 21)
        Me.chkgedate.TabIndex = 53
        Me.chkgedate.Text = "Gate Entry Date"
        Me.chkgedate.UseVisualStyleBackColor = True
        '
        'chksuppliername
        '
        Me.chksuppliername.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksuppliername.Location = New System.Drawing.Point(11, 171)
        Me.chksuppliername.Name = "chksuppliername"
        Me.chksuppliername.Size = New System.Drawing.Size(150, 21)
        Me.chksuppliername.TabIndex = 33
        Me.chksuppliername.Text = "Supplier Name"
        Me.chksuppliername.UseVisualStyleBackColor = True
        '
        'chkqty
        '
        Me.chkqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkqty.Location = New System.Drawing.Point(166, 24)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(150, 21)
        Me.chkqty.TabIndex = 30
        Me.chkqty.Text = "Rec Qty."
        Me.chkqty.UseVisualStyleBackColor = True
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(166, 42)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(150, 21)
        Me.chkrate.TabIndex = 29
        Me.chkrate.Text = "Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'chkamount
        '
        Me.chkamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamount.Location = New System.Drawing.Point(166, 60)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(150, 21)
        Me.chkamount.TabIndex = 42
        Me.chkamount.Text = "Amount"
        Me.chkamount.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(487, 379)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 112
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(104, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(19, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(207, 379)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 111
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(180, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(58, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(145, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(7, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, -2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(700, 28)
        Me.lbltitle.TabIndex = 50
        Me.lbltitle.Text = "MATERIAL INWARD NOTE REPORT (MIN)"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(7, 31)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(693, 345)
        Me.TabControl1.TabIndex = 51
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.rbMinRegItGroup)
        Me.TabPage1.Controls.Add(Me.chkRemove0recdqty)
        Me.TabPage1.Controls.Add(Me.rbminreg1)
        Me.TabPage1.Controls.Add(Me.rbminregitem1)
        Me.TabPage1.Controls.Add(Me.rbminregparty1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(685, 319)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Standard Report"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rbMinRegItGroup
        '
        Me.rbMinRegItGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMinRegItGroup.Location = New System.Drawing.Point(13, 156)
        Me.rbMinRegItGroup.Name = "rbMinRegItGroup"
        Me.rbMinRegItGroup.Size = New System.Drawing.Size(297, 32)
        Me.rbMinRegItGroup.TabIndex = 122
        Me.rbMinRegItGroup.Text = "MIN Register - Item Groupwise"
        Me.rbMinRegItGroup.UseVisualStyleBackColor = True
        '
        'chkRemove0recdqty
        '
        Me.chkRemove0recdqty.AutoSize = True
        Me.chkRemove0recdqty.Location = New System.Drawing.Point(294, 62)
        Me.chkRemove0recdqty.Name = "chkRemove0recdqty"
        Me.chkRemove0recdqty.Size = New System.Drawing.Size(116, 17)
        Me.chkRemove0recdqty.TabIndex = 121
        Me.chkRemove0recdqty.Text = "Ignore 0 Recd. Qty"
        Me.chkRemove0recdqty.UseVisualStyleBackColor = True
        '
        'rbminreg1
        '
        Me.rbminreg1.Checked = True
        Me.rbminreg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbminreg1.Location = New System.Drawing.Point(13, 48)
        Me.rbminreg1.Name = "rbminreg1"
        Me.rbminreg1.Size = New System.Drawing.Size(170, 32)
        Me.rbminreg1.TabIndex = 117
        Me.rbminreg1.TabStop = True
        Me.rbminreg1.Text = "MIN Register"
        Me.rbminreg1.UseVisualStyleBackColor = True
        '
        'rbminregitem1
        '
        Me.rbminregitem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbminregitem1.Location = New System.Drawing.Point(13, 118)
        Me.rbminregitem1.Name = "rbminregitem1"
        Me.rbminregitem1.Size = New System.Drawing.Size(278, 32)
        Me.rbminregitem1.TabIndex = 120
        Me.rbminregitem1.Text = "MIN Register - Itemwise"
        Me.rbminregitem1.UseVisualStyleBackColor = True
        '
        'rbminregparty1
        '
        Me.rbminregparty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbminregparty1.Location = New System.Drawing.Point(13, 82)
        Me.rbminregparty1.Name = "rbminregparty1"
        Me.rbminregparty1.Size = New System.Drawing.Size(278, 32)
        Me.rbminregparty1.TabIndex = 119
        Me.rbminregparty1.Text = "MIN Register - Partywise"
        Me.rbminregparty1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.gridtxtitemnm)
        Me.TabPage2.Controls.Add(Me.gridtxtpartynm)
        Me.TabPage2.Controls.Add(Me.chk0RecdQtyRemove)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.chktype)
        Me.TabPage2.Controls.Add(Me.ItmSZ)
        Me.TabPage2.Controls.Add(Me.SupSZ)
        Me.TabPage2.Controls.Add(Me.chksuppliernm)
        Me.TabPage2.Controls.Add(Me.chkitemnm)
        Me.TabPage2.Controls.Add(Me.cmbtype)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(685, 319)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Multi Report"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(7, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(117, 56)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 104
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpartynm
        '
        Me.gridtxtpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpartynm.CheckValue = False
        Me.gridtxtpartynm.DbQuery = Nothing
        Me.gridtxtpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpartynm.Location = New System.Drawing.Point(117, 31)
        Me.gridtxtpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtpartynm.Name = "gridtxtpartynm"
        Me.gridtxtpartynm.Size = New System.Drawing.Size(290, 22)
        Me.gridtxtpartynm.TabIndex = 102
        Me.gridtxtpartynm.TabNm = Nothing
        Me.gridtxtpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_MINReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 422)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_MINReport"
        Me.Text = "MINReport"
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
