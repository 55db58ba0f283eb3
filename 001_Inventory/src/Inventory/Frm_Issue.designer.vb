Namespace Inventory
Partial Class Frm_Issue
    Inherits System.Windows.Forms.Form

#Region "constructor"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Issue))
        Me.panelmain = New System.Windows.Forms.Panel
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.BtnDel = New System.Windows.Forms.Button
        Me.gridsrchdepart = New Inventory.gridtxt1
        Me.gridsrchitemwise = New Inventory.gridtxt1
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.lblorderby = New System.Windows.Forms.Label
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtsrchseries = New System.Windows.Forms.TextBox
        Me.txtsrchissueno = New System.Windows.Forms.TextBox
        Me.lbltotal = New System.Windows.Forms.Label
        Me.chkslipno = New System.Windows.Forms.CheckBox
        Me.txtsrchslipno = New System.Windows.Forms.TextBox
        Me.chkissueno = New System.Windows.Forms.CheckBox
        Me.chkdepart = New System.Windows.Forms.CheckBox
        Me.chksearchitem = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdtndate = New System.Windows.Forms.RadioButton
        Me.rbdtndepart = New System.Windows.Forms.RadioButton
        Me.rbdtnissueno = New System.Windows.Forms.RadioButton
        Me.rbdtnslipno = New System.Windows.Forms.RadioButton
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gridtxtissueseries = New Inventory.gridtxt1
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.gridtxtissueto = New Inventory.gridtxt1
        Me.lblIssueHead = New System.Windows.Forms.Label
        Me.gridtxtfinishgoodsid = New Inventory.gridtxt1
        Me.cmbtype = New System.Windows.Forms.ComboBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.griddepart = New Inventory.gridtxt1
        Me.gridtxtitemcode = New Inventory.gridtxt1
        Me.gridtxtitemname = New Inventory.gridtxt1
        Me.gridtxtcosthead = New Inventory.gridtxt1
        Me.txtmsf1 = New System.Windows.Forms.TextBox
        Me.txtstock = New System.Windows.Forms.TextBox
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblmachineid = New System.Windows.Forms.Label
        Me.lbllifofifo = New System.Windows.Forms.Label
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.txtslipno = New System.Windows.Forms.TextBox
        Me.lblslipno = New System.Windows.Forms.Label
        Me.dtpickerissuedt = New System.Windows.Forms.DateTimePicker
        Me.mktissuedt = New System.Windows.Forms.MaskedTextBox
        Me.lblissuedt = New System.Windows.Forms.Label
        Me.txtissueno = New System.Windows.Forms.TextBox
        Me.lblissueno = New System.Windows.Forms.Label
        Me.lblfinishgoodscode = New System.Windows.Forms.Label
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.gridtxtmachineid = New Inventory.gridtxt1
        Me.LBLEFTshow = New System.Windows.Forms.Label
        Me.MSF3 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblissueby = New System.Windows.Forms.Label
        Me.lblremarks = New System.Windows.Forms.Label
        Me.lblissueto = New System.Windows.Forms.Label
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.gridtxtissueby = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.txtremarks = New System.Windows.Forms.TextBox
        Me.LBMessage = New System.Windows.Forms.Label
        Me.LBLEFTINFO = New System.Windows.Forms.Label
        Me.chkSavePrint = New System.Windows.Forms.CheckBox
        Me.CmbIssHd = New System.Windows.Forms.ComboBox
        Me.cmblifofifo = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbdtnitemcode = New System.Windows.Forms.RadioButton
        Me.rbdtnitemnm = New System.Windows.Forms.RadioButton
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.panelmain.SuspendLayout()
        Me.panelsearch.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelmain
        '
        Me.panelmain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelmain.Controls.Add(Me.panelsearch)
        Me.panelmain.Controls.Add(Me.gridtxtissueseries)
        Me.panelmain.Controls.Add(Me.MSF2)
        Me.panelmain.Controls.Add(Me.gridtxtissueto)
        Me.panelmain.Controls.Add(Me.lblIssueHead)
        Me.panelmain.Controls.Add(Me.gridtxtfinishgoodsid)
        Me.panelmain.Controls.Add(Me.cmbtype)
        Me.panelmain.Controls.Add(Me.lbltype)
        Me.panelmain.Controls.Add(Me.griddepart)
        Me.panelmain.Controls.Add(Me.gridtxtitemcode)
        Me.panelmain.Controls.Add(Me.gridtxtitemname)
        Me.panelmain.Controls.Add(Me.gridtxtcosthead)
        Me.panelmain.Controls.Add(Me.txtmsf1)
        Me.panelmain.Controls.Add(Me.txtstock)
        Me.panelmain.Controls.Add(Me.lblcode)
        Me.panelmain.Controls.Add(Me.txtcode)
        Me.panelmain.Controls.Add(Me.lblmachineid)
        Me.panelmain.Controls.Add(Me.lbllifofifo)
        Me.panelmain.Controls.Add(Me.lbldepartment)
        Me.panelmain.Controls.Add(Me.txtslipno)
        Me.panelmain.Controls.Add(Me.lblslipno)
        Me.panelmain.Controls.Add(Me.dtpickerissuedt)
        Me.panelmain.Controls.Add(Me.mktissuedt)
        Me.panelmain.Controls.Add(Me.lblissuedt)
        Me.panelmain.Controls.Add(Me.txtissueno)
        Me.panelmain.Controls.Add(Me.lblissueno)
        Me.panelmain.Controls.Add(Me.lblfinishgoodscode)
        Me.panelmain.Controls.Add(Me.gridtxtentno)
        Me.panelmain.Controls.Add(Me.gridtxtmachineid)
        Me.panelmain.Controls.Add(Me.LBLEFTshow)
        Me.panelmain.Controls.Add(Me.MSF3)
        Me.panelmain.Controls.Add(Me.MSF1)
        Me.panelmain.Controls.Add(Me.lblissueby)
        Me.panelmain.Controls.Add(Me.lblremarks)
        Me.panelmain.Controls.Add(Me.lblissueto)
        Me.panelmain.Controls.Add(Me.lblprint)
        Me.panelmain.Controls.Add(Me.cmbprint)
        Me.panelmain.Controls.Add(Me.gridtxtissueby)
        Me.panelmain.Controls.Add(Me.Panel8)
        Me.panelmain.Controls.Add(Me.txtremarks)
        Me.panelmain.Controls.Add(Me.LBMessage)
        Me.panelmain.Controls.Add(Me.LBLEFTINFO)
        Me.panelmain.Controls.Add(Me.chkSavePrint)
        Me.panelmain.Controls.Add(Me.CmbIssHd)
        Me.panelmain.Controls.Add(Me.cmblifofifo)
        Me.panelmain.Location = New System.Drawing.Point(4, 31)
        Me.panelmain.Name = "panelmain"
        Me.panelmain.Size = New System.Drawing.Size(753, 424)
        Me.panelmain.TabIndex = 0
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.BtnDel)
        Me.panelsearch.Controls.Add(Me.gridsrchdepart)
        Me.panelsearch.Controls.Add(Me.gridsrchitemwise)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.Panel5)
        Me.panelsearch.Controls.Add(Me.txtsrchseries)
        Me.panelsearch.Controls.Add(Me.txtsrchissueno)
        Me.panelsearch.Controls.Add(Me.lbltotal)
        Me.panelsearch.Controls.Add(Me.chkslipno)
        Me.panelsearch.Controls.Add(Me.txtsrchslipno)
        Me.panelsearch.Controls.Add(Me.chkissueno)
        Me.panelsearch.Controls.Add(Me.chkdepart)
        Me.panelsearch.Controls.Add(Me.chksearchitem)
        Me.panelsearch.Controls.Add(Me.Panel3)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelsearch.Location = New System.Drawing.Point(704, 402)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(757, 424)
        Me.panelsearch.TabIndex = 92
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(578, 35)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(75, 23)
        Me.BtnDel.TabIndex = 568
        Me.BtnDel.Text = "Delete"
        Me.BtnDel.UseVisualStyleBackColor = True
        Me.BtnDel.Visible = False
        '
        'gridsrchdepart
        '
        Me.gridsrchdepart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsrchdepart.CheckValue = False
        Me.gridsrchdepart.DbQuery = Nothing
        Me.gridsrchdepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsrchdepart.Location = New System.Drawing.Point(254, 28)
        Me.gridsrchdepart.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridsrchdepart.Name = "gridsrchdepart"
        Me.gridsrchdepart.Size = New System.Drawing.Size(223, 24)
        Me.gridsrchdepart.TabIndex = 94
        Me.gridsrchdepart.TabNm = Nothing
        Me.gridsrchdepart.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsrchdepart.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridsrchitemwise
        '
        Me.gridsrchitemwise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsrchitemwise.CheckValue = False
        Me.gridsrchitemwise.DbQuery = Nothing
        Me.gridsrchitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsrchitemwise.Location = New System.Drawing.Point(254, 54)
        Me.gridsrchitemwise.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridsrchitemwise.Name = "gridsrchitemwise"
        Me.gridsrchitemwise.Size = New System.Drawing.Size(223, 24)
        Me.gridsrchitemwise.TabIndex = 92
        Me.gridsrchitemwise.TabNm = Nothing
        Me.gridsrchitemwise.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsrchitemwise.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.btnclose1)
        Me.Panel6.Controls.Add(Me.btnfind1)
        Me.Panel6.Location = New System.Drawing.Point(559, 90)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(184, 42)
        Me.Panel6.TabIndex = 567
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(91, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(7, 7)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(14, 37)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(74, 21)
        Me.lblorderby.TabIndex = 115
        Me.lblorderby.Text = "Order By"
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(143, 79)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(66, 21)
        Me.chkdatewise.TabIndex = 112
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdescending)
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Location = New System.Drawing.Point(430, 90)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(120, 42)
        Me.Panel4.TabIndex = 113
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(4, 21)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(112, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(4, 3)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(110, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.dtpickerto)
        Me.Panel5.Controls.Add(Me.lblto)
        Me.Panel5.Controls.Add(Me.dtpickerfrom)
        Me.Panel5.Controls.Add(Me.lblfrom)
        Me.Panel5.Location = New System.Drawing.Point(134, 90)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(294, 42)
        Me.Panel5.TabIndex = 111
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(175, 12)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(149, 15)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(59, 12)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(20, 15)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtsrchseries
        '
        Me.txtsrchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchseries.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchseries.Location = New System.Drawing.Point(254, 4)
        Me.txtsrchseries.Name = "txtsrchseries"
        Me.txtsrchseries.Size = New System.Drawing.Size(55, 22)
        Me.txtsrchseries.TabIndex = 110
        '
        'txtsrchissueno
        '
        Me.txtsrchissueno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchissueno.Location = New System.Drawing.Point(310, 4)
        Me.txtsrchissueno.Name = "txtsrchissueno"
        Me.txtsrchissueno.Size = New System.Drawing.Size(63, 22)
        Me.txtsrchissueno.TabIndex = 109
        '
        'lbltotal
        '
        Me.lbltotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotal.Location = New System.Drawing.Point(630, 395)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(119, 27)
        Me.lbltotal.TabIndex = 107
        Me.lbltotal.Text = "Total"
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkslipno
        '
        Me.chkslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkslipno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkslipno.Location = New System.Drawing.Point(484, 6)
        Me.chkslipno.Name = "chkslipno"
        Me.chkslipno.Size = New System.Drawing.Size(90, 21)
        Me.chkslipno.TabIndex = 105
        Me.chkslipno.Text = "Slip No."
        Me.chkslipno.UseVisualStyleBackColor = True
        '
        'txtsrchslipno
        '
        Me.txtsrchslipno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchslipno.Location = New System.Drawing.Point(578, 4)
        Me.txtsrchslipno.Name = "txtsrchslipno"
        Me.txtsrchslipno.Size = New System.Drawing.Size(135, 26)
        Me.txtsrchslipno.TabIndex = 104
        '
        'chkissueno
        '
        Me.chkissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkissueno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkissueno.Location = New System.Drawing.Point(138, 6)
        Me.chkissueno.Name = "chkissueno"
        Me.chkissueno.Size = New System.Drawing.Size(113, 21)
        Me.chkissueno.TabIndex = 103
        Me.chkissueno.Text = "Issue No."
        Me.chkissueno.UseVisualStyleBackColor = True
        '
        'chkdepart
        '
        Me.chkdepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepart.ForeColor = System.Drawing.Color.Blue
        Me.chkdepart.Location = New System.Drawing.Point(138, 30)
        Me.chkdepart.Name = "chkdepart"
        Me.chkdepart.Size = New System.Drawing.Size(113, 21)
        Me.chkdepart.TabIndex = 102
        Me.chkdepart.Text = "Department Wise"
        Me.chkdepart.UseVisualStyleBackColor = True
        '
        'chksearchitem
        '
        Me.chksearchitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksearchitem.ForeColor = System.Drawing.Color.Blue
        Me.chksearchitem.Location = New System.Drawing.Point(138, 54)
        Me.chksearchitem.Name = "chksearchitem"
        Me.chksearchitem.Size = New System.Drawing.Size(113, 21)
        Me.chksearchitem.TabIndex = 101
        Me.chksearchitem.Text = "Item Wise"
        Me.chksearchitem.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdtndate)
        Me.Panel3.Controls.Add(Me.rbdtndepart)
        Me.Panel3.Controls.Add(Me.rbdtnissueno)
        Me.Panel3.Controls.Add(Me.rbdtnslipno)
        Me.Panel3.Location = New System.Drawing.Point(5, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(127, 84)
        Me.Panel3.TabIndex = 95
        '
        'rbdtndate
        '
        Me.rbdtndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndate.ForeColor = System.Drawing.Color.Navy
        Me.rbdtndate.Location = New System.Drawing.Point(8, 58)
        Me.rbdtndate.Name = "rbdtndate"
        Me.rbdtndate.Size = New System.Drawing.Size(100, 21)
        Me.rbdtndate.TabIndex = 65
        Me.rbdtndate.TabStop = True
        Me.rbdtndate.Text = "Date"
        Me.rbdtndate.UseVisualStyleBackColor = True
        '
        'rbdtndepart
        '
        Me.rbdtndepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndepart.ForeColor = System.Drawing.Color.Navy
        Me.rbdtndepart.Location = New System.Drawing.Point(7, 41)
        Me.rbdtndepart.Name = "rbdtndepart"
        Me.rbdtndepart.Size = New System.Drawing.Size(116, 21)
        Me.rbdtndepart.TabIndex = 64
        Me.rbdtndepart.TabStop = True
        Me.rbdtndepart.Text = "Department"
        Me.rbdtndepart.UseVisualStyleBackColor = True
        '
        'rbdtnissueno
        '
        Me.rbdtnissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnissueno.ForeColor = System.Drawing.Color.Navy
        Me.rbdtnissueno.Location = New System.Drawing.Point(7, 24)
        Me.rbdtnissueno.Name = "rbdtnissueno"
        Me.rbdtnissueno.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnissueno.TabIndex = 63
        Me.rbdtnissueno.TabStop = True
        Me.rbdtnissueno.Text = "Issue No."
        Me.rbdtnissueno.UseVisualStyleBackColor = True
        '
        'rbdtnslipno
        '
        Me.rbdtnslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnslipno.ForeColor = System.Drawing.Color.Navy
        Me.rbdtnslipno.Location = New System.Drawing.Point(7, 7)
        Me.rbdtnslipno.Name = "rbdtnslipno"
        Me.rbdtnslipno.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnslipno.TabIndex = 62
        Me.rbdtnslipno.TabStop = True
        Me.rbdtnslipno.Text = "Slip No."
        Me.rbdtnslipno.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column6, Me.Column2, Me.Column7, Me.Column3, Me.Column8, Me.Column4, Me.Column9, Me.Column5, Me.Column10})
        Me.DGV.Location = New System.Drawing.Point(5, 134)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(747, 257)
        Me.DGV.TabIndex = 106
        '
        'Column1
        '
        Me.Column1.HeaderText = "Issue No."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 90
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column2
        '
        Me.Column2.HeaderText = "Slip No."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column3
        '
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 90
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'Column4
        '
        Me.Column4.HeaderText = "Department"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 280
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Amount"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 110
        '
        'Column10
        '
        Me.Column10.HeaderText = "ENTNO"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Visible = False
        '
        'gridtxtissueseries
        '
        Me.gridtxtissueseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissueseries.CheckValue = False
        Me.gridtxtissueseries.DbQuery = Nothing
        Me.gridtxtissueseries.Location = New System.Drawing.Point(114, 3)
        Me.gridtxtissueseries.Name = "gridtxtissueseries"
        Me.gridtxtissueseries.Size = New System.Drawing.Size(60, 22)
        Me.gridtxtissueseries.TabIndex = 1
        Me.gridtxtissueseries.TabNm = Nothing
        Me.gridtxtissueseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissueseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(0, 251)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(743, 113)
        Me.MSF2.TabIndex = 90
        '
        'gridtxtissueto
        '
        Me.gridtxtissueto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissueto.CheckValue = False
        Me.gridtxtissueto.DbQuery = Nothing
        Me.gridtxtissueto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtissueto.Location = New System.Drawing.Point(439, 276)
        Me.gridtxtissueto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtissueto.Name = "gridtxtissueto"
        Me.gridtxtissueto.Size = New System.Drawing.Size(192, 24)
        Me.gridtxtissueto.TabIndex = 576
        Me.gridtxtissueto.TabNm = Nothing
        Me.gridtxtissueto.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissueto.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblIssueHead
        '
        Me.lblIssueHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIssueHead.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIssueHead.Location = New System.Drawing.Point(430, 5)
        Me.lblIssueHead.Name = "lblIssueHead"
        Me.lblIssueHead.Size = New System.Drawing.Size(91, 21)
        Me.lblIssueHead.TabIndex = 0
        Me.lblIssueHead.Text = "Issue Head"
        '
        'gridtxtfinishgoodsid
        '
        Me.gridtxtfinishgoodsid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtfinishgoodsid.CheckValue = False
        Me.gridtxtfinishgoodsid.DbQuery = Nothing
        Me.gridtxtfinishgoodsid.Location = New System.Drawing.Point(617, 30)
        Me.gridtxtfinishgoodsid.Name = "gridtxtfinishgoodsid"
        Me.gridtxtfinishgoodsid.Size = New System.Drawing.Size(131, 20)
        Me.gridtxtfinishgoodsid.TabIndex = 565
        Me.gridtxtfinishgoodsid.TabNm = Nothing
        Me.gridtxtfinishgoodsid.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtfinishgoodsid.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'cmbtype
        '
        Me.cmbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbtype.FormattingEnabled = True
        Me.cmbtype.Items.AddRange(New Object() {"Department", "Machine", "GatePass"})
        Me.cmbtype.Location = New System.Drawing.Point(307, 28)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(119, 23)
        Me.cmbtype.TabIndex = 585
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltype.Location = New System.Drawing.Point(233, 28)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(76, 21)
        Me.lbltype.TabIndex = 584
        Me.lbltype.Text = "Type"
        '
        'griddepart
        '
        Me.griddepart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.griddepart.CheckValue = False
        Me.griddepart.DbQuery = Nothing
        Me.griddepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.griddepart.Location = New System.Drawing.Point(114, 52)
        Me.griddepart.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.griddepart.Name = "griddepart"
        Me.griddepart.Size = New System.Drawing.Size(184, 24)
        Me.griddepart.TabIndex = 4
        Me.griddepart.TabNm = Nothing
        Me.griddepart.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griddepart.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemcode
        '
        Me.gridtxtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemcode.CheckValue = False
        Me.gridtxtitemcode.DbQuery = Nothing
        Me.gridtxtitemcode.Location = New System.Drawing.Point(63, 131)
        Me.gridtxtitemcode.Name = "gridtxtitemcode"
        Me.gridtxtitemcode.Size = New System.Drawing.Size(121, 20)
        Me.gridtxtitemcode.TabIndex = 568
        Me.gridtxtitemcode.TabNm = Nothing
        Me.gridtxtitemcode.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemcode.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemname
        '
        Me.gridtxtitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemname.CheckValue = False
        Me.gridtxtitemname.DbQuery = Nothing
        Me.gridtxtitemname.Location = New System.Drawing.Point(190, 131)
        Me.gridtxtitemname.Name = "gridtxtitemname"
        Me.gridtxtitemname.Size = New System.Drawing.Size(301, 20)
        Me.gridtxtitemname.TabIndex = 569
        Me.gridtxtitemname.TabNm = Nothing
        Me.gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtcosthead
        '
        Me.gridtxtcosthead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtcosthead.CheckValue = False
        Me.gridtxtcosthead.DbQuery = Nothing
        Me.gridtxtcosthead.Location = New System.Drawing.Point(516, 157)
        Me.gridtxtcosthead.Name = "gridtxtcosthead"
        Me.gridtxtcosthead.Size = New System.Drawing.Size(134, 20)
        Me.gridtxtcosthead.TabIndex = 574
        Me.gridtxtcosthead.TabNm = Nothing
        Me.gridtxtcosthead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtcosthead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtmsf1
        '
        Me.txtmsf1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmsf1.Location = New System.Drawing.Point(618, 131)
        Me.txtmsf1.Name = "txtmsf1"
        Me.txtmsf1.Size = New System.Drawing.Size(100, 20)
        Me.txtmsf1.TabIndex = 573
        '
        'txtstock
        '
        Me.txtstock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstock.Location = New System.Drawing.Point(511, 131)
        Me.txtstock.Name = "txtstock"
        Me.txtstock.Size = New System.Drawing.Size(100, 20)
        Me.txtstock.TabIndex = 571
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcode.Location = New System.Drawing.Point(622, 4)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(50, 21)
        Me.lblcode.TabIndex = 0
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(674, 4)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(74, 22)
        Me.txtcode.TabIndex = 570
        '
        'lblmachineid
        '
        Me.lblmachineid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmachineid.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblmachineid.Location = New System.Drawing.Point(431, 31)
        Me.lblmachineid.Name = "lblmachineid"
        Me.lblmachineid.Size = New System.Drawing.Size(185, 21)
        Me.lblmachineid.TabIndex = 509
        Me.lblmachineid.Text = "MME Machine Code"
        '
        'lbllifofifo
        '
        Me.lbllifofifo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllifofifo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbllifofifo.Location = New System.Drawing.Point(431, 6)
        Me.lbllifofifo.Name = "lbllifofifo"
        Me.lbllifofifo.Size = New System.Drawing.Size(88, 21)
        Me.lbllifofifo.TabIndex = 0
        Me.lbllifofifo.Text = "FIFO / LIFO"
        '
        'lbldepartment
        '
        Me.lbldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.Blue
        Me.lbldepartment.Location = New System.Drawing.Point(3, 55)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(100, 21)
        Me.lbldepartment.TabIndex = 0
        Me.lbldepartment.Text = "Department"
        '
        'txtslipno
        '
        Me.txtslipno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtslipno.Location = New System.Drawing.Point(308, 4)
        Me.txtslipno.MaxLength = 10
        Me.txtslipno.Name = "txtslipno"
        Me.txtslipno.ReadOnly = True
        Me.txtslipno.Size = New System.Drawing.Size(117, 22)
        Me.txtslipno.TabIndex = 5
        '
        'lblslipno
        '
        Me.lblslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblslipno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblslipno.Location = New System.Drawing.Point(233, 5)
        Me.lblslipno.Name = "lblslipno"
        Me.lblslipno.Size = New System.Drawing.Size(76, 21)
        Me.lblslipno.TabIndex = 0
        Me.lblslipno.Text = "Slip No."
        '
        'dtpickerissuedt
        '
        Me.dtpickerissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerissuedt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerissuedt.Location = New System.Drawing.Point(210, 27)
        Me.dtpickerissuedt.Name = "dtpickerissuedt"
        Me.dtpickerissuedt.Size = New System.Drawing.Size(17, 22)
        Me.dtpickerissuedt.TabIndex = 69
        '
        'mktissuedt
        '
        Me.mktissuedt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktissuedt.Location = New System.Drawing.Point(114, 27)
        Me.mktissuedt.Mask = "00/00/0000"
        Me.mktissuedt.Name = "mktissuedt"
        Me.mktissuedt.Size = New System.Drawing.Size(96, 22)
        Me.mktissuedt.TabIndex = 3
        Me.mktissuedt.ValidatingType = GetType(Date)
        '
        'lblissuedt
        '
        Me.lblissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissuedt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblissuedt.Location = New System.Drawing.Point(3, 31)
        Me.lblissuedt.Name = "lblissuedt"
        Me.lblissuedt.Size = New System.Drawing.Size(100, 21)
        Me.lblissuedt.TabIndex = 0
        Me.lblissuedt.Text = "Issue Date"
        '
        'txtissueno
        '
        Me.txtissueno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtissueno.Location = New System.Drawing.Point(177, 3)
        Me.txtissueno.Name = "txtissueno"
        Me.txtissueno.Size = New System.Drawing.Size(46, 22)
        Me.txtissueno.TabIndex = 2
        '
        'lblissueno
        '
        Me.lblissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblissueno.Location = New System.Drawing.Point(3, 4)
        Me.lblissueno.Name = "lblissueno"
        Me.lblissueno.Size = New System.Drawing.Size(100, 21)
        Me.lblissueno.TabIndex = 0
        Me.lblissueno.Text = "Issue No."
        '
        'lblfinishgoodscode
        '
        Me.lblfinishgoodscode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfinishgoodscode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblfinishgoodscode.Location = New System.Drawing.Point(432, 30)
        Me.lblfinishgoodscode.Name = "lblfinishgoodscode"
        Me.lblfinishgoodscode.Size = New System.Drawing.Size(185, 21)
        Me.lblfinishgoodscode.TabIndex = 565
        Me.lblfinishgoodscode.Text = "Finish Goods Code"
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(307, 53)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(15, 11, 15, 11)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(137, 21)
        Me.gridtxtentno.TabIndex = 595
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'gridtxtmachineid
        '
        Me.gridtxtmachineid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtmachineid.CheckValue = False
        Me.gridtxtmachineid.DbQuery = Nothing
        Me.gridtxtmachineid.Location = New System.Drawing.Point(617, 30)
        Me.gridtxtmachineid.Name = "gridtxtmachineid"
        Me.gridtxtmachineid.Size = New System.Drawing.Size(131, 20)
        Me.gridtxtmachineid.TabIndex = 7
        Me.gridtxtmachineid.TabNm = Nothing
        Me.gridtxtmachineid.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmachineid.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LBLEFTshow
        '
        Me.LBLEFTshow.Location = New System.Drawing.Point(451, 54)
        Me.LBLEFTshow.Name = "LBLEFTshow"
        Me.LBLEFTshow.Size = New System.Drawing.Size(298, 23)
        Me.LBLEFTshow.TabIndex = 586
        Me.LBLEFTshow.Text = "Label1"
        '
        'MSF3
        '
        Me.MSF3.Location = New System.Drawing.Point(3, 143)
        Me.MSF3.Name = "MSF3"
        Me.MSF3.OcxState = CType(resources.GetObject("MSF3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF3.Size = New System.Drawing.Size(744, 105)
        Me.MSF3.TabIndex = 572
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(3, 77)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(745, 171)
        Me.MSF1.TabIndex = 78
        '
        'lblissueby
        '
        Me.lblissueby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueby.ForeColor = System.Drawing.Color.Blue
        Me.lblissueby.Location = New System.Drawing.Point(-1, 276)
        Me.lblissueby.Name = "lblissueby"
        Me.lblissueby.Size = New System.Drawing.Size(102, 21)
        Me.lblissueby.TabIndex = 87
        Me.lblissueby.Text = "Issue By"
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblremarks.Location = New System.Drawing.Point(-1, 304)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(102, 21)
        Me.lblremarks.TabIndex = 85
        Me.lblremarks.Text = "Remarks"
        '
        'lblissueto
        '
        Me.lblissueto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueto.ForeColor = System.Drawing.Color.Blue
        Me.lblissueto.Location = New System.Drawing.Point(326, 278)
        Me.lblissueto.Name = "lblissueto"
        Me.lblissueto.Size = New System.Drawing.Size(102, 21)
        Me.lblissueto.TabIndex = 575
        Me.lblissueto.Text = "Issue To"
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(498, 380)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(47, 21)
        Me.lblprint.TabIndex = 597
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(548, 379)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(51, 21)
        Me.cmbprint.TabIndex = 596
        '
        'gridtxtissueby
        '
        Me.gridtxtissueby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissueby.CheckValue = False
        Me.gridtxtissueby.DbQuery = Nothing
        Me.gridtxtissueby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtissueby.Location = New System.Drawing.Point(106, 276)
        Me.gridtxtissueby.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtissueby.Name = "gridtxtissueby"
        Me.gridtxtissueby.Size = New System.Drawing.Size(192, 24)
        Me.gridtxtissueby.TabIndex = 91
        Me.gridtxtissueby.TabNm = Nothing
        Me.gridtxtissueby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissueby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnprint1)
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(3, 381)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(489, 36)
        Me.Panel8.TabIndex = 565
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(320, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 571
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(398, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(7, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 565
        Me.btnnew1.Text = "&NEW"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(85, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 568
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(163, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 567
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtremarks.Location = New System.Drawing.Point(106, 302)
        Me.txtremarks.MaxLength = 100
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(336, 22)
        Me.txtremarks.TabIndex = 86
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(499, 402)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 508
        Me.LBMessage.Text = "Message"
        '
        'LBLEFTINFO
        '
        Me.LBLEFTINFO.AutoSize = True
        Me.LBLEFTINFO.Location = New System.Drawing.Point(336, 251)
        Me.LBLEFTINFO.Name = "LBLEFTINFO"
        Me.LBLEFTINFO.Size = New System.Drawing.Size(39, 13)
        Me.LBLEFTINFO.TabIndex = 598
        Me.LBLEFTINFO.Text = "Label1"
        '
        'chkSavePrint
        '
        Me.chkSavePrint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkSavePrint.Location = New System.Drawing.Point(106, 330)
        Me.chkSavePrint.Name = "chkSavePrint"
        Me.chkSavePrint.Size = New System.Drawing.Size(143, 21)
        Me.chkSavePrint.TabIndex = 600
        Me.chkSavePrint.Text = "Save And Print"
        Me.chkSavePrint.UseVisualStyleBackColor = True
        '
        'CmbIssHd
        '
        Me.CmbIssHd.DisplayMember = "IssueHead"
        Me.CmbIssHd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbIssHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbIssHd.FormattingEnabled = True
        Me.CmbIssHd.Items.AddRange(New Object() {"FIFO", "ACTUAL"})
        Me.CmbIssHd.Location = New System.Drawing.Point(522, 3)
        Me.CmbIssHd.Name = "CmbIssHd"
        Me.CmbIssHd.Size = New System.Drawing.Size(94, 23)
        Me.CmbIssHd.TabIndex = 6
        Me.CmbIssHd.ValueMember = "IssueHead"
        '
        'cmblifofifo
        '
        Me.cmblifofifo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmblifofifo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmblifofifo.FormattingEnabled = True
        Me.cmblifofifo.Items.AddRange(New Object() {"FIFO", "ACTUAL"})
        Me.cmblifofifo.Location = New System.Drawing.Point(522, 4)
        Me.cmblifofifo.Name = "cmblifofifo"
        Me.cmblifofifo.Size = New System.Drawing.Size(94, 23)
        Me.cmblifofifo.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbdtnitemcode)
        Me.Panel1.Controls.Add(Me.rbdtnitemnm)
        Me.Panel1.Location = New System.Drawing.Point(765, 120)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(129, 45)
        Me.Panel1.TabIndex = 84
        '
        'rbdtnitemcode
        '
        Me.rbdtnitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemcode.Location = New System.Drawing.Point(3, 1)
        Me.rbdtnitemcode.Name = "rbdtnitemcode"
        Me.rbdtnitemcode.Size = New System.Drawing.Size(116, 21)
        Me.rbdtnitemcode.TabIndex = 82
        Me.rbdtnitemcode.TabStop = True
        Me.rbdtnitemcode.Text = "Item No."
        Me.rbdtnitemcode.UseVisualStyleBackColor = True
        '
        'rbdtnitemnm
        '
        Me.rbdtnitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemnm.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemnm.Location = New System.Drawing.Point(3, 22)
        Me.rbdtnitemnm.Name = "rbdtnitemnm"
        Me.rbdtnitemnm.Size = New System.Drawing.Size(116, 21)
        Me.rbdtnitemnm.TabIndex = 83
        Me.rbdtnitemnm.TabStop = True
        Me.rbdtnitemnm.Text = "Item Name"
        Me.rbdtnitemnm.UseVisualStyleBackColor = True
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(625, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 96
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(1, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(769, 28)
        Me.lbltitle.TabIndex = 54
        Me.lbltitle.Text = "ISSUE FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(14, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_Issue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(762, 460)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.panelmain)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_Issue"
        Me.Text = "Issueform"
        Me.panelmain.ResumeLayout(False)
        Me.panelmain.PerformLayout()
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
End Namespace
