Namespace Inventory
Partial Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_PhysicalDispatchMachine))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbldispatchparty = New System.Windows.Forms.Label
        Me.GridtxtdispatchPartyNm = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.LBLEFT = New System.Windows.Forms.Label
        Me.lblphysicaldispno = New System.Windows.Forms.Label
        Me.lblphysicaldispdate = New System.Windows.Forms.Label
        Me.lbldrivernm = New System.Windows.Forms.Label
        Me.lblcontactno = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.lblTruckno = New System.Windows.Forms.Label
        Me.lbltranspoternm = New System.Windows.Forms.Label
        Me.lbldispatchno = New System.Windows.Forms.Label
        Me.txtcodeno = New System.Windows.Forms.TextBox
        Me.Gridtxtphysicaldispseries = New Inventory.gridtxt1
        Me.txtphysicaldispno = New System.Windows.Forms.TextBox
        Me.mtbphysicaldispdate = New System.Windows.Forms.MaskedTextBox
        Me.DTP1 = New System.Windows.Forms.DateTimePicker
        Me.Gridtxtdispatchno = New Inventory.gridtxt1
        Me.txttranspoternm = New System.Windows.Forms.TextBox
        Me.Txtset = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txttruckno = New System.Windows.Forms.TextBox
        Me.txtdrivernm = New System.Windows.Forms.TextBox
        Me.txtcontactno = New System.Windows.Forms.TextBox
        Me.LBLEFTtotweight = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Gridtxtdspno = New Inventory.gridtxt1
        Me.GridtxtParty = New Inventory.gridtxt1
        Me.ChkParty = New System.Windows.Forms.CheckBox
        Me.cmbpdpnosearch = New System.Windows.Forms.ComboBox
        Me.Gridtxtpdpnosearch = New Inventory.gridtxt1
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbpdpdt = New System.Windows.Forms.RadioButton
        Me.rbdspno = New System.Windows.Forms.RadioButton
        Me.rbpdpno = New System.Windows.Forms.RadioButton
        Me.chkpdpno = New System.Windows.Forms.CheckBox
        Me.chkdspno = New System.Windows.Forms.CheckBox
        Me.chktranspoter = New System.Windows.Forms.CheckBox
        Me.chkpdpdate = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.MSFSearch = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txttranspoter = New System.Windows.Forms.TextBox
        Me.lblsearch = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.MSFSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(14, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 561
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(556, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 560
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(704, 28)
        Me.lbltitle.TabIndex = 559
        Me.lbltitle.Text = "Physical Dispatch Machine Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbldispatchparty)
        Me.Panel1.Controls.Add(Me.GridtxtdispatchPartyNm)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.LBLEFT)
        Me.Panel1.Controls.Add(Me.lblphysicaldispno)
        Me.Panel1.Controls.Add(Me.lblphysicaldispdate)
        Me.Panel1.Controls.Add(Me.lbldrivernm)
        Me.Panel1.Controls.Add(Me.lblcontactno)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.lblTruckno)
        Me.Panel1.Controls.Add(Me.lbltranspoternm)
        Me.Panel1.Controls.Add(Me.lbldispatchno)
        Me.Panel1.Controls.Add(Me.txtcodeno)
        Me.Panel1.Controls.Add(Me.Gridtxtphysicaldispseries)
        Me.Panel1.Controls.Add(Me.txtphysicaldispno)
        Me.Panel1.Controls.Add(Me.mtbphysicaldispdate)
        Me.Panel1.Controls.Add(Me.DTP1)
        Me.Panel1.Controls.Add(Me.Gridtxtdispatchno)
        Me.Panel1.Controls.Add(Me.txttranspoternm)
        Me.Panel1.Controls.Add(Me.Txtset)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.txttruckno)
        Me.Panel1.Controls.Add(Me.txtdrivernm)
        Me.Panel1.Controls.Add(Me.txtcontactno)
        Me.Panel1.Controls.Add(Me.LBLEFTtotweight)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(750, 427)
        Me.Panel1.TabIndex = 562
        '
        'lbldispatchparty
        '
        Me.lbldispatchparty.Location = New System.Drawing.Point(1, 85)
        Me.lbldispatchparty.Name = "lbldispatchparty"
        Me.lbldispatchparty.Size = New System.Drawing.Size(125, 21)
        Me.lbldispatchparty.TabIndex = 604
        Me.lbldispatchparty.Text = "Dispatch Party"
        Me.lbldispatchparty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridtxtdispatchPartyNm
        '
        Me.GridtxtdispatchPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtdispatchPartyNm.CheckValue = False
        Me.GridtxtdispatchPartyNm.DbQuery = Nothing
        Me.GridtxtdispatchPartyNm.Location = New System.Drawing.Point(145, 82)
        Me.GridtxtdispatchPartyNm.Margin = New System.Windows.Forms.Padding(5)
        Me.GridtxtdispatchPartyNm.Name = "GridtxtdispatchPartyNm"
        Me.GridtxtdispatchPartyNm.Size = New System.Drawing.Size(358, 23)
        Me.GridtxtdispatchPartyNm.TabIndex = 605
        Me.GridtxtdispatchPartyNm.TabNm = Nothing
        Me.GridtxtdispatchPartyNm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtdispatchPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.Panel8.Location = New System.Drawing.Point(5, 384)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(485, 36)
        Me.Panel8.TabIndex = 537
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(319, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 571
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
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
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(692, 391)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(51, 24)
        Me.cmbprint.TabIndex = 600
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(644, 393)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(47, 21)
        Me.lblprint.TabIndex = 601
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(500, 393)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(138, 21)
        Me.chksaveprint.TabIndex = 602
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'LBLEFT
        '
        Me.LBLEFT.Location = New System.Drawing.Point(267, 114)
        Me.LBLEFT.Name = "LBLEFT"
        Me.LBLEFT.Size = New System.Drawing.Size(417, 21)
        Me.LBLEFT.TabIndex = 597
        Me.LBLEFT.Text = "Machine No And Name"
        '
        'lblphysicaldispno
        '
        Me.lblphysicaldispno.Location = New System.Drawing.Point(1, 29)
        Me.lblphysicaldispno.Name = "lblphysicaldispno"
        Me.lblphysicaldispno.Size = New System.Drawing.Size(144, 21)
        Me.lblphysicaldispno.TabIndex = 594
        Me.lblphysicaldispno.Text = "Physical Disp. No."
        Me.lblphysicaldispno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblphysicaldispdate
        '
        Me.lblphysicaldispdate.Location = New System.Drawing.Point(1, 54)
        Me.lblphysicaldispdate.Name = "lblphysicaldispdate"
        Me.lblphysicaldispdate.Size = New System.Drawing.Size(144, 21)
        Me.lblphysicaldispdate.TabIndex = 592
        Me.lblphysicaldispdate.Text = "Physical Disp. Date"
        Me.lblphysicaldispdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldrivernm
        '
        Me.lbldrivernm.Location = New System.Drawing.Point(346, 31)
        Me.lbldrivernm.Name = "lbldrivernm"
        Me.lbldrivernm.Size = New System.Drawing.Size(125, 21)
        Me.lbldrivernm.TabIndex = 586
        Me.lbldrivernm.Text = "Driver Name"
        Me.lbldrivernm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcontactno
        '
        Me.lblcontactno.Location = New System.Drawing.Point(346, 56)
        Me.lblcontactno.Name = "lblcontactno"
        Me.lblcontactno.Size = New System.Drawing.Size(125, 21)
        Me.lblcontactno.TabIndex = 585
        Me.lblcontactno.Text = "Contact No."
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcode.Location = New System.Drawing.Point(1, 4)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(144, 21)
        Me.lblcode.TabIndex = 584
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTruckno
        '
        Me.lblTruckno.Location = New System.Drawing.Point(346, 6)
        Me.lblTruckno.Name = "lblTruckno"
        Me.lblTruckno.Size = New System.Drawing.Size(125, 21)
        Me.lblTruckno.TabIndex = 3
        Me.lblTruckno.Text = "Truck No."
        Me.lblTruckno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltranspoternm
        '
        Me.lbltranspoternm.Location = New System.Drawing.Point(1, 138)
        Me.lbltranspoternm.Name = "lbltranspoternm"
        Me.lbltranspoternm.Size = New System.Drawing.Size(144, 21)
        Me.lbltranspoternm.TabIndex = 2
        Me.lbltranspoternm.Text = "Transpoter Name"
        Me.lbltranspoternm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldispatchno
        '
        Me.lbldispatchno.Location = New System.Drawing.Point(1, 113)
        Me.lbldispatchno.Name = "lbldispatchno"
        Me.lbldispatchno.Size = New System.Drawing.Size(144, 21)
        Me.lbldispatchno.TabIndex = 1
        Me.lbldispatchno.Text = "Machine No."
        Me.lbldispatchno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcodeno
        '
        Me.txtcodeno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcodeno.Location = New System.Drawing.Point(145, 3)
        Me.txtcodeno.Name = "txtcodeno"
        Me.txtcodeno.ReadOnly = True
        Me.txtcodeno.Size = New System.Drawing.Size(121, 22)
        Me.txtcodeno.TabIndex = 583
        '
        'Gridtxtphysicaldispseries
        '
        Me.Gridtxtphysicaldispseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtphysicaldispseries.CheckValue = False
        Me.Gridtxtphysicaldispseries.DbQuery = Nothing
        Me.Gridtxtphysicaldispseries.Location = New System.Drawing.Point(145, 28)
        Me.Gridtxtphysicaldispseries.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtphysicaldispseries.Name = "Gridtxtphysicaldispseries"
        Me.Gridtxtphysicaldispseries.Size = New System.Drawing.Size(67, 22)
        Me.Gridtxtphysicaldispseries.TabIndex = 1
        Me.Gridtxtphysicaldispseries.TabNm = Nothing
        Me.Gridtxtphysicaldispseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtphysicaldispseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtphysicaldispno
        '
        Me.txtphysicaldispno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtphysicaldispno.Location = New System.Drawing.Point(215, 28)
        Me.txtphysicaldispno.MaxLength = 8
        Me.txtphysicaldispno.Name = "txtphysicaldispno"
        Me.txtphysicaldispno.Size = New System.Drawing.Size(62, 22)
        Me.txtphysicaldispno.TabIndex = 2
        '
        'mtbphysicaldispdate
        '
        Me.mtbphysicaldispdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbphysicaldispdate.Location = New System.Drawing.Point(145, 53)
        Me.mtbphysicaldispdate.Mask = "00/00/0000"
        Me.mtbphysicaldispdate.Name = "mtbphysicaldispdate"
        Me.mtbphysicaldispdate.Size = New System.Drawing.Size(87, 22)
        Me.mtbphysicaldispdate.TabIndex = 3
        Me.mtbphysicaldispdate.ValidatingType = GetType(Date)
        '
        'DTP1
        '
        Me.DTP1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP1.Location = New System.Drawing.Point(231, 53)
        Me.DTP1.Name = "DTP1"
        Me.DTP1.Size = New System.Drawing.Size(17, 22)
        Me.DTP1.TabIndex = 598
        '
        'Gridtxtdispatchno
        '
        Me.Gridtxtdispatchno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdispatchno.CheckValue = False
        Me.Gridtxtdispatchno.DbQuery = Nothing
        Me.Gridtxtdispatchno.Location = New System.Drawing.Point(145, 112)
        Me.Gridtxtdispatchno.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtdispatchno.Name = "Gridtxtdispatchno"
        Me.Gridtxtdispatchno.Size = New System.Drawing.Size(121, 22)
        Me.Gridtxtdispatchno.TabIndex = 4
        Me.Gridtxtdispatchno.TabNm = Nothing
        Me.Gridtxtdispatchno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdispatchno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txttranspoternm
        '
        Me.txttranspoternm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttranspoternm.Location = New System.Drawing.Point(145, 137)
        Me.txttranspoternm.MaxLength = 50
        Me.txttranspoternm.Name = "txttranspoternm"
        Me.txttranspoternm.Size = New System.Drawing.Size(212, 22)
        Me.txttranspoternm.TabIndex = 5
        '
        'Txtset
        '
        Me.Txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtset.Location = New System.Drawing.Point(294, 257)
        Me.Txtset.Name = "Txtset"
        Me.Txtset.Size = New System.Drawing.Size(100, 22)
        Me.Txtset.TabIndex = 599
        Me.Txtset.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 163)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(742, 217)
        Me.MSF.TabIndex = 591
        '
        'txttruckno
        '
        Me.txttruckno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttruckno.Location = New System.Drawing.Point(471, 3)
        Me.txttruckno.MaxLength = 30
        Me.txttruckno.Name = "txttruckno"
        Me.txttruckno.Size = New System.Drawing.Size(121, 22)
        Me.txttruckno.TabIndex = 6
        '
        'txtdrivernm
        '
        Me.txtdrivernm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdrivernm.Location = New System.Drawing.Point(471, 28)
        Me.txtdrivernm.MaxLength = 50
        Me.txtdrivernm.Name = "txtdrivernm"
        Me.txtdrivernm.Size = New System.Drawing.Size(212, 22)
        Me.txtdrivernm.TabIndex = 7
        '
        'txtcontactno
        '
        Me.txtcontactno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcontactno.Location = New System.Drawing.Point(471, 53)
        Me.txtcontactno.MaxLength = 50
        Me.txtcontactno.Name = "txtcontactno"
        Me.txtcontactno.Size = New System.Drawing.Size(121, 22)
        Me.txtcontactno.TabIndex = 8
        '
        'LBLEFTtotweight
        '
        Me.LBLEFTtotweight.Location = New System.Drawing.Point(437, 139)
        Me.LBLEFTtotweight.Name = "LBLEFTtotweight"
        Me.LBLEFTtotweight.Size = New System.Drawing.Size(219, 21)
        Me.LBLEFTtotweight.TabIndex = 603
        Me.LBLEFTtotweight.Text = "Total Weight :-"
        Me.LBLEFTtotweight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Gridtxtdspno)
        Me.Panel2.Controls.Add(Me.GridtxtParty)
        Me.Panel2.Controls.Add(Me.ChkParty)
        Me.Panel2.Controls.Add(Me.cmbpdpnosearch)
        Me.Panel2.Controls.Add(Me.Gridtxtpdpnosearch)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.chkpdpno)
        Me.Panel2.Controls.Add(Me.chkdspno)
        Me.Panel2.Controls.Add(Me.chktranspoter)
        Me.Panel2.Controls.Add(Me.chkpdpdate)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.MSFSearch)
        Me.Panel2.Controls.Add(Me.txttranspoter)
        Me.Panel2.Location = New System.Drawing.Point(680, 465)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(750, 427)
        Me.Panel2.TabIndex = 600
        '
        'Gridtxtdspno
        '
        Me.Gridtxtdspno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdspno.CheckValue = False
        Me.Gridtxtdspno.DbQuery = Nothing
        Me.Gridtxtdspno.Location = New System.Drawing.Point(244, 30)
        Me.Gridtxtdspno.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtdspno.Name = "Gridtxtdspno"
        Me.Gridtxtdspno.Size = New System.Drawing.Size(203, 27)
        Me.Gridtxtdspno.TabIndex = 574
        Me.Gridtxtdspno.TabNm = Nothing
        Me.Gridtxtdspno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdspno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtParty
        '
        Me.GridtxtParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtParty.CheckValue = False
        Me.GridtxtParty.DbQuery = Nothing
        Me.GridtxtParty.Location = New System.Drawing.Point(242, 56)
        Me.GridtxtParty.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GridtxtParty.Name = "GridtxtParty"
        Me.GridtxtParty.Size = New System.Drawing.Size(439, 27)
        Me.GridtxtParty.TabIndex = 579
        Me.GridtxtParty.TabNm = Nothing
        Me.GridtxtParty.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtParty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'ChkParty
        '
        Me.ChkParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkParty.ForeColor = System.Drawing.Color.Blue
        Me.ChkParty.Location = New System.Drawing.Point(132, 56)
        Me.ChkParty.Name = "ChkParty"
        Me.ChkParty.Size = New System.Drawing.Size(111, 21)
        Me.ChkParty.TabIndex = 578
        Me.ChkParty.Text = "Party"
        Me.ChkParty.UseVisualStyleBackColor = True
        '
        'cmbpdpnosearch
        '
        Me.cmbpdpnosearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpdpnosearch.Enabled = False
        Me.cmbpdpnosearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpdpnosearch.FormattingEnabled = True
        Me.cmbpdpnosearch.Location = New System.Drawing.Point(292, 4)
        Me.cmbpdpnosearch.Name = "cmbpdpnosearch"
        Me.cmbpdpnosearch.Size = New System.Drawing.Size(112, 23)
        Me.cmbpdpnosearch.TabIndex = 572
        '
        'Gridtxtpdpnosearch
        '
        Me.Gridtxtpdpnosearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtpdpnosearch.CheckValue = False
        Me.Gridtxtpdpnosearch.DbQuery = Nothing
        Me.Gridtxtpdpnosearch.Location = New System.Drawing.Point(244, 2)
        Me.Gridtxtpdpnosearch.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtpdpnosearch.Name = "Gridtxtpdpnosearch"
        Me.Gridtxtpdpnosearch.Size = New System.Drawing.Size(47, 28)
        Me.Gridtxtpdpnosearch.TabIndex = 573
        Me.Gridtxtpdpnosearch.TabNm = Nothing
        Me.Gridtxtpdpnosearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtpdpnosearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(4, 56)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 568
        Me.lblorderby.Text = "Order By"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbpdpdt)
        Me.Panel9.Controls.Add(Me.rbdspno)
        Me.Panel9.Controls.Add(Me.rbpdpno)
        Me.Panel9.Location = New System.Drawing.Point(4, 78)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(101, 69)
        Me.Panel9.TabIndex = 566
        '
        'rbpdpdt
        '
        Me.rbpdpdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbpdpdt.ForeColor = System.Drawing.Color.Navy
        Me.rbpdpdt.Location = New System.Drawing.Point(8, 45)
        Me.rbpdpdt.Name = "rbpdpdt"
        Me.rbpdpdt.Size = New System.Drawing.Size(85, 21)
        Me.rbpdpdt.TabIndex = 2
        Me.rbpdpdt.Text = "Date"
        Me.rbpdpdt.UseVisualStyleBackColor = True
        '
        'rbdspno
        '
        Me.rbdspno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdspno.ForeColor = System.Drawing.Color.Navy
        Me.rbdspno.Location = New System.Drawing.Point(8, 24)
        Me.rbdspno.Name = "rbdspno"
        Me.rbdspno.Size = New System.Drawing.Size(85, 21)
        Me.rbdspno.TabIndex = 1
        Me.rbdspno.Text = "DSP No"
        Me.rbdspno.UseVisualStyleBackColor = True
        '
        'rbpdpno
        '
        Me.rbpdpno.Checked = True
        Me.rbpdpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbpdpno.ForeColor = System.Drawing.Color.Navy
        Me.rbpdpno.Location = New System.Drawing.Point(8, 3)
        Me.rbpdpno.Name = "rbpdpno"
        Me.rbpdpno.Size = New System.Drawing.Size(85, 21)
        Me.rbpdpno.TabIndex = 0
        Me.rbpdpno.TabStop = True
        Me.rbpdpno.Text = "PDP No"
        Me.rbpdpno.UseVisualStyleBackColor = True
        '
        'chkpdpno
        '
        Me.chkpdpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpdpno.ForeColor = System.Drawing.Color.Navy
        Me.chkpdpno.Location = New System.Drawing.Point(132, 4)
        Me.chkpdpno.Name = "chkpdpno"
        Me.chkpdpno.Size = New System.Drawing.Size(111, 21)
        Me.chkpdpno.TabIndex = 570
        Me.chkpdpno.Text = "PDP No."
        Me.chkpdpno.UseVisualStyleBackColor = True
        '
        'chkdspno
        '
        Me.chkdspno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdspno.ForeColor = System.Drawing.Color.Blue
        Me.chkdspno.Location = New System.Drawing.Point(132, 29)
        Me.chkdspno.Name = "chkdspno"
        Me.chkdspno.Size = New System.Drawing.Size(111, 21)
        Me.chkdspno.TabIndex = 571
        Me.chkdspno.Text = "DSP No."
        Me.chkdspno.UseVisualStyleBackColor = True
        '
        'chktranspoter
        '
        Me.chktranspoter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktranspoter.ForeColor = System.Drawing.Color.Blue
        Me.chktranspoter.Location = New System.Drawing.Point(458, 10)
        Me.chktranspoter.Name = "chktranspoter"
        Me.chktranspoter.Size = New System.Drawing.Size(111, 21)
        Me.chktranspoter.TabIndex = 575
        Me.chktranspoter.Text = "Transpoter"
        Me.chktranspoter.UseVisualStyleBackColor = True
        Me.chktranspoter.Visible = False
        '
        'chkpdpdate
        '
        Me.chkpdpdate.Checked = True
        Me.chkpdpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkpdpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpdpdate.ForeColor = System.Drawing.Color.Navy
        Me.chkpdpdate.Location = New System.Drawing.Point(132, 81)
        Me.chkpdpdate.Name = "chkpdpdate"
        Me.chkpdpdate.Size = New System.Drawing.Size(90, 21)
        Me.chkpdpdate.TabIndex = 564
        Me.chkpdpdate.Text = "Date"
        Me.chkpdpdate.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(108, 105)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(266, 42)
        Me.Panel4.TabIndex = 565
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(176, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 20)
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
        Me.dtpfrom.Size = New System.Drawing.Size(86, 20)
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
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(377, 105)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(135, 42)
        Me.Panel10.TabIndex = 567
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(125, 21)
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
        Me.rbascending.Size = New System.Drawing.Size(125, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(515, 105)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(169, 42)
        Me.Panel5.TabIndex = 569
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(87, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(5, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&FIND"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'MSFSearch
        '
        Me.MSFSearch.Location = New System.Drawing.Point(4, 150)
        Me.MSFSearch.Name = "MSFSearch"
        Me.MSFSearch.OcxState = CType(resources.GetObject("MSFSearch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFSearch.Size = New System.Drawing.Size(741, 272)
        Me.MSFSearch.TabIndex = 577
        '
        'txttranspoter
        '
        Me.txttranspoter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttranspoter.Location = New System.Drawing.Point(570, 10)
        Me.txttranspoter.Name = "txttranspoter"
        Me.txttranspoter.Size = New System.Drawing.Size(153, 20)
        Me.txttranspoter.TabIndex = 576
        Me.txttranspoter.Visible = False
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-4, 1)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(704, 28)
        Me.lblsearch.TabIndex = 563
        Me.lblsearch.Text = "Physical Dispatch Machine Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'Frm_PhysicalDispatchMachine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 462)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "Frm_PhysicalDispatchMachine"
        Me.Text = "Frm_PhysicalDispatchMachine"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.MSFSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
