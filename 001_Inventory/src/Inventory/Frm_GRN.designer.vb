Namespace Inventory
Partial Class Frm_GRN
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_GRN))
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblsearch = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lblcleareanceno = New System.Windows.Forms.Label
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lblpartynm = New System.Windows.Forms.Label
        Me.txtbillno = New System.Windows.Forms.TextBox
        Me.lblgrnno = New System.Windows.Forms.Label
        Me.lblbilldt = New System.Windows.Forms.Label
        Me.dtp1 = New System.Windows.Forms.DateTimePicker
        Me.dtp2 = New System.Windows.Forms.DateTimePicker
        Me.lblgrndt = New System.Windows.Forms.Label
        Me.lblbillno = New System.Windows.Forms.Label
        Me.mtbgrndate = New System.Windows.Forms.MaskedTextBox
        Me.txtgrnno = New System.Windows.Forms.TextBox
        Me.mtbbilldate = New System.Windows.Forms.MaskedTextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.txtrmks = New System.Windows.Forms.TextBox
        Me.lblpreparedby = New System.Windows.Forms.Label
        Me.lblamt = New System.Windows.Forms.Label
        Me.lbltotalamt = New System.Windows.Forms.Label
        Me.lblpassamt = New System.Windows.Forms.Label
        Me.txtamount = New System.Windows.Forms.TextBox
        Me.txtnetamount = New System.Windows.Forms.TextBox
        Me.txtpassingamount = New System.Windows.Forms.TextBox
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.btnshow = New System.Windows.Forms.Button
        Me.Pri1 = New System.Windows.Forms.Button
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.lbltotal = New System.Windows.Forms.Label
        Me.txtsrchamt = New System.Windows.Forms.TextBox
        Me.chkamount = New System.Windows.Forms.CheckBox
        Me.txtsrchbillno = New System.Windows.Forms.TextBox
        Me.chkbillno = New System.Windows.Forms.CheckBox
        Me.chkgrno = New System.Windows.Forms.CheckBox
        Me.chkpartynm = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbdtnamt = New System.Windows.Forms.RadioButton
        Me.rbdtnbillno = New System.Windows.Forms.RadioButton
        Me.rbdtnpartynm = New System.Windows.Forms.RadioButton
        Me.rbdtngrdate = New System.Windows.Forms.RadioButton
        Me.rbdtngrno = New System.Windows.Forms.RadioButton
        Me.lblorderby = New System.Windows.Forms.Label
        Me.cmbGrnno = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.panelmain = New System.Windows.Forms.Panel
        Me.PanelJv = New System.Windows.Forms.Panel
        Me.TxtJvNo = New System.Windows.Forms.TextBox
        Me.TxtSetJv = New System.Windows.Forms.TextBox
        Me.LblAcHd = New System.Windows.Forms.Label
        Me.LblDt = New System.Windows.Forms.Label
        Me.TxtJvEntNo = New System.Windows.Forms.TextBox
        Me.LblJvNo = New System.Windows.Forms.Label
        Me.LblRmk = New System.Windows.Forms.Label
        Me.ChkJv = New System.Windows.Forms.CheckBox
        Me.MSF001 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TxtJvRmk = New System.Windows.Forms.TextBox
        Me.LblDiffAmt = New System.Windows.Forms.Label
        Me.TxtJvDiffAmt = New System.Windows.Forms.TextBox
        Me.LblJvRndOff1 = New System.Windows.Forms.Label
        Me.LblJvRndOff = New System.Windows.Forms.Label
        Me.LblJvAmt = New System.Windows.Forms.Label
        Me.TxtJvAmt = New System.Windows.Forms.TextBox
        Me.TxtBillAmtRmk = New System.Windows.Forms.TextBox
        Me.LbbillAmtRmk = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.chkrate = New System.Windows.Forms.CheckBox
        Me.cbimtoimvat = New System.Windows.Forms.CheckBox
        Me.lblroundoff = New System.Windows.Forms.Label
        Me.cmbcomd = New System.Windows.Forms.ComboBox
        Me.ChkVatAmt = New System.Windows.Forms.CheckBox
        Me.lblbilltype = New System.Windows.Forms.Label
        Me.cmbbilltype = New System.Windows.Forms.ComboBox
        Me.txtrndoff = New System.Windows.Forms.TextBox
        Me.txtassval = New System.Windows.Forms.TextBox
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.lbldesc = New System.Windows.Forms.Label
        Me.TxtSet1 = New System.Windows.Forms.TextBox
        Me.MSFTax = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblExpenses = New System.Windows.Forms.Label
        Me.txtExpenses = New System.Windows.Forms.TextBox
        Me.lblRevCap = New System.Windows.Forms.Label
        Me.cmbRevCap = New System.Windows.Forms.ComboBox
        Me.lblExcAmount = New System.Windows.Forms.Label
        Me.txtExcAmount = New System.Windows.Forms.TextBox
        Me.cmbModvateType = New System.Windows.Forms.ComboBox
        Me.lblModvateType = New System.Windows.Forms.Label
        Me.CmbGrnHd = New System.Windows.Forms.ComboBox
        Me.LbGrnHd = New System.Windows.Forms.Label
        Me.lblregcol = New System.Windows.Forms.Label
        Me.LbBillAmt = New System.Windows.Forms.Label
        Me.TxtBillAmt = New System.Windows.Forms.TextBox
        Me.Txtset = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.LblRight = New System.Windows.Forms.Label
        Me.MSFWo = New AxMSFlexGridLib.AxMSFlexGrid
        Me.gridtxtGRNNo = New Inventory.gridtxt1
        Me.gridtxtseriessearch = New Inventory.gridtxt1
        Me.gridtxtsrchpartynm = New Inventory.gridtxt1
        Me.GridtxtRegCol = New Inventory.gridtxt1
        Me.gridtxtpartynm = New Inventory.gridtxt1
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.GridtxtAcHd = New Inventory.gridtxt1
        Me.gridtxtpreparedby = New Inventory.gridtxt1
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.panelsearch.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        Me.panelmain.SuspendLayout()
        Me.PanelJv.SuspendLayout()
        CType(Me.MSF001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSFTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSFWo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, -2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(754, 28)
        Me.lbltitle.TabIndex = 49
        Me.lbltitle.Text = "GOODS  RECEIVED  NOTE   (GRN)"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(6, -1)
        Me.lblsearch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(739, 28)
        Me.lblsearch.TabIndex = 55
        Me.lblsearch.Text = "GOODS  RECEIVED  SEARCH  FORM"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(572, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 136
        Me.lblmode.Text = "INSERT MODE"
        '
        'lblcleareanceno
        '
        Me.lblcleareanceno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcleareanceno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcleareanceno.Location = New System.Drawing.Point(417, 27)
        Me.lblcleareanceno.Name = "lblcleareanceno"
        Me.lblcleareanceno.Size = New System.Drawing.Size(130, 21)
        Me.lblcleareanceno.TabIndex = 0
        Me.lblcleareanceno.Text = "Cleareance No."
        Me.lblcleareanceno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(549, 2)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(179, 77)
        Me.CheckedListBox1.TabIndex = 5
        '
        'LBMessage
        '
        Me.LBMessage.ForeColor = System.Drawing.Color.Navy
        Me.LBMessage.Location = New System.Drawing.Point(480, 461)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(72, 17)
        Me.LBMessage.TabIndex = 546
        Me.LBMessage.Text = "Message"
        '
        'lblpartynm
        '
        Me.lblpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpartynm.ForeColor = System.Drawing.Color.Blue
        Me.lblpartynm.Location = New System.Drawing.Point(0, 75)
        Me.lblpartynm.Name = "lblpartynm"
        Me.lblpartynm.Size = New System.Drawing.Size(87, 21)
        Me.lblpartynm.TabIndex = 1
        Me.lblpartynm.Text = "Party Name"
        Me.lblpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbillno
        '
        Me.txtbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillno.Location = New System.Drawing.Point(275, 25)
        Me.txtbillno.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtbillno.MaxLength = 20
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.Size = New System.Drawing.Size(104, 22)
        Me.txtbillno.TabIndex = 6
        '
        'lblgrnno
        '
        Me.lblgrnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgrnno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblgrnno.Location = New System.Drawing.Point(0, 31)
        Me.lblgrnno.Name = "lblgrnno"
        Me.lblgrnno.Size = New System.Drawing.Size(87, 21)
        Me.lblgrnno.TabIndex = 0
        Me.lblgrnno.Text = "GRN N o."
        Me.lblgrnno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbilldt
        '
        Me.lblbilldt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbilldt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblbilldt.Location = New System.Drawing.Point(195, 49)
        Me.lblbilldt.Name = "lblbilldt"
        Me.lblbilldt.Size = New System.Drawing.Size(80, 21)
        Me.lblbilldt.TabIndex = 0
        Me.lblbilldt.Text = "Bill Date"
        Me.lblbilldt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp1
        '
        Me.dtp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp1.Location = New System.Drawing.Point(176, 49)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(18, 22)
        Me.dtp1.TabIndex = 0
        Me.dtp1.TabStop = False
        '
        'dtp2
        '
        Me.dtp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtp2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp2.Location = New System.Drawing.Point(361, 48)
        Me.dtp2.Name = "dtp2"
        Me.dtp2.Size = New System.Drawing.Size(18, 22)
        Me.dtp2.TabIndex = 0
        Me.dtp2.TabStop = False
        '
        'lblgrndt
        '
        Me.lblgrndt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgrndt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblgrndt.Location = New System.Drawing.Point(0, 56)
        Me.lblgrndt.Name = "lblgrndt"
        Me.lblgrndt.Size = New System.Drawing.Size(87, 21)
        Me.lblgrndt.TabIndex = 0
        Me.lblgrndt.Text = "GRN  Date"
        Me.lblgrndt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbillno
        '
        Me.lblbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbillno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblbillno.Location = New System.Drawing.Point(195, 30)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(80, 21)
        Me.lblbillno.TabIndex = 0
        Me.lblbillno.Text = "Bill No."
        Me.lblbillno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mtbgrndate
        '
        Me.mtbgrndate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbgrndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbgrndate.Location = New System.Drawing.Point(90, 50)
        Me.mtbgrndate.Mask = "00/00/0000"
        Me.mtbgrndate.Name = "mtbgrndate"
        Me.mtbgrndate.Size = New System.Drawing.Size(87, 22)
        Me.mtbgrndate.TabIndex = 3
        Me.mtbgrndate.ValidatingType = GetType(Date)
        '
        'txtgrnno
        '
        Me.txtgrnno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgrnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtgrnno.Location = New System.Drawing.Point(146, 25)
        Me.txtgrnno.MaxLength = 4
        Me.txtgrnno.Name = "txtgrnno"
        Me.txtgrnno.Size = New System.Drawing.Size(49, 22)
        Me.txtgrnno.TabIndex = 2
        '
        'mtbbilldate
        '
        Me.mtbbilldate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbbilldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbbilldate.Location = New System.Drawing.Point(275, 49)
        Me.mtbbilldate.Mask = "00/00/0000"
        Me.mtbbilldate.Name = "mtbbilldate"
        Me.mtbbilldate.Size = New System.Drawing.Size(87, 22)
        Me.mtbbilldate.TabIndex = 7
        Me.mtbbilldate.ValidatingType = GetType(Date)
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblremarks.Location = New System.Drawing.Point(0, 271)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(92, 21)
        Me.lblremarks.TabIndex = 0
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtrmks
        '
        Me.txtrmks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrmks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrmks.Location = New System.Drawing.Point(97, 271)
        Me.txtrmks.MaxLength = 100
        Me.txtrmks.Name = "txtrmks"
        Me.txtrmks.Size = New System.Drawing.Size(303, 22)
        Me.txtrmks.TabIndex = 14
        '
        'lblpreparedby
        '
        Me.lblpreparedby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpreparedby.ForeColor = System.Drawing.Color.Blue
        Me.lblpreparedby.Location = New System.Drawing.Point(0, 296)
        Me.lblpreparedby.Name = "lblpreparedby"
        Me.lblpreparedby.Size = New System.Drawing.Size(92, 21)
        Me.lblpreparedby.TabIndex = 0
        Me.lblpreparedby.Text = "Prepared By"
        Me.lblpreparedby.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblamt
        '
        Me.lblamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblamt.Location = New System.Drawing.Point(0, 321)
        Me.lblamt.Name = "lblamt"
        Me.lblamt.Size = New System.Drawing.Size(92, 21)
        Me.lblamt.TabIndex = 0
        Me.lblamt.Text = "Amount"
        Me.lblamt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltotalamt
        '
        Me.lbltotalamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotalamt.Location = New System.Drawing.Point(0, 371)
        Me.lbltotalamt.Name = "lbltotalamt"
        Me.lbltotalamt.Size = New System.Drawing.Size(92, 21)
        Me.lbltotalamt.TabIndex = 0
        Me.lbltotalamt.Text = "Total "
        Me.lbltotalamt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpassamt
        '
        Me.lblpassamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpassamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpassamt.Location = New System.Drawing.Point(210, 371)
        Me.lblpassamt.Name = "lblpassamt"
        Me.lblpassamt.Size = New System.Drawing.Size(85, 21)
        Me.lblpassamt.TabIndex = 0
        Me.lblpassamt.Text = "Pas. Amt."
        Me.lblpassamt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtamount
        '
        Me.txtamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtamount.Location = New System.Drawing.Point(97, 321)
        Me.txtamount.Name = "txtamount"
        Me.txtamount.ReadOnly = True
        Me.txtamount.Size = New System.Drawing.Size(110, 22)
        Me.txtamount.TabIndex = 16
        Me.txtamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtnetamount
        '
        Me.txtnetamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnetamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnetamount.Location = New System.Drawing.Point(97, 371)
        Me.txtnetamount.Name = "txtnetamount"
        Me.txtnetamount.ReadOnly = True
        Me.txtnetamount.Size = New System.Drawing.Size(110, 22)
        Me.txtnetamount.TabIndex = 19
        Me.txtnetamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtpassingamount
        '
        Me.txtpassingamount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpassingamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassingamount.Location = New System.Drawing.Point(297, 371)
        Me.txtpassingamount.MaxLength = 10
        Me.txtpassingamount.Name = "txtpassingamount"
        Me.txtpassingamount.Size = New System.Drawing.Size(103, 22)
        Me.txtpassingamount.TabIndex = 20
        Me.txtpassingamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.gridtxtGRNNo)
        Me.panelsearch.Controls.Add(Me.btnshow)
        Me.panelsearch.Controls.Add(Me.Pri1)
        Me.panelsearch.Controls.Add(Me.MSF1)
        Me.panelsearch.Controls.Add(Me.Panel2)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.lbltotal)
        Me.panelsearch.Controls.Add(Me.txtsrchamt)
        Me.panelsearch.Controls.Add(Me.chkamount)
        Me.panelsearch.Controls.Add(Me.txtsrchbillno)
        Me.panelsearch.Controls.Add(Me.chkbillno)
        Me.panelsearch.Controls.Add(Me.chkgrno)
        Me.panelsearch.Controls.Add(Me.chkpartynm)
        Me.panelsearch.Controls.Add(Me.Panel5)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.gridtxtseriessearch)
        Me.panelsearch.Controls.Add(Me.cmbGrnno)
        Me.panelsearch.Controls.Add(Me.gridtxtsrchpartynm)
        Me.panelsearch.Controls.Add(Me.Panel1)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Location = New System.Drawing.Point(711, 517)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(734, 478)
        Me.panelsearch.TabIndex = 135
        '
        'btnshow
        '
        Me.btnshow.Location = New System.Drawing.Point(601, 52)
        Me.btnshow.Name = "btnshow"
        Me.btnshow.Size = New System.Drawing.Size(75, 23)
        Me.btnshow.TabIndex = 560
        Me.btnshow.Text = "Show"
        Me.btnshow.UseVisualStyleBackColor = True
        Me.btnshow.Visible = False
        '
        'Pri1
        '
        Me.Pri1.Location = New System.Drawing.Point(489, 48)
        Me.Pri1.Name = "Pri1"
        Me.Pri1.Size = New System.Drawing.Size(75, 23)
        Me.Pri1.TabIndex = 558
        Me.Pri1.Text = "Print"
        Me.Pri1.UseVisualStyleBackColor = True
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(3, 122)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(725, 293)
        Me.MSF1.TabIndex = 557
        Me.MSF1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnclose1)
        Me.Panel2.Controls.Add(Me.btnfind1)
        Me.Panel2.Location = New System.Drawing.Point(547, 77)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(179, 42)
        Me.Panel2.TabIndex = 554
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
        Me.chkdatewise.Location = New System.Drawing.Point(120, 53)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(69, 21)
        Me.chkdatewise.TabIndex = 2
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'lbltotal
        '
        Me.lbltotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotal.Location = New System.Drawing.Point(542, 417)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(143, 21)
        Me.lbltotal.TabIndex = 108
        Me.lbltotal.Text = "Total"
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtsrchamt
        '
        Me.txtsrchamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchamt.Enabled = False
        Me.txtsrchamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchamt.Location = New System.Drawing.Point(607, 28)
        Me.txtsrchamt.MaxLength = 10
        Me.txtsrchamt.Name = "txtsrchamt"
        Me.txtsrchamt.Size = New System.Drawing.Size(120, 22)
        Me.txtsrchamt.TabIndex = 83
        '
        'chkamount
        '
        Me.chkamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamount.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkamount.Location = New System.Drawing.Point(507, 28)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(100, 21)
        Me.chkamount.TabIndex = 4
        Me.chkamount.Text = "Bill Amt."
        Me.chkamount.UseVisualStyleBackColor = True
        '
        'txtsrchbillno
        '
        Me.txtsrchbillno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchbillno.Enabled = False
        Me.txtsrchbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchbillno.Location = New System.Drawing.Point(607, 3)
        Me.txtsrchbillno.MaxLength = 20
        Me.txtsrchbillno.Name = "txtsrchbillno"
        Me.txtsrchbillno.Size = New System.Drawing.Size(120, 22)
        Me.txtsrchbillno.TabIndex = 75
        '
        'chkbillno
        '
        Me.chkbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbillno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkbillno.Location = New System.Drawing.Point(507, 4)
        Me.chkbillno.Name = "chkbillno"
        Me.chkbillno.Size = New System.Drawing.Size(100, 21)
        Me.chkbillno.TabIndex = 3
        Me.chkbillno.Text = "Bill No."
        Me.chkbillno.UseVisualStyleBackColor = True
        '
        'chkgrno
        '
        Me.chkgrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkgrno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkgrno.Location = New System.Drawing.Point(120, 3)
        Me.chkgrno.Name = "chkgrno"
        Me.chkgrno.Size = New System.Drawing.Size(110, 21)
        Me.chkgrno.TabIndex = 0
        Me.chkgrno.Text = "G R N No."
        Me.chkgrno.UseVisualStyleBackColor = True
        '
        'chkpartynm
        '
        Me.chkpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartynm.ForeColor = System.Drawing.Color.Blue
        Me.chkpartynm.Location = New System.Drawing.Point(120, 30)
        Me.chkpartynm.Name = "chkpartynm"
        Me.chkpartynm.Size = New System.Drawing.Size(110, 21)
        Me.chkpartynm.TabIndex = 1
        Me.chkpartynm.Text = "Party Name"
        Me.chkpartynm.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbdtnamt)
        Me.Panel5.Controls.Add(Me.rbdtnbillno)
        Me.Panel5.Controls.Add(Me.rbdtnpartynm)
        Me.Panel5.Controls.Add(Me.rbdtngrdate)
        Me.Panel5.Controls.Add(Me.rbdtngrno)
        Me.Panel5.Location = New System.Drawing.Point(4, 19)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(105, 100)
        Me.Panel5.TabIndex = 63
        '
        'rbdtnamt
        '
        Me.rbdtnamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnamt.Location = New System.Drawing.Point(1, 55)
        Me.rbdtnamt.Name = "rbdtnamt"
        Me.rbdtnamt.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnamt.TabIndex = 66
        Me.rbdtnamt.Text = "Bill Amt."
        Me.rbdtnamt.UseVisualStyleBackColor = True
        '
        'rbdtnbillno
        '
        Me.rbdtnbillno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnbillno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnbillno.Location = New System.Drawing.Point(1, 38)
        Me.rbdtnbillno.Name = "rbdtnbillno"
        Me.rbdtnbillno.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnbillno.TabIndex = 65
        Me.rbdtnbillno.Text = "Bill No."
        Me.rbdtnbillno.UseVisualStyleBackColor = True
        '
        'rbdtnpartynm
        '
        Me.rbdtnpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnpartynm.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnpartynm.Location = New System.Drawing.Point(1, 72)
        Me.rbdtnpartynm.Name = "rbdtnpartynm"
        Me.rbdtnpartynm.Size = New System.Drawing.Size(100, 21)
        Me.rbdtnpartynm.TabIndex = 64
        Me.rbdtnpartynm.Text = "Party Name"
        Me.rbdtnpartynm.UseVisualStyleBackColor = True
        '
        'rbdtngrdate
        '
        Me.rbdtngrdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtngrdate.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtngrdate.Location = New System.Drawing.Point(1, 20)
        Me.rbdtngrdate.Name = "rbdtngrdate"
        Me.rbdtngrdate.Size = New System.Drawing.Size(100, 21)
        Me.rbdtngrdate.TabIndex = 63
        Me.rbdtngrdate.Text = "GRN Date"
        Me.rbdtngrdate.UseVisualStyleBackColor = True
        '
        'rbdtngrno
        '
        Me.rbdtngrno.Checked = True
        Me.rbdtngrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtngrno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtngrno.Location = New System.Drawing.Point(1, 2)
        Me.rbdtngrno.Name = "rbdtngrno"
        Me.rbdtngrno.Size = New System.Drawing.Size(100, 21)
        Me.rbdtngrno.TabIndex = 62
        Me.rbdtngrno.TabStop = True
        Me.rbdtngrno.Text = "GRN N o."
        Me.rbdtngrno.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(9, 4)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 77
        Me.lblorderby.Text = "Order By"
        '
        'cmbGrnno
        '
        Me.cmbGrnno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrnno.Enabled = False
        Me.cmbGrnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrnno.FormattingEnabled = True
        Me.cmbGrnno.Location = New System.Drawing.Point(355, 48)
        Me.cmbGrnno.Name = "cmbGrnno"
        Me.cmbGrnno.Size = New System.Drawing.Size(104, 24)
        Me.cmbGrnno.TabIndex = 556
        Me.cmbGrnno.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblfrom)
        Me.Panel1.Controls.Add(Me.dtpfrom)
        Me.Panel1.Controls.Add(Me.lblto)
        Me.Panel1.Controls.Add(Me.dtpto)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(111, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 42)
        Me.Panel1.TabIndex = 103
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
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Controls.Add(Me.rbdescending)
        Me.Panel4.Location = New System.Drawing.Point(406, 77)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(138, 42)
        Me.Panel4.TabIndex = 104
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
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.DGV.Location = New System.Drawing.Point(5, 124)
        Me.DGV.Name = "DGV"
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(724, 288)
        Me.DGV.TabIndex = 559
        '
        'Column1
        '
        Me.Column1.HeaderText = "GRN No."
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 110
        '
        'Column2
        '
        Me.Column2.HeaderText = "GRN Date"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 90
        '
        'Column3
        '
        Me.Column3.HeaderText = "Party Name"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 230
        '
        'Column4
        '
        Me.Column4.HeaderText = "Bill No."
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column5.HeaderText = "Bill Amt"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 66
        '
        'Column6
        '
        Me.Column6.HeaderText = "Ent No."
        Me.Column6.Name = "Column6"
        Me.Column6.Visible = False
        Me.Column6.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "Passing Amt"
        Me.Column7.Name = "Column7"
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
        Me.PanBtn.Location = New System.Drawing.Point(3, 444)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(477, 36)
        Me.PanBtn.TabIndex = 555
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
        'panelmain
        '
        Me.panelmain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelmain.Controls.Add(Me.GridtxtRegCol)
        Me.panelmain.Controls.Add(Me.gridtxtpartynm)
        Me.panelmain.Controls.Add(Me.gridtxtseries)
        Me.panelmain.Controls.Add(Me.PanelJv)
        Me.panelmain.Controls.Add(Me.TxtBillAmtRmk)
        Me.panelmain.Controls.Add(Me.LbbillAmtRmk)
        Me.panelmain.Controls.Add(Me.lbltotalamt)
        Me.panelmain.Controls.Add(Me.lblamt)
        Me.panelmain.Controls.Add(Me.gridtxtpreparedby)
        Me.panelmain.Controls.Add(Me.lblpreparedby)
        Me.panelmain.Controls.Add(Me.txtrmks)
        Me.panelmain.Controls.Add(Me.lblremarks)
        Me.panelmain.Controls.Add(Me.mtbbilldate)
        Me.panelmain.Controls.Add(Me.txtgrnno)
        Me.panelmain.Controls.Add(Me.mtbgrndate)
        Me.panelmain.Controls.Add(Me.lblbillno)
        Me.panelmain.Controls.Add(Me.lblgrndt)
        Me.panelmain.Controls.Add(Me.dtp2)
        Me.panelmain.Controls.Add(Me.dtp1)
        Me.panelmain.Controls.Add(Me.lblbilldt)
        Me.panelmain.Controls.Add(Me.lblgrnno)
        Me.panelmain.Controls.Add(Me.txtbillno)
        Me.panelmain.Controls.Add(Me.lblpartynm)
        Me.panelmain.Controls.Add(Me.LBMessage)
        Me.panelmain.Controls.Add(Me.CheckedListBox1)
        Me.panelmain.Controls.Add(Me.lblcleareanceno)
        Me.panelmain.Controls.Add(Me.PanBtn)
        Me.panelmain.Controls.Add(Me.lblcode)
        Me.panelmain.Controls.Add(Me.txtcode)
        Me.panelmain.Controls.Add(Me.chkrate)
        Me.panelmain.Controls.Add(Me.cbimtoimvat)
        Me.panelmain.Controls.Add(Me.lblroundoff)
        Me.panelmain.Controls.Add(Me.cmbcomd)
        Me.panelmain.Controls.Add(Me.ChkVatAmt)
        Me.panelmain.Controls.Add(Me.lblbilltype)
        Me.panelmain.Controls.Add(Me.cmbbilltype)
        Me.panelmain.Controls.Add(Me.txtamount)
        Me.panelmain.Controls.Add(Me.txtrndoff)
        Me.panelmain.Controls.Add(Me.txtnetamount)
        Me.panelmain.Controls.Add(Me.txtassval)
        Me.panelmain.Controls.Add(Me.lblpassamt)
        Me.panelmain.Controls.Add(Me.txtpassingamount)
        Me.panelmain.Controls.Add(Me.chksaveprint)
        Me.panelmain.Controls.Add(Me.lblprint)
        Me.panelmain.Controls.Add(Me.cmbprint)
        Me.panelmain.Controls.Add(Me.lbldesc)
        Me.panelmain.Controls.Add(Me.TxtSet1)
        Me.panelmain.Controls.Add(Me.gridtxtentno)
        Me.panelmain.Controls.Add(Me.MSFTax)
        Me.panelmain.Controls.Add(Me.lblExpenses)
        Me.panelmain.Controls.Add(Me.txtExpenses)
        Me.panelmain.Controls.Add(Me.lblRevCap)
        Me.panelmain.Controls.Add(Me.cmbRevCap)
        Me.panelmain.Controls.Add(Me.lblExcAmount)
        Me.panelmain.Controls.Add(Me.txtExcAmount)
        Me.panelmain.Controls.Add(Me.cmbModvateType)
        Me.panelmain.Controls.Add(Me.lblModvateType)
        Me.panelmain.Controls.Add(Me.CmbGrnHd)
        Me.panelmain.Controls.Add(Me.LbGrnHd)
        Me.panelmain.Controls.Add(Me.lblregcol)
        Me.panelmain.Controls.Add(Me.LbBillAmt)
        Me.panelmain.Controls.Add(Me.TxtBillAmt)
        Me.panelmain.Controls.Add(Me.Txtset)
        Me.panelmain.Controls.Add(Me.MSF)
        Me.panelmain.Location = New System.Drawing.Point(2, 28)
        Me.panelmain.Name = "panelmain"
        Me.panelmain.Size = New System.Drawing.Size(735, 483)
        Me.panelmain.TabIndex = 1
        '
        'PanelJv
        '
        Me.PanelJv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelJv.Controls.Add(Me.TxtJvNo)
        Me.PanelJv.Controls.Add(Me.TxtSetJv)
        Me.PanelJv.Controls.Add(Me.GridtxtAcHd)
        Me.PanelJv.Controls.Add(Me.LblAcHd)
        Me.PanelJv.Controls.Add(Me.LblDt)
        Me.PanelJv.Controls.Add(Me.TxtJvEntNo)
        Me.PanelJv.Controls.Add(Me.LblJvNo)
        Me.PanelJv.Controls.Add(Me.LblRmk)
        Me.PanelJv.Controls.Add(Me.ChkJv)
        Me.PanelJv.Controls.Add(Me.MSF001)
        Me.PanelJv.Controls.Add(Me.TxtJvRmk)
        Me.PanelJv.Controls.Add(Me.LblDiffAmt)
        Me.PanelJv.Controls.Add(Me.TxtJvDiffAmt)
        Me.PanelJv.Controls.Add(Me.LblJvRndOff1)
        Me.PanelJv.Controls.Add(Me.LblJvRndOff)
        Me.PanelJv.Controls.Add(Me.LblJvAmt)
        Me.PanelJv.Controls.Add(Me.TxtJvAmt)
        Me.PanelJv.Location = New System.Drawing.Point(401, 320)
        Me.PanelJv.Name = "PanelJv"
        Me.PanelJv.Size = New System.Drawing.Size(330, 123)
        Me.PanelJv.TabIndex = 22
        Me.PanelJv.Visible = False
        '
        'TxtJvNo
        '
        Me.TxtJvNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJvNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJvNo.Location = New System.Drawing.Point(47, 1)
        Me.TxtJvNo.MaxLength = 20
        Me.TxtJvNo.Name = "TxtJvNo"
        Me.TxtJvNo.ReadOnly = True
        Me.TxtJvNo.Size = New System.Drawing.Size(66, 22)
        Me.TxtJvNo.TabIndex = 570
        Me.TxtJvNo.TabStop = False
        '
        'TxtSetJv
        '
        Me.TxtSetJv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSetJv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSetJv.Location = New System.Drawing.Point(82, 183)
        Me.TxtSetJv.Name = "TxtSetJv"
        Me.TxtSetJv.Size = New System.Drawing.Size(100, 20)
        Me.TxtSetJv.TabIndex = 566
        Me.TxtSetJv.Visible = False
        '
        'LblAcHd
        '
        Me.LblAcHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAcHd.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblAcHd.Location = New System.Drawing.Point(1, 28)
        Me.LblAcHd.Name = "LblAcHd"
        Me.LblAcHd.Size = New System.Drawing.Size(67, 18)
        Me.LblAcHd.TabIndex = 6
        Me.LblAcHd.Text = "AC Head"
        Me.LblAcHd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDt
        '
        Me.LblDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDt.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblDt.Location = New System.Drawing.Point(230, 3)
        Me.LblDt.Name = "LblDt"
        Me.LblDt.Size = New System.Drawing.Size(95, 17)
        Me.LblDt.TabIndex = 4
        Me.LblDt.Text = "Date"
        Me.LblDt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtJvEntNo
        '
        Me.TxtJvEntNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJvEntNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJvEntNo.Location = New System.Drawing.Point(115, 1)
        Me.TxtJvEntNo.MaxLength = 20
        Me.TxtJvEntNo.Name = "TxtJvEntNo"
        Me.TxtJvEntNo.ReadOnly = True
        Me.TxtJvEntNo.Size = New System.Drawing.Size(66, 22)
        Me.TxtJvEntNo.TabIndex = 0
        Me.TxtJvEntNo.TabStop = False
        Me.TxtJvEntNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblJvNo
        '
        Me.LblJvNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblJvNo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblJvNo.Location = New System.Drawing.Point(0, 2)
        Me.LblJvNo.Name = "LblJvNo"
        Me.LblJvNo.Size = New System.Drawing.Size(52, 21)
        Me.LblJvNo.TabIndex = 1
        Me.LblJvNo.Text = "JV No."
        Me.LblJvNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblRmk
        '
        Me.LblRmk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRmk.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblRmk.Location = New System.Drawing.Point(1, 54)
        Me.LblRmk.Name = "LblRmk"
        Me.LblRmk.Size = New System.Drawing.Size(66, 18)
        Me.LblRmk.TabIndex = 8
        Me.LblRmk.Text = "Remarks"
        Me.LblRmk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkJv
        '
        Me.ChkJv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkJv.Location = New System.Drawing.Point(4, 76)
        Me.ChkJv.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ChkJv.Name = "ChkJv"
        Me.ChkJv.Size = New System.Drawing.Size(51, 18)
        Me.ChkJv.TabIndex = 3
        Me.ChkJv.Text = "Tax"
        Me.ChkJv.UseVisualStyleBackColor = True
        '
        'MSF001
        '
        Me.MSF001.Location = New System.Drawing.Point(3, 121)
        Me.MSF001.Name = "MSF001"
        Me.MSF001.OcxState = CType(resources.GetObject("MSF001.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF001.Size = New System.Drawing.Size(322, 170)
        Me.MSF001.TabIndex = 24
        '
        'TxtJvRmk
        '
        Me.TxtJvRmk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJvRmk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJvRmk.Location = New System.Drawing.Point(67, 51)
        Me.TxtJvRmk.MaxLength = 100
        Me.TxtJvRmk.Name = "TxtJvRmk"
        Me.TxtJvRmk.Size = New System.Drawing.Size(260, 22)
        Me.TxtJvRmk.TabIndex = 2
        '
        'LblDiffAmt
        '
        Me.LblDiffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDiffAmt.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblDiffAmt.Location = New System.Drawing.Point(64, 76)
        Me.LblDiffAmt.Name = "LblDiffAmt"
        Me.LblDiffAmt.Size = New System.Drawing.Size(196, 16)
        Me.LblDiffAmt.TabIndex = 568
        Me.LblDiffAmt.Text = "Diff of Passing and Bill Amt"
        Me.LblDiffAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtJvDiffAmt
        '
        Me.TxtJvDiffAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJvDiffAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJvDiffAmt.Location = New System.Drawing.Point(260, 74)
        Me.TxtJvDiffAmt.MaxLength = 8
        Me.TxtJvDiffAmt.Name = "TxtJvDiffAmt"
        Me.TxtJvDiffAmt.ReadOnly = True
        Me.TxtJvDiffAmt.Size = New System.Drawing.Size(66, 22)
        Me.TxtJvDiffAmt.TabIndex = 567
        Me.TxtJvDiffAmt.TabStop = False
        Me.TxtJvDiffAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblJvRndOff1
        '
        Me.LblJvRndOff1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblJvRndOff1.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblJvRndOff1.Location = New System.Drawing.Point(64, 101)
        Me.LblJvRndOff1.Name = "LblJvRndOff1"
        Me.LblJvRndOff1.Size = New System.Drawing.Size(79, 15)
        Me.LblJvRndOff1.TabIndex = 573
        Me.LblJvRndOff1.Text = "Round Off"
        Me.LblJvRndOff1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblJvRndOff
        '
        Me.LblJvRndOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblJvRndOff.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblJvRndOff.Location = New System.Drawing.Point(150, 101)
        Me.LblJvRndOff.Name = "LblJvRndOff"
        Me.LblJvRndOff.Size = New System.Drawing.Size(46, 15)
        Me.LblJvRndOff.TabIndex = 569
        Me.LblJvRndOff.Text = "0.00"
        Me.LblJvRndOff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblJvAmt
        '
        Me.LblJvAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblJvAmt.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblJvAmt.Location = New System.Drawing.Point(192, 100)
        Me.LblJvAmt.Name = "LblJvAmt"
        Me.LblJvAmt.Size = New System.Drawing.Size(64, 16)
        Me.LblJvAmt.TabIndex = 572
        Me.LblJvAmt.Text = "Amount"
        Me.LblJvAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtJvAmt
        '
        Me.TxtJvAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJvAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJvAmt.Location = New System.Drawing.Point(260, 98)
        Me.TxtJvAmt.MaxLength = 8
        Me.TxtJvAmt.Name = "TxtJvAmt"
        Me.TxtJvAmt.ReadOnly = True
        Me.TxtJvAmt.Size = New System.Drawing.Size(66, 22)
        Me.TxtJvAmt.TabIndex = 571
        Me.TxtJvAmt.TabStop = False
        Me.TxtJvAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBillAmtRmk
        '
        Me.TxtBillAmtRmk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBillAmtRmk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillAmtRmk.Location = New System.Drawing.Point(297, 421)
        Me.TxtBillAmtRmk.MaxLength = 100
        Me.TxtBillAmtRmk.Name = "TxtBillAmtRmk"
        Me.TxtBillAmtRmk.Size = New System.Drawing.Size(330, 22)
        Me.TxtBillAmtRmk.TabIndex = 22
        '
        'LbbillAmtRmk
        '
        Me.LbbillAmtRmk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbbillAmtRmk.ForeColor = System.Drawing.Color.DarkBlue
        Me.LbbillAmtRmk.Location = New System.Drawing.Point(210, 419)
        Me.LbbillAmtRmk.Name = "LbbillAmtRmk"
        Me.LbbillAmtRmk.Size = New System.Drawing.Size(85, 21)
        Me.LbbillAmtRmk.TabIndex = 0
        Me.LbbillAmtRmk.Text = "Bill Remarks"
        Me.LbbillAmtRmk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Location = New System.Drawing.Point(0, 6)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(87, 21)
        Me.lblcode.TabIndex = 0
        Me.lblcode.Text = "Code"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(90, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(105, 22)
        Me.txtcode.TabIndex = 0
        Me.txtcode.TabStop = False
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(386, 98)
        Me.chkrate.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(116, 21)
        Me.chkrate.TabIndex = 10
        Me.chkrate.Text = "Check Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'cbimtoimvat
        '
        Me.cbimtoimvat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbimtoimvat.Location = New System.Drawing.Point(386, 53)
        Me.cbimtoimvat.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbimtoimvat.Name = "cbimtoimvat"
        Me.cbimtoimvat.Size = New System.Drawing.Size(150, 21)
        Me.cbimtoimvat.TabIndex = 8
        Me.cbimtoimvat.Text = "Item To Item Vat"
        Me.cbimtoimvat.UseVisualStyleBackColor = True
        '
        'lblroundoff
        '
        Me.lblroundoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblroundoff.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblroundoff.Location = New System.Drawing.Point(0, 346)
        Me.lblroundoff.Name = "lblroundoff"
        Me.lblroundoff.Size = New System.Drawing.Size(92, 21)
        Me.lblroundoff.TabIndex = 0
        Me.lblroundoff.Text = "Round Off"
        Me.lblroundoff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbcomd
        '
        Me.cmbcomd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcomd.FormattingEnabled = True
        Me.cmbcomd.Location = New System.Drawing.Point(197, 2)
        Me.cmbcomd.Name = "cmbcomd"
        Me.cmbcomd.Size = New System.Drawing.Size(78, 24)
        Me.cmbcomd.TabIndex = 0
        Me.cmbcomd.TabStop = False
        '
        'ChkVatAmt
        '
        Me.ChkVatAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVatAmt.Location = New System.Drawing.Point(386, 77)
        Me.ChkVatAmt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ChkVatAmt.Name = "ChkVatAmt"
        Me.ChkVatAmt.Size = New System.Drawing.Size(117, 21)
        Me.ChkVatAmt.TabIndex = 9
        Me.ChkVatAmt.Text = "VAT + Amt Calc"
        Me.ChkVatAmt.UseVisualStyleBackColor = True
        '
        'lblbilltype
        '
        Me.lblbilltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbilltype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblbilltype.Location = New System.Drawing.Point(0, 100)
        Me.lblbilltype.Name = "lblbilltype"
        Me.lblbilltype.Size = New System.Drawing.Size(70, 21)
        Me.lblbilltype.TabIndex = 0
        Me.lblbilltype.Text = "Bill Type"
        Me.lblbilltype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbbilltype
        '
        Me.cmbbilltype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbilltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbbilltype.FormattingEnabled = True
        Me.cmbbilltype.Location = New System.Drawing.Point(90, 98)
        Me.cmbbilltype.Name = "cmbbilltype"
        Me.cmbbilltype.Size = New System.Drawing.Size(85, 23)
        Me.cmbbilltype.TabIndex = 11
        '
        'txtrndoff
        '
        Me.txtrndoff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrndoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrndoff.Location = New System.Drawing.Point(97, 346)
        Me.txtrndoff.Name = "txtrndoff"
        Me.txtrndoff.ReadOnly = True
        Me.txtrndoff.Size = New System.Drawing.Size(110, 22)
        Me.txtrndoff.TabIndex = 17
        Me.txtrndoff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtassval
        '
        Me.txtassval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtassval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtassval.Location = New System.Drawing.Point(210, 321)
        Me.txtassval.Name = "txtassval"
        Me.txtassval.ReadOnly = True
        Me.txtassval.Size = New System.Drawing.Size(115, 22)
        Me.txtassval.TabIndex = 14
        Me.txtassval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(480, 442)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(135, 18)
        Me.chksaveprint.TabIndex = 575
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(635, 447)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(47, 17)
        Me.lblprint.TabIndex = 592
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(682, 442)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(47, 21)
        Me.cmbprint.TabIndex = 591
        '
        'lbldesc
        '
        Me.lbldesc.Location = New System.Drawing.Point(281, 5)
        Me.lbldesc.Name = "lbldesc"
        Me.lbldesc.Size = New System.Drawing.Size(262, 20)
        Me.lbldesc.TabIndex = 0
        Me.lbldesc.Text = "Label1"
        Me.lbldesc.Visible = False
        '
        'TxtSet1
        '
        Me.TxtSet1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet1.Location = New System.Drawing.Point(539, 298)
        Me.TxtSet1.Name = "TxtSet1"
        Me.TxtSet1.Size = New System.Drawing.Size(100, 20)
        Me.TxtSet1.TabIndex = 565
        Me.TxtSet1.Visible = False
        '
        'MSFTax
        '
        Me.MSFTax.Location = New System.Drawing.Point(401, 270)
        Me.MSFTax.Name = "MSFTax"
        Me.MSFTax.OcxState = CType(resources.GetObject("MSFTax.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFTax.Size = New System.Drawing.Size(327, 121)
        Me.MSFTax.TabIndex = 123
        '
        'lblExpenses
        '
        Me.lblExpenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpenses.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblExpenses.Location = New System.Drawing.Point(0, 419)
        Me.lblExpenses.Name = "lblExpenses"
        Me.lblExpenses.Size = New System.Drawing.Size(92, 21)
        Me.lblExpenses.TabIndex = 0
        Me.lblExpenses.Text = "Expenses"
        Me.lblExpenses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExpenses
        '
        Me.txtExpenses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpenses.Location = New System.Drawing.Point(96, 421)
        Me.txtExpenses.MaxLength = 10
        Me.txtExpenses.Name = "txtExpenses"
        Me.txtExpenses.Size = New System.Drawing.Size(110, 22)
        Me.txtExpenses.TabIndex = 24
        Me.txtExpenses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRevCap
        '
        Me.lblRevCap.AutoSize = True
        Me.lblRevCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevCap.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblRevCap.Location = New System.Drawing.Point(0, 125)
        Me.lblRevCap.Name = "lblRevCap"
        Me.lblRevCap.Size = New System.Drawing.Size(68, 16)
        Me.lblRevCap.TabIndex = 0
        Me.lblRevCap.Text = "Rev./Cap."
        '
        'cmbRevCap
        '
        Me.cmbRevCap.FormattingEnabled = True
        Me.cmbRevCap.Location = New System.Drawing.Point(90, 124)
        Me.cmbRevCap.Name = "cmbRevCap"
        Me.cmbRevCap.Size = New System.Drawing.Size(85, 21)
        Me.cmbRevCap.TabIndex = 12
        '
        'lblExcAmount
        '
        Me.lblExcAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcAmount.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblExcAmount.Location = New System.Drawing.Point(210, 346)
        Me.lblExcAmount.Name = "lblExcAmount"
        Me.lblExcAmount.Size = New System.Drawing.Size(85, 21)
        Me.lblExcAmount.TabIndex = 0
        Me.lblExcAmount.Text = "Excise Amt."
        Me.lblExcAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExcAmount
        '
        Me.txtExcAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExcAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExcAmount.Location = New System.Drawing.Point(297, 346)
        Me.txtExcAmount.MaxLength = 10
        Me.txtExcAmount.Name = "txtExcAmount"
        Me.txtExcAmount.Size = New System.Drawing.Size(103, 22)
        Me.txtExcAmount.TabIndex = 18
        Me.txtExcAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbModvateType
        '
        Me.cmbModvateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModvateType.FormattingEnabled = True
        Me.cmbModvateType.Location = New System.Drawing.Point(96, 396)
        Me.cmbModvateType.Name = "cmbModvateType"
        Me.cmbModvateType.Size = New System.Drawing.Size(111, 21)
        Me.cmbModvateType.TabIndex = 23
        '
        'lblModvateType
        '
        Me.lblModvateType.AutoSize = True
        Me.lblModvateType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblModvateType.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblModvateType.Location = New System.Drawing.Point(0, 396)
        Me.lblModvateType.Name = "lblModvateType"
        Me.lblModvateType.Size = New System.Drawing.Size(96, 16)
        Me.lblModvateType.TabIndex = 0
        Me.lblModvateType.Text = "Modvate Type"
        '
        'CmbGrnHd
        '
        Me.CmbGrnHd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGrnHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbGrnHd.FormattingEnabled = True
        Me.CmbGrnHd.Location = New System.Drawing.Point(275, 124)
        Me.CmbGrnHd.Name = "CmbGrnHd"
        Me.CmbGrnHd.Size = New System.Drawing.Size(194, 23)
        Me.CmbGrnHd.TabIndex = 13
        '
        'LbGrnHd
        '
        Me.LbGrnHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbGrnHd.ForeColor = System.Drawing.Color.DarkBlue
        Me.LbGrnHd.Location = New System.Drawing.Point(178, 125)
        Me.LbGrnHd.Name = "LbGrnHd"
        Me.LbGrnHd.Size = New System.Drawing.Size(90, 21)
        Me.LbGrnHd.TabIndex = 0
        Me.LbGrnHd.Text = "GRN Head"
        Me.LbGrnHd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblregcol
        '
        Me.lblregcol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblregcol.ForeColor = System.Drawing.Color.Blue
        Me.lblregcol.Location = New System.Drawing.Point(178, 100)
        Me.lblregcol.Name = "lblregcol"
        Me.lblregcol.Size = New System.Drawing.Size(90, 21)
        Me.lblregcol.TabIndex = 0
        Me.lblregcol.Text = "Reg. Col"
        Me.lblregcol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbBillAmt
        '
        Me.LbBillAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbBillAmt.ForeColor = System.Drawing.Color.DarkBlue
        Me.LbBillAmt.Location = New System.Drawing.Point(210, 396)
        Me.LbBillAmt.Name = "LbBillAmt"
        Me.LbBillAmt.Size = New System.Drawing.Size(85, 21)
        Me.LbBillAmt.TabIndex = 0
        Me.LbBillAmt.Text = "Bill Amt"
        Me.LbBillAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtBillAmt
        '
        Me.TxtBillAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBillAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillAmt.Location = New System.Drawing.Point(297, 396)
        Me.TxtBillAmt.MaxLength = 10
        Me.TxtBillAmt.Name = "TxtBillAmt"
        Me.TxtBillAmt.Size = New System.Drawing.Size(103, 22)
        Me.TxtBillAmt.TabIndex = 21
        Me.TxtBillAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txtset
        '
        Me.Txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtset.Location = New System.Drawing.Point(231, 190)
        Me.Txtset.Name = "Txtset"
        Me.Txtset.Size = New System.Drawing.Size(100, 20)
        Me.Txtset.TabIndex = 564
        Me.Txtset.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(0, 149)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(729, 117)
        Me.MSF.TabIndex = 110
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 563
        Me.LblRight.Text = "Rights"
        '
        'MSFWo
        '
        Me.MSFWo.Location = New System.Drawing.Point(0, 182)
        Me.MSFWo.Name = "MSFWo"
        Me.MSFWo.OcxState = CType(resources.GetObject("MSFWo.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFWo.Size = New System.Drawing.Size(729, 117)
        Me.MSFWo.TabIndex = 564
        '
        'gridtxtGRNNo
        '
        Me.gridtxtGRNNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtGRNNo.CheckValue = False
        Me.gridtxtGRNNo.DbQuery = Nothing
        Me.gridtxtGRNNo.Enabled = False
        Me.gridtxtGRNNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtGRNNo.Location = New System.Drawing.Point(278, 3)
        Me.gridtxtGRNNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtGRNNo.Name = "gridtxtGRNNo"
        Me.gridtxtGRNNo.Size = New System.Drawing.Size(94, 23)
        Me.gridtxtGRNNo.TabIndex = 561
        Me.gridtxtGRNNo.TabNm = Nothing
        Me.gridtxtGRNNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtGRNNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseriessearch
        '
        Me.gridtxtseriessearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseriessearch.CheckValue = False
        Me.gridtxtseriessearch.DbQuery = Nothing
        Me.gridtxtseriessearch.Enabled = False
        Me.gridtxtseriessearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseriessearch.Location = New System.Drawing.Point(230, 3)
        Me.gridtxtseriessearch.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseriessearch.Name = "gridtxtseriessearch"
        Me.gridtxtseriessearch.Size = New System.Drawing.Size(49, 23)
        Me.gridtxtseriessearch.TabIndex = 555
        Me.gridtxtseriessearch.TabNm = Nothing
        Me.gridtxtseriessearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseriessearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtsrchpartynm
        '
        Me.gridtxtsrchpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtsrchpartynm.CheckValue = False
        Me.gridtxtsrchpartynm.DbQuery = Nothing
        Me.gridtxtsrchpartynm.Enabled = False
        Me.gridtxtsrchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtsrchpartynm.Location = New System.Drawing.Point(230, 28)
        Me.gridtxtsrchpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtsrchpartynm.Name = "gridtxtsrchpartynm"
        Me.gridtxtsrchpartynm.Size = New System.Drawing.Size(220, 24)
        Me.gridtxtsrchpartynm.TabIndex = 71
        Me.gridtxtsrchpartynm.TabNm = Nothing
        Me.gridtxtsrchpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtsrchpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtRegCol
        '
        Me.GridtxtRegCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtRegCol.CheckValue = False
        Me.GridtxtRegCol.DbQuery = Nothing
        Me.GridtxtRegCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtRegCol.Location = New System.Drawing.Point(275, 99)
        Me.GridtxtRegCol.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtRegCol.Name = "GridtxtRegCol"
        Me.GridtxtRegCol.Size = New System.Drawing.Size(104, 24)
        Me.GridtxtRegCol.TabIndex = 7
        Me.GridtxtRegCol.TabNm = Nothing
        Me.GridtxtRegCol.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtRegCol.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpartynm
        '
        Me.gridtxtpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpartynm.CheckValue = False
        Me.gridtxtpartynm.DbQuery = Nothing
        Me.gridtxtpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpartynm.Location = New System.Drawing.Point(90, 74)
        Me.gridtxtpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtpartynm.Name = "gridtxtpartynm"
        Me.gridtxtpartynm.Size = New System.Drawing.Size(289, 24)
        Me.gridtxtpartynm.TabIndex = 4
        Me.gridtxtpartynm.TabNm = Nothing
        Me.gridtxtpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseries.Location = New System.Drawing.Point(90, 24)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(56, 23)
        Me.gridtxtseries.TabIndex = 1
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtAcHd
        '
        Me.GridtxtAcHd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtAcHd.CheckValue = False
        Me.GridtxtAcHd.DbQuery = Nothing
        Me.GridtxtAcHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtAcHd.Location = New System.Drawing.Point(67, 26)
        Me.GridtxtAcHd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtAcHd.Name = "GridtxtAcHd"
        Me.GridtxtAcHd.Size = New System.Drawing.Size(260, 24)
        Me.GridtxtAcHd.TabIndex = 1
        Me.GridtxtAcHd.TabNm = Nothing
        Me.GridtxtAcHd.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtAcHd.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpreparedby
        '
        Me.gridtxtpreparedby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpreparedby.CheckValue = False
        Me.gridtxtpreparedby.DbQuery = Nothing
        Me.gridtxtpreparedby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpreparedby.Location = New System.Drawing.Point(97, 296)
        Me.gridtxtpreparedby.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtpreparedby.Name = "gridtxtpreparedby"
        Me.gridtxtpreparedby.Size = New System.Drawing.Size(228, 24)
        Me.gridtxtpreparedby.TabIndex = 15
        Me.gridtxtpreparedby.TabNm = Nothing
        Me.gridtxtpreparedby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpreparedby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(549, 81)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(15, 11, 15, 11)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(179, 21)
        Me.gridtxtentno.TabIndex = 594
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'Frm_GRN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(741, 515)
        Me.Controls.Add(Me.panelsearch)
        Me.Controls.Add(Me.panelmain)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Controls.Add(Me.MSFWo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_GRN"
        Me.Text = "GRN"
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        Me.panelmain.ResumeLayout(False)
        Me.panelmain.PerformLayout()
        Me.PanelJv.ResumeLayout(False)
        Me.PanelJv.PerformLayout()
        CType(Me.MSF001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSFTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSFWo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
