Namespace Inventory
Partial Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Inspection_Clearance))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chknorej = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Gridtxtserchdepartment = New gridtxt1
        Me.Gridtxtsrchpartyname = New gridtxt1
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbsrchdepartment = New System.Windows.Forms.RadioButton
        Me.rbsrchpartyname = New System.Windows.Forms.RadioButton
        Me.rbsrchicno = New System.Windows.Forms.RadioButton
        Me.chkpartyname = New System.Windows.Forms.CheckBox
        Me.chkdepartment = New System.Windows.Forms.CheckBox
        Me.txtsrchserise = New System.Windows.Forms.TextBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.chkicno = New System.Windows.Forms.CheckBox
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtsrchicno = New System.Windows.Forms.TextBox
        Me.LBLEFTprint = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.Gridtxticby = New gridtxt1
        Me.txtmsf = New System.Windows.Forms.TextBox
        Me.gridtxtirno = New gridtxt1
        Me.txtentno = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.LBMessage = New System.Windows.Forms.Label
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.lblinspectionclearanceby = New System.Windows.Forms.Label
        Me.lblremark = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtreceiveby = New System.Windows.Forms.TextBox
        Me.lblreceiveby = New System.Windows.Forms.Label
        Me.txtchlndate = New System.Windows.Forms.TextBox
        Me.lblchallandate = New System.Windows.Forms.Label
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
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.mtbicdate = New System.Windows.Forms.MaskedTextBox
        Me.txticno = New System.Windows.Forms.TextBox
        Me.lblirno = New System.Windows.Forms.Label
        Me.lblicdate = New System.Windows.Forms.Label
        Me.lblicno = New System.Windows.Forms.Label
        Me.gridtxtentno = New gridtxt1
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.gridtxtseries = New gridtxt1
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chknorej)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LBLEFTprint)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.Gridtxticby)
        Me.Panel1.Controls.Add(Me.txtmsf)
        Me.Panel1.Controls.Add(Me.gridtxtirno)
        Me.Panel1.Controls.Add(Me.txtentno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.txtremark)
        Me.Panel1.Controls.Add(Me.lblinspectionclearanceby)
        Me.Panel1.Controls.Add(Me.lblremark)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.mtbicdate)
        Me.Panel1.Controls.Add(Me.txticno)
        Me.Panel1.Controls.Add(Me.lblirno)
        Me.Panel1.Controls.Add(Me.lblicdate)
        Me.Panel1.Controls.Add(Me.lblicno)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(753, 416)
        Me.Panel1.TabIndex = 0
        '
        'chknorej
        '
        Me.chknorej.ForeColor = System.Drawing.Color.DarkBlue
        Me.chknorej.Location = New System.Drawing.Point(524, 107)
        Me.chknorej.Name = "chknorej"
        Me.chknorej.Size = New System.Drawing.Size(143, 21)
        Me.chknorej.TabIndex = 594
        Me.chknorej.Text = "No Rejection"
        Me.chknorej.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Gridtxtserchdepartment)
        Me.Panel2.Controls.Add(Me.Gridtxtsrchpartyname)
        Me.Panel2.Controls.Add(Me.DGV)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.chkpartyname)
        Me.Panel2.Controls.Add(Me.chkdepartment)
        Me.Panel2.Controls.Add(Me.txtsrchserise)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.chkicno)
        Me.Panel2.Controls.Add(Me.chkdatewise)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.txtsrchicno)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(760, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(753, 416)
        Me.Panel2.TabIndex = 559
        '
        'Gridtxtserchdepartment
        '
        Me.Gridtxtserchdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtserchdepartment.CheckValue = False
        Me.Gridtxtserchdepartment.DbQuery = Nothing
        Me.Gridtxtserchdepartment.Location = New System.Drawing.Point(261, 33)
        Me.Gridtxtserchdepartment.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.Gridtxtserchdepartment.Name = "Gridtxtserchdepartment"
        Me.Gridtxtserchdepartment.Size = New System.Drawing.Size(316, 22)
        Me.Gridtxtserchdepartment.TabIndex = 558
        Me.Gridtxtserchdepartment.TabNm = Nothing
        Me.Gridtxtserchdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtserchdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtsrchpartyname
        '
        Me.Gridtxtsrchpartyname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsrchpartyname.CheckValue = False
        Me.Gridtxtsrchpartyname.DbQuery = Nothing
        Me.Gridtxtsrchpartyname.Location = New System.Drawing.Point(261, 58)
        Me.Gridtxtsrchpartyname.Margin = New System.Windows.Forms.Padding(12, 9, 12, 9)
        Me.Gridtxtsrchpartyname.Name = "Gridtxtsrchpartyname"
        Me.Gridtxtsrchpartyname.Size = New System.Drawing.Size(316, 25)
        Me.Gridtxtsrchpartyname.TabIndex = 560
        Me.Gridtxtsrchpartyname.TabNm = Nothing
        Me.Gridtxtsrchpartyname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrchpartyname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column1, Me.Column11})
        Me.DGV.Location = New System.Drawing.Point(5, 135)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(744, 278)
        Me.DGV.TabIndex = 566
        '
        'Column2
        '
        Me.Column2.HeaderText = "IRNO."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 65
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.HeaderText = "IR DATE"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 91
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'Column6
        '
        Me.Column6.HeaderText = "Department"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 130
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column8
        '
        Me.Column8.HeaderText = "PartyName"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 358
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Visible = False
        '
        'Column10
        '
        Me.Column10.HeaderText = "MIN NO."
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 80
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'Column11
        '
        Me.Column11.HeaderText = "EntNo"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Visible = False
        Me.Column11.Width = 75
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.btnclose1)
        Me.Panel6.Controls.Add(Me.btnfind1)
        Me.Panel6.Location = New System.Drawing.Point(555, 91)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(188, 42)
        Me.Panel6.TabIndex = 565
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(94, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(10, 7)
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
        Me.lblorderby.Location = New System.Drawing.Point(13, 48)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(73, 21)
        Me.lblorderby.TabIndex = 562
        Me.lblorderby.Text = "Order By"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbsrchdepartment)
        Me.Panel5.Controls.Add(Me.rbsrchpartyname)
        Me.Panel5.Controls.Add(Me.rbsrchicno)
        Me.Panel5.Location = New System.Drawing.Point(5, 61)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(116, 72)
        Me.Panel5.TabIndex = 561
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
        Me.rbsrchpartyname.Size = New System.Drawing.Size(118, 21)
        Me.rbsrchpartyname.TabIndex = 1
        Me.rbsrchpartyname.Text = "Party Name"
        Me.rbsrchpartyname.UseVisualStyleBackColor = True
        '
        'rbsrchicno
        '
        Me.rbsrchicno.Checked = True
        Me.rbsrchicno.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchicno.Location = New System.Drawing.Point(2, 9)
        Me.rbsrchicno.Name = "rbsrchicno"
        Me.rbsrchicno.Size = New System.Drawing.Size(100, 21)
        Me.rbsrchicno.TabIndex = 0
        Me.rbsrchicno.TabStop = True
        Me.rbsrchicno.Text = "IC No."
        Me.rbsrchicno.UseVisualStyleBackColor = True
        '
        'chkpartyname
        '
        Me.chkpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartyname.ForeColor = System.Drawing.Color.Blue
        Me.chkpartyname.Location = New System.Drawing.Point(136, 58)
        Me.chkpartyname.Name = "chkpartyname"
        Me.chkpartyname.Size = New System.Drawing.Size(117, 21)
        Me.chkpartyname.TabIndex = 559
        Me.chkpartyname.Text = "Party Name"
        Me.chkpartyname.UseVisualStyleBackColor = True
        '
        'chkdepartment
        '
        Me.chkdepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepartment.ForeColor = System.Drawing.Color.Blue
        Me.chkdepartment.Location = New System.Drawing.Point(136, 35)
        Me.chkdepartment.Name = "chkdepartment"
        Me.chkdepartment.Size = New System.Drawing.Size(116, 21)
        Me.chkdepartment.TabIndex = 557
        Me.chkdepartment.Text = "Department"
        Me.chkdepartment.UseVisualStyleBackColor = True
        '
        'txtsrchserise
        '
        Me.txtsrchserise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchserise.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchserise.Location = New System.Drawing.Point(261, 8)
        Me.txtsrchserise.Name = "txtsrchserise"
        Me.txtsrchserise.Size = New System.Drawing.Size(61, 22)
        Me.txtsrchserise.TabIndex = 556
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(407, 91)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(145, 42)
        Me.Panel10.TabIndex = 555
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(8, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(125, 21)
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
        Me.rbascending.Size = New System.Drawing.Size(125, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'chkicno
        '
        Me.chkicno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkicno.ForeColor = System.Drawing.Color.Navy
        Me.chkicno.Location = New System.Drawing.Point(136, 10)
        Me.chkicno.Name = "chkicno"
        Me.chkicno.Size = New System.Drawing.Size(100, 21)
        Me.chkicno.TabIndex = 554
        Me.chkicno.Text = "IC No."
        Me.chkicno.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(135, 81)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(75, 21)
        Me.chkdatewise.TabIndex = 553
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
        Me.Panel4.Location = New System.Drawing.Point(124, 91)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(279, 42)
        Me.Panel4.TabIndex = 552
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(176, 10)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(148, 13)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(50, 10)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(6, 13)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtsrchicno
        '
        Me.txtsrchicno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchicno.Location = New System.Drawing.Point(323, 8)
        Me.txtsrchicno.Name = "txtsrchicno"
        Me.txtsrchicno.Size = New System.Drawing.Size(83, 22)
        Me.txtsrchicno.TabIndex = 551
        '
        'LBLEFTprint
        '
        Me.LBLEFTprint.Location = New System.Drawing.Point(426, 319)
        Me.LBLEFTprint.Name = "LBLEFTprint"
        Me.LBLEFTprint.Size = New System.Drawing.Size(321, 22)
        Me.LBLEFTprint.TabIndex = 567
        Me.LBLEFTprint.Text = "Label1"
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Location = New System.Drawing.Point(5, 3)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(59, 21)
        Me.lblcode.TabIndex = 566
        Me.lblcode.Text = "Code"
        '
        'Gridtxticby
        '
        Me.Gridtxticby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxticby.CheckValue = False
        Me.Gridtxticby.DbQuery = Nothing
        Me.Gridtxticby.Location = New System.Drawing.Point(207, 318)
        Me.Gridtxticby.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxticby.Name = "Gridtxticby"
        Me.Gridtxticby.Size = New System.Drawing.Size(215, 24)
        Me.Gridtxticby.TabIndex = 6
        Me.Gridtxticby.TabNm = Nothing
        Me.Gridtxticby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxticby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtmsf
        '
        Me.txtmsf.Location = New System.Drawing.Point(245, 214)
        Me.txtmsf.Name = "txtmsf"
        Me.txtmsf.Size = New System.Drawing.Size(100, 22)
        Me.txtmsf.TabIndex = 565
        '
        'gridtxtirno
        '
        Me.gridtxtirno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtirno.CheckValue = False
        Me.gridtxtirno.DbQuery = Nothing
        Me.gridtxtirno.Location = New System.Drawing.Point(71, 78)
        Me.gridtxtirno.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtirno.Name = "gridtxtirno"
        Me.gridtxtirno.Size = New System.Drawing.Size(108, 25)
        Me.gridtxtirno.TabIndex = 4
        Me.gridtxtirno.TabNm = Nothing
        Me.gridtxtirno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtirno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtentno
        '
        Me.txtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtentno.Enabled = False
        Me.txtentno.Location = New System.Drawing.Point(71, 3)
        Me.txtentno.Name = "txtentno"
        Me.txtentno.Size = New System.Drawing.Size(108, 22)
        Me.txtentno.TabIndex = 564
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Controls.Add(Me.Button3)
        Me.Panel8.Controls.Add(Me.Button2)
        Me.Panel8.Controls.Add(Me.Button1)
        Me.Panel8.Location = New System.Drawing.Point(3, 373)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(436, 36)
        Me.Panel8.TabIndex = 563
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(9, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 565
        Me.btnnew1.Text = "&NEW"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(349, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(94, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(264, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 568
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(179, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 567
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(9, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 25)
        Me.Button3.TabIndex = 565
        Me.Button3.Text = "&NEW"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(94, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 25)
        Me.Button2.TabIndex = 566
        Me.Button2.Text = "&SAVE"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(179, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 25)
        Me.Button1.TabIndex = 567
        Me.Button1.Text = "&DELETE"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(444, 381)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 562
        Me.LBMessage.Text = "Message"
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Location = New System.Drawing.Point(207, 344)
        Me.txtremark.MaxLength = 100
        Me.txtremark.Multiline = True
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(316, 23)
        Me.txtremark.TabIndex = 5
        '
        'lblinspectionclearanceby
        '
        Me.lblinspectionclearanceby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinspectionclearanceby.ForeColor = System.Drawing.Color.Blue
        Me.lblinspectionclearanceby.Location = New System.Drawing.Point(8, 318)
        Me.lblinspectionclearanceby.Name = "lblinspectionclearanceby"
        Me.lblinspectionclearanceby.Size = New System.Drawing.Size(192, 21)
        Me.lblinspectionclearanceby.TabIndex = 557
        Me.lblinspectionclearanceby.Text = "Inspection Clearance By"
        '
        'lblremark
        '
        Me.lblremark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremark.ForeColor = System.Drawing.Color.Navy
        Me.lblremark.Location = New System.Drawing.Point(8, 343)
        Me.lblremark.Name = "lblremark"
        Me.lblremark.Size = New System.Drawing.Size(192, 21)
        Me.lblremark.TabIndex = 555
        Me.lblremark.Text = "Remark"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.txtreceiveby)
        Me.Panel3.Controls.Add(Me.lblreceiveby)
        Me.Panel3.Controls.Add(Me.txtchlndate)
        Me.Panel3.Controls.Add(Me.lblchallandate)
        Me.Panel3.Controls.Add(Me.txtbilldate)
        Me.Panel3.Controls.Add(Me.lblbilldate)
        Me.Panel3.Controls.Add(Me.txtchlnno)
        Me.Panel3.Controls.Add(Me.lblchallanno)
        Me.Panel3.Controls.Add(Me.txtbillno)
        Me.Panel3.Controls.Add(Me.lblbillno)
        Me.Panel3.Controls.Add(Me.txtdept)
        Me.Panel3.Controls.Add(Me.lbldept)
        Me.Panel3.Controls.Add(Me.txtrmks)
        Me.Panel3.Controls.Add(Me.lblremarks)
        Me.Panel3.Controls.Add(Me.txttype)
        Me.Panel3.Controls.Add(Me.lbltype)
        Me.Panel3.Controls.Add(Me.txtparty)
        Me.Panel3.Controls.Add(Me.lblparty)
        Me.Panel3.Controls.Add(Me.txtmindate)
        Me.Panel3.Controls.Add(Me.lblmindate)
        Me.Panel3.Location = New System.Drawing.Point(206, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(547, 102)
        Me.Panel3.TabIndex = 551
        '
        'txtreceiveby
        '
        Me.txtreceiveby.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtreceiveby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtreceiveby.Location = New System.Drawing.Point(95, 76)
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
        Me.lblreceiveby.Size = New System.Drawing.Size(94, 21)
        Me.lblreceiveby.TabIndex = 30
        Me.lblreceiveby.Text = "Received By"
        '
        'txtchlndate
        '
        Me.txtchlndate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtchlndate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlndate.Location = New System.Drawing.Point(452, 51)
        Me.txtchlndate.Name = "txtchlndate"
        Me.txtchlndate.ReadOnly = True
        Me.txtchlndate.Size = New System.Drawing.Size(90, 22)
        Me.txtchlndate.TabIndex = 29
        '
        'lblchallandate
        '
        Me.lblchallandate.AutoSize = True
        Me.lblchallandate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchallandate.ForeColor = System.Drawing.Color.Navy
        Me.lblchallandate.Location = New System.Drawing.Point(413, 53)
        Me.lblchallandate.Name = "lblchallandate"
        Me.lblchallandate.Size = New System.Drawing.Size(37, 16)
        Me.lblchallandate.TabIndex = 28
        Me.lblchallandate.Text = "Date"
        '
        'txtbilldate
        '
        Me.txtbilldate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbilldate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbilldate.Location = New System.Drawing.Point(452, 26)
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
        Me.lblbilldate.Location = New System.Drawing.Point(413, 28)
        Me.lblbilldate.Name = "lblbilldate"
        Me.lblbilldate.Size = New System.Drawing.Size(37, 16)
        Me.lblbilldate.TabIndex = 26
        Me.lblbilldate.Text = "Date"
        '
        'txtchlnno
        '
        Me.txtchlnno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtchlnno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtchlnno.Location = New System.Drawing.Point(317, 51)
        Me.txtchlnno.Name = "txtchlnno"
        Me.txtchlnno.ReadOnly = True
        Me.txtchlnno.Size = New System.Drawing.Size(90, 22)
        Me.txtchlnno.TabIndex = 25
        '
        'lblchallanno
        '
        Me.lblchallanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchallanno.ForeColor = System.Drawing.Color.Navy
        Me.lblchallanno.Location = New System.Drawing.Point(236, 51)
        Me.lblchallanno.Name = "lblchallanno"
        Me.lblchallanno.Size = New System.Drawing.Size(80, 21)
        Me.lblchallanno.TabIndex = 24
        Me.lblchallanno.Text = "Challan No."
        '
        'txtbillno
        '
        Me.txtbillno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.Location = New System.Drawing.Point(317, 26)
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.ReadOnly = True
        Me.txtbillno.Size = New System.Drawing.Size(90, 22)
        Me.txtbillno.TabIndex = 23
        '
        'lblbillno
        '
        Me.lblbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbillno.ForeColor = System.Drawing.Color.Navy
        Me.lblbillno.Location = New System.Drawing.Point(236, 26)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(80, 21)
        Me.lblbillno.TabIndex = 22
        Me.lblbillno.Text = "Bill No."
        '
        'txtdept
        '
        Me.txtdept.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdept.Location = New System.Drawing.Point(95, 51)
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
        Me.lbldept.Size = New System.Drawing.Size(94, 21)
        Me.lbldept.TabIndex = 20
        Me.lbldept.Text = "Dept"
        '
        'txtrmks
        '
        Me.txtrmks.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtrmks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrmks.Location = New System.Drawing.Point(317, 76)
        Me.txtrmks.Multiline = True
        Me.txtrmks.Name = "txtrmks"
        Me.txtrmks.ReadOnly = True
        Me.txtrmks.Size = New System.Drawing.Size(225, 22)
        Me.txtrmks.TabIndex = 19
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.Navy
        Me.lblremarks.Location = New System.Drawing.Point(236, 76)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(80, 21)
        Me.lblremarks.TabIndex = 18
        Me.lblremarks.Text = "Remarks"
        '
        'txttype
        '
        Me.txttype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txttype.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttype.Location = New System.Drawing.Point(95, 26)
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
        Me.lbltype.Size = New System.Drawing.Size(94, 21)
        Me.lbltype.TabIndex = 16
        Me.lbltype.Text = "Type"
        '
        'txtparty
        '
        Me.txtparty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtparty.Location = New System.Drawing.Point(317, 1)
        Me.txtparty.Name = "txtparty"
        Me.txtparty.ReadOnly = True
        Me.txtparty.Size = New System.Drawing.Size(225, 22)
        Me.txtparty.TabIndex = 15
        '
        'lblparty
        '
        Me.lblparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblparty.ForeColor = System.Drawing.Color.Navy
        Me.lblparty.Location = New System.Drawing.Point(236, 1)
        Me.lblparty.Name = "lblparty"
        Me.lblparty.Size = New System.Drawing.Size(80, 21)
        Me.lblparty.TabIndex = 14
        Me.lblparty.Text = "Party"
        '
        'txtmindate
        '
        Me.txtmindate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtmindate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmindate.Location = New System.Drawing.Point(95, 1)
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
        Me.lblmindate.Size = New System.Drawing.Size(94, 21)
        Me.lblmindate.TabIndex = 12
        Me.lblmindate.Text = "MIN Date"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(161, 53)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(18, 22)
        Me.DateTimePicker1.TabIndex = 549
        '
        'mtbicdate
        '
        Me.mtbicdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbicdate.Location = New System.Drawing.Point(71, 53)
        Me.mtbicdate.Mask = "00/00/0000"
        Me.mtbicdate.Name = "mtbicdate"
        Me.mtbicdate.Size = New System.Drawing.Size(90, 22)
        Me.mtbicdate.TabIndex = 3
        Me.mtbicdate.ValidatingType = GetType(Date)
        '
        'txticno
        '
        Me.txticno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txticno.Location = New System.Drawing.Point(139, 29)
        Me.txticno.MaxLength = 4
        Me.txticno.Name = "txticno"
        Me.txticno.Size = New System.Drawing.Size(61, 22)
        Me.txticno.TabIndex = 2
        '
        'lblirno
        '
        Me.lblirno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblirno.ForeColor = System.Drawing.Color.Navy
        Me.lblirno.Location = New System.Drawing.Point(5, 78)
        Me.lblirno.Name = "lblirno"
        Me.lblirno.Size = New System.Drawing.Size(59, 21)
        Me.lblirno.TabIndex = 545
        Me.lblirno.Text = "IR No."
        '
        'lblicdate
        '
        Me.lblicdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblicdate.ForeColor = System.Drawing.Color.Navy
        Me.lblicdate.Location = New System.Drawing.Point(5, 53)
        Me.lblicdate.Name = "lblicdate"
        Me.lblicdate.Size = New System.Drawing.Size(59, 21)
        Me.lblicdate.TabIndex = 544
        Me.lblicdate.Text = "IC Date"
        '
        'lblicno
        '
        Me.lblicno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblicno.ForeColor = System.Drawing.Color.Navy
        Me.lblicno.Location = New System.Drawing.Point(5, 28)
        Me.lblicno.Name = "lblicno"
        Me.lblicno.Size = New System.Drawing.Size(59, 21)
        Me.lblicno.TabIndex = 543
        Me.lblicno.Text = "IC No."
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(71, 103)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(15, 11, 15, 11)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(108, 24)
        Me.gridtxtentno.TabIndex = 593
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 129)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(748, 186)
        Me.MSF.TabIndex = 552
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(71, 28)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(66, 24)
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
        Me.lblmode.TabIndex = 561
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(2, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(754, 28)
        Me.lbltitle.TabIndex = 542
        Me.lbltitle.Text = "Inspection Clearance"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(13, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 562
        Me.LblRight.Text = "Rights"
        '
        'Frm_Inspection_Clearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 452)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_Inspection_Clearance"
        Me.Text = "Frm_Inspection_Clearance"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
