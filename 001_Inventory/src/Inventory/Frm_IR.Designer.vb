Namespace Inventory
Partial Class Frm_IR
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_IR))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Gridtxtserchdepartment = New Inventory.gridtxt1
        Me.Gridtxtsrchpartyname = New Inventory.gridtxt1
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbsrchdepartment = New System.Windows.Forms.RadioButton
        Me.rbsrchpartyname = New System.Windows.Forms.RadioButton
        Me.rbsrchirno = New System.Windows.Forms.RadioButton
        Me.chkpartyname = New System.Windows.Forms.CheckBox
        Me.chkdepartment = New System.Windows.Forms.CheckBox
        Me.txtsrchserise = New System.Windows.Forms.TextBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.chkirno = New System.Windows.Forms.CheckBox
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtsrchirno = New System.Windows.Forms.TextBox
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtentno = New System.Windows.Forms.TextBox
        Me.gridtxtintimation = New Inventory.gridtxt1
        Me.txtmsf = New System.Windows.Forms.TextBox
        Me.gridtxtminno = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtreceiveby = New System.Windows.Forms.TextBox
        Me.lblreceiveby = New System.Windows.Forms.Label
        Me.txtchlndate = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtbilldate = New System.Windows.Forms.TextBox
        Me.lblbilldate = New System.Windows.Forms.Label
        Me.txtchlnno = New System.Windows.Forms.TextBox
        Me.lblchallanno = New System.Windows.Forms.Label
        Me.txtbillno = New System.Windows.Forms.TextBox
        Me.lblbillno = New System.Windows.Forms.Label
        Me.txtdept = New System.Windows.Forms.TextBox
        Me.lbldept = New System.Windows.Forms.Label
        Me.txtrmks = New System.Windows.Forms.TextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.txttype = New System.Windows.Forms.TextBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.txtparty = New System.Windows.Forms.TextBox
        Me.lblparty = New System.Windows.Forms.Label
        Me.txtmindate = New System.Windows.Forms.TextBox
        Me.lblmindate = New System.Windows.Forms.Label
        Me.dtpicker = New System.Windows.Forms.DateTimePicker
        Me.mtbirdate = New System.Windows.Forms.MaskedTextBox
        Me.txtirno = New System.Windows.Forms.TextBox
        Me.lblminno = New System.Windows.Forms.Label
        Me.lblirdate = New System.Windows.Forms.Label
        Me.lblirno = New System.Windows.Forms.Label
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.lblintimationby = New System.Windows.Forms.Label
        Me.lblremark = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.txtentno)
        Me.Panel1.Controls.Add(Me.gridtxtintimation)
        Me.Panel1.Controls.Add(Me.txtmsf)
        Me.Panel1.Controls.Add(Me.gridtxtminno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.dtpicker)
        Me.Panel1.Controls.Add(Me.mtbirdate)
        Me.Panel1.Controls.Add(Me.txtirno)
        Me.Panel1.Controls.Add(Me.lblminno)
        Me.Panel1.Controls.Add(Me.lblirdate)
        Me.Panel1.Controls.Add(Me.lblirno)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.txtremark)
        Me.Panel1.Controls.Add(Me.lblintimationby)
        Me.Panel1.Controls.Add(Me.lblremark)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(750, 419)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Controls.Add(Me.DGV)
        Me.Panel3.Controls.Add(Me.Gridtxtserchdepartment)
        Me.Panel3.Controls.Add(Me.Gridtxtsrchpartyname)
        Me.Panel3.Controls.Add(Me.lblorderby)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.chkpartyname)
        Me.Panel3.Controls.Add(Me.chkdepartment)
        Me.Panel3.Controls.Add(Me.txtsrchserise)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Controls.Add(Me.chkirno)
        Me.Panel3.Controls.Add(Me.chkdatewise)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.txtsrchirno)
        Me.Panel3.Location = New System.Drawing.Point(756, 82)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(750, 419)
        Me.Panel3.TabIndex = 539
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnclose1)
        Me.Panel7.Controls.Add(Me.btnfind1)
        Me.Panel7.Location = New System.Drawing.Point(550, 86)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(194, 42)
        Me.Panel7.TabIndex = 551
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(104, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(20, 7)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column12})
        Me.DGV.Location = New System.Drawing.Point(8, 129)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(739, 286)
        Me.DGV.TabIndex = 550
        '
        'Column1
        '
        Me.Column1.HeaderText = "IR No."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 70
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        Me.Column2.Width = 125
        '
        'Column3
        '
        Me.Column3.HeaderText = "IR Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 95
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Department"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 130
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column7
        '
        Me.Column7.HeaderText = "PartyName"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 335
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'Column9
        '
        Me.Column9.HeaderText = "MIN No."
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 90
        '
        'Column10
        '
        Me.Column10.HeaderText = "Column10"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Visible = False
        '
        'Column12
        '
        Me.Column12.HeaderText = "EntoNo"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Visible = False
        '
        'Gridtxtserchdepartment
        '
        Me.Gridtxtserchdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtserchdepartment.CheckValue = False
        Me.Gridtxtserchdepartment.DbQuery = Nothing
        Me.Gridtxtserchdepartment.Location = New System.Drawing.Point(267, 28)
        Me.Gridtxtserchdepartment.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Gridtxtserchdepartment.Name = "Gridtxtserchdepartment"
        Me.Gridtxtserchdepartment.Size = New System.Drawing.Size(248, 23)
        Me.Gridtxtserchdepartment.TabIndex = 544
        Me.Gridtxtserchdepartment.TabNm = Nothing
        Me.Gridtxtserchdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtserchdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtsrchpartyname
        '
        Me.Gridtxtsrchpartyname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsrchpartyname.CheckValue = False
        Me.Gridtxtsrchpartyname.DbQuery = Nothing
        Me.Gridtxtsrchpartyname.Location = New System.Drawing.Point(267, 53)
        Me.Gridtxtsrchpartyname.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.Gridtxtsrchpartyname.Name = "Gridtxtsrchpartyname"
        Me.Gridtxtsrchpartyname.Size = New System.Drawing.Size(248, 23)
        Me.Gridtxtsrchpartyname.TabIndex = 546
        Me.Gridtxtsrchpartyname.TabNm = Nothing
        Me.Gridtxtsrchpartyname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrchpartyname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(17, 43)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(60, 21)
        Me.lblorderby.TabIndex = 548
        Me.lblorderby.Text = "Order By"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbsrchdepartment)
        Me.Panel5.Controls.Add(Me.rbsrchpartyname)
        Me.Panel5.Controls.Add(Me.rbsrchirno)
        Me.Panel5.Location = New System.Drawing.Point(9, 56)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(112, 72)
        Me.Panel5.TabIndex = 547
        '
        'rbsrchdepartment
        '
        Me.rbsrchdepartment.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchdepartment.Location = New System.Drawing.Point(2, 28)
        Me.rbsrchdepartment.Name = "rbsrchdepartment"
        Me.rbsrchdepartment.Size = New System.Drawing.Size(118, 21)
        Me.rbsrchdepartment.TabIndex = 549
        Me.rbsrchdepartment.Text = "Department"
        Me.rbsrchdepartment.UseVisualStyleBackColor = True
        '
        'rbsrchpartyname
        '
        Me.rbsrchpartyname.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchpartyname.Location = New System.Drawing.Point(2, 47)
        Me.rbsrchpartyname.Name = "rbsrchpartyname"
        Me.rbsrchpartyname.Size = New System.Drawing.Size(122, 21)
        Me.rbsrchpartyname.TabIndex = 1
        Me.rbsrchpartyname.Text = "Party Name"
        Me.rbsrchpartyname.UseVisualStyleBackColor = True
        '
        'rbsrchirno
        '
        Me.rbsrchirno.Checked = True
        Me.rbsrchirno.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchirno.Location = New System.Drawing.Point(2, 9)
        Me.rbsrchirno.Name = "rbsrchirno"
        Me.rbsrchirno.Size = New System.Drawing.Size(122, 21)
        Me.rbsrchirno.TabIndex = 0
        Me.rbsrchirno.TabStop = True
        Me.rbsrchirno.Text = "IR No."
        Me.rbsrchirno.UseVisualStyleBackColor = True
        '
        'chkpartyname
        '
        Me.chkpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartyname.ForeColor = System.Drawing.Color.Blue
        Me.chkpartyname.Location = New System.Drawing.Point(147, 52)
        Me.chkpartyname.Name = "chkpartyname"
        Me.chkpartyname.Size = New System.Drawing.Size(121, 21)
        Me.chkpartyname.TabIndex = 545
        Me.chkpartyname.Text = "Party Name"
        Me.chkpartyname.UseVisualStyleBackColor = True
        '
        'chkdepartment
        '
        Me.chkdepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepartment.ForeColor = System.Drawing.Color.Blue
        Me.chkdepartment.Location = New System.Drawing.Point(147, 27)
        Me.chkdepartment.Name = "chkdepartment"
        Me.chkdepartment.Size = New System.Drawing.Size(121, 21)
        Me.chkdepartment.TabIndex = 543
        Me.chkdepartment.Text = "Department"
        Me.chkdepartment.UseVisualStyleBackColor = True
        '
        'txtsrchserise
        '
        Me.txtsrchserise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchserise.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchserise.Location = New System.Drawing.Point(267, 3)
        Me.txtsrchserise.Name = "txtsrchserise"
        Me.txtsrchserise.Size = New System.Drawing.Size(59, 22)
        Me.txtsrchserise.TabIndex = 542
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(403, 86)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(145, 42)
        Me.Panel10.TabIndex = 27
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(8, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(132, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(8, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(132, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'chkirno
        '
        Me.chkirno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkirno.ForeColor = System.Drawing.Color.Navy
        Me.chkirno.Location = New System.Drawing.Point(147, 4)
        Me.chkirno.Name = "chkirno"
        Me.chkirno.Size = New System.Drawing.Size(114, 21)
        Me.chkirno.TabIndex = 16
        Me.chkirno.Text = "IR No."
        Me.chkirno.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(134, 76)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(72, 21)
        Me.chkdatewise.TabIndex = 15
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(123, 86)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(278, 42)
        Me.Panel4.TabIndex = 14
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(175, 10)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(147, 13)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(49, 10)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(5, 13)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtsrchirno
        '
        Me.txtsrchirno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchirno.Location = New System.Drawing.Point(327, 3)
        Me.txtsrchirno.Name = "txtsrchirno"
        Me.txtsrchirno.Size = New System.Drawing.Size(85, 22)
        Me.txtsrchirno.TabIndex = 8
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcode.Location = New System.Drawing.Point(2, 6)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(69, 21)
        Me.lblcode.TabIndex = 583
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtentno
        '
        Me.txtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtentno.Enabled = False
        Me.txtentno.Location = New System.Drawing.Point(73, 5)
        Me.txtentno.Name = "txtentno"
        Me.txtentno.Size = New System.Drawing.Size(102, 22)
        Me.txtentno.TabIndex = 549
        '
        'gridtxtintimation
        '
        Me.gridtxtintimation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtintimation.CheckValue = False
        Me.gridtxtintimation.DbQuery = Nothing
        Me.gridtxtintimation.Location = New System.Drawing.Point(115, 348)
        Me.gridtxtintimation.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtintimation.Name = "gridtxtintimation"
        Me.gridtxtintimation.Size = New System.Drawing.Size(194, 23)
        Me.gridtxtintimation.TabIndex = 6
        Me.gridtxtintimation.TabNm = Nothing
        Me.gridtxtintimation.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtintimation.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtmsf
        '
        Me.txtmsf.Location = New System.Drawing.Point(249, 205)
        Me.txtmsf.Name = "txtmsf"
        Me.txtmsf.Size = New System.Drawing.Size(100, 22)
        Me.txtmsf.TabIndex = 548
        '
        'gridtxtminno
        '
        Me.gridtxtminno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtminno.CheckValue = False
        Me.gridtxtminno.DbQuery = Nothing
        Me.gridtxtminno.Location = New System.Drawing.Point(73, 80)
        Me.gridtxtminno.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtminno.Name = "gridtxtminno"
        Me.gridtxtminno.Size = New System.Drawing.Size(103, 23)
        Me.gridtxtminno.TabIndex = 4
        Me.gridtxtminno.TabNm = Nothing
        Me.gridtxtminno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtminno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnprint1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(7, 376)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 547
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(397, 4)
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
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(319, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 569
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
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
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtreceiveby)
        Me.Panel2.Controls.Add(Me.lblreceiveby)
        Me.Panel2.Controls.Add(Me.txtchlndate)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtbilldate)
        Me.Panel2.Controls.Add(Me.lblbilldate)
        Me.Panel2.Controls.Add(Me.txtchlnno)
        Me.Panel2.Controls.Add(Me.lblchallanno)
        Me.Panel2.Controls.Add(Me.txtbillno)
        Me.Panel2.Controls.Add(Me.lblbillno)
        Me.Panel2.Controls.Add(Me.txtdept)
        Me.Panel2.Controls.Add(Me.lbldept)
        Me.Panel2.Controls.Add(Me.txtrmks)
        Me.Panel2.Controls.Add(Me.lblremarks)
        Me.Panel2.Controls.Add(Me.txttype)
        Me.Panel2.Controls.Add(Me.lbltype)
        Me.Panel2.Controls.Add(Me.txtparty)
        Me.Panel2.Controls.Add(Me.lblparty)
        Me.Panel2.Controls.Add(Me.txtmindate)
        Me.Panel2.Controls.Add(Me.lblmindate)
        Me.Panel2.Location = New System.Drawing.Point(181, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(564, 124)
        Me.Panel2.TabIndex = 11
        '
        'txtreceiveby
        '
        Me.txtreceiveby.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtreceiveby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtreceiveby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtreceiveby.Location = New System.Drawing.Point(106, 76)
        Me.txtreceiveby.Name = "txtreceiveby"
        Me.txtreceiveby.ReadOnly = True
        Me.txtreceiveby.Size = New System.Drawing.Size(140, 22)
        Me.txtreceiveby.TabIndex = 31
        '
        'lblreceiveby
        '
        Me.lblreceiveby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblreceiveby.ForeColor = System.Drawing.Color.Navy
        Me.lblreceiveby.Location = New System.Drawing.Point(2, 76)
        Me.lblreceiveby.Name = "lblreceiveby"
        Me.lblreceiveby.Size = New System.Drawing.Size(98, 21)
        Me.lblreceiveby.TabIndex = 30
        Me.lblreceiveby.Text = "Receive By"
        '
        'txtchlndate
        '
        Me.txtchlndate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtchlndate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtchlndate.Location = New System.Drawing.Point(469, 51)
        Me.txtchlndate.Name = "txtchlndate"
        Me.txtchlndate.ReadOnly = True
        Me.txtchlndate.Size = New System.Drawing.Size(90, 22)
        Me.txtchlndate.TabIndex = 29
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(428, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Date"
        '
        'txtbilldate
        '
        Me.txtbilldate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbilldate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbilldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbilldate.Location = New System.Drawing.Point(469, 26)
        Me.txtbilldate.Name = "txtbilldate"
        Me.txtbilldate.ReadOnly = True
        Me.txtbilldate.Size = New System.Drawing.Size(90, 22)
        Me.txtbilldate.TabIndex = 27
        '
        'lblbilldate
        '
        Me.lblbilldate.AutoSize = True
        Me.lblbilldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbilldate.ForeColor = System.Drawing.Color.Navy
        Me.lblbilldate.Location = New System.Drawing.Point(428, 28)
        Me.lblbilldate.Name = "lblbilldate"
        Me.lblbilldate.Size = New System.Drawing.Size(37, 16)
        Me.lblbilldate.TabIndex = 26
        Me.lblbilldate.Text = "Date"
        '
        'txtchlnno
        '
        Me.txtchlnno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtchlnno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtchlnno.Location = New System.Drawing.Point(334, 51)
        Me.txtchlnno.Name = "txtchlnno"
        Me.txtchlnno.ReadOnly = True
        Me.txtchlnno.Size = New System.Drawing.Size(90, 22)
        Me.txtchlnno.TabIndex = 25
        '
        'lblchallanno
        '
        Me.lblchallanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchallanno.ForeColor = System.Drawing.Color.Navy
        Me.lblchallanno.Location = New System.Drawing.Point(254, 51)
        Me.lblchallanno.Name = "lblchallanno"
        Me.lblchallanno.Size = New System.Drawing.Size(80, 21)
        Me.lblchallanno.TabIndex = 24
        Me.lblchallanno.Text = "Challan No."
        '
        'txtbillno
        '
        Me.txtbillno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillno.Location = New System.Drawing.Point(334, 26)
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.ReadOnly = True
        Me.txtbillno.Size = New System.Drawing.Size(90, 22)
        Me.txtbillno.TabIndex = 23
        '
        'lblbillno
        '
        Me.lblbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbillno.ForeColor = System.Drawing.Color.Navy
        Me.lblbillno.Location = New System.Drawing.Point(254, 28)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(80, 21)
        Me.lblbillno.TabIndex = 22
        Me.lblbillno.Text = "Bill No."
        '
        'txtdept
        '
        Me.txtdept.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdept.Location = New System.Drawing.Point(106, 51)
        Me.txtdept.Name = "txtdept"
        Me.txtdept.ReadOnly = True
        Me.txtdept.Size = New System.Drawing.Size(140, 22)
        Me.txtdept.TabIndex = 21
        '
        'lbldept
        '
        Me.lbldept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldept.ForeColor = System.Drawing.Color.Navy
        Me.lbldept.Location = New System.Drawing.Point(2, 53)
        Me.lbldept.Name = "lbldept"
        Me.lbldept.Size = New System.Drawing.Size(98, 21)
        Me.lbldept.TabIndex = 20
        Me.lbldept.Text = "Dept"
        '
        'txtrmks
        '
        Me.txtrmks.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtrmks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrmks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrmks.Location = New System.Drawing.Point(334, 76)
        Me.txtrmks.Multiline = True
        Me.txtrmks.Name = "txtrmks"
        Me.txtrmks.ReadOnly = True
        Me.txtrmks.Size = New System.Drawing.Size(225, 43)
        Me.txtrmks.TabIndex = 19
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.Navy
        Me.lblremarks.Location = New System.Drawing.Point(254, 77)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(80, 21)
        Me.lblremarks.TabIndex = 18
        Me.lblremarks.Text = "Remarks"
        '
        'txttype
        '
        Me.txttype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txttype.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttype.Location = New System.Drawing.Point(106, 26)
        Me.txttype.Name = "txttype"
        Me.txttype.ReadOnly = True
        Me.txttype.Size = New System.Drawing.Size(140, 22)
        Me.txttype.TabIndex = 17
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.Navy
        Me.lbltype.Location = New System.Drawing.Point(2, 25)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(98, 21)
        Me.lbltype.TabIndex = 16
        Me.lbltype.Text = "Type"
        '
        'txtparty
        '
        Me.txtparty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtparty.Location = New System.Drawing.Point(334, 1)
        Me.txtparty.Name = "txtparty"
        Me.txtparty.ReadOnly = True
        Me.txtparty.Size = New System.Drawing.Size(225, 22)
        Me.txtparty.TabIndex = 15
        '
        'lblparty
        '
        Me.lblparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblparty.ForeColor = System.Drawing.Color.Navy
        Me.lblparty.Location = New System.Drawing.Point(254, 2)
        Me.lblparty.Name = "lblparty"
        Me.lblparty.Size = New System.Drawing.Size(80, 21)
        Me.lblparty.TabIndex = 14
        Me.lblparty.Text = "Party"
        '
        'txtmindate
        '
        Me.txtmindate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtmindate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmindate.Location = New System.Drawing.Point(106, 1)
        Me.txtmindate.Name = "txtmindate"
        Me.txtmindate.ReadOnly = True
        Me.txtmindate.Size = New System.Drawing.Size(140, 22)
        Me.txtmindate.TabIndex = 13
        '
        'lblmindate
        '
        Me.lblmindate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmindate.ForeColor = System.Drawing.Color.Navy
        Me.lblmindate.Location = New System.Drawing.Point(2, 1)
        Me.lblmindate.Name = "lblmindate"
        Me.lblmindate.Size = New System.Drawing.Size(98, 21)
        Me.lblmindate.TabIndex = 12
        Me.lblmindate.Text = "MIN Date"
        '
        'dtpicker
        '
        Me.dtpicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpicker.Location = New System.Drawing.Point(158, 55)
        Me.dtpicker.Name = "dtpicker"
        Me.dtpicker.Size = New System.Drawing.Size(18, 22)
        Me.dtpicker.TabIndex = 10
        '
        'mtbirdate
        '
        Me.mtbirdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbirdate.Location = New System.Drawing.Point(73, 55)
        Me.mtbirdate.Mask = "00/00/0000"
        Me.mtbirdate.Name = "mtbirdate"
        Me.mtbirdate.Size = New System.Drawing.Size(85, 22)
        Me.mtbirdate.TabIndex = 3
        Me.mtbirdate.ValidatingType = GetType(Date)
        '
        'txtirno
        '
        Me.txtirno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtirno.Location = New System.Drawing.Point(126, 30)
        Me.txtirno.MaxLength = 4
        Me.txtirno.Name = "txtirno"
        Me.txtirno.Size = New System.Drawing.Size(48, 22)
        Me.txtirno.TabIndex = 2
        '
        'lblminno
        '
        Me.lblminno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminno.ForeColor = System.Drawing.Color.Navy
        Me.lblminno.Location = New System.Drawing.Point(4, 82)
        Me.lblminno.Name = "lblminno"
        Me.lblminno.Size = New System.Drawing.Size(70, 21)
        Me.lblminno.TabIndex = 6
        Me.lblminno.Text = "MIN No."
        '
        'lblirdate
        '
        Me.lblirdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblirdate.ForeColor = System.Drawing.Color.Navy
        Me.lblirdate.Location = New System.Drawing.Point(4, 59)
        Me.lblirdate.Name = "lblirdate"
        Me.lblirdate.Size = New System.Drawing.Size(71, 21)
        Me.lblirdate.TabIndex = 5
        Me.lblirdate.Text = "IR Date"
        '
        'lblirno
        '
        Me.lblirno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblirno.ForeColor = System.Drawing.Color.Navy
        Me.lblirno.Location = New System.Drawing.Point(4, 33)
        Me.lblirno.Name = "lblirno"
        Me.lblirno.Size = New System.Drawing.Size(64, 21)
        Me.lblirno.TabIndex = 4
        Me.lblirno.Text = "IR No."
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.Navy
        Me.chksaveprint.Location = New System.Drawing.Point(439, 324)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(160, 21)
        Me.chksaveprint.TabIndex = 540
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Location = New System.Drawing.Point(115, 322)
        Me.txtremark.MaxLength = 100
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(316, 22)
        Me.txtremark.TabIndex = 5
        '
        'lblintimationby
        '
        Me.lblintimationby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblintimationby.ForeColor = System.Drawing.Color.Navy
        Me.lblintimationby.Location = New System.Drawing.Point(2, 350)
        Me.lblintimationby.Name = "lblintimationby"
        Me.lblintimationby.Size = New System.Drawing.Size(105, 21)
        Me.lblintimationby.TabIndex = 544
        Me.lblintimationby.Text = "Intimation By"
        '
        'lblremark
        '
        Me.lblremark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremark.ForeColor = System.Drawing.Color.Navy
        Me.lblremark.Location = New System.Drawing.Point(1, 324)
        Me.lblremark.Name = "lblremark"
        Me.lblremark.Size = New System.Drawing.Size(90, 21)
        Me.lblremark.TabIndex = 542
        Me.lblremark.Text = "Remark"
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(506, 388)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 546
        Me.LBMessage.Text = "Message"
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(605, 324)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(137, 21)
        Me.lblprint.TabIndex = 590
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(608, 347)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 24)
        Me.cmbprint.TabIndex = 589
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(73, 103)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(11, 9, 11, 9)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(103, 24)
        Me.gridtxtentno.TabIndex = 592
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 127)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(742, 194)
        Me.MSF.TabIndex = 12
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(73, 30)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(51, 23)
        Me.gridtxtseries.TabIndex = 1
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(615, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 547
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(757, 28)
        Me.lbltitle.TabIndex = 3
        Me.lbltitle.Text = "Intimation"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(24, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 557
        Me.LblRight.Text = "Rights"
        '
        'Frm_IR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 455)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_IR"
        Me.Text = "Frm_IR"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
