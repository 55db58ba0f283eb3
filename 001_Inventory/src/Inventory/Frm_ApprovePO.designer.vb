Namespace Inventory
Partial Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ApprovePO))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblsearch = New System.Windows.Forms.Label
        Me.maipanel = New System.Windows.Forms.Panel
        Me.lblappby = New System.Windows.Forms.Label
        Me.dtpickerapproveddt = New System.Windows.Forms.DateTimePicker
        Me.lblapproveddt = New System.Windows.Forms.Label
        Me.txtpomsf = New System.Windows.Forms.TextBox
        Me.LBLEFTINFO = New System.Windows.Forms.Label
        Me.lbltotal = New System.Windows.Forms.Label
        Me.txtdispamt = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.lblpo10 = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lblpo7 = New System.Windows.Forms.Label
        Me.lblpo1 = New System.Windows.Forms.Label
        Me.lblpo5 = New System.Windows.Forms.Label
        Me.lblpo6 = New System.Windows.Forms.Label
        Me.lblpo3 = New System.Windows.Forms.Label
        Me.lblpo2 = New System.Windows.Forms.Label
        Me.lblpo4 = New System.Windows.Forms.Label
        Me.lblpo8 = New System.Windows.Forms.Label
        Me.lblpo9 = New System.Windows.Forms.Label
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.lbldepart = New System.Windows.Forms.Label
        Me.chklistindentno = New System.Windows.Forms.CheckedListBox
        Me.txtdesc = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbdtnitemnm = New System.Windows.Forms.RadioButton
        Me.rbdtnitemcd = New System.Windows.Forms.RadioButton
        Me.txtpocode = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cmbpotype = New System.Windows.Forms.ComboBox
        Me.txtpono = New System.Windows.Forms.TextBox
        Me.txtrefno = New System.Windows.Forms.TextBox
        Me.dtpicker = New System.Windows.Forms.DateTimePicker
        Me.mktextboxdt = New System.Windows.Forms.MaskedTextBox
        Me.lblpodt = New System.Windows.Forms.Label
        Me.LBLEFTemployeenm = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.LBLEFTpartynm = New System.Windows.Forms.Label
        Me.lblrefno = New System.Windows.Forms.Label
        Me.lblpono = New System.Windows.Forms.Label
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.cmbrecords = New System.Windows.Forms.ComboBox
        Me.lblrecords = New System.Windows.Forms.Label
        Me.lblfinalamt = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtprickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtsearchseries = New System.Windows.Forms.TextBox
        Me.txtsearchpono = New System.Windows.Forms.TextBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.txtsearchamt = New System.Windows.Forms.TextBox
        Me.chkpoamt = New System.Windows.Forms.CheckBox
        Me.chkpono = New System.Windows.Forms.CheckBox
        Me.chkpartynm = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbdtnparty = New System.Windows.Forms.RadioButton
        Me.rbdtnpodate = New System.Windows.Forms.RadioButton
        Me.rbdtnpono = New System.Windows.Forms.RadioButton
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gridsearchpartynm = New Inventory.gridtxt1
        Me.gridtxtappby = New Inventory.gridtxt1
        Me.gridtxtitemname = New Inventory.gridtxt1
        Me.gridtxtitemcode = New Inventory.gridtxt1
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.gridtxtdepartment = New Inventory.gridtxt1
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.gridtxtemployee = New Inventory.gridtxt1
        Me.gridpartynm = New Inventory.gridtxt1
        Me.gridtxtpo10 = New Inventory.gridtxt1
        Me.gridtxtpo9 = New Inventory.gridtxt1
        Me.gridtxtpo8 = New Inventory.gridtxt1
        Me.gridtxtpo7 = New Inventory.gridtxt1
        Me.gridtxtpo6 = New Inventory.gridtxt1
        Me.gridtxtpo5 = New Inventory.gridtxt1
        Me.gridtxtpo4 = New Inventory.gridtxt1
        Me.gridtxtpo3 = New Inventory.gridtxt1
        Me.gridtxtpo2 = New Inventory.gridtxt1
        Me.gridtxtpo1 = New Inventory.gridtxt1
        Me.maipanel.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panelsearch.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 559
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(616, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 558
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(768, 28)
        Me.lbltitle.TabIndex = 557
        Me.lbltitle.Text = "APPROVE PURCHASE  ORDER   FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-7, 2)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(767, 28)
        Me.lblsearch.TabIndex = 560
        Me.lblsearch.Text = "APPROVE PURCHASE ORDER SEARCH"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'maipanel
        '
        Me.maipanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.maipanel.Controls.Add(Me.gridtxtappby)
        Me.maipanel.Controls.Add(Me.gridtxtpo6)
        Me.maipanel.Controls.Add(Me.gridtxtpo7)
        Me.maipanel.Controls.Add(Me.gridtxtpo8)
        Me.maipanel.Controls.Add(Me.gridtxtpo9)
        Me.maipanel.Controls.Add(Me.gridtxtpo10)
        Me.maipanel.Controls.Add(Me.gridtxtpo1)
        Me.maipanel.Controls.Add(Me.gridtxtpo2)
        Me.maipanel.Controls.Add(Me.gridtxtpo3)
        Me.maipanel.Controls.Add(Me.gridtxtpo4)
        Me.maipanel.Controls.Add(Me.gridtxtpo5)
        Me.maipanel.Controls.Add(Me.lblappby)
        Me.maipanel.Controls.Add(Me.dtpickerapproveddt)
        Me.maipanel.Controls.Add(Me.lblapproveddt)
        Me.maipanel.Controls.Add(Me.txtpomsf)
        Me.maipanel.Controls.Add(Me.gridtxtitemname)
        Me.maipanel.Controls.Add(Me.gridtxtitemcode)
        Me.maipanel.Controls.Add(Me.gridtxtentno)
        Me.maipanel.Controls.Add(Me.gridtxtdepartment)
        Me.maipanel.Controls.Add(Me.gridtxtseries)
        Me.maipanel.Controls.Add(Me.gridtxtemployee)
        Me.maipanel.Controls.Add(Me.gridpartynm)
        Me.maipanel.Controls.Add(Me.LBLEFTINFO)
        Me.maipanel.Controls.Add(Me.lbltotal)
        Me.maipanel.Controls.Add(Me.txtdispamt)
        Me.maipanel.Controls.Add(Me.MSF)
        Me.maipanel.Controls.Add(Me.cmbprint)
        Me.maipanel.Controls.Add(Me.lblprint)
        Me.maipanel.Controls.Add(Me.Panel8)
        Me.maipanel.Controls.Add(Me.lblpo10)
        Me.maipanel.Controls.Add(Me.LBMessage)
        Me.maipanel.Controls.Add(Me.lblpo7)
        Me.maipanel.Controls.Add(Me.lblpo1)
        Me.maipanel.Controls.Add(Me.lblpo5)
        Me.maipanel.Controls.Add(Me.lblpo6)
        Me.maipanel.Controls.Add(Me.lblpo3)
        Me.maipanel.Controls.Add(Me.lblpo2)
        Me.maipanel.Controls.Add(Me.lblpo4)
        Me.maipanel.Controls.Add(Me.lblpo8)
        Me.maipanel.Controls.Add(Me.lblpo9)
        Me.maipanel.Controls.Add(Me.chksaveprint)
        Me.maipanel.Controls.Add(Me.lbldepart)
        Me.maipanel.Controls.Add(Me.chklistindentno)
        Me.maipanel.Controls.Add(Me.txtdesc)
        Me.maipanel.Controls.Add(Me.Panel2)
        Me.maipanel.Controls.Add(Me.txtpocode)
        Me.maipanel.Controls.Add(Me.Label23)
        Me.maipanel.Controls.Add(Me.cmbpotype)
        Me.maipanel.Controls.Add(Me.txtpono)
        Me.maipanel.Controls.Add(Me.txtrefno)
        Me.maipanel.Controls.Add(Me.dtpicker)
        Me.maipanel.Controls.Add(Me.mktextboxdt)
        Me.maipanel.Controls.Add(Me.lblpodt)
        Me.maipanel.Controls.Add(Me.LBLEFTemployeenm)
        Me.maipanel.Controls.Add(Me.Label22)
        Me.maipanel.Controls.Add(Me.LBLEFTpartynm)
        Me.maipanel.Controls.Add(Me.lblrefno)
        Me.maipanel.Controls.Add(Me.lblpono)
        Me.maipanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.maipanel.Location = New System.Drawing.Point(1, 32)
        Me.maipanel.Name = "maipanel"
        Me.maipanel.Size = New System.Drawing.Size(746, 488)
        Me.maipanel.TabIndex = 561
        '
        'lblappby
        '
        Me.lblappby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblappby.ForeColor = System.Drawing.Color.Blue
        Me.lblappby.Location = New System.Drawing.Point(241, 270)
        Me.lblappby.Name = "lblappby"
        Me.lblappby.Size = New System.Drawing.Size(111, 21)
        Me.lblappby.TabIndex = 632
        Me.lblappby.Text = "Approved By"
        Me.lblappby.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpickerapproveddt
        '
        Me.dtpickerapproveddt.Enabled = False
        Me.dtpickerapproveddt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerapproveddt.Location = New System.Drawing.Point(631, 427)
        Me.dtpickerapproveddt.Name = "dtpickerapproveddt"
        Me.dtpickerapproveddt.Size = New System.Drawing.Size(102, 24)
        Me.dtpickerapproveddt.TabIndex = 630
        '
        'lblapproveddt
        '
        Me.lblapproveddt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblapproveddt.Location = New System.Drawing.Point(495, 429)
        Me.lblapproveddt.Name = "lblapproveddt"
        Me.lblapproveddt.Size = New System.Drawing.Size(136, 21)
        Me.lblapproveddt.TabIndex = 629
        Me.lblapproveddt.Text = "Approved Date"
        '
        'txtpomsf
        '
        Me.txtpomsf.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtpomsf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpomsf.Location = New System.Drawing.Point(423, 190)
        Me.txtpomsf.Name = "txtpomsf"
        Me.txtpomsf.Size = New System.Drawing.Size(100, 24)
        Me.txtpomsf.TabIndex = 562
        '
        'LBLEFTINFO
        '
        Me.LBLEFTINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTINFO.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LBLEFTINFO.Location = New System.Drawing.Point(2, 270)
        Me.LBLEFTINFO.Name = "LBLEFTINFO"
        Me.LBLEFTINFO.Size = New System.Drawing.Size(241, 22)
        Me.LBLEFTINFO.TabIndex = 612
        Me.LBLEFTINFO.Text = "Label1"
        '
        'lbltotal
        '
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotal.Location = New System.Drawing.Point(543, 269)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(80, 21)
        Me.lbltotal.TabIndex = 610
        Me.lbltotal.Text = "Total"
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdispamt
        '
        Me.txtdispamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdispamt.Location = New System.Drawing.Point(625, 269)
        Me.txtdispamt.Name = "txtdispamt"
        Me.txtdispamt.Size = New System.Drawing.Size(117, 24)
        Me.txtdispamt.TabIndex = 611
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 125)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(737, 141)
        Me.MSF.TabIndex = 609
        '
        'cmbprint
        '
        Me.cmbprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(618, 459)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 24)
        Me.cmbprint.TabIndex = 608
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(497, 462)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(119, 21)
        Me.lblprint.TabIndex = 607
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(2, 447)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(410, 36)
        Me.Panel8.TabIndex = 603
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(324, 4)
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
        Me.btnsearch1.Size = New System.Drawing.Size(82, 25)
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
        'lblpo10
        '
        Me.lblpo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo10.ForeColor = System.Drawing.Color.Blue
        Me.lblpo10.Location = New System.Drawing.Point(380, 397)
        Me.lblpo10.Name = "lblpo10"
        Me.lblpo10.Size = New System.Drawing.Size(90, 21)
        Me.lblpo10.TabIndex = 601
        Me.lblpo10.Text = "Other"
        Me.lblpo10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(107, 425)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(317, 21)
        Me.LBMessage.TabIndex = 602
        Me.LBMessage.Text = "Message"
        '
        'lblpo7
        '
        Me.lblpo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo7.ForeColor = System.Drawing.Color.Blue
        Me.lblpo7.Location = New System.Drawing.Point(380, 325)
        Me.lblpo7.Name = "lblpo7"
        Me.lblpo7.Size = New System.Drawing.Size(90, 21)
        Me.lblpo7.TabIndex = 597
        Me.lblpo7.Text = "Insurance"
        Me.lblpo7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo1
        '
        Me.lblpo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo1.ForeColor = System.Drawing.Color.Blue
        Me.lblpo1.Location = New System.Drawing.Point(17, 301)
        Me.lblpo1.Name = "lblpo1"
        Me.lblpo1.Size = New System.Drawing.Size(90, 21)
        Me.lblpo1.TabIndex = 596
        Me.lblpo1.Text = "Del. Terms"
        Me.lblpo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo5
        '
        Me.lblpo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo5.ForeColor = System.Drawing.Color.Blue
        Me.lblpo5.Location = New System.Drawing.Point(17, 397)
        Me.lblpo5.Name = "lblpo5"
        Me.lblpo5.Size = New System.Drawing.Size(90, 21)
        Me.lblpo5.TabIndex = 592
        Me.lblpo5.Text = "Freight"
        Me.lblpo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo6
        '
        Me.lblpo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo6.ForeColor = System.Drawing.Color.Blue
        Me.lblpo6.Location = New System.Drawing.Point(380, 301)
        Me.lblpo6.Name = "lblpo6"
        Me.lblpo6.Size = New System.Drawing.Size(90, 21)
        Me.lblpo6.TabIndex = 593
        Me.lblpo6.Text = "Payment Terms"
        Me.lblpo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo3
        '
        Me.lblpo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo3.ForeColor = System.Drawing.Color.Blue
        Me.lblpo3.Location = New System.Drawing.Point(16, 349)
        Me.lblpo3.Name = "lblpo3"
        Me.lblpo3.Size = New System.Drawing.Size(90, 21)
        Me.lblpo3.TabIndex = 594
        Me.lblpo3.Text = "Excise Duty"
        Me.lblpo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo2
        '
        Me.lblpo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo2.ForeColor = System.Drawing.Color.Blue
        Me.lblpo2.Location = New System.Drawing.Point(17, 325)
        Me.lblpo2.Name = "lblpo2"
        Me.lblpo2.Size = New System.Drawing.Size(90, 21)
        Me.lblpo2.TabIndex = 595
        Me.lblpo2.Text = "P && F"
        Me.lblpo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo4
        '
        Me.lblpo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo4.ForeColor = System.Drawing.Color.Blue
        Me.lblpo4.Location = New System.Drawing.Point(17, 373)
        Me.lblpo4.Name = "lblpo4"
        Me.lblpo4.Size = New System.Drawing.Size(90, 21)
        Me.lblpo4.TabIndex = 598
        Me.lblpo4.Text = "CST / GST"
        Me.lblpo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo8
        '
        Me.lblpo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo8.ForeColor = System.Drawing.Color.Blue
        Me.lblpo8.Location = New System.Drawing.Point(380, 349)
        Me.lblpo8.Name = "lblpo8"
        Me.lblpo8.Size = New System.Drawing.Size(90, 21)
        Me.lblpo8.TabIndex = 599
        Me.lblpo8.Text = "Dispatch Instructions"
        Me.lblpo8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo9
        '
        Me.lblpo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo9.ForeColor = System.Drawing.Color.Blue
        Me.lblpo9.Location = New System.Drawing.Point(380, 373)
        Me.lblpo9.Name = "lblpo9"
        Me.lblpo9.Size = New System.Drawing.Size(90, 21)
        Me.lblpo9.TabIndex = 600
        Me.lblpo9.Text = "The Above Price are"
        Me.lblpo9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(363, 107)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(143, 21)
        Me.chksaveprint.TabIndex = 564
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lbldepart
        '
        Me.lbldepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbldepart.Location = New System.Drawing.Point(376, 2)
        Me.lbldepart.Name = "lbldepart"
        Me.lbldepart.Size = New System.Drawing.Size(134, 21)
        Me.lbldepart.TabIndex = 563
        Me.lbldepart.Text = "Department Name"
        Me.lbldepart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chklistindentno
        '
        Me.chklistindentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chklistindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chklistindentno.FormattingEnabled = True
        Me.chklistindentno.Location = New System.Drawing.Point(372, 0)
        Me.chklistindentno.Name = "chklistindentno"
        Me.chklistindentno.Size = New System.Drawing.Size(134, 87)
        Me.chklistindentno.TabIndex = 560
        '
        'txtdesc
        '
        Me.txtdesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdesc.Location = New System.Drawing.Point(510, 1)
        Me.txtdesc.MaxLength = 100
        Me.txtdesc.Multiline = True
        Me.txtdesc.Name = "txtdesc"
        Me.txtdesc.Size = New System.Drawing.Size(229, 70)
        Me.txtdesc.TabIndex = 562
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rbdtnitemnm)
        Me.Panel2.Controls.Add(Me.rbdtnitemcd)
        Me.Panel2.Location = New System.Drawing.Point(512, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(225, 25)
        Me.Panel2.TabIndex = 561
        '
        'rbdtnitemnm
        '
        Me.rbdtnitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemnm.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemnm.Location = New System.Drawing.Point(113, -1)
        Me.rbdtnitemnm.Name = "rbdtnitemnm"
        Me.rbdtnitemnm.Size = New System.Drawing.Size(107, 21)
        Me.rbdtnitemnm.TabIndex = 1
        Me.rbdtnitemnm.TabStop = True
        Me.rbdtnitemnm.Text = "Item Name"
        Me.rbdtnitemnm.UseVisualStyleBackColor = True
        '
        'rbdtnitemcd
        '
        Me.rbdtnitemcd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemcd.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemcd.Location = New System.Drawing.Point(3, -1)
        Me.rbdtnitemcd.Name = "rbdtnitemcd"
        Me.rbdtnitemcd.Size = New System.Drawing.Size(112, 20)
        Me.rbdtnitemcd.TabIndex = 0
        Me.rbdtnitemcd.TabStop = True
        Me.rbdtnitemcd.Text = "Item No."
        Me.rbdtnitemcd.UseVisualStyleBackColor = True
        '
        'txtpocode
        '
        Me.txtpocode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpocode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpocode.Location = New System.Drawing.Point(182, 2)
        Me.txtpocode.Name = "txtpocode"
        Me.txtpocode.ReadOnly = True
        Me.txtpocode.Size = New System.Drawing.Size(86, 22)
        Me.txtpocode.TabIndex = 559
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label23.Location = New System.Drawing.Point(271, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(81, 21)
        Me.Label23.TabIndex = 558
        Me.Label23.Text = "Indent No."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbpotype
        '
        Me.cmbpotype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpotype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpotype.FormattingEnabled = True
        Me.cmbpotype.Items.AddRange(New Object() {"Direct", "Indent"})
        Me.cmbpotype.Location = New System.Drawing.Point(83, 1)
        Me.cmbpotype.Name = "cmbpotype"
        Me.cmbpotype.Size = New System.Drawing.Size(98, 24)
        Me.cmbpotype.TabIndex = 552
        '
        'txtpono
        '
        Me.txtpono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpono.Location = New System.Drawing.Point(157, 27)
        Me.txtpono.MaxLength = 4
        Me.txtpono.Name = "txtpono"
        Me.txtpono.Size = New System.Drawing.Size(47, 24)
        Me.txtpono.TabIndex = 553
        '
        'txtrefno
        '
        Me.txtrefno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrefno.Location = New System.Drawing.Point(83, 52)
        Me.txtrefno.MaxLength = 50
        Me.txtrefno.Name = "txtrefno"
        Me.txtrefno.Size = New System.Drawing.Size(275, 22)
        Me.txtrefno.TabIndex = 555
        '
        'dtpicker
        '
        Me.dtpicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpicker.Location = New System.Drawing.Point(344, 27)
        Me.dtpicker.Name = "dtpicker"
        Me.dtpicker.Size = New System.Drawing.Size(17, 22)
        Me.dtpicker.TabIndex = 557
        '
        'mktextboxdt
        '
        Me.mktextboxdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktextboxdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktextboxdt.Location = New System.Drawing.Point(273, 27)
        Me.mktextboxdt.Mask = "00/00/0000"
        Me.mktextboxdt.Name = "mktextboxdt"
        Me.mktextboxdt.Size = New System.Drawing.Size(81, 22)
        Me.mktextboxdt.TabIndex = 554
        Me.mktextboxdt.ValidatingType = GetType(Date)
        '
        'lblpodt
        '
        Me.lblpodt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpodt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpodt.Location = New System.Drawing.Point(214, 28)
        Me.lblpodt.Name = "lblpodt"
        Me.lblpodt.Size = New System.Drawing.Size(56, 21)
        Me.lblpodt.TabIndex = 556
        Me.lblpodt.Text = "P O Date"
        Me.lblpodt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBLEFTemployeenm
        '
        Me.LBLEFTemployeenm.AutoSize = True
        Me.LBLEFTemployeenm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTemployeenm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTemployeenm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTemployeenm.Location = New System.Drawing.Point(2, 103)
        Me.LBLEFTemployeenm.Name = "LBLEFTemployeenm"
        Me.LBLEFTemployeenm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTemployeenm.TabIndex = 551
        Me.LBLEFTemployeenm.Text = "Emp. Name"
        Me.LBLEFTemployeenm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label22.Location = New System.Drawing.Point(1, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 21)
        Me.Label22.TabIndex = 550
        Me.Label22.Text = "P O Type"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBLEFTpartynm
        '
        Me.LBLEFTpartynm.AutoSize = True
        Me.LBLEFTpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTpartynm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTpartynm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTpartynm.Location = New System.Drawing.Point(1, 78)
        Me.LBLEFTpartynm.Name = "LBLEFTpartynm"
        Me.LBLEFTpartynm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTpartynm.TabIndex = 549
        Me.LBLEFTpartynm.Text = "Party Name"
        Me.LBLEFTpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblrefno
        '
        Me.lblrefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrefno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblrefno.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblrefno.Location = New System.Drawing.Point(1, 54)
        Me.lblrefno.Name = "lblrefno"
        Me.lblrefno.Size = New System.Drawing.Size(80, 21)
        Me.lblrefno.TabIndex = 548
        Me.lblrefno.Text = "Ref. No."
        Me.lblrefno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpono
        '
        Me.lblpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpono.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblpono.Location = New System.Drawing.Point(1, 26)
        Me.lblpono.Name = "lblpono"
        Me.lblpono.Size = New System.Drawing.Size(80, 21)
        Me.lblpono.TabIndex = 547
        Me.lblpono.Text = "P O NO."
        Me.lblpono.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.cmbrecords)
        Me.panelsearch.Controls.Add(Me.lblrecords)
        Me.panelsearch.Controls.Add(Me.gridsearchpartynm)
        Me.panelsearch.Controls.Add(Me.lblfinalamt)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.Panel3)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.txtsearchseries)
        Me.panelsearch.Controls.Add(Me.txtsearchpono)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.txtsearchamt)
        Me.panelsearch.Controls.Add(Me.chkpoamt)
        Me.panelsearch.Controls.Add(Me.chkpono)
        Me.panelsearch.Controls.Add(Me.chkpartynm)
        Me.panelsearch.Controls.Add(Me.Panel5)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Location = New System.Drawing.Point(708, 526)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(746, 483)
        Me.panelsearch.TabIndex = 629
        '
        'cmbrecords
        '
        Me.cmbrecords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbrecords.FormattingEnabled = True
        Me.cmbrecords.Items.AddRange(New Object() {"All", "Approved", "Pending"})
        Me.cmbrecords.Location = New System.Drawing.Point(580, 3)
        Me.cmbrecords.Name = "cmbrecords"
        Me.cmbrecords.Size = New System.Drawing.Size(121, 21)
        Me.cmbrecords.TabIndex = 121
        '
        'lblrecords
        '
        Me.lblrecords.Location = New System.Drawing.Point(477, 6)
        Me.lblrecords.Name = "lblrecords"
        Me.lblrecords.Size = New System.Drawing.Size(100, 21)
        Me.lblrecords.TabIndex = 120
        Me.lblrecords.Text = "Records"
        '
        'lblfinalamt
        '
        Me.lblfinalamt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblfinalamt.Location = New System.Drawing.Point(615, 454)
        Me.lblfinalamt.Name = "lblfinalamt"
        Me.lblfinalamt.Size = New System.Drawing.Size(123, 23)
        Me.lblfinalamt.TabIndex = 118
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.btnclose1)
        Me.Panel4.Controls.Add(Me.btnfind1)
        Me.Panel4.Location = New System.Drawing.Point(526, 85)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(184, 42)
        Me.Panel4.TabIndex = 117
        '
        'btnclose1
        '
        Me.btnclose1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnclose1.Location = New System.Drawing.Point(91, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnfind1.Location = New System.Drawing.Point(7, 7)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(116, 75)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(64, 21)
        Me.chkdatewise.TabIndex = 116
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdescending)
        Me.Panel3.Controls.Add(Me.rbascending)
        Me.Panel3.Location = New System.Drawing.Point(386, 85)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(136, 42)
        Me.Panel3.TabIndex = 115
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(7, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(113, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(7, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(113, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.dtpickerto)
        Me.Panel6.Controls.Add(Me.lblto)
        Me.Panel6.Controls.Add(Me.dtprickerfrom)
        Me.Panel6.Controls.Add(Me.lblfrom)
        Me.Panel6.Location = New System.Drawing.Point(109, 85)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(275, 42)
        Me.Panel6.TabIndex = 114
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(173, 11)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(93, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(147, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtprickerfrom
        '
        Me.dtprickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtprickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtprickerfrom.Location = New System.Drawing.Point(49, 11)
        Me.dtprickerfrom.Name = "dtprickerfrom"
        Me.dtprickerfrom.Size = New System.Drawing.Size(94, 22)
        Me.dtprickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(9, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtsearchseries
        '
        Me.txtsearchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchseries.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsearchseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchseries.Location = New System.Drawing.Point(221, 3)
        Me.txtsearchseries.Name = "txtsearchseries"
        Me.txtsearchseries.Size = New System.Drawing.Size(57, 22)
        Me.txtsearchseries.TabIndex = 113
        '
        'txtsearchpono
        '
        Me.txtsearchpono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchpono.Location = New System.Drawing.Point(279, 3)
        Me.txtsearchpono.Name = "txtsearchpono"
        Me.txtsearchpono.Size = New System.Drawing.Size(86, 22)
        Me.txtsearchpono.TabIndex = 112
        '
        'lblorderby
        '
        Me.lblorderby.AutoSize = True
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(11, 43)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(48, 13)
        Me.lblorderby.TabIndex = 111
        Me.lblorderby.Text = "Order By"
        '
        'txtsearchamt
        '
        Me.txtsearchamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchamt.Location = New System.Drawing.Point(221, 52)
        Me.txtsearchamt.Name = "txtsearchamt"
        Me.txtsearchamt.Size = New System.Drawing.Size(120, 22)
        Me.txtsearchamt.TabIndex = 110
        '
        'chkpoamt
        '
        Me.chkpoamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpoamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkpoamt.Location = New System.Drawing.Point(117, 51)
        Me.chkpoamt.Name = "chkpoamt"
        Me.chkpoamt.Size = New System.Drawing.Size(95, 21)
        Me.chkpoamt.TabIndex = 109
        Me.chkpoamt.Text = "Amount"
        Me.chkpoamt.UseVisualStyleBackColor = True
        '
        'chkpono
        '
        Me.chkpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkpono.Location = New System.Drawing.Point(117, 3)
        Me.chkpono.Name = "chkpono"
        Me.chkpono.Size = New System.Drawing.Size(95, 21)
        Me.chkpono.TabIndex = 108
        Me.chkpono.Text = "PO No."
        Me.chkpono.UseVisualStyleBackColor = True
        '
        'chkpartynm
        '
        Me.chkpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartynm.ForeColor = System.Drawing.Color.Blue
        Me.chkpartynm.Location = New System.Drawing.Point(117, 27)
        Me.chkpartynm.Name = "chkpartynm"
        Me.chkpartynm.Size = New System.Drawing.Size(95, 21)
        Me.chkpartynm.TabIndex = 107
        Me.chkpartynm.Text = "Party Name"
        Me.chkpartynm.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbdtnparty)
        Me.Panel5.Controls.Add(Me.rbdtnpodate)
        Me.Panel5.Controls.Add(Me.rbdtnpono)
        Me.Panel5.Location = New System.Drawing.Point(3, 50)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(104, 77)
        Me.Panel5.TabIndex = 106
        '
        'rbdtnparty
        '
        Me.rbdtnparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnparty.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnparty.Location = New System.Drawing.Point(4, 49)
        Me.rbdtnparty.Name = "rbdtnparty"
        Me.rbdtnparty.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnparty.TabIndex = 64
        Me.rbdtnparty.TabStop = True
        Me.rbdtnparty.Text = "Party Name"
        Me.rbdtnparty.UseVisualStyleBackColor = True
        '
        'rbdtnpodate
        '
        Me.rbdtnpodate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnpodate.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnpodate.Location = New System.Drawing.Point(4, 29)
        Me.rbdtnpodate.Name = "rbdtnpodate"
        Me.rbdtnpodate.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnpodate.TabIndex = 63
        Me.rbdtnpodate.TabStop = True
        Me.rbdtnpodate.Text = "PO Date"
        Me.rbdtnpodate.UseVisualStyleBackColor = True
        '
        'rbdtnpono
        '
        Me.rbdtnpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnpono.Location = New System.Drawing.Point(4, 10)
        Me.rbdtnpono.Name = "rbdtnpono"
        Me.rbdtnpono.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnpono.TabIndex = 62
        Me.rbdtnpono.TabStop = True
        Me.rbdtnpono.Text = "PO No."
        Me.rbdtnpono.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column1})
        Me.DGV.Location = New System.Drawing.Point(3, 128)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(739, 322)
        Me.DGV.TabIndex = 105
        '
        'Column2
        '
        Me.Column2.HeaderText = "PO No."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 75
        '
        'Column3
        '
        Me.Column3.HeaderText = "Party Name"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 400
        '
        'Column4
        '
        Me.Column4.HeaderText = "Date"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 80
        '
        'Column5
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column5.HeaderText = "Amount"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 110
        '
        'Column1
        '
        Me.Column1.HeaderText = "Entno"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'gridsearchpartynm
        '
        Me.gridsearchpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsearchpartynm.CheckValue = False
        Me.gridsearchpartynm.DbQuery = Nothing
        Me.gridsearchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsearchpartynm.Location = New System.Drawing.Point(221, 28)
        Me.gridsearchpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridsearchpartynm.Name = "gridsearchpartynm"
        Me.gridsearchpartynm.Size = New System.Drawing.Size(321, 22)
        Me.gridsearchpartynm.TabIndex = 119
        Me.gridsearchpartynm.TabNm = Nothing
        Me.gridsearchpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsearchpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtappby
        '
        Me.gridtxtappby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtappby.CheckValue = False
        Me.gridtxtappby.DbQuery = Nothing
        Me.gridtxtappby.Location = New System.Drawing.Point(352, 270)
        Me.gridtxtappby.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.gridtxtappby.Name = "gridtxtappby"
        Me.gridtxtappby.Size = New System.Drawing.Size(194, 23)
        Me.gridtxtappby.TabIndex = 631
        Me.gridtxtappby.TabNm = "MstEmp"
        Me.gridtxtappby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtappby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemname
        '
        Me.gridtxtitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemname.CheckValue = False
        Me.gridtxtitemname.DbQuery = Nothing
        Me.gridtxtitemname.Location = New System.Drawing.Point(152, 190)
        Me.gridtxtitemname.Margin = New System.Windows.Forms.Padding(21, 15, 21, 15)
        Me.gridtxtitemname.Name = "gridtxtitemname"
        Me.gridtxtitemname.Size = New System.Drawing.Size(232, 24)
        Me.gridtxtitemname.TabIndex = 628
        Me.gridtxtitemname.TabNm = Nothing
        Me.gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemcode
        '
        Me.gridtxtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemcode.CheckValue = False
        Me.gridtxtitemcode.DbQuery = Nothing
        Me.gridtxtitemcode.Location = New System.Drawing.Point(52, 190)
        Me.gridtxtitemcode.Margin = New System.Windows.Forms.Padding(21, 15, 21, 15)
        Me.gridtxtitemcode.Name = "gridtxtitemcode"
        Me.gridtxtitemcode.Size = New System.Drawing.Size(76, 24)
        Me.gridtxtitemcode.TabIndex = 628
        Me.gridtxtitemcode.TabNm = Nothing
        Me.gridtxtitemcode.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemcode.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(512, 98)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(14, 11, 14, 11)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(156, 26)
        Me.gridtxtentno.TabIndex = 627
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtdepartment
        '
        Me.gridtxtdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtdepartment.CheckValue = False
        Me.gridtxtdepartment.DbQuery = Nothing
        Me.gridtxtdepartment.Location = New System.Drawing.Point(372, 26)
        Me.gridtxtdepartment.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtdepartment.Name = "gridtxtdepartment"
        Me.gridtxtdepartment.Size = New System.Drawing.Size(134, 24)
        Me.gridtxtdepartment.TabIndex = 626
        Me.gridtxtdepartment.TabNm = Nothing
        Me.gridtxtdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(82, 26)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(72, 24)
        Me.gridtxtseries.TabIndex = 625
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtemployee
        '
        Me.gridtxtemployee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtemployee.CheckValue = False
        Me.gridtxtemployee.DbQuery = Nothing
        Me.gridtxtemployee.Location = New System.Drawing.Point(82, 100)
        Me.gridtxtemployee.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtemployee.Name = "gridtxtemployee"
        Me.gridtxtemployee.Size = New System.Drawing.Size(275, 26)
        Me.gridtxtemployee.TabIndex = 624
        Me.gridtxtemployee.TabNm = Nothing
        Me.gridtxtemployee.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtemployee.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridpartynm
        '
        Me.gridpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpartynm.CheckValue = False
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Location = New System.Drawing.Point(82, 75)
        Me.gridpartynm.Margin = New System.Windows.Forms.Padding(6)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(275, 26)
        Me.gridpartynm.TabIndex = 623
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo10
        '
        Me.gridtxtpo10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo10.CheckValue = False
        Me.gridtxtpo10.DbQuery = Nothing
        Me.gridtxtpo10.Location = New System.Drawing.Point(471, 400)
        Me.gridtxtpo10.Margin = New System.Windows.Forms.Padding(21, 15, 21, 15)
        Me.gridtxtpo10.Name = "gridtxtpo10"
        Me.gridtxtpo10.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo10.TabIndex = 622
        Me.gridtxtpo10.TabNm = Nothing
        Me.gridtxtpo10.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo10.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo9
        '
        Me.gridtxtpo9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo9.CheckValue = False
        Me.gridtxtpo9.DbQuery = Nothing
        Me.gridtxtpo9.Location = New System.Drawing.Point(471, 374)
        Me.gridtxtpo9.Margin = New System.Windows.Forms.Padding(14, 11, 14, 11)
        Me.gridtxtpo9.Name = "gridtxtpo9"
        Me.gridtxtpo9.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo9.TabIndex = 621
        Me.gridtxtpo9.TabNm = Nothing
        Me.gridtxtpo9.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo9.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo8
        '
        Me.gridtxtpo8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo8.CheckValue = False
        Me.gridtxtpo8.DbQuery = Nothing
        Me.gridtxtpo8.Location = New System.Drawing.Point(471, 348)
        Me.gridtxtpo8.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtpo8.Name = "gridtxtpo8"
        Me.gridtxtpo8.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo8.TabIndex = 620
        Me.gridtxtpo8.TabNm = Nothing
        Me.gridtxtpo8.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo8.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo7
        '
        Me.gridtxtpo7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo7.CheckValue = False
        Me.gridtxtpo7.DbQuery = Nothing
        Me.gridtxtpo7.Location = New System.Drawing.Point(471, 323)
        Me.gridtxtpo7.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtpo7.Name = "gridtxtpo7"
        Me.gridtxtpo7.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo7.TabIndex = 619
        Me.gridtxtpo7.TabNm = Nothing
        Me.gridtxtpo7.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo7.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo6
        '
        Me.gridtxtpo6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo6.CheckValue = False
        Me.gridtxtpo6.DbQuery = Nothing
        Me.gridtxtpo6.Location = New System.Drawing.Point(471, 296)
        Me.gridtxtpo6.Margin = New System.Windows.Forms.Padding(6)
        Me.gridtxtpo6.Name = "gridtxtpo6"
        Me.gridtxtpo6.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo6.TabIndex = 618
        Me.gridtxtpo6.TabNm = Nothing
        Me.gridtxtpo6.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo6.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo5
        '
        Me.gridtxtpo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo5.CheckValue = False
        Me.gridtxtpo5.DbQuery = Nothing
        Me.gridtxtpo5.Location = New System.Drawing.Point(108, 400)
        Me.gridtxtpo5.Margin = New System.Windows.Forms.Padding(14, 11, 14, 11)
        Me.gridtxtpo5.Name = "gridtxtpo5"
        Me.gridtxtpo5.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo5.TabIndex = 617
        Me.gridtxtpo5.TabNm = Nothing
        Me.gridtxtpo5.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo5.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo4
        '
        Me.gridtxtpo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo4.CheckValue = False
        Me.gridtxtpo4.DbQuery = Nothing
        Me.gridtxtpo4.Location = New System.Drawing.Point(108, 374)
        Me.gridtxtpo4.Margin = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.gridtxtpo4.Name = "gridtxtpo4"
        Me.gridtxtpo4.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo4.TabIndex = 616
        Me.gridtxtpo4.TabNm = Nothing
        Me.gridtxtpo4.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo4.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo3
        '
        Me.gridtxtpo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo3.CheckValue = False
        Me.gridtxtpo3.DbQuery = Nothing
        Me.gridtxtpo3.Location = New System.Drawing.Point(108, 348)
        Me.gridtxtpo3.Margin = New System.Windows.Forms.Padding(6)
        Me.gridtxtpo3.Name = "gridtxtpo3"
        Me.gridtxtpo3.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo3.TabIndex = 615
        Me.gridtxtpo3.TabNm = Nothing
        Me.gridtxtpo3.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo3.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo2
        '
        Me.gridtxtpo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo2.CheckValue = False
        Me.gridtxtpo2.DbQuery = Nothing
        Me.gridtxtpo2.Location = New System.Drawing.Point(108, 323)
        Me.gridtxtpo2.Margin = New System.Windows.Forms.Padding(6)
        Me.gridtxtpo2.Name = "gridtxtpo2"
        Me.gridtxtpo2.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo2.TabIndex = 614
        Me.gridtxtpo2.TabNm = Nothing
        Me.gridtxtpo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo1
        '
        Me.gridtxtpo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo1.CheckValue = False
        Me.gridtxtpo1.DbQuery = Nothing
        Me.gridtxtpo1.Location = New System.Drawing.Point(108, 296)
        Me.gridtxtpo1.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtpo1.Name = "gridtxtpo1"
        Me.gridtxtpo1.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo1.TabIndex = 613
        Me.gridtxtpo1.TabNm = Nothing
        Me.gridtxtpo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_ApprovePO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 523)
        Me.Controls.Add(Me.panelsearch)
        Me.Controls.Add(Me.maipanel)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Name = "Frm_ApprovePO"
        Me.Tag = "216"
        Me.Text = "Frm_ApprovePO"
        Me.maipanel.ResumeLayout(False)
        Me.maipanel.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
