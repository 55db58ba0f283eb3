Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ManufacturingMachineEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ManufacturingMachineEntry))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.LBMessage = New System.Windows.Forms.Label
        Me.TC1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Atxtset = New Inventory.gridtxt1
        Me.txtset1 = New System.Windows.Forms.TextBox
        Me.MSF3 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtqty = New System.Windows.Forms.TextBox
        Me.lblqty = New System.Windows.Forms.Label
        Me.lblremaingtime = New System.Windows.Forms.Label
        Me.mtbexpcompdate = New System.Windows.Forms.MaskedTextBox
        Me.dtpexpcompdate = New System.Windows.Forms.DateTimePicker
        Me.lblexpcomdate = New System.Windows.Forms.Label
        Me.Gridtxtequipmentname = New Inventory.gridtxt1
        Me.mtbmmenddate = New System.Windows.Forms.MaskedTextBox
        Me.dtpmmenddate = New System.Windows.Forms.DateTimePicker
        Me.lblmmenddate = New System.Windows.Forms.Label
        Me.mtbmmstartdate = New System.Windows.Forms.MaskedTextBox
        Me.dtpmmstartdate = New System.Windows.Forms.DateTimePicker
        Me.lblmmstartdate = New System.Windows.Forms.Label
        Me.lblmachinename = New System.Windows.Forms.Label
        Me.txtmachinecode = New System.Windows.Forms.TextBox
        Me.lblmachinecode = New System.Windows.Forms.Label
        Me.txtmmecode = New System.Windows.Forms.TextBox
        Me.lblmmecode = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.TC1)
        Me.Panel1.Controls.Add(Me.txtqty)
        Me.Panel1.Controls.Add(Me.lblqty)
        Me.Panel1.Controls.Add(Me.lblremaingtime)
        Me.Panel1.Controls.Add(Me.mtbexpcompdate)
        Me.Panel1.Controls.Add(Me.dtpexpcompdate)
        Me.Panel1.Controls.Add(Me.lblexpcomdate)
        Me.Panel1.Controls.Add(Me.Gridtxtequipmentname)
        Me.Panel1.Controls.Add(Me.mtbmmenddate)
        Me.Panel1.Controls.Add(Me.dtpmmenddate)
        Me.Panel1.Controls.Add(Me.lblmmenddate)
        Me.Panel1.Controls.Add(Me.mtbmmstartdate)
        Me.Panel1.Controls.Add(Me.dtpmmstartdate)
        Me.Panel1.Controls.Add(Me.lblmmstartdate)
        Me.Panel1.Controls.Add(Me.lblmachinename)
        Me.Panel1.Controls.Add(Me.txtmachinecode)
        Me.Panel1.Controls.Add(Me.lblmachinecode)
        Me.Panel1.Controls.Add(Me.txtmmecode)
        Me.Panel1.Controls.Add(Me.lblmmecode)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(1, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(797, 483)
        Me.Panel1.TabIndex = 0
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(452, 78)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(48, 26, 48, 26)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(185, 24)
        Me.gridtxtentno.TabIndex = 1679
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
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
        Me.Panel8.Location = New System.Drawing.Point(5, 439)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 538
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
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(502, 447)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(288, 21)
        Me.LBMessage.TabIndex = 537
        Me.LBMessage.Text = "Message"
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TabPage1)
        Me.TC1.Controls.Add(Me.TabPage2)
        Me.TC1.Controls.Add(Me.TabPage3)
        Me.TC1.Controls.Add(Me.TabPage4)
        Me.TC1.Location = New System.Drawing.Point(5, 103)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(785, 333)
        Me.TC1.TabIndex = 535
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.MSF)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(777, 304)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "                 Item List               "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(-1, -1)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(774, 281)
        Me.MSF.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.MSF1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(777, 304)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "               Equipment Item               "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(0, -1)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(773, 284)
        Me.MSF1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.MSF2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(777, 304)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "                       Issue Detail                       "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(-1, -1)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(777, 284)
        Me.MSF2.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage4.Controls.Add(Me.Atxtset)
        Me.TabPage4.Controls.Add(Me.txtset1)
        Me.TabPage4.Controls.Add(Me.MSF3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(777, 304)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "               Consumable Item               "
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(207, 105)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(5)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(276, 27)
        Me.Atxtset.TabIndex = 47
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtset1
        '
        Me.txtset1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset1.Location = New System.Drawing.Point(337, 140)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(100, 22)
        Me.txtset1.TabIndex = 46
        '
        'MSF3
        '
        Me.MSF3.Location = New System.Drawing.Point(-1, -1)
        Me.MSF3.Name = "MSF3"
        Me.MSF3.OcxState = CType(resources.GetObject("MSF3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF3.Size = New System.Drawing.Size(774, 282)
        Me.MSF3.TabIndex = 0
        '
        'txtqty
        '
        Me.txtqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtqty.Location = New System.Drawing.Point(123, 78)
        Me.txtqty.Name = "txtqty"
        Me.txtqty.Size = New System.Drawing.Size(126, 22)
        Me.txtqty.TabIndex = 534
        '
        'lblqty
        '
        Me.lblqty.ForeColor = System.Drawing.Color.Navy
        Me.lblqty.Location = New System.Drawing.Point(2, 81)
        Me.lblqty.Name = "lblqty"
        Me.lblqty.Size = New System.Drawing.Size(120, 21)
        Me.lblqty.TabIndex = 533
        Me.lblqty.Text = "Qty"
        '
        'lblremaingtime
        '
        Me.lblremaingtime.ForeColor = System.Drawing.Color.Navy
        Me.lblremaingtime.Location = New System.Drawing.Point(622, 6)
        Me.lblremaingtime.Name = "lblremaingtime"
        Me.lblremaingtime.Size = New System.Drawing.Size(125, 21)
        Me.lblremaingtime.TabIndex = 532
        Me.lblremaingtime.Text = "Remaining Time"
        '
        'mtbexpcompdate
        '
        Me.mtbexpcompdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbexpcompdate.Location = New System.Drawing.Point(492, 53)
        Me.mtbexpcompdate.Mask = "00/00/0000"
        Me.mtbexpcompdate.Name = "mtbexpcompdate"
        Me.mtbexpcompdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbexpcompdate.TabIndex = 531
        Me.mtbexpcompdate.ValidatingType = GetType(Date)
        '
        'dtpexpcompdate
        '
        Me.dtpexpcompdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpexpcompdate.Location = New System.Drawing.Point(600, 53)
        Me.dtpexpcompdate.Name = "dtpexpcompdate"
        Me.dtpexpcompdate.Size = New System.Drawing.Size(18, 22)
        Me.dtpexpcompdate.TabIndex = 530
        '
        'lblexpcomdate
        '
        Me.lblexpcomdate.ForeColor = System.Drawing.Color.Navy
        Me.lblexpcomdate.Location = New System.Drawing.Point(362, 56)
        Me.lblexpcomdate.Name = "lblexpcomdate"
        Me.lblexpcomdate.Size = New System.Drawing.Size(130, 21)
        Me.lblexpcomdate.TabIndex = 529
        Me.lblexpcomdate.Text = "Exp. Comp. Date"
        '
        'Gridtxtequipmentname
        '
        Me.Gridtxtequipmentname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtequipmentname.CheckValue = False
        Me.Gridtxtequipmentname.DbQuery = Nothing
        Me.Gridtxtequipmentname.Location = New System.Drawing.Point(123, 53)
        Me.Gridtxtequipmentname.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtequipmentname.Name = "Gridtxtequipmentname"
        Me.Gridtxtequipmentname.Size = New System.Drawing.Size(218, 24)
        Me.Gridtxtequipmentname.TabIndex = 528
        Me.Gridtxtequipmentname.TabNm = Nothing
        Me.Gridtxtequipmentname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtequipmentname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'mtbmmenddate
        '
        Me.mtbmmenddate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbmmenddate.Location = New System.Drawing.Point(492, 28)
        Me.mtbmmenddate.Mask = "00/00/0000"
        Me.mtbmmenddate.Name = "mtbmmenddate"
        Me.mtbmmenddate.Size = New System.Drawing.Size(110, 22)
        Me.mtbmmenddate.TabIndex = 527
        Me.mtbmmenddate.ValidatingType = GetType(Date)
        '
        'dtpmmenddate
        '
        Me.dtpmmenddate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmmenddate.Location = New System.Drawing.Point(600, 28)
        Me.dtpmmenddate.Name = "dtpmmenddate"
        Me.dtpmmenddate.Size = New System.Drawing.Size(18, 22)
        Me.dtpmmenddate.TabIndex = 526
        '
        'lblmmenddate
        '
        Me.lblmmenddate.ForeColor = System.Drawing.Color.Navy
        Me.lblmmenddate.Location = New System.Drawing.Point(362, 31)
        Me.lblmmenddate.Name = "lblmmenddate"
        Me.lblmmenddate.Size = New System.Drawing.Size(130, 21)
        Me.lblmmenddate.TabIndex = 525
        Me.lblmmenddate.Text = "MM End Date"
        '
        'mtbmmstartdate
        '
        Me.mtbmmstartdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbmmstartdate.Location = New System.Drawing.Point(492, 3)
        Me.mtbmmstartdate.Mask = "00/00/0000"
        Me.mtbmmstartdate.Name = "mtbmmstartdate"
        Me.mtbmmstartdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbmmstartdate.TabIndex = 524
        Me.mtbmmstartdate.ValidatingType = GetType(Date)
        '
        'dtpmmstartdate
        '
        Me.dtpmmstartdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmmstartdate.Location = New System.Drawing.Point(600, 3)
        Me.dtpmmstartdate.Name = "dtpmmstartdate"
        Me.dtpmmstartdate.Size = New System.Drawing.Size(18, 22)
        Me.dtpmmstartdate.TabIndex = 523
        '
        'lblmmstartdate
        '
        Me.lblmmstartdate.ForeColor = System.Drawing.Color.Navy
        Me.lblmmstartdate.Location = New System.Drawing.Point(362, 6)
        Me.lblmmstartdate.Name = "lblmmstartdate"
        Me.lblmmstartdate.Size = New System.Drawing.Size(130, 21)
        Me.lblmmstartdate.TabIndex = 522
        Me.lblmmstartdate.Text = "MM Start Date"
        '
        'lblmachinename
        '
        Me.lblmachinename.ForeColor = System.Drawing.Color.Navy
        Me.lblmachinename.Location = New System.Drawing.Point(2, 56)
        Me.lblmachinename.Name = "lblmachinename"
        Me.lblmachinename.Size = New System.Drawing.Size(120, 21)
        Me.lblmachinename.TabIndex = 521
        Me.lblmachinename.Text = "Machine Name"
        '
        'txtmachinecode
        '
        Me.txtmachinecode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmachinecode.Location = New System.Drawing.Point(123, 28)
        Me.txtmachinecode.Name = "txtmachinecode"
        Me.txtmachinecode.Size = New System.Drawing.Size(126, 22)
        Me.txtmachinecode.TabIndex = 520
        '
        'lblmachinecode
        '
        Me.lblmachinecode.ForeColor = System.Drawing.Color.Navy
        Me.lblmachinecode.Location = New System.Drawing.Point(2, 31)
        Me.lblmachinecode.Name = "lblmachinecode"
        Me.lblmachinecode.Size = New System.Drawing.Size(120, 21)
        Me.lblmachinecode.TabIndex = 519
        Me.lblmachinecode.Text = "Machine Code"
        '
        'txtmmecode
        '
        Me.txtmmecode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmmecode.Location = New System.Drawing.Point(123, 3)
        Me.txtmmecode.Name = "txtmmecode"
        Me.txtmmecode.ReadOnly = True
        Me.txtmmecode.Size = New System.Drawing.Size(126, 22)
        Me.txtmmecode.TabIndex = 518
        '
        'lblmmecode
        '
        Me.lblmmecode.ForeColor = System.Drawing.Color.Navy
        Me.lblmmecode.Location = New System.Drawing.Point(2, 6)
        Me.lblmmecode.Name = "lblmmecode"
        Me.lblmmecode.Size = New System.Drawing.Size(120, 21)
        Me.lblmmecode.TabIndex = 517
        Me.lblmmecode.Text = "MME Code"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(667, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 100
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-2, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(806, 28)
        Me.lbltitle.TabIndex = 99
        Me.lbltitle.Text = "Manufacturing Machine Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(3, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_ManufacturingMachineEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 526)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_ManufacturingMachineEntry"
        Me.Text = "Frm_ManufacturingMachineEntry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.TC1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtqty As System.Windows.Forms.TextBox
    Friend WithEvents lblqty As System.Windows.Forms.Label
    Friend WithEvents lblremaingtime As System.Windows.Forms.Label
    Friend WithEvents mtbexpcompdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpexpcompdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblexpcomdate As System.Windows.Forms.Label
    Friend WithEvents Gridtxtequipmentname As Inventory.gridtxt1
    Friend WithEvents mtbmmenddate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpmmenddate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblmmenddate As System.Windows.Forms.Label
    Friend WithEvents mtbmmstartdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpmmstartdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblmmstartdate As System.Windows.Forms.Label
    Friend WithEvents lblmachinename As System.Windows.Forms.Label
    Friend WithEvents txtmachinecode As System.Windows.Forms.TextBox
    Friend WithEvents lblmachinecode As System.Windows.Forms.Label
    Friend WithEvents txtmmecode As System.Windows.Forms.TextBox
    Friend WithEvents lblmmecode As System.Windows.Forms.Label
    Friend WithEvents TC1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents MSF3 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As Inventory.gridtxt1
    Friend WithEvents txtset1 As System.Windows.Forms.TextBox
    Friend WithEvents Atxtset As Inventory.gridtxt1
End Class
End Namespace
