Namespace Inventory
Partial Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_GetPassReturn))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbldirectic = New System.Windows.Forms.Label()
        Me.MSFtextbox = New System.Windows.Forms.TextBox()
        Me.gridtxtitemname = New Inventory.gridtxt1()
        Me.gridtxtitemcode = New Inventory.gridtxt1()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnsearch1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.LBMessage = New System.Windows.Forms.Label()
        Me.lblremarks = New System.Windows.Forms.Label()
        Me.lblpurpose = New System.Windows.Forms.Label()
        Me.lblvehicleno = New System.Windows.Forms.Label()
        Me.lblpartyname = New System.Windows.Forms.Label()
        Me.lblgpdate = New System.Windows.Forms.Label()
        Me.lblgpno = New System.Windows.Forms.Label()
        Me.lbltype = New System.Windows.Forms.Label()
        Me.chksaveprint = New System.Windows.Forms.CheckBox()
        Me.lblprint = New System.Windows.Forms.Label()
        Me.cmbprint = New System.Windows.Forms.ComboBox()
        Me.cmbdirectic = New System.Windows.Forms.ComboBox()
        Me.cmbgatepass = New System.Windows.Forms.ComboBox()
        Me.gridtxtseries = New Inventory.gridtxt1()
        Me.txtgetpassno = New System.Windows.Forms.TextBox()
        Me.msktextbox = New System.Windows.Forms.MaskedTextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.txtgatecode = New System.Windows.Forms.TextBox()
        Me.gridtxtentno = New Inventory.gridtxt1()
        Me.lblclearanceseries = New System.Windows.Forms.Label()
        Me.lblissseries = New System.Windows.Forms.Label()
        Me.gridtxtclearanceseries = New Inventory.gridtxt1()
        Me.Gridtxtissseries = New Inventory.gridtxt1()
        Me.lblclearanceno = New System.Windows.Forms.Label()
        Me.lblissno = New System.Windows.Forms.Label()
        Me.gridtxtclearanceno = New Inventory.gridtxt1()
        Me.Gridtxtissno = New Inventory.gridtxt1()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rbitemcode = New System.Windows.Forms.RadioButton()
        Me.rbitemname = New System.Windows.Forms.RadioButton()
        Me.gridtxtpartyname = New Inventory.gridtxt1()
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.txtvehicleno = New System.Windows.Forms.TextBox()
        Me.txtpurpose = New System.Windows.Forms.TextBox()
        Me.txtremarks = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gridtxtsrchpartyname = New Inventory.gridtxt1()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GPType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.btnclose1 = New System.Windows.Forms.Button()
        Me.btnfind1 = New System.Windows.Forms.Button()
        Me.lblorderby = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rbdescending = New System.Windows.Forms.RadioButton()
        Me.rbascending = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rbsrchpartyname = New System.Windows.Forms.RadioButton()
        Me.rbsrchgpno = New System.Windows.Forms.RadioButton()
        Me.chkdatewise = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtprickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.chksrchparty = New System.Windows.Forms.CheckBox()
        Me.txtsrchgpno = New System.Windows.Forms.TextBox()
        Me.txtsrchserise = New System.Windows.Forms.TextBox()
        Me.chksrchgpno = New System.Windows.Forms.CheckBox()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbldirectic)
        Me.Panel1.Controls.Add(Me.MSFtextbox)
        Me.Panel1.Controls.Add(Me.gridtxtitemname)
        Me.Panel1.Controls.Add(Me.gridtxtitemcode)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.lblremarks)
        Me.Panel1.Controls.Add(Me.lblpurpose)
        Me.Panel1.Controls.Add(Me.lblvehicleno)
        Me.Panel1.Controls.Add(Me.lblpartyname)
        Me.Panel1.Controls.Add(Me.lblgpdate)
        Me.Panel1.Controls.Add(Me.lblgpno)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.cmbdirectic)
        Me.Panel1.Controls.Add(Me.cmbgatepass)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.txtgetpassno)
        Me.Panel1.Controls.Add(Me.msktextbox)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.txtgatecode)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.lblclearanceseries)
        Me.Panel1.Controls.Add(Me.lblissseries)
        Me.Panel1.Controls.Add(Me.gridtxtclearanceseries)
        Me.Panel1.Controls.Add(Me.Gridtxtissseries)
        Me.Panel1.Controls.Add(Me.lblclearanceno)
        Me.Panel1.Controls.Add(Me.lblissno)
        Me.Panel1.Controls.Add(Me.gridtxtclearanceno)
        Me.Panel1.Controls.Add(Me.Gridtxtissno)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.gridtxtpartyname)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.txtvehicleno)
        Me.Panel1.Controls.Add(Me.txtpurpose)
        Me.Panel1.Controls.Add(Me.txtremarks)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(4, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(637, 416)
        Me.Panel1.TabIndex = 0
        '
        'lbldirectic
        '
        Me.lbldirectic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldirectic.ForeColor = System.Drawing.Color.Navy
        Me.lbldirectic.Location = New System.Drawing.Point(2, 6)
        Me.lbldirectic.Name = "lbldirectic"
        Me.lbldirectic.Size = New System.Drawing.Size(100, 21)
        Me.lbldirectic.TabIndex = 599
        Me.lbldirectic.Text = "Direct / IC"
        '
        'MSFtextbox
        '
        Me.MSFtextbox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MSFtextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSFtextbox.Location = New System.Drawing.Point(426, 194)
        Me.MSFtextbox.Name = "MSFtextbox"
        Me.MSFtextbox.Size = New System.Drawing.Size(100, 22)
        Me.MSFtextbox.TabIndex = 570
        '
        'gridtxtitemname
        '
        Me.gridtxtitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemname.CheckValue = False
        Me.gridtxtitemname.DbQuery = Nothing
        Me.gridtxtitemname.Location = New System.Drawing.Point(105, 193)
        Me.gridtxtitemname.Margin = New System.Windows.Forms.Padding(5)
        Me.gridtxtitemname.Name = "gridtxtitemname"
        Me.gridtxtitemname.Size = New System.Drawing.Size(295, 22)
        Me.gridtxtitemname.TabIndex = 569
        Me.gridtxtitemname.TabNm = Nothing
        Me.gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemcode
        '
        Me.gridtxtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemcode.CheckValue = False
        Me.gridtxtitemcode.DbQuery = Nothing
        Me.gridtxtitemcode.Location = New System.Drawing.Point(11, 193)
        Me.gridtxtitemcode.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtitemcode.Name = "gridtxtitemcode"
        Me.gridtxtitemcode.Size = New System.Drawing.Size(91, 22)
        Me.gridtxtitemcode.TabIndex = 568
        Me.gridtxtitemcode.TabNm = Nothing
        Me.gridtxtitemcode.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemcode.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.Panel8.Location = New System.Drawing.Point(3, 370)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 566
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
        Me.btnprint1.AllowDrop = True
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
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(320, 350)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 554
        Me.LBMessage.Text = "Message"
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.Navy
        Me.lblremarks.Location = New System.Drawing.Point(6, 312)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(100, 21)
        Me.lblremarks.TabIndex = 545
        Me.lblremarks.Text = "Remarks"
        '
        'lblpurpose
        '
        Me.lblpurpose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpurpose.ForeColor = System.Drawing.Color.Navy
        Me.lblpurpose.Location = New System.Drawing.Point(6, 286)
        Me.lblpurpose.Name = "lblpurpose"
        Me.lblpurpose.Size = New System.Drawing.Size(100, 21)
        Me.lblpurpose.TabIndex = 543
        Me.lblpurpose.Text = "Purpose"
        '
        'lblvehicleno
        '
        Me.lblvehicleno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvehicleno.ForeColor = System.Drawing.Color.Navy
        Me.lblvehicleno.Location = New System.Drawing.Point(6, 264)
        Me.lblvehicleno.Name = "lblvehicleno"
        Me.lblvehicleno.Size = New System.Drawing.Size(100, 21)
        Me.lblvehicleno.TabIndex = 541
        Me.lblvehicleno.Text = "Vehicle No."
        '
        'lblpartyname
        '
        Me.lblpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpartyname.ForeColor = System.Drawing.Color.Blue
        Me.lblpartyname.Location = New System.Drawing.Point(2, 108)
        Me.lblpartyname.Name = "lblpartyname"
        Me.lblpartyname.Size = New System.Drawing.Size(100, 21)
        Me.lblpartyname.TabIndex = 8
        Me.lblpartyname.Text = "Party Name"
        '
        'lblgpdate
        '
        Me.lblgpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgpdate.ForeColor = System.Drawing.Color.Navy
        Me.lblgpdate.Location = New System.Drawing.Point(2, 83)
        Me.lblgpdate.Name = "lblgpdate"
        Me.lblgpdate.Size = New System.Drawing.Size(119, 21)
        Me.lblgpdate.TabIndex = 5
        Me.lblgpdate.Text = "Gate Pass Date"
        '
        'lblgpno
        '
        Me.lblgpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgpno.ForeColor = System.Drawing.Color.Navy
        Me.lblgpno.Location = New System.Drawing.Point(2, 58)
        Me.lblgpno.Name = "lblgpno"
        Me.lblgpno.Size = New System.Drawing.Size(109, 21)
        Me.lblgpno.TabIndex = 2
        Me.lblgpno.Text = "Gate Pass No."
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.Navy
        Me.lbltype.Location = New System.Drawing.Point(2, 32)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(100, 21)
        Me.lbltype.TabIndex = 552
        Me.lbltype.Text = "Type"
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(300, 260)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(191, 21)
        Me.chksaveprint.TabIndex = 577
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(524, 260)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(108, 21)
        Me.lblprint.TabIndex = 590
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(521, 284)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 24)
        Me.cmbprint.TabIndex = 589
        '
        'cmbdirectic
        '
        Me.cmbdirectic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdirectic.FormattingEnabled = True
        Me.cmbdirectic.Items.AddRange(New Object() {"Direct", "Inspection Clearance", "Issue"})
        Me.cmbdirectic.Location = New System.Drawing.Point(121, 2)
        Me.cmbdirectic.Name = "cmbdirectic"
        Me.cmbdirectic.Size = New System.Drawing.Size(123, 24)
        Me.cmbdirectic.TabIndex = 0
        '
        'cmbgatepass
        '
        Me.cmbgatepass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgatepass.FormattingEnabled = True
        Me.cmbgatepass.Items.AddRange(New Object() {"Returnable", "Non Returnable"})
        Me.cmbgatepass.Location = New System.Drawing.Point(121, 28)
        Me.cmbgatepass.Name = "cmbgatepass"
        Me.cmbgatepass.Size = New System.Drawing.Size(123, 24)
        Me.cmbgatepass.TabIndex = 1
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(121, 54)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(59, 22)
        Me.gridtxtseries.TabIndex = 2
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtgetpassno
        '
        Me.txtgetpassno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgetpassno.Location = New System.Drawing.Point(182, 54)
        Me.txtgetpassno.Name = "txtgetpassno"
        Me.txtgetpassno.Size = New System.Drawing.Size(59, 22)
        Me.txtgetpassno.TabIndex = 3
        '
        'msktextbox
        '
        Me.msktextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.msktextbox.Location = New System.Drawing.Point(121, 79)
        Me.msktextbox.Mask = "00/00/0000"
        Me.msktextbox.Name = "msktextbox"
        Me.msktextbox.Size = New System.Drawing.Size(105, 22)
        Me.msktextbox.TabIndex = 4
        Me.msktextbox.ValidatingType = GetType(Date)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(226, 79)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(18, 22)
        Me.DateTimePicker1.TabIndex = 7
        '
        'txtgatecode
        '
        Me.txtgatecode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgatecode.Enabled = False
        Me.txtgatecode.Location = New System.Drawing.Point(255, 2)
        Me.txtgatecode.Name = "txtgatecode"
        Me.txtgatecode.Size = New System.Drawing.Size(110, 22)
        Me.txtgatecode.TabIndex = 567
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(368, 1)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(20, 14, 20, 14)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(182, 23)
        Me.gridtxtentno.TabIndex = 597
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'lblclearanceseries
        '
        Me.lblclearanceseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblclearanceseries.ForeColor = System.Drawing.Color.Navy
        Me.lblclearanceseries.Location = New System.Drawing.Point(251, 29)
        Me.lblclearanceseries.Name = "lblclearanceseries"
        Me.lblclearanceseries.Size = New System.Drawing.Size(134, 21)
        Me.lblclearanceseries.TabIndex = 591
        Me.lblclearanceseries.Text = "Clearance Series"
        '
        'lblissseries
        '
        Me.lblissseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissseries.ForeColor = System.Drawing.Color.Navy
        Me.lblissseries.Location = New System.Drawing.Point(251, 58)
        Me.lblissseries.Name = "lblissseries"
        Me.lblissseries.Size = New System.Drawing.Size(134, 21)
        Me.lblissseries.TabIndex = 600
        Me.lblissseries.Text = "Issue Series"
        '
        'gridtxtclearanceseries
        '
        Me.gridtxtclearanceseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtclearanceseries.CheckValue = False
        Me.gridtxtclearanceseries.DbQuery = Nothing
        Me.gridtxtclearanceseries.Location = New System.Drawing.Point(385, 27)
        Me.gridtxtclearanceseries.Margin = New System.Windows.Forms.Padding(5)
        Me.gridtxtclearanceseries.Name = "gridtxtclearanceseries"
        Me.gridtxtclearanceseries.Size = New System.Drawing.Size(67, 24)
        Me.gridtxtclearanceseries.TabIndex = 592
        Me.gridtxtclearanceseries.TabNm = Nothing
        Me.gridtxtclearanceseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtclearanceseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtissseries
        '
        Me.Gridtxtissseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtissseries.CheckValue = False
        Me.Gridtxtissseries.DbQuery = Nothing
        Me.Gridtxtissseries.Location = New System.Drawing.Point(385, 54)
        Me.Gridtxtissseries.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtissseries.Name = "Gridtxtissseries"
        Me.Gridtxtissseries.Size = New System.Drawing.Size(67, 22)
        Me.Gridtxtissseries.TabIndex = 602
        Me.Gridtxtissseries.TabNm = Nothing
        Me.Gridtxtissseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtissseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblclearanceno
        '
        Me.lblclearanceno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblclearanceno.ForeColor = System.Drawing.Color.Navy
        Me.lblclearanceno.Location = New System.Drawing.Point(453, 29)
        Me.lblclearanceno.Name = "lblclearanceno"
        Me.lblclearanceno.Size = New System.Drawing.Size(107, 21)
        Me.lblclearanceno.TabIndex = 593
        Me.lblclearanceno.Text = "Clearance No."
        '
        'lblissno
        '
        Me.lblissno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissno.ForeColor = System.Drawing.Color.Navy
        Me.lblissno.Location = New System.Drawing.Point(453, 58)
        Me.lblissno.Name = "lblissno"
        Me.lblissno.Size = New System.Drawing.Size(107, 21)
        Me.lblissno.TabIndex = 601
        Me.lblissno.Text = "Issue No."
        '
        'gridtxtclearanceno
        '
        Me.gridtxtclearanceno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtclearanceno.CheckValue = False
        Me.gridtxtclearanceno.DbQuery = Nothing
        Me.gridtxtclearanceno.Location = New System.Drawing.Point(561, 27)
        Me.gridtxtclearanceno.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.gridtxtclearanceno.Name = "gridtxtclearanceno"
        Me.gridtxtclearanceno.Size = New System.Drawing.Size(66, 24)
        Me.gridtxtclearanceno.TabIndex = 594
        Me.gridtxtclearanceno.TabNm = Nothing
        Me.gridtxtclearanceno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtclearanceno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtissno
        '
        Me.Gridtxtissno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtissno.CheckValue = False
        Me.Gridtxtissno.DbQuery = Nothing
        Me.Gridtxtissno.Location = New System.Drawing.Point(561, 54)
        Me.Gridtxtissno.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtissno.Name = "Gridtxtissno"
        Me.Gridtxtissno.Size = New System.Drawing.Size(66, 23)
        Me.Gridtxtissno.TabIndex = 603
        Me.Gridtxtissno.TabNm = Nothing
        Me.Gridtxtissno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtissno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbitemcode)
        Me.Panel6.Controls.Add(Me.rbitemname)
        Me.Panel6.Location = New System.Drawing.Point(490, 85)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(118, 43)
        Me.Panel6.TabIndex = 539
        '
        'rbitemcode
        '
        Me.rbitemcode.ForeColor = System.Drawing.Color.Navy
        Me.rbitemcode.Location = New System.Drawing.Point(3, 3)
        Me.rbitemcode.Name = "rbitemcode"
        Me.rbitemcode.Size = New System.Drawing.Size(107, 21)
        Me.rbitemcode.TabIndex = 0
        Me.rbitemcode.TabStop = True
        Me.rbitemcode.Text = "Item No."
        Me.rbitemcode.UseVisualStyleBackColor = True
        '
        'rbitemname
        '
        Me.rbitemname.ForeColor = System.Drawing.Color.Navy
        Me.rbitemname.Location = New System.Drawing.Point(3, 20)
        Me.rbitemname.Name = "rbitemname"
        Me.rbitemname.Size = New System.Drawing.Size(107, 21)
        Me.rbitemname.TabIndex = 1
        Me.rbitemname.TabStop = True
        Me.rbitemname.Text = "Item Name"
        Me.rbitemname.UseVisualStyleBackColor = True
        '
        'gridtxtpartyname
        '
        Me.gridtxtpartyname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpartyname.CheckValue = False
        Me.gridtxtpartyname.DbQuery = Nothing
        Me.gridtxtpartyname.Location = New System.Drawing.Point(121, 105)
        Me.gridtxtpartyname.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtpartyname.Name = "gridtxtpartyname"
        Me.gridtxtpartyname.Size = New System.Drawing.Size(277, 24)
        Me.gridtxtpartyname.TabIndex = 5
        Me.gridtxtpartyname.TabNm = Nothing
        Me.gridtxtpartyname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpartyname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(2, 128)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(625, 131)
        Me.MSF.TabIndex = 540
        '
        'txtvehicleno
        '
        Me.txtvehicleno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtvehicleno.Location = New System.Drawing.Point(110, 261)
        Me.txtvehicleno.Name = "txtvehicleno"
        Me.txtvehicleno.Size = New System.Drawing.Size(139, 22)
        Me.txtvehicleno.TabIndex = 542
        '
        'txtpurpose
        '
        Me.txtpurpose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpurpose.Location = New System.Drawing.Point(110, 286)
        Me.txtpurpose.Name = "txtpurpose"
        Me.txtpurpose.Size = New System.Drawing.Size(209, 22)
        Me.txtpurpose.TabIndex = 544
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Location = New System.Drawing.Point(110, 311)
        Me.txtremarks.Multiline = True
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(209, 56)
        Me.txtremarks.TabIndex = 546
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.gridtxtsrchpartyname)
        Me.Panel2.Controls.Add(Me.DGV)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.chkdatewise)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.chksrchparty)
        Me.Panel2.Controls.Add(Me.txtsrchgpno)
        Me.Panel2.Controls.Add(Me.txtsrchserise)
        Me.Panel2.Controls.Add(Me.chksrchgpno)
        Me.Panel2.Location = New System.Drawing.Point(51, 505)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(636, 411)
        Me.Panel2.TabIndex = 548
        '
        'gridtxtsrchpartyname
        '
        Me.gridtxtsrchpartyname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtsrchpartyname.CheckValue = False
        Me.gridtxtsrchpartyname.DbQuery = Nothing
        Me.gridtxtsrchpartyname.Location = New System.Drawing.Point(248, 30)
        Me.gridtxtsrchpartyname.Margin = New System.Windows.Forms.Padding(5)
        Me.gridtxtsrchpartyname.Name = "gridtxtsrchpartyname"
        Me.gridtxtsrchpartyname.Size = New System.Drawing.Size(241, 24)
        Me.gridtxtsrchpartyname.TabIndex = 10
        Me.gridtxtsrchpartyname.TabNm = Nothing
        Me.gridtxtsrchpartyname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtsrchpartyname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.GPType})
        Me.DGV.Location = New System.Drawing.Point(3, 106)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(629, 299)
        Me.DGV.TabIndex = 569
        '
        'Column1
        '
        Me.Column1.HeaderText = "GatePassNo."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        '
        'Column3
        '
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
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
        Me.Column5.HeaderText = "PartyName"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 300
        '
        'Column6
        '
        Me.Column6.HeaderText = "EntNo"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'GPType
        '
        Me.GPType.HeaderText = "GPType"
        Me.GPType.Name = "GPType"
        Me.GPType.ReadOnly = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnclose1)
        Me.Panel7.Controls.Add(Me.btnfind1)
        Me.Panel7.Location = New System.Drawing.Point(481, 62)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(150, 43)
        Me.Panel7.TabIndex = 568
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(81, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(63, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(3, 7)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(63, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(10, 41)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(60, 21)
        Me.lblorderby.TabIndex = 26
        Me.lblorderby.Text = "Order By"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdescending)
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Location = New System.Drawing.Point(363, 62)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(116, 42)
        Me.Panel4.TabIndex = 21
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(111, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(2, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(111, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbsrchpartyname)
        Me.Panel5.Controls.Add(Me.rbsrchgpno)
        Me.Panel5.Location = New System.Drawing.Point(3, 52)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(104, 52)
        Me.Panel5.TabIndex = 20
        '
        'rbsrchpartyname
        '
        Me.rbsrchpartyname.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchpartyname.Location = New System.Drawing.Point(2, 28)
        Me.rbsrchpartyname.Name = "rbsrchpartyname"
        Me.rbsrchpartyname.Size = New System.Drawing.Size(104, 21)
        Me.rbsrchpartyname.TabIndex = 1
        Me.rbsrchpartyname.Text = "Party Name"
        Me.rbsrchpartyname.UseVisualStyleBackColor = True
        '
        'rbsrchgpno
        '
        Me.rbsrchgpno.Checked = True
        Me.rbsrchgpno.ForeColor = System.Drawing.Color.Navy
        Me.rbsrchgpno.Location = New System.Drawing.Point(2, 10)
        Me.rbsrchgpno.Name = "rbsrchgpno"
        Me.rbsrchgpno.Size = New System.Drawing.Size(100, 21)
        Me.rbsrchgpno.TabIndex = 0
        Me.rbsrchgpno.TabStop = True
        Me.rbsrchgpno.Text = "Gate Pass No."
        Me.rbsrchgpno.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(117, 52)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(69, 21)
        Me.chkdatewise.TabIndex = 19
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.dtprickerfrom)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(109, 62)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(252, 42)
        Me.Panel3.TabIndex = 18
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(157, 16)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 20)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(131, 19)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtprickerfrom
        '
        Me.dtprickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtprickerfrom.Location = New System.Drawing.Point(41, 16)
        Me.dtprickerfrom.Name = "dtprickerfrom"
        Me.dtprickerfrom.Size = New System.Drawing.Size(90, 20)
        Me.dtprickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(2, 19)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chksrchparty
        '
        Me.chksrchparty.ForeColor = System.Drawing.Color.Blue
        Me.chksrchparty.Location = New System.Drawing.Point(117, 31)
        Me.chksrchparty.Name = "chksrchparty"
        Me.chksrchparty.Size = New System.Drawing.Size(110, 21)
        Me.chksrchparty.TabIndex = 7
        Me.chksrchparty.Text = "Party Name"
        Me.chksrchparty.UseVisualStyleBackColor = True
        '
        'txtsrchgpno
        '
        Me.txtsrchgpno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchgpno.Location = New System.Drawing.Point(277, 5)
        Me.txtsrchgpno.Name = "txtsrchgpno"
        Me.txtsrchgpno.Size = New System.Drawing.Size(110, 20)
        Me.txtsrchgpno.TabIndex = 6
        '
        'txtsrchserise
        '
        Me.txtsrchserise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchserise.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchserise.Location = New System.Drawing.Point(248, 5)
        Me.txtsrchserise.Name = "txtsrchserise"
        Me.txtsrchserise.Size = New System.Drawing.Size(28, 20)
        Me.txtsrchserise.TabIndex = 5
        '
        'chksrchgpno
        '
        Me.chksrchgpno.ForeColor = System.Drawing.Color.Navy
        Me.chksrchgpno.Location = New System.Drawing.Point(117, 7)
        Me.chksrchgpno.Name = "chksrchgpno"
        Me.chksrchgpno.Size = New System.Drawing.Size(111, 21)
        Me.chksrchgpno.TabIndex = 3
        Me.chksrchgpno.Text = "Gate Pass No."
        Me.chksrchgpno.UseVisualStyleBackColor = True
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(502, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 553
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(657, 28)
        Me.lbltitle.TabIndex = 1
        Me.lbltitle.Text = "Gate Pass"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_GetPassReturn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 452)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_GetPassReturn"
        Me.Text = "TrnGetPassReturn"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
