Namespace Inventory
Partial Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Encloser))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.chkencno = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbdtnamt = New System.Windows.Forms.RadioButton
        Me.rbdtnencdate = New System.Windows.Forms.RadioButton
        Me.rbdtnencno = New System.Windows.Forms.RadioButton
        Me.lblorderby = New System.Windows.Forms.Label
        Me.cmbencno = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.LBMessage = New System.Windows.Forms.Label
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.txttotpassamt = New System.Windows.Forms.TextBox
        Me.lbltotpassamt = New System.Windows.Forms.Label
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.lblgrnno = New System.Windows.Forms.Label
        Me.txtencno = New System.Windows.Forms.TextBox
        Me.lblencdt = New System.Windows.Forms.Label
        Me.dtp1 = New System.Windows.Forms.DateTimePicker
        Me.lblencno = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.mtbencdate = New System.Windows.Forms.MaskedTextBox
        Me.lblsearch = New System.Windows.Forms.Label
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.gridtxtseriessearch = New Inventory.gridtxt1
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(14, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 566
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(574, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 565
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-3, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(754, 28)
        Me.lbltitle.TabIndex = 564
        Me.lbltitle.Text = "GRN ENCLOSER FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.txttotpassamt)
        Me.Panel1.Controls.Add(Me.lbltotpassamt)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.lblgrnno)
        Me.Panel1.Controls.Add(Me.txtencno)
        Me.Panel1.Controls.Add(Me.lblencdt)
        Me.Panel1.Controls.Add(Me.dtp1)
        Me.Panel1.Controls.Add(Me.lblencno)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.mtbencdate)
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 243)
        Me.Panel1.TabIndex = 567
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MSF1)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.chkdatewise)
        Me.Panel2.Controls.Add(Me.chkencno)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.gridtxtseriessearch)
        Me.Panel2.Controls.Add(Me.cmbencno)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Location = New System.Drawing.Point(682, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(739, 225)
        Me.Panel2.TabIndex = 598
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(97, 85)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(471, 136)
        Me.MSF1.TabIndex = 566
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnclose1)
        Me.Panel3.Controls.Add(Me.btnfind1)
        Me.Panel3.Location = New System.Drawing.Point(550, 43)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(179, 42)
        Me.Panel3.TabIndex = 563
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(93, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E &X I T"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(8, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&SEARCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(123, 19)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(69, 21)
        Me.chkdatewise.TabIndex = 558
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'chkencno
        '
        Me.chkencno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkencno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkencno.Location = New System.Drawing.Point(123, 2)
        Me.chkencno.Name = "chkencno"
        Me.chkencno.Size = New System.Drawing.Size(110, 21)
        Me.chkencno.TabIndex = 557
        Me.chkencno.Text = "E N C No."
        Me.chkencno.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbdtnamt)
        Me.Panel5.Controls.Add(Me.rbdtnencdate)
        Me.Panel5.Controls.Add(Me.rbdtnencno)
        Me.Panel5.Location = New System.Drawing.Point(7, 26)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(105, 59)
        Me.Panel5.TabIndex = 559
        '
        'rbdtnamt
        '
        Me.rbdtnamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnamt.Location = New System.Drawing.Point(1, 35)
        Me.rbdtnamt.Name = "rbdtnamt"
        Me.rbdtnamt.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnamt.TabIndex = 66
        Me.rbdtnamt.Text = "Amount"
        Me.rbdtnamt.UseVisualStyleBackColor = True
        '
        'rbdtnencdate
        '
        Me.rbdtnencdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnencdate.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnencdate.Location = New System.Drawing.Point(1, 20)
        Me.rbdtnencdate.Name = "rbdtnencdate"
        Me.rbdtnencdate.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnencdate.TabIndex = 63
        Me.rbdtnencdate.Text = "ENC Date"
        Me.rbdtnencdate.UseVisualStyleBackColor = True
        '
        'rbdtnencno
        '
        Me.rbdtnencno.Checked = True
        Me.rbdtnencno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnencno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnencno.Location = New System.Drawing.Point(1, 4)
        Me.rbdtnencno.Name = "rbdtnencno"
        Me.rbdtnencno.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnencno.TabIndex = 62
        Me.rbdtnencno.TabStop = True
        Me.rbdtnencno.Text = "ENC N o."
        Me.rbdtnencno.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(12, 4)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 560
        Me.lblorderby.Text = "Order By"
        '
        'cmbencno
        '
        Me.cmbencno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbencno.Enabled = False
        Me.cmbencno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbencno.FormattingEnabled = True
        Me.cmbencno.Location = New System.Drawing.Point(267, 2)
        Me.cmbencno.Name = "cmbencno"
        Me.cmbencno.Size = New System.Drawing.Size(118, 24)
        Me.cmbencno.TabIndex = 565
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.Location = New System.Drawing.Point(114, 43)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(292, 42)
        Me.Panel4.TabIndex = 561
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(23, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(45, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(73, 11)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpfrom.TabIndex = 1
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(163, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(189, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(90, 22)
        Me.dtpto.TabIndex = 3
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbascending)
        Me.Panel6.Controls.Add(Me.rbdescending)
        Me.Panel6.Location = New System.Drawing.Point(409, 43)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(138, 42)
        Me.Panel6.TabIndex = 562
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(9, 3)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(110, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(9, 21)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(110, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'LBMessage
        '
        Me.LBMessage.ForeColor = System.Drawing.Color.Navy
        Me.LBMessage.Location = New System.Drawing.Point(430, 160)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(304, 21)
        Me.LBMessage.TabIndex = 593
        Me.LBMessage.Text = "Message"
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(6, 190)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(613, 42)
        Me.PanBtn.TabIndex = 594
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
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(317, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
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
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(161, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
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
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(5, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(287, 157)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(140, 21)
        Me.chksaveprint.TabIndex = 595
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(578, 199)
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
        Me.cmbprint.Location = New System.Drawing.Point(625, 199)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(51, 21)
        Me.cmbprint.TabIndex = 596
        '
        'txttotpassamt
        '
        Me.txttotpassamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttotpassamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttotpassamt.Location = New System.Drawing.Point(160, 156)
        Me.txttotpassamt.MaxLength = 4
        Me.txttotpassamt.Name = "txttotpassamt"
        Me.txttotpassamt.ReadOnly = True
        Me.txttotpassamt.Size = New System.Drawing.Size(123, 22)
        Me.txttotpassamt.TabIndex = 570
        '
        'lbltotpassamt
        '
        Me.lbltotpassamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotpassamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotpassamt.Location = New System.Drawing.Point(5, 159)
        Me.lbltotpassamt.Name = "lbltotpassamt"
        Me.lbltotpassamt.Size = New System.Drawing.Size(154, 21)
        Me.lbltotpassamt.TabIndex = 571
        Me.lbltotpassamt.Text = "TotalPassing Amount"
        Me.lbltotpassamt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(284, 3)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(449, 152)
        Me.CheckedListBox1.TabIndex = 568
        '
        'lblgrnno
        '
        Me.lblgrnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgrnno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblgrnno.Location = New System.Drawing.Point(214, 64)
        Me.lblgrnno.Name = "lblgrnno"
        Me.lblgrnno.Size = New System.Drawing.Size(62, 21)
        Me.lblgrnno.TabIndex = 569
        Me.lblgrnno.Text = "GRN No."
        Me.lblgrnno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtencno
        '
        Me.txtencno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtencno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtencno.Location = New System.Drawing.Point(152, 64)
        Me.txtencno.MaxLength = 4
        Me.txtencno.Name = "txtencno"
        Me.txtencno.Size = New System.Drawing.Size(55, 22)
        Me.txtencno.TabIndex = 559
        '
        'lblencdt
        '
        Me.lblencdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblencdt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblencdt.Location = New System.Drawing.Point(4, 92)
        Me.lblencdt.Name = "lblencdt"
        Me.lblencdt.Size = New System.Drawing.Size(71, 21)
        Me.lblencdt.TabIndex = 563
        Me.lblencdt.Text = "ENC  Date"
        Me.lblencdt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp1
        '
        Me.dtp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp1.Location = New System.Drawing.Point(162, 89)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(16, 22)
        Me.dtp1.TabIndex = 564
        '
        'lblencno
        '
        Me.lblencno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblencno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblencno.Location = New System.Drawing.Point(4, 67)
        Me.lblencno.Name = "lblencno"
        Me.lblencno.Size = New System.Drawing.Size(71, 21)
        Me.lblencno.TabIndex = 562
        Me.lblencno.Text = "ENC N o."
        Me.lblencno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Location = New System.Drawing.Point(4, 42)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(71, 21)
        Me.lblcode.TabIndex = 566
        Me.lblcode.Text = "Code"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(76, 39)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(103, 22)
        Me.txtcode.TabIndex = 567
        '
        'mtbencdate
        '
        Me.mtbencdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbencdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbencdate.Location = New System.Drawing.Point(76, 89)
        Me.mtbencdate.Mask = "00/00/0000"
        Me.mtbencdate.Name = "mtbencdate"
        Me.mtbencdate.Size = New System.Drawing.Size(87, 22)
        Me.mtbencdate.TabIndex = 560
        Me.mtbencdate.ValidatingType = GetType(Date)
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-3, 1)
        Me.lblsearch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(753, 28)
        Me.lblsearch.TabIndex = 568
        Me.lblsearch.Text = "GRN ENCLOSER  SEARCH  FORM"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseries.Location = New System.Drawing.Point(76, 64)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(74, 23)
        Me.gridtxtseries.TabIndex = 558
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseriessearch
        '
        Me.gridtxtseriessearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseriessearch.CheckValue = False
        Me.gridtxtseriessearch.DbQuery = Nothing
        Me.gridtxtseriessearch.Enabled = False
        Me.gridtxtseriessearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseriessearch.Location = New System.Drawing.Point(233, 2)
        Me.gridtxtseriessearch.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseriessearch.Name = "gridtxtseriessearch"
        Me.gridtxtseriessearch.Size = New System.Drawing.Size(34, 23)
        Me.gridtxtseriessearch.TabIndex = 564
        Me.gridtxtseriessearch.TabNm = Nothing
        Me.gridtxtseriessearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseriessearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_Encloser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(746, 278)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Name = "Frm_Encloser"
        Me.Text = "Frm_Encloser"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
