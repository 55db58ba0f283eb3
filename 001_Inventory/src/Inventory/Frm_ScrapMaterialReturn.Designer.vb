Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ScrapMaterialReturn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ScrapMaterialReturn))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtInProcessQty = New System.Windows.Forms.TextBox
        Me.lblInProcess = New System.Windows.Forms.Label
        Me.lbleqpname = New System.Windows.Forms.Label
        Me.lbleqpno = New System.Windows.Forms.Label
        Me.lblEntryBy = New System.Windows.Forms.Label
        Me.lblreceiveby = New System.Windows.Forms.Label
        Me.lblkgs = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.lblscrapretno = New System.Windows.Forms.Label
        Me.lblscrapreturndate = New System.Windows.Forms.Label
        Me.txtcodeno = New System.Windows.Forms.TextBox
        Me.mtbscrapretdate = New System.Windows.Forms.MaskedTextBox
        Me.DTP1 = New System.Windows.Forms.DateTimePicker
        Me.Gridtxtscrapseries = New Inventory.gridtxt1
        Me.txtscrapno = New System.Windows.Forms.TextBox
        Me.GridtxtEQPNo = New Inventory.gridtxt1
        Me.GridtxtEQPName = New Inventory.gridtxt1
        Me.txtkg = New System.Windows.Forms.TextBox
        Me.GridtxtReceivedBy = New Inventory.gridtxt1
        Me.GridtxtEntryBy = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbsrmdt = New System.Windows.Forms.RadioButton
        Me.rbrec = New System.Windows.Forms.RadioButton
        Me.rbsrmno = New System.Windows.Forms.RadioButton
        Me.chksrmno = New System.Windows.Forms.CheckBox
        Me.chkReceiver = New System.Windows.Forms.CheckBox
        Me.Gridtxtseriessrch = New Inventory.gridtxt1
        Me.cmbsrmnosrch = New System.Windows.Forms.ComboBox
        Me.Gridtxtrecbysrch = New Inventory.gridtxt1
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
        Me.chksrmdate = New System.Windows.Forms.CheckBox
        Me.lblsearch = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 562
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(490, 3)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 561
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(638, 28)
        Me.lbltitle.TabIndex = 560
        Me.lbltitle.Text = "SCRAP MATERIAL RETURN FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtInProcessQty)
        Me.Panel1.Controls.Add(Me.lbleqpname)
        Me.Panel1.Controls.Add(Me.lbleqpno)
        Me.Panel1.Controls.Add(Me.lblEntryBy)
        Me.Panel1.Controls.Add(Me.lblreceiveby)
        Me.Panel1.Controls.Add(Me.lblkgs)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.lblscrapretno)
        Me.Panel1.Controls.Add(Me.lblscrapreturndate)
        Me.Panel1.Controls.Add(Me.txtcodeno)
        Me.Panel1.Controls.Add(Me.mtbscrapretdate)
        Me.Panel1.Controls.Add(Me.DTP1)
        Me.Panel1.Controls.Add(Me.Gridtxtscrapseries)
        Me.Panel1.Controls.Add(Me.txtscrapno)
        Me.Panel1.Controls.Add(Me.GridtxtEQPNo)
        Me.Panel1.Controls.Add(Me.GridtxtEQPName)
        Me.Panel1.Controls.Add(Me.txtkg)
        Me.Panel1.Controls.Add(Me.GridtxtReceivedBy)
        Me.Panel1.Controls.Add(Me.GridtxtEntryBy)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.lblInProcess)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(1, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(625, 290)
        Me.Panel1.TabIndex = 563
        '
        'txtInProcessQty
        '
        Me.txtInProcessQty.Location = New System.Drawing.Point(367, 131)
        Me.txtInProcessQty.Name = "txtInProcessQty"
        Me.txtInProcessQty.ReadOnly = True
        Me.txtInProcessQty.Size = New System.Drawing.Size(74, 22)
        Me.txtInProcessQty.TabIndex = 604
        Me.txtInProcessQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInProcess
        '
        Me.lblInProcess.Location = New System.Drawing.Point(245, 132)
        Me.lblInProcess.Name = "lblInProcess"
        Me.lblInProcess.Size = New System.Drawing.Size(116, 21)
        Me.lblInProcess.TabIndex = 605
        Me.lblInProcess.Text = "In Process Qty."
        Me.lblInProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbleqpname
        '
        Me.lbleqpname.Location = New System.Drawing.Point(16, 107)
        Me.lbleqpname.Name = "lbleqpname"
        Me.lbleqpname.Size = New System.Drawing.Size(143, 21)
        Me.lbleqpname.TabIndex = 602
        Me.lbleqpname.Text = "EQP Name"
        Me.lbleqpname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbleqpno
        '
        Me.lbleqpno.Location = New System.Drawing.Point(16, 81)
        Me.lbleqpno.Name = "lbleqpno"
        Me.lbleqpno.Size = New System.Drawing.Size(143, 21)
        Me.lbleqpno.TabIndex = 600
        Me.lbleqpno.Text = "EQP No."
        Me.lbleqpno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEntryBy
        '
        Me.lblEntryBy.Location = New System.Drawing.Point(16, 181)
        Me.lblEntryBy.Name = "lblEntryBy"
        Me.lblEntryBy.Size = New System.Drawing.Size(143, 21)
        Me.lblEntryBy.TabIndex = 597
        Me.lblEntryBy.Text = "Entry By"
        Me.lblEntryBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblreceiveby
        '
        Me.lblreceiveby.Location = New System.Drawing.Point(16, 156)
        Me.lblreceiveby.Name = "lblreceiveby"
        Me.lblreceiveby.Size = New System.Drawing.Size(143, 21)
        Me.lblreceiveby.TabIndex = 596
        Me.lblreceiveby.Text = "Received By"
        Me.lblreceiveby.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblkgs
        '
        Me.lblkgs.Location = New System.Drawing.Point(16, 131)
        Me.lblkgs.Name = "lblkgs"
        Me.lblkgs.Size = New System.Drawing.Size(143, 21)
        Me.lblkgs.TabIndex = 594
        Me.lblkgs.Text = "K.G."
        Me.lblkgs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcode.Location = New System.Drawing.Point(16, 4)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(143, 21)
        Me.lblcode.TabIndex = 591
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblscrapretno
        '
        Me.lblscrapretno.Location = New System.Drawing.Point(16, 54)
        Me.lblscrapretno.Name = "lblscrapretno"
        Me.lblscrapretno.Size = New System.Drawing.Size(143, 21)
        Me.lblscrapretno.TabIndex = 586
        Me.lblscrapretno.Text = "Scrap Return No"
        Me.lblscrapretno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblscrapreturndate
        '
        Me.lblscrapreturndate.Location = New System.Drawing.Point(16, 29)
        Me.lblscrapreturndate.Name = "lblscrapreturndate"
        Me.lblscrapreturndate.Size = New System.Drawing.Size(143, 21)
        Me.lblscrapreturndate.TabIndex = 585
        Me.lblscrapreturndate.Text = "Scrap Return Date"
        Me.lblscrapreturndate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcodeno
        '
        Me.txtcodeno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcodeno.Location = New System.Drawing.Point(160, 3)
        Me.txtcodeno.Name = "txtcodeno"
        Me.txtcodeno.ReadOnly = True
        Me.txtcodeno.Size = New System.Drawing.Size(103, 22)
        Me.txtcodeno.TabIndex = 590
        '
        'mtbscrapretdate
        '
        Me.mtbscrapretdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbscrapretdate.Location = New System.Drawing.Point(160, 28)
        Me.mtbscrapretdate.Mask = "00/00/0000"
        Me.mtbscrapretdate.Name = "mtbscrapretdate"
        Me.mtbscrapretdate.Size = New System.Drawing.Size(87, 22)
        Me.mtbscrapretdate.TabIndex = 587
        Me.mtbscrapretdate.ValidatingType = GetType(Date)
        '
        'DTP1
        '
        Me.DTP1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP1.Location = New System.Drawing.Point(246, 28)
        Me.DTP1.Name = "DTP1"
        Me.DTP1.Size = New System.Drawing.Size(17, 22)
        Me.DTP1.TabIndex = 588
        '
        'Gridtxtscrapseries
        '
        Me.Gridtxtscrapseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtscrapseries.CheckValue = False
        Me.Gridtxtscrapseries.DbQuery = Nothing
        Me.Gridtxtscrapseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxtscrapseries.Location = New System.Drawing.Point(160, 53)
        Me.Gridtxtscrapseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxtscrapseries.Name = "Gridtxtscrapseries"
        Me.Gridtxtscrapseries.Size = New System.Drawing.Size(62, 23)
        Me.Gridtxtscrapseries.TabIndex = 592
        Me.Gridtxtscrapseries.TabNm = Nothing
        Me.Gridtxtscrapseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtscrapseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtscrapno
        '
        Me.txtscrapno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtscrapno.Location = New System.Drawing.Point(224, 53)
        Me.txtscrapno.MaxLength = 8
        Me.txtscrapno.Name = "txtscrapno"
        Me.txtscrapno.Size = New System.Drawing.Size(64, 22)
        Me.txtscrapno.TabIndex = 589
        '
        'GridtxtEQPNo
        '
        Me.GridtxtEQPNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEQPNo.CheckValue = False
        Me.GridtxtEQPNo.DbQuery = Nothing
        Me.GridtxtEQPNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtEQPNo.Location = New System.Drawing.Point(160, 79)
        Me.GridtxtEQPNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtEQPNo.Name = "GridtxtEQPNo"
        Me.GridtxtEQPNo.Size = New System.Drawing.Size(103, 23)
        Me.GridtxtEQPNo.TabIndex = 601
        Me.GridtxtEQPNo.TabNm = Nothing
        Me.GridtxtEQPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEQPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtEQPName
        '
        Me.GridtxtEQPName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEQPName.CheckValue = False
        Me.GridtxtEQPName.DbQuery = Nothing
        Me.GridtxtEQPName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtEQPName.Location = New System.Drawing.Point(160, 105)
        Me.GridtxtEQPName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtEQPName.Name = "GridtxtEQPName"
        Me.GridtxtEQPName.Size = New System.Drawing.Size(281, 23)
        Me.GridtxtEQPName.TabIndex = 603
        Me.GridtxtEQPName.TabNm = Nothing
        Me.GridtxtEQPName.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEQPName.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtkg
        '
        Me.txtkg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtkg.Location = New System.Drawing.Point(160, 131)
        Me.txtkg.MaxLength = 8
        Me.txtkg.Name = "txtkg"
        Me.txtkg.Size = New System.Drawing.Size(79, 22)
        Me.txtkg.TabIndex = 595
        '
        'GridtxtReceivedBy
        '
        Me.GridtxtReceivedBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtReceivedBy.CheckValue = False
        Me.GridtxtReceivedBy.DbQuery = Nothing
        Me.GridtxtReceivedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtReceivedBy.Location = New System.Drawing.Point(160, 156)
        Me.GridtxtReceivedBy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtReceivedBy.Name = "GridtxtReceivedBy"
        Me.GridtxtReceivedBy.Size = New System.Drawing.Size(281, 23)
        Me.GridtxtReceivedBy.TabIndex = 598
        Me.GridtxtReceivedBy.TabNm = Nothing
        Me.GridtxtReceivedBy.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtReceivedBy.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtEntryBy
        '
        Me.GridtxtEntryBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEntryBy.CheckValue = False
        Me.GridtxtEntryBy.DbQuery = Nothing
        Me.GridtxtEntryBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtEntryBy.Location = New System.Drawing.Point(160, 182)
        Me.GridtxtEntryBy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtEntryBy.Name = "GridtxtEntryBy"
        Me.GridtxtEntryBy.Size = New System.Drawing.Size(281, 23)
        Me.GridtxtEntryBy.TabIndex = 599
        Me.GridtxtEntryBy.TabNm = Nothing
        Me.GridtxtEntryBy.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEntryBy.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(107, 237)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(408, 36)
        Me.Panel8.TabIndex = 593
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(319, 4)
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
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MSF1)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.chksrmno)
        Me.Panel2.Controls.Add(Me.chkReceiver)
        Me.Panel2.Controls.Add(Me.Gridtxtseriessrch)
        Me.Panel2.Controls.Add(Me.cmbsrmnosrch)
        Me.Panel2.Controls.Add(Me.Gridtxtrecbysrch)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.chksrmdate)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(66, 357)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(625, 290)
        Me.Panel2.TabIndex = 564
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(3, 120)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(617, 164)
        Me.MSF1.TabIndex = 574
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(3, 26)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 567
        Me.lblorderby.Text = "Order By"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbsrmdt)
        Me.Panel9.Controls.Add(Me.rbrec)
        Me.Panel9.Controls.Add(Me.rbsrmno)
        Me.Panel9.Location = New System.Drawing.Point(3, 48)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(101, 69)
        Me.Panel9.TabIndex = 565
        '
        'rbsrmdt
        '
        Me.rbsrmdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbsrmdt.ForeColor = System.Drawing.Color.Navy
        Me.rbsrmdt.Location = New System.Drawing.Point(8, 45)
        Me.rbsrmdt.Name = "rbsrmdt"
        Me.rbsrmdt.Size = New System.Drawing.Size(85, 21)
        Me.rbsrmdt.TabIndex = 2
        Me.rbsrmdt.Text = "Date"
        Me.rbsrmdt.UseVisualStyleBackColor = True
        '
        'rbrec
        '
        Me.rbrec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbrec.ForeColor = System.Drawing.Color.Navy
        Me.rbrec.Location = New System.Drawing.Point(8, 24)
        Me.rbrec.Name = "rbrec"
        Me.rbrec.Size = New System.Drawing.Size(88, 21)
        Me.rbrec.TabIndex = 1
        Me.rbrec.Text = "Receiver"
        Me.rbrec.UseVisualStyleBackColor = True
        '
        'rbsrmno
        '
        Me.rbsrmno.Checked = True
        Me.rbsrmno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbsrmno.ForeColor = System.Drawing.Color.Navy
        Me.rbsrmno.Location = New System.Drawing.Point(8, 3)
        Me.rbsrmno.Name = "rbsrmno"
        Me.rbsrmno.Size = New System.Drawing.Size(85, 21)
        Me.rbsrmno.TabIndex = 0
        Me.rbsrmno.TabStop = True
        Me.rbsrmno.Text = "SRM No"
        Me.rbsrmno.UseVisualStyleBackColor = True
        '
        'chksrmno
        '
        Me.chksrmno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrmno.ForeColor = System.Drawing.Color.Navy
        Me.chksrmno.Location = New System.Drawing.Point(101, 3)
        Me.chksrmno.Name = "chksrmno"
        Me.chksrmno.Size = New System.Drawing.Size(90, 21)
        Me.chksrmno.TabIndex = 569
        Me.chksrmno.Text = "SRM No."
        Me.chksrmno.UseVisualStyleBackColor = True
        '
        'chkReceiver
        '
        Me.chkReceiver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReceiver.ForeColor = System.Drawing.Color.Blue
        Me.chkReceiver.Location = New System.Drawing.Point(101, 28)
        Me.chkReceiver.Name = "chkReceiver"
        Me.chkReceiver.Size = New System.Drawing.Size(90, 21)
        Me.chkReceiver.TabIndex = 570
        Me.chkReceiver.Text = "Rec. By"
        Me.chkReceiver.UseVisualStyleBackColor = True
        '
        'Gridtxtseriessrch
        '
        Me.Gridtxtseriessrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtseriessrch.CheckValue = False
        Me.Gridtxtseriessrch.DbQuery = Nothing
        Me.Gridtxtseriessrch.Location = New System.Drawing.Point(192, 3)
        Me.Gridtxtseriessrch.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtseriessrch.Name = "Gridtxtseriessrch"
        Me.Gridtxtseriessrch.Size = New System.Drawing.Size(36, 22)
        Me.Gridtxtseriessrch.TabIndex = 572
        Me.Gridtxtseriessrch.TabNm = Nothing
        Me.Gridtxtseriessrch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtseriessrch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'cmbsrmnosrch
        '
        Me.cmbsrmnosrch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsrmnosrch.Enabled = False
        Me.cmbsrmnosrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbsrmnosrch.FormattingEnabled = True
        Me.cmbsrmnosrch.Location = New System.Drawing.Point(226, 3)
        Me.cmbsrmnosrch.Name = "cmbsrmnosrch"
        Me.cmbsrmnosrch.Size = New System.Drawing.Size(118, 23)
        Me.cmbsrmnosrch.TabIndex = 571
        '
        'Gridtxtrecbysrch
        '
        Me.Gridtxtrecbysrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtrecbysrch.CheckValue = False
        Me.Gridtxtrecbysrch.DbQuery = Nothing
        Me.Gridtxtrecbysrch.Location = New System.Drawing.Point(192, 29)
        Me.Gridtxtrecbysrch.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtrecbysrch.Name = "Gridtxtrecbysrch"
        Me.Gridtxtrecbysrch.Size = New System.Drawing.Size(265, 22)
        Me.Gridtxtrecbysrch.TabIndex = 573
        Me.Gridtxtrecbysrch.TabNm = Nothing
        Me.Gridtxtrecbysrch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtrecbysrch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(107, 75)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(266, 42)
        Me.Panel4.TabIndex = 564
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(176, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 22)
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
        Me.dtpfrom.Size = New System.Drawing.Size(86, 22)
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
        Me.Panel10.Location = New System.Drawing.Point(376, 75)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(87, 42)
        Me.Panel10.TabIndex = 566
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(78, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Desc"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(2, 0)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(78, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Asc"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(466, 75)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(154, 42)
        Me.Panel5.TabIndex = 568
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(80, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(65, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(4, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(65, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&FIND"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'chksrmdate
        '
        Me.chksrmdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrmdate.ForeColor = System.Drawing.Color.Navy
        Me.chksrmdate.Location = New System.Drawing.Point(110, 53)
        Me.chksrmdate.Name = "chksrmdate"
        Me.chksrmdate.Size = New System.Drawing.Size(133, 21)
        Me.chksrmdate.TabIndex = 563
        Me.chksrmdate.Text = "SRM Date"
        Me.chksrmdate.UseVisualStyleBackColor = True
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-4, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(636, 28)
        Me.lblsearch.TabIndex = 565
        Me.lblsearch.Text = "SCRAP MATERIAL RETURN SEARCH"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'Frm_ScrapMaterialReturn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 321)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Frm_ScrapMaterialReturn"
        Me.Tag = "218"
        Me.Text = "Frm_ScrapMaterialReturn"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents lblscrapretno As System.Windows.Forms.Label
    Friend WithEvents lblscrapreturndate As System.Windows.Forms.Label
    Friend WithEvents txtcodeno As System.Windows.Forms.TextBox
    Friend WithEvents mtbscrapretdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DTP1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtscrapno As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxtscrapseries As Inventory.gridtxt1
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents lblkgs As System.Windows.Forms.Label
    Friend WithEvents txtkg As System.Windows.Forms.TextBox
    Friend WithEvents lblreceiveby As System.Windows.Forms.Label
    Friend WithEvents lblEntryBy As System.Windows.Forms.Label
    Friend WithEvents GridtxtEntryBy As Inventory.gridtxt1
    Friend WithEvents GridtxtReceivedBy As Inventory.gridtxt1
    Friend WithEvents lbleqpno As System.Windows.Forms.Label
    Friend WithEvents GridtxtEQPNo As Inventory.gridtxt1
    Friend WithEvents GridtxtEQPName As Inventory.gridtxt1
    Friend WithEvents lbleqpname As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbsrmdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbrec As System.Windows.Forms.RadioButton
    Friend WithEvents rbsrmno As System.Windows.Forms.RadioButton
    Friend WithEvents chksrmno As System.Windows.Forms.CheckBox
    Friend WithEvents cmbsrmnosrch As System.Windows.Forms.ComboBox
    Friend WithEvents chkReceiver As System.Windows.Forms.CheckBox
    Friend WithEvents chksrmdate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents Gridtxtseriessrch As Inventory.gridtxt1
    Friend WithEvents Gridtxtrecbysrch As Inventory.gridtxt1
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents lblInProcess As System.Windows.Forms.Label
    Friend WithEvents txtInProcessQty As System.Windows.Forms.TextBox
End Class
End Namespace
