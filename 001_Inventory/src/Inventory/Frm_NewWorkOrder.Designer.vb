Namespace Inventory
Partial Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_NewWorkOrder))
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Lblmsg = New System.Windows.Forms.Label()
        Me.txtset1 = New System.Windows.Forms.TextBox()
        Me.lblpo10 = New System.Windows.Forms.Label()
        Me.lblpo1 = New System.Windows.Forms.Label()
        Me.lblpo5 = New System.Windows.Forms.Label()
        Me.lblpo6 = New System.Windows.Forms.Label()
        Me.lblpo3 = New System.Windows.Forms.Label()
        Me.lblpo2 = New System.Windows.Forms.Label()
        Me.lblpo7 = New System.Windows.Forms.Label()
        Me.lblpo4 = New System.Windows.Forms.Label()
        Me.lblpo8 = New System.Windows.Forms.Label()
        Me.lblpo9 = New System.Windows.Forms.Label()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.gridtxtpo1 = New Inventory.gridtxt1()
        Me.gridtxtpo2 = New Inventory.gridtxt1()
        Me.gridtxtpo3 = New Inventory.gridtxt1()
        Me.gridtxtpo4 = New Inventory.gridtxt1()
        Me.gridtxtpo5 = New Inventory.gridtxt1()
        Me.gridtxtpo6 = New Inventory.gridtxt1()
        Me.gridtxtpo7 = New Inventory.gridtxt1()
        Me.gridtxtpo8 = New Inventory.gridtxt1()
        Me.gridtxtpo9 = New Inventory.gridtxt1()
        Me.gridtxtpo10 = New Inventory.gridtxt1()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnsearch1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.LblRefno = New System.Windows.Forms.Label()
        Me.TxtRefNo = New System.Windows.Forms.TextBox()
        Me.DTPStart = New System.Windows.Forms.DateTimePicker()
        Me.lblStartDt = New System.Windows.Forms.Label()
        Me.DTPEnd = New System.Windows.Forms.DateTimePicker()
        Me.txtOrderno = New System.Windows.Forms.TextBox()
        Me.lblOrderno = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DTPOrder = New System.Windows.Forms.DateTimePicker()
        Me.lblEndDt = New System.Windows.Forms.Label()
        Me.lblDepartment = New System.Windows.Forms.Label()
        Me.gridtxtDepartment = New Inventory.gridtxt1()
        Me.lblpartynm = New System.Windows.Forms.Label()
        Me.GridtxtPartyNm = New Inventory.gridtxt1()
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Txttotamt = New System.Windows.Forms.TextBox()
        Me.lbltotal = New System.Windows.Forms.Label()
        Me.PnlSrch = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Btnfind = New System.Windows.Forms.Button()
        Me.ChkPartyNm = New System.Windows.Forms.CheckBox()
        Me.Gridtxtledsrch = New Inventory.gridtxt1()
        Me.chkOrderno = New System.Windows.Forms.CheckBox()
        Me.txtOrdnosrch = New System.Windows.Forms.TextBox()
        Me.ChkAmt = New System.Windows.Forms.CheckBox()
        Me.txtamountsrch = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpto = New System.Windows.Forms.DateTimePicker()
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.chkdate = New System.Windows.Forms.CheckBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invdt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.partynm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.totamt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rbdes = New System.Windows.Forms.RadioButton()
        Me.rbasc = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rbamt = New System.Windows.Forms.RadioButton()
        Me.rbOrderdate = New System.Windows.Forms.RadioButton()
        Me.rbOrderno = New System.Windows.Forms.RadioButton()
        Me.rbparty = New System.Windows.Forms.RadioButton()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlSrch.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(5, 5)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(546, 28)
        Me.lbltitle.TabIndex = 55
        Me.lbltitle.Text = "Work Order"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Lblmsg)
        Me.Panel1.Controls.Add(Me.txtset1)
        Me.Panel1.Controls.Add(Me.lblpo10)
        Me.Panel1.Controls.Add(Me.lblpo1)
        Me.Panel1.Controls.Add(Me.lblpo5)
        Me.Panel1.Controls.Add(Me.lblpo6)
        Me.Panel1.Controls.Add(Me.lblpo3)
        Me.Panel1.Controls.Add(Me.lblpo2)
        Me.Panel1.Controls.Add(Me.lblpo7)
        Me.Panel1.Controls.Add(Me.lblpo4)
        Me.Panel1.Controls.Add(Me.lblpo8)
        Me.Panel1.Controls.Add(Me.lblpo9)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.gridtxtpo1)
        Me.Panel1.Controls.Add(Me.gridtxtpo2)
        Me.Panel1.Controls.Add(Me.gridtxtpo3)
        Me.Panel1.Controls.Add(Me.gridtxtpo4)
        Me.Panel1.Controls.Add(Me.gridtxtpo5)
        Me.Panel1.Controls.Add(Me.gridtxtpo6)
        Me.Panel1.Controls.Add(Me.gridtxtpo7)
        Me.Panel1.Controls.Add(Me.gridtxtpo8)
        Me.Panel1.Controls.Add(Me.gridtxtpo9)
        Me.Panel1.Controls.Add(Me.gridtxtpo10)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.LblRefno)
        Me.Panel1.Controls.Add(Me.TxtRefNo)
        Me.Panel1.Controls.Add(Me.DTPStart)
        Me.Panel1.Controls.Add(Me.lblStartDt)
        Me.Panel1.Controls.Add(Me.DTPEnd)
        Me.Panel1.Controls.Add(Me.txtOrderno)
        Me.Panel1.Controls.Add(Me.lblOrderno)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.DTPOrder)
        Me.Panel1.Controls.Add(Me.lblEndDt)
        Me.Panel1.Controls.Add(Me.lblDepartment)
        Me.Panel1.Controls.Add(Me.gridtxtDepartment)
        Me.Panel1.Controls.Add(Me.lblpartynm)
        Me.Panel1.Controls.Add(Me.GridtxtPartyNm)
        Me.Panel1.Controls.Add(Me.MSF1)
        Me.Panel1.Controls.Add(Me.Txttotamt)
        Me.Panel1.Controls.Add(Me.lbltotal)
        Me.Panel1.Location = New System.Drawing.Point(5, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(577, 499)
        Me.Panel1.TabIndex = 56
        '
        'Lblmsg
        '
        Me.Lblmsg.AutoSize = True
        Me.Lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblmsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lblmsg.Location = New System.Drawing.Point(10, 303)
        Me.Lblmsg.Name = "Lblmsg"
        Me.Lblmsg.Size = New System.Drawing.Size(140, 18)
        Me.Lblmsg.TabIndex = 563
        Me.Lblmsg.Text = "Terms && Conditions"
        '
        'txtset1
        '
        Me.txtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset1.Location = New System.Drawing.Point(78, 182)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(108, 20)
        Me.txtset1.TabIndex = 6
        '
        'lblpo10
        '
        Me.lblpo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo10.ForeColor = System.Drawing.Color.Blue
        Me.lblpo10.Location = New System.Drawing.Point(272, 426)
        Me.lblpo10.Name = "lblpo10"
        Me.lblpo10.Size = New System.Drawing.Size(88, 21)
        Me.lblpo10.TabIndex = 558
        Me.lblpo10.Text = "Term-10"
        Me.lblpo10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo1
        '
        Me.lblpo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo1.ForeColor = System.Drawing.Color.Blue
        Me.lblpo1.Location = New System.Drawing.Point(2, 331)
        Me.lblpo1.Name = "lblpo1"
        Me.lblpo1.Size = New System.Drawing.Size(76, 21)
        Me.lblpo1.TabIndex = 543
        Me.lblpo1.Text = "Term-1"
        Me.lblpo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo5
        '
        Me.lblpo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo5.ForeColor = System.Drawing.Color.Blue
        Me.lblpo5.Location = New System.Drawing.Point(2, 427)
        Me.lblpo5.Name = "lblpo5"
        Me.lblpo5.Size = New System.Drawing.Size(76, 21)
        Me.lblpo5.TabIndex = 539
        Me.lblpo5.Text = "Term-5"
        Me.lblpo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo6
        '
        Me.lblpo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo6.ForeColor = System.Drawing.Color.Blue
        Me.lblpo6.Location = New System.Drawing.Point(272, 330)
        Me.lblpo6.Name = "lblpo6"
        Me.lblpo6.Size = New System.Drawing.Size(88, 21)
        Me.lblpo6.TabIndex = 540
        Me.lblpo6.Text = "Term-6"
        Me.lblpo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo3
        '
        Me.lblpo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo3.ForeColor = System.Drawing.Color.Blue
        Me.lblpo3.Location = New System.Drawing.Point(1, 379)
        Me.lblpo3.Name = "lblpo3"
        Me.lblpo3.Size = New System.Drawing.Size(76, 21)
        Me.lblpo3.TabIndex = 541
        Me.lblpo3.Text = "Term-3"
        Me.lblpo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo2
        '
        Me.lblpo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo2.ForeColor = System.Drawing.Color.Blue
        Me.lblpo2.Location = New System.Drawing.Point(2, 355)
        Me.lblpo2.Name = "lblpo2"
        Me.lblpo2.Size = New System.Drawing.Size(76, 21)
        Me.lblpo2.TabIndex = 542
        Me.lblpo2.Text = "Term-2"
        Me.lblpo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo7
        '
        Me.lblpo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo7.ForeColor = System.Drawing.Color.Blue
        Me.lblpo7.Location = New System.Drawing.Point(272, 353)
        Me.lblpo7.Name = "lblpo7"
        Me.lblpo7.Size = New System.Drawing.Size(88, 21)
        Me.lblpo7.TabIndex = 544
        Me.lblpo7.Text = "Term-7"
        Me.lblpo7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo4
        '
        Me.lblpo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo4.ForeColor = System.Drawing.Color.Blue
        Me.lblpo4.Location = New System.Drawing.Point(2, 403)
        Me.lblpo4.Name = "lblpo4"
        Me.lblpo4.Size = New System.Drawing.Size(76, 21)
        Me.lblpo4.TabIndex = 545
        Me.lblpo4.Text = "Term-4"
        Me.lblpo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo8
        '
        Me.lblpo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo8.ForeColor = System.Drawing.Color.Blue
        Me.lblpo8.Location = New System.Drawing.Point(272, 377)
        Me.lblpo8.Name = "lblpo8"
        Me.lblpo8.Size = New System.Drawing.Size(88, 21)
        Me.lblpo8.TabIndex = 546
        Me.lblpo8.Text = "Term-8"
        Me.lblpo8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo9
        '
        Me.lblpo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo9.ForeColor = System.Drawing.Color.Blue
        Me.lblpo9.Location = New System.Drawing.Point(272, 402)
        Me.lblpo9.Name = "lblpo9"
        Me.lblpo9.Size = New System.Drawing.Size(88, 21)
        Me.lblpo9.TabIndex = 547
        Me.lblpo9.Text = "Term-9"
        Me.lblpo9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(5, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(98, 21)
        Me.txtcode.TabIndex = 11
        '
        'gridtxtpo1
        '
        Me.gridtxtpo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo1.CheckValue = False
        Me.gridtxtpo1.DbQuery = Nothing
        Me.gridtxtpo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo1.Location = New System.Drawing.Point(79, 327)
        Me.gridtxtpo1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo1.Name = "gridtxtpo1"
        Me.gridtxtpo1.Size = New System.Drawing.Size(181, 24)
        Me.gridtxtpo1.TabIndex = 548
        Me.gridtxtpo1.TabNm = Nothing
        Me.gridtxtpo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo2
        '
        Me.gridtxtpo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo2.CheckValue = False
        Me.gridtxtpo2.DbQuery = Nothing
        Me.gridtxtpo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo2.Location = New System.Drawing.Point(79, 351)
        Me.gridtxtpo2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo2.Name = "gridtxtpo2"
        Me.gridtxtpo2.Size = New System.Drawing.Size(181, 24)
        Me.gridtxtpo2.TabIndex = 549
        Me.gridtxtpo2.TabNm = Nothing
        Me.gridtxtpo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo3
        '
        Me.gridtxtpo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo3.CheckValue = False
        Me.gridtxtpo3.DbQuery = Nothing
        Me.gridtxtpo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo3.Location = New System.Drawing.Point(79, 375)
        Me.gridtxtpo3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo3.Name = "gridtxtpo3"
        Me.gridtxtpo3.Size = New System.Drawing.Size(181, 24)
        Me.gridtxtpo3.TabIndex = 550
        Me.gridtxtpo3.TabNm = Nothing
        Me.gridtxtpo3.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo3.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo4
        '
        Me.gridtxtpo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo4.CheckValue = False
        Me.gridtxtpo4.DbQuery = Nothing
        Me.gridtxtpo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo4.Location = New System.Drawing.Point(79, 399)
        Me.gridtxtpo4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo4.Name = "gridtxtpo4"
        Me.gridtxtpo4.Size = New System.Drawing.Size(181, 24)
        Me.gridtxtpo4.TabIndex = 551
        Me.gridtxtpo4.TabNm = Nothing
        Me.gridtxtpo4.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo4.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo5
        '
        Me.gridtxtpo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo5.CheckValue = False
        Me.gridtxtpo5.DbQuery = Nothing
        Me.gridtxtpo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo5.Location = New System.Drawing.Point(79, 423)
        Me.gridtxtpo5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo5.Name = "gridtxtpo5"
        Me.gridtxtpo5.Size = New System.Drawing.Size(181, 24)
        Me.gridtxtpo5.TabIndex = 552
        Me.gridtxtpo5.TabNm = Nothing
        Me.gridtxtpo5.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo5.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo6
        '
        Me.gridtxtpo6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo6.CheckValue = False
        Me.gridtxtpo6.DbQuery = Nothing
        Me.gridtxtpo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo6.Location = New System.Drawing.Point(364, 329)
        Me.gridtxtpo6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo6.Name = "gridtxtpo6"
        Me.gridtxtpo6.Size = New System.Drawing.Size(204, 24)
        Me.gridtxtpo6.TabIndex = 553
        Me.gridtxtpo6.TabNm = Nothing
        Me.gridtxtpo6.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo6.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo7
        '
        Me.gridtxtpo7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo7.CheckValue = False
        Me.gridtxtpo7.DbQuery = Nothing
        Me.gridtxtpo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo7.Location = New System.Drawing.Point(364, 353)
        Me.gridtxtpo7.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo7.Name = "gridtxtpo7"
        Me.gridtxtpo7.Size = New System.Drawing.Size(204, 24)
        Me.gridtxtpo7.TabIndex = 554
        Me.gridtxtpo7.TabNm = Nothing
        Me.gridtxtpo7.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo7.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo8
        '
        Me.gridtxtpo8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo8.CheckValue = False
        Me.gridtxtpo8.DbQuery = Nothing
        Me.gridtxtpo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo8.Location = New System.Drawing.Point(364, 377)
        Me.gridtxtpo8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo8.Name = "gridtxtpo8"
        Me.gridtxtpo8.Size = New System.Drawing.Size(204, 24)
        Me.gridtxtpo8.TabIndex = 555
        Me.gridtxtpo8.TabNm = Nothing
        Me.gridtxtpo8.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo8.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo9
        '
        Me.gridtxtpo9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo9.CheckValue = False
        Me.gridtxtpo9.DbQuery = Nothing
        Me.gridtxtpo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo9.Location = New System.Drawing.Point(364, 401)
        Me.gridtxtpo9.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo9.Name = "gridtxtpo9"
        Me.gridtxtpo9.Size = New System.Drawing.Size(204, 24)
        Me.gridtxtpo9.TabIndex = 556
        Me.gridtxtpo9.TabNm = Nothing
        Me.gridtxtpo9.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo9.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo10
        '
        Me.gridtxtpo10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo10.CheckValue = False
        Me.gridtxtpo10.DbQuery = Nothing
        Me.gridtxtpo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo10.Location = New System.Drawing.Point(364, 425)
        Me.gridtxtpo10.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo10.Name = "gridtxtpo10"
        Me.gridtxtpo10.Size = New System.Drawing.Size(204, 24)
        Me.gridtxtpo10.TabIndex = 557
        Me.gridtxtpo10.TabNm = Nothing
        Me.gridtxtpo10.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo10.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.Panel8.Location = New System.Drawing.Point(23, 455)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(491, 36)
        Me.Panel8.TabIndex = 538
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(402, 4)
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
        Me.btnprint1.Location = New System.Drawing.Point(324, 4)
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
        'LblRefno
        '
        Me.LblRefno.Location = New System.Drawing.Point(339, 30)
        Me.LblRefno.Name = "LblRefno"
        Me.LblRefno.Size = New System.Drawing.Size(62, 13)
        Me.LblRefno.TabIndex = 562
        Me.LblRefno.Text = "Ref. No."
        '
        'TxtRefNo
        '
        Me.TxtRefNo.Location = New System.Drawing.Point(409, 26)
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtRefNo.TabIndex = 561
        '
        'DTPStart
        '
        Me.DTPStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPStart.Location = New System.Drawing.Point(247, 26)
        Me.DTPStart.Name = "DTPStart"
        Me.DTPStart.Size = New System.Drawing.Size(84, 20)
        Me.DTPStart.TabIndex = 2
        '
        'lblStartDt
        '
        Me.lblStartDt.AccessibleRole = System.Windows.Forms.AccessibleRole.IpAddress
        Me.lblStartDt.Location = New System.Drawing.Point(177, 30)
        Me.lblStartDt.Name = "lblStartDt"
        Me.lblStartDt.Size = New System.Drawing.Size(62, 13)
        Me.lblStartDt.TabIndex = 8
        Me.lblStartDt.Text = "Start Date"
        '
        'DTPEnd
        '
        Me.DTPEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPEnd.Location = New System.Drawing.Point(247, 54)
        Me.DTPEnd.Name = "DTPEnd"
        Me.DTPEnd.Size = New System.Drawing.Size(84, 20)
        Me.DTPEnd.TabIndex = 3
        '
        'txtOrderno
        '
        Me.txtOrderno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOrderno.Location = New System.Drawing.Point(80, 26)
        Me.txtOrderno.MaxLength = 15
        Me.txtOrderno.Name = "txtOrderno"
        Me.txtOrderno.Size = New System.Drawing.Size(89, 20)
        Me.txtOrderno.TabIndex = 0
        '
        'lblOrderno
        '
        Me.lblOrderno.Location = New System.Drawing.Point(10, 30)
        Me.lblOrderno.Name = "lblOrderno"
        Me.lblOrderno.Size = New System.Drawing.Size(62, 13)
        Me.lblOrderno.TabIndex = 0
        Me.lblOrderno.Text = "WO No."
        '
        'Label1
        '
        Me.Label1.AccessibleRole = System.Windows.Forms.AccessibleRole.IpAddress
        Me.Label1.Location = New System.Drawing.Point(10, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Order Date"
        '
        'DTPOrder
        '
        Me.DTPOrder.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPOrder.Location = New System.Drawing.Point(81, 54)
        Me.DTPOrder.Name = "DTPOrder"
        Me.DTPOrder.Size = New System.Drawing.Size(83, 20)
        Me.DTPOrder.TabIndex = 1
        '
        'lblEndDt
        '
        Me.lblEndDt.AccessibleRole = System.Windows.Forms.AccessibleRole.IpAddress
        Me.lblEndDt.Location = New System.Drawing.Point(177, 58)
        Me.lblEndDt.Name = "lblEndDt"
        Me.lblEndDt.Size = New System.Drawing.Size(62, 13)
        Me.lblEndDt.TabIndex = 10
        Me.lblEndDt.Text = "End Date"
        '
        'lblDepartment
        '
        Me.lblDepartment.Location = New System.Drawing.Point(2, 88)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(70, 23)
        Me.lblDepartment.TabIndex = 96
        Me.lblDepartment.Text = "Department"
        Me.lblDepartment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridtxtDepartment
        '
        Me.gridtxtDepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtDepartment.CausesValidation = False
        Me.gridtxtDepartment.CheckValue = False
        Me.gridtxtDepartment.DbQuery = "select itemnme from mstitm"
        Me.gridtxtDepartment.Location = New System.Drawing.Point(73, 88)
        Me.gridtxtDepartment.Name = "gridtxtDepartment"
        Me.gridtxtDepartment.Size = New System.Drawing.Size(105, 23)
        Me.gridtxtDepartment.TabIndex = 4
        Me.gridtxtDepartment.TabNm = "Mstitm"
        Me.gridtxtDepartment.TabStop = False
        Me.gridtxtDepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtDepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblpartynm
        '
        Me.lblpartynm.ForeColor = System.Drawing.Color.Blue
        Me.lblpartynm.Location = New System.Drawing.Point(184, 88)
        Me.lblpartynm.Name = "lblpartynm"
        Me.lblpartynm.Size = New System.Drawing.Size(77, 23)
        Me.lblpartynm.TabIndex = 94
        Me.lblpartynm.Text = "Party Name"
        Me.lblpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridtxtPartyNm
        '
        Me.GridtxtPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPartyNm.CheckValue = False
        Me.GridtxtPartyNm.DbQuery = "select LedNme,CdLed from MstLedger"
        Me.GridtxtPartyNm.Location = New System.Drawing.Point(267, 88)
        Me.GridtxtPartyNm.Name = "GridtxtPartyNm"
        Me.GridtxtPartyNm.Size = New System.Drawing.Size(259, 23)
        Me.GridtxtPartyNm.TabIndex = 5
        Me.GridtxtPartyNm.TabNm = "MstLedger"
        Me.GridtxtPartyNm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(5, 125)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(562, 172)
        Me.MSF1.TabIndex = 98
        '
        'Txttotamt
        '
        Me.Txttotamt.Location = New System.Drawing.Point(447, 300)
        Me.Txttotamt.Name = "Txttotamt"
        Me.Txttotamt.ReadOnly = True
        Me.Txttotamt.Size = New System.Drawing.Size(117, 20)
        Me.Txttotamt.TabIndex = 560
        Me.Txttotamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbltotal
        '
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotal.Location = New System.Drawing.Point(385, 300)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(55, 21)
        Me.lbltotal.TabIndex = 559
        Me.lbltotal.Text = "Total"
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlSrch
        '
        Me.PnlSrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlSrch.Controls.Add(Me.Btnclose)
        Me.PnlSrch.Controls.Add(Me.Btnfind)
        Me.PnlSrch.Controls.Add(Me.ChkPartyNm)
        Me.PnlSrch.Controls.Add(Me.Gridtxtledsrch)
        Me.PnlSrch.Controls.Add(Me.chkOrderno)
        Me.PnlSrch.Controls.Add(Me.txtOrdnosrch)
        Me.PnlSrch.Controls.Add(Me.ChkAmt)
        Me.PnlSrch.Controls.Add(Me.txtamountsrch)
        Me.PnlSrch.Controls.Add(Me.GroupBox1)
        Me.PnlSrch.Controls.Add(Me.DGV)
        Me.PnlSrch.Controls.Add(Me.Panel4)
        Me.PnlSrch.Controls.Add(Me.Panel3)
        Me.PnlSrch.Location = New System.Drawing.Point(588, 239)
        Me.PnlSrch.Name = "PnlSrch"
        Me.PnlSrch.Size = New System.Drawing.Size(577, 499)
        Me.PnlSrch.TabIndex = 559
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(447, 42)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 23)
        Me.Btnclose.TabIndex = 3
        Me.Btnclose.Text = "Close"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Btnfind
        '
        Me.Btnfind.Location = New System.Drawing.Point(447, 13)
        Me.Btnfind.Name = "Btnfind"
        Me.Btnfind.Size = New System.Drawing.Size(75, 23)
        Me.Btnfind.TabIndex = 2
        Me.Btnfind.Text = "Find"
        Me.Btnfind.UseVisualStyleBackColor = True
        '
        'ChkPartyNm
        '
        Me.ChkPartyNm.ForeColor = System.Drawing.Color.Blue
        Me.ChkPartyNm.Location = New System.Drawing.Point(14, 13)
        Me.ChkPartyNm.Name = "ChkPartyNm"
        Me.ChkPartyNm.Size = New System.Drawing.Size(107, 22)
        Me.ChkPartyNm.TabIndex = 0
        Me.ChkPartyNm.Text = "Party Name"
        Me.ChkPartyNm.UseVisualStyleBackColor = True
        '
        'Gridtxtledsrch
        '
        Me.Gridtxtledsrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtledsrch.CheckValue = False
        Me.Gridtxtledsrch.DbQuery = Nothing
        Me.Gridtxtledsrch.Location = New System.Drawing.Point(136, 13)
        Me.Gridtxtledsrch.Name = "Gridtxtledsrch"
        Me.Gridtxtledsrch.Size = New System.Drawing.Size(209, 22)
        Me.Gridtxtledsrch.TabIndex = 1
        Me.Gridtxtledsrch.TabNm = Nothing
        Me.Gridtxtledsrch.TxtBkCo = System.Drawing.Color.Empty
        Me.Gridtxtledsrch.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'chkOrderno
        '
        Me.chkOrderno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrderno.ForeColor = System.Drawing.Color.Blue
        Me.chkOrderno.Location = New System.Drawing.Point(14, 51)
        Me.chkOrderno.Name = "chkOrderno"
        Me.chkOrderno.Size = New System.Drawing.Size(107, 20)
        Me.chkOrderno.TabIndex = 47
        Me.chkOrderno.Text = "Order No"
        Me.chkOrderno.UseVisualStyleBackColor = True
        '
        'txtOrdnosrch
        '
        Me.txtOrdnosrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOrdnosrch.Enabled = False
        Me.txtOrdnosrch.Location = New System.Drawing.Point(136, 51)
        Me.txtOrdnosrch.MaxLength = 50
        Me.txtOrdnosrch.Name = "txtOrdnosrch"
        Me.txtOrdnosrch.Size = New System.Drawing.Size(80, 20)
        Me.txtOrdnosrch.TabIndex = 48
        '
        'ChkAmt
        '
        Me.ChkAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAmt.ForeColor = System.Drawing.Color.Blue
        Me.ChkAmt.Location = New System.Drawing.Point(13, 87)
        Me.ChkAmt.Name = "ChkAmt"
        Me.ChkAmt.Size = New System.Drawing.Size(88, 20)
        Me.ChkAmt.TabIndex = 60
        Me.ChkAmt.Text = "Amount"
        Me.ChkAmt.UseVisualStyleBackColor = True
        '
        'txtamountsrch
        '
        Me.txtamountsrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamountsrch.Enabled = False
        Me.txtamountsrch.Location = New System.Drawing.Point(136, 87)
        Me.txtamountsrch.MaxLength = 50
        Me.txtamountsrch.Name = "txtamountsrch"
        Me.txtamountsrch.Size = New System.Drawing.Size(86, 20)
        Me.txtamountsrch.TabIndex = 61
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpto)
        Me.GroupBox1.Controls.Add(Me.dtpfrom)
        Me.GroupBox1.Controls.Add(Me.lblto)
        Me.GroupBox1.Controls.Add(Me.lblfrom)
        Me.GroupBox1.Controls.Add(Me.chkdate)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 123)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(249, 48)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'dtpto
        '
        Me.dtpto.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpto.Location = New System.Drawing.Point(163, 19)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 20)
        Me.dtpto.TabIndex = 3
        '
        'dtpfrom
        '
        Me.dtpfrom.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfrom.Location = New System.Drawing.Point(49, 20)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(83, 20)
        Me.dtpfrom.TabIndex = 1
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Blue
        Me.lblto.Location = New System.Drawing.Point(132, 19)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(27, 20)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Blue
        Me.lblfrom.Location = New System.Drawing.Point(2, 19)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(46, 20)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chkdate
        '
        Me.chkdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdate.ForeColor = System.Drawing.Color.Blue
        Me.chkdate.Location = New System.Drawing.Point(7, -2)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(65, 20)
        Me.chkdate.TabIndex = 2
        Me.chkdate.Text = "Date"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DGV.ColumnHeadersHeight = 20
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column38, Me.invno, Me.invdt, Me.partynm, Me.totamt})
        Me.DGV.Location = New System.Drawing.Point(5, 188)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(561, 303)
        Me.DGV.StandardTab = True
        Me.DGV.TabIndex = 64
        '
        'Column38
        '
        Me.Column38.HeaderText = "Entno"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        Me.Column38.Visible = False
        Me.Column38.Width = 5
        '
        'invno
        '
        Me.invno.HeaderText = "Order No"
        Me.invno.Name = "invno"
        Me.invno.ReadOnly = True
        Me.invno.Width = 70
        '
        'invdt
        '
        Me.invdt.HeaderText = "Date"
        Me.invdt.Name = "invdt"
        Me.invdt.ReadOnly = True
        Me.invdt.Width = 80
        '
        'partynm
        '
        Me.partynm.HeaderText = "Party Name"
        Me.partynm.Name = "partynm"
        Me.partynm.ReadOnly = True
        Me.partynm.Width = 270
        '
        'totamt
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.totamt.DefaultCellStyle = DataGridViewCellStyle33
        Me.totamt.HeaderText = "Total Amount"
        Me.totamt.Name = "totamt"
        Me.totamt.ReadOnly = True
        Me.totamt.Width = 97
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdes)
        Me.Panel4.Controls.Add(Me.rbasc)
        Me.Panel4.Location = New System.Drawing.Point(269, 105)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(112, 49)
        Me.Panel4.TabIndex = 63
        '
        'rbdes
        '
        Me.rbdes.ForeColor = System.Drawing.Color.Blue
        Me.rbdes.Location = New System.Drawing.Point(-1, 24)
        Me.rbdes.Name = "rbdes"
        Me.rbdes.Size = New System.Drawing.Size(110, 19)
        Me.rbdes.TabIndex = 1
        Me.rbdes.Text = "Descending"
        Me.rbdes.UseVisualStyleBackColor = True
        '
        'rbasc
        '
        Me.rbasc.Checked = True
        Me.rbasc.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbasc.ForeColor = System.Drawing.Color.Blue
        Me.rbasc.Location = New System.Drawing.Point(-1, 2)
        Me.rbasc.Name = "rbasc"
        Me.rbasc.Size = New System.Drawing.Size(110, 19)
        Me.rbasc.TabIndex = 0
        Me.rbasc.TabStop = True
        Me.rbasc.Text = "Ascending"
        Me.rbasc.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbamt)
        Me.Panel3.Controls.Add(Me.rbOrderdate)
        Me.Panel3.Controls.Add(Me.rbOrderno)
        Me.Panel3.Controls.Add(Me.rbparty)
        Me.Panel3.Location = New System.Drawing.Point(387, 105)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 77)
        Me.Panel3.TabIndex = 56
        '
        'rbamt
        '
        Me.rbamt.AccessibleDescription = "A"
        Me.rbamt.ForeColor = System.Drawing.Color.Blue
        Me.rbamt.Location = New System.Drawing.Point(4, 57)
        Me.rbamt.Name = "rbamt"
        Me.rbamt.Size = New System.Drawing.Size(107, 17)
        Me.rbamt.TabIndex = 3
        Me.rbamt.Text = "Amount"
        Me.rbamt.UseVisualStyleBackColor = True
        '
        'rbOrderdate
        '
        Me.rbOrderdate.AccessibleDescription = "A"
        Me.rbOrderdate.ForeColor = System.Drawing.Color.Blue
        Me.rbOrderdate.Location = New System.Drawing.Point(4, 22)
        Me.rbOrderdate.Name = "rbOrderdate"
        Me.rbOrderdate.Size = New System.Drawing.Size(107, 17)
        Me.rbOrderdate.TabIndex = 2
        Me.rbOrderdate.Text = "Order Date"
        Me.rbOrderdate.UseVisualStyleBackColor = True
        '
        'rbOrderno
        '
        Me.rbOrderno.AccessibleDescription = "A"
        Me.rbOrderno.Checked = True
        Me.rbOrderno.ForeColor = System.Drawing.Color.Blue
        Me.rbOrderno.Location = New System.Drawing.Point(4, 39)
        Me.rbOrderno.Name = "rbOrderno"
        Me.rbOrderno.Size = New System.Drawing.Size(107, 17)
        Me.rbOrderno.TabIndex = 1
        Me.rbOrderno.TabStop = True
        Me.rbOrderno.Text = "Order No"
        Me.rbOrderno.UseVisualStyleBackColor = True
        '
        'rbparty
        '
        Me.rbparty.AccessibleDescription = "A"
        Me.rbparty.ForeColor = System.Drawing.Color.Blue
        Me.rbparty.Location = New System.Drawing.Point(4, 4)
        Me.rbparty.Name = "rbparty"
        Me.rbparty.Size = New System.Drawing.Size(107, 17)
        Me.rbparty.TabIndex = 0
        Me.rbparty.Text = "Party"
        Me.rbparty.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(2, 10)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 558
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(450, 13)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 557
        Me.lblmode.Text = "INSERT MODE"
        '
        'Frm_NewWorkOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 542)
        Me.Controls.Add(Me.PnlSrch)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_NewWorkOrder"
        Me.Text = "Frm_NewWorkOrder"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlSrch.ResumeLayout(False)
        Me.PnlSrch.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
