Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6

Imports Inventory.ClsMain
Imports System.Data.SqlClient
Imports System.DateTime

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ManufacturingEquipmentEntry))
        Me.lblmeecode = New System.Windows.Forms.Label
        Me.txtmeecode = New System.Windows.Forms.TextBox
        Me.lblequipmentcode = New System.Windows.Forms.Label
        Me.lblequipmentname = New System.Windows.Forms.Label
        Me.lblmestartdate = New System.Windows.Forms.Label
        Me.dtpmestartdate = New System.Windows.Forms.DateTimePicker
        Me.mtbmestartdate = New System.Windows.Forms.MaskedTextBox
        Me.lblmeenddate = New System.Windows.Forms.Label
        Me.dtpmeenddate = New System.Windows.Forms.DateTimePicker
        Me.mtbmeenddate = New System.Windows.Forms.MaskedTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkstartdt = New System.Windows.Forms.CheckBox
        Me.chkeqpnm = New System.Windows.Forms.CheckBox
        Me.chkeqpno = New System.Windows.Forms.CheckBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbstartdt = New System.Windows.Forms.RadioButton
        Me.rbeqpname = New System.Windows.Forms.RadioButton
        Me.rbeqpno = New System.Windows.Forms.RadioButton
        Me.gridtxtsrcheqpno = New Inventory.gridtxt1
        Me.Gridtxtsrcheqpnm = New Inventory.gridtxt1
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
        Me.MSFSrch = New AxMSFlexGridLib.AxMSFlexGrid
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.lblscrapper = New System.Windows.Forms.Label
        Me.txtscrapper = New System.Windows.Forms.TextBox
        Me.Atxtset1 = New Inventory.gridtxt1
        Me.AtxtsetPINo = New Inventory.gridtxt1
        Me.Atxtset = New Inventory.gridtxt1
        Me.AtxtsetPNo = New Inventory.gridtxt1
        Me.GridtxtEQPNo = New Inventory.gridtxt1
        Me.lbldocno = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.lblqty = New System.Windows.Forms.Label
        Me.lblremaingtime = New System.Windows.Forms.Label
        Me.mtbexpcompdate = New System.Windows.Forms.MaskedTextBox
        Me.dtpexpcompdate = New System.Windows.Forms.DateTimePicker
        Me.lblexpcomdate = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.txtdocno = New System.Windows.Forms.TextBox
        Me.Gridtxtequipmentname = New Inventory.gridtxt1
        Me.txtqty = New System.Windows.Forms.TextBox
        Me.tc1 = New System.Windows.Forms.TabControl
        Me.IssueDetail = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.ConsumableItem = New System.Windows.Forms.TabPage
        Me.txtset = New System.Windows.Forms.TextBox
        Me.lbltotAmt = New System.Windows.Forms.Label
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lbltot = New System.Windows.Forms.Label
        Me.MSF3 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.FinishGoodsInward = New System.Windows.Forms.TabPage
        Me.txtset1 = New System.Windows.Forms.TextBox
        Me.mtbdate = New System.Windows.Forms.MaskedTextBox
        Me.MSF4 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.ItemList = New System.Windows.Forms.TabPage
        Me.lbltotqty = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.chkdeleterow = New System.Windows.Forms.CheckBox
        Me.btnblankenddate = New System.Windows.Forms.Button
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lblsearch = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.MSFSrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.tc1.SuspendLayout()
        Me.IssueDetail.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConsumableItem.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FinishGoodsInward.SuspendLayout()
        CType(Me.MSF4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemList.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmeecode
        '
        Me.lblmeecode.ForeColor = System.Drawing.Color.Navy
        Me.lblmeecode.Location = New System.Drawing.Point(8, 6)
        Me.lblmeecode.Name = "lblmeecode"
        Me.lblmeecode.Size = New System.Drawing.Size(130, 21)
        Me.lblmeecode.TabIndex = 99
        Me.lblmeecode.Text = "MEE Code"
        '
        'txtmeecode
        '
        Me.txtmeecode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmeecode.Location = New System.Drawing.Point(147, 3)
        Me.txtmeecode.Name = "txtmeecode"
        Me.txtmeecode.ReadOnly = True
        Me.txtmeecode.Size = New System.Drawing.Size(126, 22)
        Me.txtmeecode.TabIndex = 100
        '
        'lblequipmentcode
        '
        Me.lblequipmentcode.ForeColor = System.Drawing.Color.Navy
        Me.lblequipmentcode.Location = New System.Drawing.Point(8, 56)
        Me.lblequipmentcode.Name = "lblequipmentcode"
        Me.lblequipmentcode.Size = New System.Drawing.Size(130, 21)
        Me.lblequipmentcode.TabIndex = 101
        Me.lblequipmentcode.Text = "EQP NO."
        '
        'lblequipmentname
        '
        Me.lblequipmentname.ForeColor = System.Drawing.Color.Navy
        Me.lblequipmentname.Location = New System.Drawing.Point(8, 81)
        Me.lblequipmentname.Name = "lblequipmentname"
        Me.lblequipmentname.Size = New System.Drawing.Size(130, 21)
        Me.lblequipmentname.TabIndex = 103
        Me.lblequipmentname.Text = "EQP Name"
        '
        'lblmestartdate
        '
        Me.lblmestartdate.ForeColor = System.Drawing.Color.Navy
        Me.lblmestartdate.Location = New System.Drawing.Point(317, 6)
        Me.lblmestartdate.Name = "lblmestartdate"
        Me.lblmestartdate.Size = New System.Drawing.Size(120, 21)
        Me.lblmestartdate.TabIndex = 105
        Me.lblmestartdate.Text = "ME Start Date"
        '
        'dtpmestartdate
        '
        Me.dtpmestartdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmestartdate.Location = New System.Drawing.Point(547, 3)
        Me.dtpmestartdate.Name = "dtpmestartdate"
        Me.dtpmestartdate.Size = New System.Drawing.Size(18, 22)
        Me.dtpmestartdate.TabIndex = 106
        '
        'mtbmestartdate
        '
        Me.mtbmestartdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbmestartdate.Location = New System.Drawing.Point(439, 3)
        Me.mtbmestartdate.Mask = "00/00/0000"
        Me.mtbmestartdate.Name = "mtbmestartdate"
        Me.mtbmestartdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbmestartdate.TabIndex = 5
        Me.mtbmestartdate.ValidatingType = GetType(Date)
        '
        'lblmeenddate
        '
        Me.lblmeenddate.ForeColor = System.Drawing.Color.Navy
        Me.lblmeenddate.Location = New System.Drawing.Point(317, 31)
        Me.lblmeenddate.Name = "lblmeenddate"
        Me.lblmeenddate.Size = New System.Drawing.Size(120, 21)
        Me.lblmeenddate.TabIndex = 108
        Me.lblmeenddate.Text = "ME End Date"
        '
        'dtpmeenddate
        '
        Me.dtpmeenddate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmeenddate.Location = New System.Drawing.Point(547, 28)
        Me.dtpmeenddate.Name = "dtpmeenddate"
        Me.dtpmeenddate.Size = New System.Drawing.Size(18, 22)
        Me.dtpmeenddate.TabIndex = 109
        '
        'mtbmeenddate
        '
        Me.mtbmeenddate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbmeenddate.Location = New System.Drawing.Point(439, 28)
        Me.mtbmeenddate.Mask = "00/00/0000"
        Me.mtbmeenddate.Name = "mtbmeenddate"
        Me.mtbmeenddate.Size = New System.Drawing.Size(110, 22)
        Me.mtbmeenddate.TabIndex = 6
        Me.mtbmeenddate.ValidatingType = GetType(Date)
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.lblscrapper)
        Me.Panel1.Controls.Add(Me.txtscrapper)
        Me.Panel1.Controls.Add(Me.Atxtset1)
        Me.Panel1.Controls.Add(Me.AtxtsetPINo)
        Me.Panel1.Controls.Add(Me.Atxtset)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo)
        Me.Panel1.Controls.Add(Me.GridtxtEQPNo)
        Me.Panel1.Controls.Add(Me.lbldocno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.lblqty)
        Me.Panel1.Controls.Add(Me.lblremaingtime)
        Me.Panel1.Controls.Add(Me.mtbexpcompdate)
        Me.Panel1.Controls.Add(Me.dtpexpcompdate)
        Me.Panel1.Controls.Add(Me.lblexpcomdate)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.mtbmeenddate)
        Me.Panel1.Controls.Add(Me.dtpmeenddate)
        Me.Panel1.Controls.Add(Me.lblmeenddate)
        Me.Panel1.Controls.Add(Me.mtbmestartdate)
        Me.Panel1.Controls.Add(Me.dtpmestartdate)
        Me.Panel1.Controls.Add(Me.lblmestartdate)
        Me.Panel1.Controls.Add(Me.lblequipmentname)
        Me.Panel1.Controls.Add(Me.lblequipmentcode)
        Me.Panel1.Controls.Add(Me.txtmeecode)
        Me.Panel1.Controls.Add(Me.lblmeecode)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.txtdocno)
        Me.Panel1.Controls.Add(Me.Gridtxtequipmentname)
        Me.Panel1.Controls.Add(Me.txtqty)
        Me.Panel1.Controls.Add(Me.tc1)
        Me.Panel1.Controls.Add(Me.chkdeleterow)
        Me.Panel1.Controls.Add(Me.btnblankenddate)
        Me.Panel1.Controls.Add(Me.lblRemarks)
        Me.Panel1.Controls.Add(Me.txtremark)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(703, 400)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkstartdt)
        Me.Panel2.Controls.Add(Me.chkeqpnm)
        Me.Panel2.Controls.Add(Me.chkeqpno)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.gridtxtsrcheqpno)
        Me.Panel2.Controls.Add(Me.Gridtxtsrcheqpnm)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.MSFSrch)
        Me.Panel2.Location = New System.Drawing.Point(670, 387)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(703, 400)
        Me.Panel2.TabIndex = 2
        '
        'chkstartdt
        '
        Me.chkstartdt.Checked = True
        Me.chkstartdt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkstartdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkstartdt.ForeColor = System.Drawing.Color.Navy
        Me.chkstartdt.Location = New System.Drawing.Point(152, 55)
        Me.chkstartdt.Name = "chkstartdt"
        Me.chkstartdt.Size = New System.Drawing.Size(90, 21)
        Me.chkstartdt.TabIndex = 2
        Me.chkstartdt.Text = "Start Date"
        Me.chkstartdt.UseVisualStyleBackColor = True
        '
        'chkeqpnm
        '
        Me.chkeqpnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkeqpnm.ForeColor = System.Drawing.Color.Navy
        Me.chkeqpnm.Location = New System.Drawing.Point(152, 30)
        Me.chkeqpnm.Name = "chkeqpnm"
        Me.chkeqpnm.Size = New System.Drawing.Size(90, 21)
        Me.chkeqpnm.TabIndex = 1
        Me.chkeqpnm.Text = "EQP Name"
        Me.chkeqpnm.UseVisualStyleBackColor = True
        '
        'chkeqpno
        '
        Me.chkeqpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkeqpno.ForeColor = System.Drawing.Color.Navy
        Me.chkeqpno.Location = New System.Drawing.Point(152, 5)
        Me.chkeqpno.Name = "chkeqpno"
        Me.chkeqpno.Size = New System.Drawing.Size(90, 21)
        Me.chkeqpno.TabIndex = 0
        Me.chkeqpno.Text = "EQP No."
        Me.chkeqpno.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(28, 27)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 557
        Me.lblorderby.Text = "Order By"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbstartdt)
        Me.Panel9.Controls.Add(Me.rbeqpname)
        Me.Panel9.Controls.Add(Me.rbeqpno)
        Me.Panel9.Location = New System.Drawing.Point(3, 51)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 69)
        Me.Panel9.TabIndex = 555
        '
        'rbstartdt
        '
        Me.rbstartdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbstartdt.ForeColor = System.Drawing.Color.Navy
        Me.rbstartdt.Location = New System.Drawing.Point(8, 45)
        Me.rbstartdt.Name = "rbstartdt"
        Me.rbstartdt.Size = New System.Drawing.Size(120, 21)
        Me.rbstartdt.TabIndex = 2
        Me.rbstartdt.Text = "Start Date"
        Me.rbstartdt.UseVisualStyleBackColor = True
        '
        'rbeqpname
        '
        Me.rbeqpname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbeqpname.ForeColor = System.Drawing.Color.Navy
        Me.rbeqpname.Location = New System.Drawing.Point(8, 24)
        Me.rbeqpname.Name = "rbeqpname"
        Me.rbeqpname.Size = New System.Drawing.Size(120, 21)
        Me.rbeqpname.TabIndex = 1
        Me.rbeqpname.Text = "EQP Name"
        Me.rbeqpname.UseVisualStyleBackColor = True
        '
        'rbeqpno
        '
        Me.rbeqpno.Checked = True
        Me.rbeqpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbeqpno.ForeColor = System.Drawing.Color.Navy
        Me.rbeqpno.Location = New System.Drawing.Point(8, 3)
        Me.rbeqpno.Name = "rbeqpno"
        Me.rbeqpno.Size = New System.Drawing.Size(120, 21)
        Me.rbeqpno.TabIndex = 0
        Me.rbeqpno.TabStop = True
        Me.rbeqpno.Text = "EQP No"
        Me.rbeqpno.UseVisualStyleBackColor = True
        '
        'gridtxtsrcheqpno
        '
        Me.gridtxtsrcheqpno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtsrcheqpno.CheckValue = False
        Me.gridtxtsrcheqpno.DbQuery = Nothing
        Me.gridtxtsrcheqpno.Enabled = False
        Me.gridtxtsrcheqpno.Location = New System.Drawing.Point(281, 2)
        Me.gridtxtsrcheqpno.Margin = New System.Windows.Forms.Padding(5)
        Me.gridtxtsrcheqpno.Name = "gridtxtsrcheqpno"
        Me.gridtxtsrcheqpno.Size = New System.Drawing.Size(168, 25)
        Me.gridtxtsrcheqpno.TabIndex = 104
        Me.gridtxtsrcheqpno.TabNm = Nothing
        Me.gridtxtsrcheqpno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtsrcheqpno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtsrcheqpnm
        '
        Me.Gridtxtsrcheqpnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsrcheqpnm.CheckValue = False
        Me.Gridtxtsrcheqpnm.DbQuery = Nothing
        Me.Gridtxtsrcheqpnm.Enabled = False
        Me.Gridtxtsrcheqpnm.Location = New System.Drawing.Point(281, 28)
        Me.Gridtxtsrcheqpnm.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtsrcheqpnm.Name = "Gridtxtsrcheqpnm"
        Me.Gridtxtsrcheqpnm.Size = New System.Drawing.Size(311, 25)
        Me.Gridtxtsrcheqpnm.TabIndex = 105
        Me.Gridtxtsrcheqpnm.TabNm = Nothing
        Me.Gridtxtsrcheqpnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrcheqpnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(146, 78)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(257, 42)
        Me.Panel4.TabIndex = 554
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(168, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 22)
        Me.dtpto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(132, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(47, 11)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(84, 22)
        Me.dtpfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(1, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(46, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(406, 78)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(119, 42)
        Me.Panel10.TabIndex = 556
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(110, 21)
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
        Me.rbascending.Size = New System.Drawing.Size(110, 21)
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
        Me.Panel5.Location = New System.Drawing.Point(528, 78)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 42)
        Me.Panel5.TabIndex = 558
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(88, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E &X I T"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(4, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&SEARCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'MSFSrch
        '
        Me.MSFSrch.Location = New System.Drawing.Point(3, 124)
        Me.MSFSrch.Name = "MSFSrch"
        Me.MSFSrch.OcxState = CType(resources.GetObject("MSFSrch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFSrch.Size = New System.Drawing.Size(696, 272)
        Me.MSFSrch.TabIndex = 562
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(387, 103)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(36, 21, 36, 21)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(139, 24)
        Me.gridtxtentno.TabIndex = 1678
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'lblscrapper
        '
        Me.lblscrapper.ForeColor = System.Drawing.Color.Navy
        Me.lblscrapper.Location = New System.Drawing.Point(398, 79)
        Me.lblscrapper.Name = "lblscrapper"
        Me.lblscrapper.Size = New System.Drawing.Size(77, 21)
        Me.lblscrapper.TabIndex = 1685
        Me.lblscrapper.Text = "Scrap % :"
        '
        'txtscrapper
        '
        Me.txtscrapper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtscrapper.Location = New System.Drawing.Point(478, 78)
        Me.txtscrapper.MaxLength = 3
        Me.txtscrapper.Name = "txtscrapper"
        Me.txtscrapper.Size = New System.Drawing.Size(86, 22)
        Me.txtscrapper.TabIndex = 1684
        Me.txtscrapper.Text = "0"
        '
        'Atxtset1
        '
        Me.Atxtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset1.CheckValue = False
        Me.Atxtset1.DbQuery = Nothing
        Me.Atxtset1.Location = New System.Drawing.Point(616, 327)
        Me.Atxtset1.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset1.Name = "Atxtset1"
        Me.Atxtset1.Size = New System.Drawing.Size(185, 22)
        Me.Atxtset1.TabIndex = 1682
        Me.Atxtset1.TabNm = Nothing
        Me.Atxtset1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset1.Visible = False
        '
        'AtxtsetPINo
        '
        Me.AtxtsetPINo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPINo.CheckValue = False
        Me.AtxtsetPINo.DbQuery = Nothing
        Me.AtxtsetPINo.Location = New System.Drawing.Point(495, 327)
        Me.AtxtsetPINo.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetPINo.Name = "AtxtsetPINo"
        Me.AtxtsetPINo.Size = New System.Drawing.Size(113, 23)
        Me.AtxtsetPINo.TabIndex = 1681
        Me.AtxtsetPINo.TabNm = Nothing
        Me.AtxtsetPINo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPINo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPINo.Visible = False
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(616, 352)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(5)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(84, 27)
        Me.Atxtset.TabIndex = 116
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.Visible = False
        '
        'AtxtsetPNo
        '
        Me.AtxtsetPNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo.CheckValue = False
        Me.AtxtsetPNo.DbQuery = Nothing
        Me.AtxtsetPNo.Location = New System.Drawing.Point(493, 352)
        Me.AtxtsetPNo.Margin = New System.Windows.Forms.Padding(5)
        Me.AtxtsetPNo.Name = "AtxtsetPNo"
        Me.AtxtsetPNo.Size = New System.Drawing.Size(112, 27)
        Me.AtxtsetPNo.TabIndex = 116
        Me.AtxtsetPNo.TabNm = "MstItm"
        Me.AtxtsetPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo.Visible = False
        '
        'GridtxtEQPNo
        '
        Me.GridtxtEQPNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEQPNo.CheckValue = False
        Me.GridtxtEQPNo.DbQuery = Nothing
        Me.GridtxtEQPNo.Location = New System.Drawing.Point(147, 53)
        Me.GridtxtEQPNo.Margin = New System.Windows.Forms.Padding(4)
        Me.GridtxtEQPNo.Name = "GridtxtEQPNo"
        Me.GridtxtEQPNo.Size = New System.Drawing.Size(126, 22)
        Me.GridtxtEQPNo.TabIndex = 2
        Me.GridtxtEQPNo.TabNm = Nothing
        Me.GridtxtEQPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEQPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbldocno
        '
        Me.lbldocno.ForeColor = System.Drawing.Color.Navy
        Me.lbldocno.Location = New System.Drawing.Point(8, 31)
        Me.lbldocno.Name = "lbldocno"
        Me.lbldocno.Size = New System.Drawing.Size(130, 21)
        Me.lbldocno.TabIndex = 538
        Me.lbldocno.Text = "Document No."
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
        Me.Panel8.Location = New System.Drawing.Point(3, 351)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 537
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
        'lblqty
        '
        Me.lblqty.ForeColor = System.Drawing.Color.Navy
        Me.lblqty.Location = New System.Drawing.Point(8, 106)
        Me.lblqty.Name = "lblqty"
        Me.lblqty.Size = New System.Drawing.Size(130, 21)
        Me.lblqty.TabIndex = 515
        Me.lblqty.Text = "Qty  (Set)"
        Me.lblqty.Visible = False
        '
        'lblremaingtime
        '
        Me.lblremaingtime.ForeColor = System.Drawing.Color.Navy
        Me.lblremaingtime.Location = New System.Drawing.Point(573, 6)
        Me.lblremaingtime.Name = "lblremaingtime"
        Me.lblremaingtime.Size = New System.Drawing.Size(126, 21)
        Me.lblremaingtime.TabIndex = 514
        Me.lblremaingtime.Text = "Remaining Time"
        '
        'mtbexpcompdate
        '
        Me.mtbexpcompdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbexpcompdate.Location = New System.Drawing.Point(439, 53)
        Me.mtbexpcompdate.Mask = "00/00/0000"
        Me.mtbexpcompdate.Name = "mtbexpcompdate"
        Me.mtbexpcompdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbexpcompdate.TabIndex = 7
        Me.mtbexpcompdate.ValidatingType = GetType(Date)
        '
        'dtpexpcompdate
        '
        Me.dtpexpcompdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpexpcompdate.Location = New System.Drawing.Point(547, 53)
        Me.dtpexpcompdate.Name = "dtpexpcompdate"
        Me.dtpexpcompdate.Size = New System.Drawing.Size(18, 22)
        Me.dtpexpcompdate.TabIndex = 512
        '
        'lblexpcomdate
        '
        Me.lblexpcomdate.ForeColor = System.Drawing.Color.Navy
        Me.lblexpcomdate.Location = New System.Drawing.Point(317, 56)
        Me.lblexpcomdate.Name = "lblexpcomdate"
        Me.lblexpcomdate.Size = New System.Drawing.Size(120, 21)
        Me.lblexpcomdate.TabIndex = 511
        Me.lblexpcomdate.Text = "Exp. Comp. Date"
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(460, 326)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(240, 21)
        Me.LBMessage.TabIndex = 509
        Me.LBMessage.Text = "Message"
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseries.Location = New System.Drawing.Point(147, 28)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(61, 23)
        Me.gridtxtseries.TabIndex = 0
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtdocno
        '
        Me.txtdocno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdocno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdocno.Location = New System.Drawing.Point(211, 28)
        Me.txtdocno.MaxLength = 5
        Me.txtdocno.Name = "txtdocno"
        Me.txtdocno.Size = New System.Drawing.Size(62, 22)
        Me.txtdocno.TabIndex = 1
        '
        'Gridtxtequipmentname
        '
        Me.Gridtxtequipmentname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtequipmentname.CheckValue = False
        Me.Gridtxtequipmentname.DbQuery = Nothing
        Me.Gridtxtequipmentname.Location = New System.Drawing.Point(147, 78)
        Me.Gridtxtequipmentname.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtequipmentname.Name = "Gridtxtequipmentname"
        Me.Gridtxtequipmentname.Size = New System.Drawing.Size(233, 22)
        Me.Gridtxtequipmentname.TabIndex = 3
        Me.Gridtxtequipmentname.TabNm = Nothing
        Me.Gridtxtequipmentname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtequipmentname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtqty
        '
        Me.txtqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtqty.Location = New System.Drawing.Point(147, 103)
        Me.txtqty.Name = "txtqty"
        Me.txtqty.Size = New System.Drawing.Size(126, 22)
        Me.txtqty.TabIndex = 4
        Me.txtqty.Visible = False
        '
        'tc1
        '
        Me.tc1.Controls.Add(Me.IssueDetail)
        Me.tc1.Controls.Add(Me.ConsumableItem)
        Me.tc1.Controls.Add(Me.TabPage1)
        Me.tc1.Controls.Add(Me.FinishGoodsInward)
        Me.tc1.Controls.Add(Me.ItemList)
        Me.tc1.Location = New System.Drawing.Point(3, 130)
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(696, 192)
        Me.tc1.TabIndex = 115
        '
        'IssueDetail
        '
        Me.IssueDetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IssueDetail.Controls.Add(Me.Label1)
        Me.IssueDetail.Controls.Add(Me.MSF1)
        Me.IssueDetail.ForeColor = System.Drawing.Color.Navy
        Me.IssueDetail.Location = New System.Drawing.Point(4, 25)
        Me.IssueDetail.Name = "IssueDetail"
        Me.IssueDetail.Padding = New System.Windows.Forms.Padding(3)
        Me.IssueDetail.Size = New System.Drawing.Size(688, 163)
        Me.IssueDetail.TabIndex = 0
        Me.IssueDetail.Text = "Issue Detail             "
        Me.IssueDetail.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(583, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "0"
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(5, 2)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(680, 140)
        Me.MSF1.TabIndex = 111
        '
        'ConsumableItem
        '
        Me.ConsumableItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConsumableItem.Controls.Add(Me.txtset)
        Me.ConsumableItem.Controls.Add(Me.lbltotAmt)
        Me.ConsumableItem.Controls.Add(Me.MSF2)
        Me.ConsumableItem.ForeColor = System.Drawing.Color.Navy
        Me.ConsumableItem.Location = New System.Drawing.Point(4, 25)
        Me.ConsumableItem.Name = "ConsumableItem"
        Me.ConsumableItem.Padding = New System.Windows.Forms.Padding(3)
        Me.ConsumableItem.Size = New System.Drawing.Size(688, 163)
        Me.ConsumableItem.TabIndex = 1
        Me.ConsumableItem.Text = "Consumable Item          "
        Me.ConsumableItem.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(370, 78)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 22)
        Me.txtset.TabIndex = 116
        Me.txtset.Visible = False
        '
        'lbltotAmt
        '
        Me.lbltotAmt.AutoSize = True
        Me.lbltotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotAmt.ForeColor = System.Drawing.Color.Maroon
        Me.lbltotAmt.Location = New System.Drawing.Point(544, 146)
        Me.lbltotAmt.Name = "lbltotAmt"
        Me.lbltotAmt.Size = New System.Drawing.Size(16, 16)
        Me.lbltotAmt.TabIndex = 115
        Me.lbltotAmt.Text = "0"
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(4, 4)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(680, 140)
        Me.MSF2.TabIndex = 114
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.lbltot)
        Me.TabPage1.Controls.Add(Me.MSF3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(688, 163)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Packing List Items        "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lbltot
        '
        Me.lbltot.AutoSize = True
        Me.lbltot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltot.ForeColor = System.Drawing.Color.Maroon
        Me.lbltot.Location = New System.Drawing.Point(604, 145)
        Me.lbltot.Name = "lbltot"
        Me.lbltot.Size = New System.Drawing.Size(16, 16)
        Me.lbltot.TabIndex = 116
        Me.lbltot.Text = "0"
        '
        'MSF3
        '
        Me.MSF3.Location = New System.Drawing.Point(3, 3)
        Me.MSF3.Name = "MSF3"
        Me.MSF3.OcxState = CType(resources.GetObject("MSF3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF3.Size = New System.Drawing.Size(680, 140)
        Me.MSF3.TabIndex = 0
        '
        'FinishGoodsInward
        '
        Me.FinishGoodsInward.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FinishGoodsInward.Controls.Add(Me.txtset1)
        Me.FinishGoodsInward.Controls.Add(Me.mtbdate)
        Me.FinishGoodsInward.Controls.Add(Me.MSF4)
        Me.FinishGoodsInward.Location = New System.Drawing.Point(4, 25)
        Me.FinishGoodsInward.Name = "FinishGoodsInward"
        Me.FinishGoodsInward.Size = New System.Drawing.Size(688, 163)
        Me.FinishGoodsInward.TabIndex = 4
        Me.FinishGoodsInward.Text = "Finish Goods Inward        "
        Me.FinishGoodsInward.UseVisualStyleBackColor = True
        '
        'txtset1
        '
        Me.txtset1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset1.Location = New System.Drawing.Point(272, 82)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(100, 22)
        Me.txtset1.TabIndex = 117
        Me.txtset1.Visible = False
        '
        'mtbdate
        '
        Me.mtbdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbdate.Location = New System.Drawing.Point(393, 82)
        Me.mtbdate.Mask = "00/00/0000"
        Me.mtbdate.Name = "mtbdate"
        Me.mtbdate.Size = New System.Drawing.Size(100, 22)
        Me.mtbdate.TabIndex = 1
        Me.mtbdate.ValidatingType = GetType(Date)
        Me.mtbdate.Visible = False
        '
        'MSF4
        '
        Me.MSF4.Location = New System.Drawing.Point(3, 3)
        Me.MSF4.Name = "MSF4"
        Me.MSF4.OcxState = CType(resources.GetObject("MSF4.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF4.Size = New System.Drawing.Size(680, 155)
        Me.MSF4.TabIndex = 0
        Me.MSF4.Visible = False
        '
        'ItemList
        '
        Me.ItemList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItemList.Controls.Add(Me.lbltotqty)
        Me.ItemList.Controls.Add(Me.MSF)
        Me.ItemList.Location = New System.Drawing.Point(4, 25)
        Me.ItemList.Name = "ItemList"
        Me.ItemList.Size = New System.Drawing.Size(688, 163)
        Me.ItemList.TabIndex = 2
        Me.ItemList.Text = "Item List             "
        Me.ItemList.UseVisualStyleBackColor = True
        '
        'lbltotqty
        '
        Me.lbltotqty.AutoSize = True
        Me.lbltotqty.ForeColor = System.Drawing.Color.Maroon
        Me.lbltotqty.Location = New System.Drawing.Point(467, 144)
        Me.lbltotqty.Name = "lbltotqty"
        Me.lbltotqty.Size = New System.Drawing.Size(15, 16)
        Me.lbltotqty.TabIndex = 1
        Me.lbltotqty.Text = "0"
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(4, 3)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(680, 140)
        Me.MSF.TabIndex = 0
        '
        'chkdeleterow
        '
        Me.chkdeleterow.Location = New System.Drawing.Point(556, 107)
        Me.chkdeleterow.Name = "chkdeleterow"
        Me.chkdeleterow.Size = New System.Drawing.Size(136, 21)
        Me.chkdeleterow.TabIndex = 539
        Me.chkdeleterow.Text = "Delete Row"
        Me.chkdeleterow.UseVisualStyleBackColor = True
        Me.chkdeleterow.Visible = False
        '
        'btnblankenddate
        '
        Me.btnblankenddate.Location = New System.Drawing.Point(573, 27)
        Me.btnblankenddate.Name = "btnblankenddate"
        Me.btnblankenddate.Size = New System.Drawing.Size(119, 23)
        Me.btnblankenddate.TabIndex = 540
        Me.btnblankenddate.Text = "Blank EndDate"
        Me.btnblankenddate.UseVisualStyleBackColor = True
        '
        'lblRemarks
        '
        Me.lblRemarks.ForeColor = System.Drawing.Color.Navy
        Me.lblRemarks.Location = New System.Drawing.Point(8, 328)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(110, 21)
        Me.lblRemarks.TabIndex = 1679
        Me.lblRemarks.Text = "Contracter Name"
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Location = New System.Drawing.Point(119, 326)
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(338, 22)
        Me.txtremark.TabIndex = 1680
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(494, 350)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 1683
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(724, 28)
        Me.lbltitle.TabIndex = 98
        Me.lbltitle.Text = "Manufacturing Equipment Entry   ( MEE )"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(571, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 99
        Me.lblmode.Text = "INSERT MODE"
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-79, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(921, 28)
        Me.lblsearch.TabIndex = 548
        Me.lblsearch.Text = "Manufacturing Equipment Entry  ( MEE ) Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(3, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_ManufacturingEquipmentEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(710, 434)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_ManufacturingEquipmentEntry"
        Me.Text = "Frm_ManufacturingMachineEntry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.MSFSrch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.tc1.ResumeLayout(False)
        Me.IssueDetail.ResumeLayout(False)
        Me.IssueDetail.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConsumableItem.ResumeLayout(False)
        Me.ConsumableItem.PerformLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FinishGoodsInward.ResumeLayout(False)
        Me.FinishGoodsInward.PerformLayout()
        CType(Me.MSF4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemList.ResumeLayout(False)
        Me.ItemList.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
