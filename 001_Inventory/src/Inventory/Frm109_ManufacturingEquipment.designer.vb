Namespace Inventory
Partial Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm109_ManufacturingEquipment))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkphyDisp = New System.Windows.Forms.CheckBox
        Me.chkactinact = New System.Windows.Forms.CheckBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtkgperrate = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.chkdelete = New System.Windows.Forms.CheckBox
        Me.dgvitem = New System.Windows.Forms.DataGridView
        Me.txtequipmentno = New System.Windows.Forms.TextBox
        Me.lblequipmentno = New System.Windows.Forms.Label
        Me.txtspec5 = New System.Windows.Forms.TextBox
        Me.TC1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtset2 = New System.Windows.Forms.TextBox
        Me.lbltotqty1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtset1 = New System.Windows.Forms.TextBox
        Me.lbltotqty = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtset = New System.Windows.Forms.TextBox
        Me.lbltotalqty = New System.Windows.Forms.Label
        Me.lblmsg = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbpartname = New System.Windows.Forms.RadioButton
        Me.rbpartno = New System.Windows.Forms.RadioButton
        Me.txtspec4 = New System.Windows.Forms.TextBox
        Me.txtspec3 = New System.Windows.Forms.TextBox
        Me.txtspec2 = New System.Windows.Forms.TextBox
        Me.txtspec1 = New System.Windows.Forms.TextBox
        Me.lblspecification = New System.Windows.Forms.Label
        Me.txtsaledesc = New System.Windows.Forms.TextBox
        Me.lblsaledesc = New System.Windows.Forms.Label
        Me.txtsize = New System.Windows.Forms.TextBox
        Me.lblsize = New System.Windows.Forms.Label
        Me.txtweight = New System.Windows.Forms.TextBox
        Me.lblweight = New System.Windows.Forms.Label
        Me.txtname = New System.Windows.Forms.TextBox
        Me.lblname = New System.Windows.Forms.Label
        Me.txtcdequipment = New System.Windows.Forms.TextBox
        Me.lblcdequipment = New System.Windows.Forms.Label
        Me.lblkgperrate = New System.Windows.Forms.Label
        Me.lbltype = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Atxtset2 = New gridtxt1
        Me.Atxtset1 = New gridtxt1
        Me.AtxtsetPNo2 = New gridtxt1
        Me.Atxtset = New gridtxt1
        Me.AtxtsetPNo1 = New gridtxt1
        Me.AtxtsetPNo = New gridtxt1
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel1.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkphyDisp)
        Me.Panel1.Controls.Add(Me.chkactinact)
        Me.Panel1.Controls.Add(Me.ComboBox2)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.txtkgperrate)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Atxtset2)
        Me.Panel1.Controls.Add(Me.Atxtset1)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo2)
        Me.Panel1.Controls.Add(Me.Atxtset)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo1)
        Me.Panel1.Controls.Add(Me.chkdelete)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo)
        Me.Panel1.Controls.Add(Me.dgvitem)
        Me.Panel1.Controls.Add(Me.txtequipmentno)
        Me.Panel1.Controls.Add(Me.lblequipmentno)
        Me.Panel1.Controls.Add(Me.txtspec5)
        Me.Panel1.Controls.Add(Me.TC1)
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.txtspec4)
        Me.Panel1.Controls.Add(Me.txtspec3)
        Me.Panel1.Controls.Add(Me.txtspec2)
        Me.Panel1.Controls.Add(Me.txtspec1)
        Me.Panel1.Controls.Add(Me.lblspecification)
        Me.Panel1.Controls.Add(Me.txtsaledesc)
        Me.Panel1.Controls.Add(Me.lblsaledesc)
        Me.Panel1.Controls.Add(Me.txtsize)
        Me.Panel1.Controls.Add(Me.lblsize)
        Me.Panel1.Controls.Add(Me.txtweight)
        Me.Panel1.Controls.Add(Me.lblweight)
        Me.Panel1.Controls.Add(Me.txtname)
        Me.Panel1.Controls.Add(Me.lblname)
        Me.Panel1.Controls.Add(Me.txtcdequipment)
        Me.Panel1.Controls.Add(Me.lblcdequipment)
        Me.Panel1.Controls.Add(Me.lblkgperrate)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(2, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(664, 456)
        Me.Panel1.TabIndex = 0
        '
        'chkphyDisp
        '
        Me.chkphyDisp.ForeColor = System.Drawing.Color.Navy
        Me.chkphyDisp.Location = New System.Drawing.Point(434, 375)
        Me.chkphyDisp.Name = "chkphyDisp"
        Me.chkphyDisp.Size = New System.Drawing.Size(219, 21)
        Me.chkphyDisp.TabIndex = 610
        Me.chkphyDisp.Text = "Phy. Dispatch"
        Me.chkphyDisp.UseVisualStyleBackColor = True
        '
        'chkactinact
        '
        Me.chkactinact.ForeColor = System.Drawing.Color.Navy
        Me.chkactinact.Location = New System.Drawing.Point(434, 355)
        Me.chkactinact.Name = "chkactinact"
        Me.chkactinact.Size = New System.Drawing.Size(219, 21)
        Me.chkactinact.TabIndex = 609
        Me.chkactinact.Text = "Equipment Inactive"
        Me.chkactinact.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox2.Location = New System.Drawing.Point(561, 329)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(97, 24)
        Me.ComboBox2.TabIndex = 576
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(5, 401)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(423, 36)
        Me.PanBtn.TabIndex = 575
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(335, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(254, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(173, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(92, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(11, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(572, 371)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 574
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'txtkgperrate
        '
        Me.txtkgperrate.BackColor = System.Drawing.SystemColors.Window
        Me.txtkgperrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtkgperrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtkgperrate.Location = New System.Drawing.Point(544, 307)
        Me.txtkgperrate.MaxLength = 8
        Me.txtkgperrate.Name = "txtkgperrate"
        Me.txtkgperrate.Size = New System.Drawing.Size(114, 22)
        Me.txtkgperrate.TabIndex = 573
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Row Material Item", "Direct Item", "Packing List Item"})
        Me.ComboBox1.Location = New System.Drawing.Point(433, 370)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 571
        Me.ComboBox1.Visible = False
        '
        'chkdelete
        '
        Me.chkdelete.ForeColor = System.Drawing.Color.DarkRed
        Me.chkdelete.Location = New System.Drawing.Point(546, 284)
        Me.chkdelete.Name = "chkdelete"
        Me.chkdelete.Size = New System.Drawing.Size(107, 21)
        Me.chkdelete.TabIndex = 570
        Me.chkdelete.Text = "DELETE"
        Me.chkdelete.UseVisualStyleBackColor = True
        '
        'dgvitem
        '
        Me.dgvitem.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvitem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvitem.Location = New System.Drawing.Point(390, 3)
        Me.dgvitem.MultiSelect = False
        Me.dgvitem.Name = "dgvitem"
        Me.dgvitem.ReadOnly = True
        Me.dgvitem.RowHeadersVisible = False
        Me.dgvitem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvitem.Size = New System.Drawing.Size(269, 116)
        Me.dgvitem.TabIndex = 548
        '
        'txtequipmentno
        '
        Me.txtequipmentno.BackColor = System.Drawing.SystemColors.Window
        Me.txtequipmentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtequipmentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtequipmentno.Location = New System.Drawing.Point(117, 26)
        Me.txtequipmentno.MaxLength = 12
        Me.txtequipmentno.Name = "txtequipmentno"
        Me.txtequipmentno.Size = New System.Drawing.Size(107, 22)
        Me.txtequipmentno.TabIndex = 0
        '
        'lblequipmentno
        '
        Me.lblequipmentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblequipmentno.ForeColor = System.Drawing.Color.Navy
        Me.lblequipmentno.Location = New System.Drawing.Point(5, 29)
        Me.lblequipmentno.Name = "lblequipmentno"
        Me.lblequipmentno.Size = New System.Drawing.Size(110, 21)
        Me.lblequipmentno.TabIndex = 547
        Me.lblequipmentno.Text = "EQP No"
        '
        'txtspec5
        '
        Me.txtspec5.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec5.Location = New System.Drawing.Point(147, 376)
        Me.txtspec5.MaxLength = 50
        Me.txtspec5.Name = "txtspec5"
        Me.txtspec5.Size = New System.Drawing.Size(281, 22)
        Me.txtspec5.TabIndex = 9
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TabPage3)
        Me.TC1.Controls.Add(Me.TabPage2)
        Me.TC1.Controls.Add(Me.TabPage1)
        Me.TC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TC1.Location = New System.Drawing.Point(5, 121)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(653, 162)
        Me.TC1.TabIndex = 12
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.txtset2)
        Me.TabPage3.Controls.Add(Me.lbltotqty1)
        Me.TabPage3.Controls.Add(Me.MSF2)
        Me.TabPage3.ForeColor = System.Drawing.Color.Navy
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(645, 133)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "          Packing List Item          "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtset2
        '
        Me.txtset2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset2.Location = New System.Drawing.Point(238, 52)
        Me.txtset2.Name = "txtset2"
        Me.txtset2.Size = New System.Drawing.Size(107, 22)
        Me.txtset2.TabIndex = 47
        '
        'lbltotqty1
        '
        Me.lbltotqty1.AutoSize = True
        Me.lbltotqty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotqty1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotqty1.Location = New System.Drawing.Point(549, 113)
        Me.lbltotqty1.Name = "lbltotqty1"
        Me.lbltotqty1.Size = New System.Drawing.Size(19, 20)
        Me.lbltotqty1.TabIndex = 1
        Me.lbltotqty1.Text = "0"
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.txtset1)
        Me.TabPage2.Controls.Add(Me.lbltotqty)
        Me.TabPage2.Controls.Add(Me.MSF1)
        Me.TabPage2.ForeColor = System.Drawing.Color.Navy
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(645, 133)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "                           Direct Item                      "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtset1
        '
        Me.txtset1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset1.Location = New System.Drawing.Point(277, 57)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(100, 22)
        Me.txtset1.TabIndex = 45
        '
        'lbltotqty
        '
        Me.lbltotqty.AutoSize = True
        Me.lbltotqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotqty.Location = New System.Drawing.Point(558, 113)
        Me.lbltotqty.Name = "lbltotqty"
        Me.lbltotqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotqty.TabIndex = 1
        Me.lbltotqty.Text = "0"
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.txtset)
        Me.TabPage1.Controls.Add(Me.lbltotalqty)
        Me.TabPage1.Controls.Add(Me.MSF)
        Me.TabPage1.ForeColor = System.Drawing.Color.Navy
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(645, 133)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "                                                             "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(263, 54)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 22)
        Me.txtset.TabIndex = 43
        '
        'lbltotalqty
        '
        Me.lbltotalqty.AutoSize = True
        Me.lbltotalqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotalqty.Location = New System.Drawing.Point(559, 114)
        Me.lbltotalqty.Name = "lbltotalqty"
        Me.lbltotalqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotalqty.TabIndex = 42
        Me.lbltotalqty.Text = "0"
        '
        'lblmsg
        '
        Me.lblmsg.ForeColor = System.Drawing.Color.Navy
        Me.lblmsg.Location = New System.Drawing.Point(430, 399)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(228, 21)
        Me.lblmsg.TabIndex = 545
        Me.lblmsg.Text = "Message"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbpartname)
        Me.Panel6.Controls.Add(Me.rbpartno)
        Me.Panel6.Location = New System.Drawing.Point(660, 149)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(94, 43)
        Me.Panel6.TabIndex = 544
        Me.Panel6.Visible = False
        '
        'rbpartname
        '
        Me.rbpartname.AutoSize = True
        Me.rbpartname.ForeColor = System.Drawing.Color.Navy
        Me.rbpartname.Location = New System.Drawing.Point(2, 19)
        Me.rbpartname.Name = "rbpartname"
        Me.rbpartname.Size = New System.Drawing.Size(91, 20)
        Me.rbpartname.TabIndex = 11
        Me.rbpartname.TabStop = True
        Me.rbpartname.Text = "Item Name"
        Me.rbpartname.UseVisualStyleBackColor = True
        '
        'rbpartno
        '
        Me.rbpartno.AutoSize = True
        Me.rbpartno.ForeColor = System.Drawing.Color.Navy
        Me.rbpartno.Location = New System.Drawing.Point(2, 2)
        Me.rbpartno.Name = "rbpartno"
        Me.rbpartno.Size = New System.Drawing.Size(72, 20)
        Me.rbpartno.TabIndex = 10
        Me.rbpartno.TabStop = True
        Me.rbpartno.Text = "Item No"
        Me.rbpartno.UseVisualStyleBackColor = True
        '
        'txtspec4
        '
        Me.txtspec4.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec4.Location = New System.Drawing.Point(147, 353)
        Me.txtspec4.MaxLength = 50
        Me.txtspec4.Name = "txtspec4"
        Me.txtspec4.Size = New System.Drawing.Size(281, 22)
        Me.txtspec4.TabIndex = 8
        '
        'txtspec3
        '
        Me.txtspec3.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec3.Location = New System.Drawing.Point(147, 330)
        Me.txtspec3.MaxLength = 50
        Me.txtspec3.Name = "txtspec3"
        Me.txtspec3.Size = New System.Drawing.Size(281, 22)
        Me.txtspec3.TabIndex = 7
        '
        'txtspec2
        '
        Me.txtspec2.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec2.Location = New System.Drawing.Point(147, 307)
        Me.txtspec2.MaxLength = 50
        Me.txtspec2.Name = "txtspec2"
        Me.txtspec2.Size = New System.Drawing.Size(281, 22)
        Me.txtspec2.TabIndex = 6
        '
        'txtspec1
        '
        Me.txtspec1.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec1.Location = New System.Drawing.Point(147, 284)
        Me.txtspec1.MaxLength = 50
        Me.txtspec1.Name = "txtspec1"
        Me.txtspec1.Size = New System.Drawing.Size(281, 22)
        Me.txtspec1.TabIndex = 5
        '
        'lblspecification
        '
        Me.lblspecification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblspecification.ForeColor = System.Drawing.Color.Navy
        Me.lblspecification.Location = New System.Drawing.Point(5, 288)
        Me.lblspecification.Name = "lblspecification"
        Me.lblspecification.Size = New System.Drawing.Size(140, 21)
        Me.lblspecification.TabIndex = 16
        Me.lblspecification.Text = "Specification"
        '
        'txtsaledesc
        '
        Me.txtsaledesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtsaledesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsaledesc.Location = New System.Drawing.Point(117, 72)
        Me.txtsaledesc.MaxLength = 100
        Me.txtsaledesc.Multiline = True
        Me.txtsaledesc.Name = "txtsaledesc"
        Me.txtsaledesc.Size = New System.Drawing.Size(270, 24)
        Me.txtsaledesc.TabIndex = 2
        '
        'lblsaledesc
        '
        Me.lblsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsaledesc.ForeColor = System.Drawing.Color.Navy
        Me.lblsaledesc.Location = New System.Drawing.Point(5, 75)
        Me.lblsaledesc.Name = "lblsaledesc"
        Me.lblsaledesc.Size = New System.Drawing.Size(110, 21)
        Me.lblsaledesc.TabIndex = 14
        Me.lblsaledesc.Text = "Sale Desc."
        '
        'txtsize
        '
        Me.txtsize.BackColor = System.Drawing.SystemColors.Window
        Me.txtsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsize.Location = New System.Drawing.Point(284, 97)
        Me.txtsize.MaxLength = 20
        Me.txtsize.Name = "txtsize"
        Me.txtsize.Size = New System.Drawing.Size(103, 22)
        Me.txtsize.TabIndex = 4
        '
        'lblsize
        '
        Me.lblsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsize.ForeColor = System.Drawing.Color.Navy
        Me.lblsize.Location = New System.Drawing.Point(225, 99)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(58, 21)
        Me.lblsize.TabIndex = 11
        Me.lblsize.Text = "Size"
        '
        'txtweight
        '
        Me.txtweight.BackColor = System.Drawing.SystemColors.Window
        Me.txtweight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtweight.Location = New System.Drawing.Point(117, 97)
        Me.txtweight.MaxLength = 8
        Me.txtweight.Name = "txtweight"
        Me.txtweight.Size = New System.Drawing.Size(107, 22)
        Me.txtweight.TabIndex = 3
        '
        'lblweight
        '
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.Color.Navy
        Me.lblweight.Location = New System.Drawing.Point(5, 101)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(110, 21)
        Me.lblweight.TabIndex = 9
        Me.lblweight.Text = "Weight"
        '
        'txtname
        '
        Me.txtname.BackColor = System.Drawing.SystemColors.Window
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtname.Location = New System.Drawing.Point(117, 49)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(270, 22)
        Me.txtname.TabIndex = 1
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.ForeColor = System.Drawing.Color.Navy
        Me.lblname.Location = New System.Drawing.Point(5, 52)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(110, 21)
        Me.lblname.TabIndex = 5
        Me.lblname.Text = "EQP Name "
        '
        'txtcdequipment
        '
        Me.txtcdequipment.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcdequipment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcdequipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdequipment.Location = New System.Drawing.Point(117, 3)
        Me.txtcdequipment.Name = "txtcdequipment"
        Me.txtcdequipment.ReadOnly = True
        Me.txtcdequipment.Size = New System.Drawing.Size(107, 22)
        Me.txtcdequipment.TabIndex = 80
        '
        'lblcdequipment
        '
        Me.lblcdequipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdequipment.ForeColor = System.Drawing.Color.Navy
        Me.lblcdequipment.Location = New System.Drawing.Point(5, 6)
        Me.lblcdequipment.Name = "lblcdequipment"
        Me.lblcdequipment.Size = New System.Drawing.Size(110, 21)
        Me.lblcdequipment.TabIndex = 3
        Me.lblcdequipment.Text = "Code "
        '
        'lblkgperrate
        '
        Me.lblkgperrate.Location = New System.Drawing.Point(429, 310)
        Me.lblkgperrate.Name = "lblkgperrate"
        Me.lblkgperrate.Size = New System.Drawing.Size(100, 21)
        Me.lblkgperrate.TabIndex = 572
        Me.lblkgperrate.Text = "KG Per Rate"
        '
        'lbltype
        '
        Me.lbltype.ForeColor = System.Drawing.Color.Red
        Me.lbltype.Location = New System.Drawing.Point(353, 438)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(300, 21)
        Me.lbltype.TabIndex = 608
        Me.lbltype.Text = """C"" for Consumable And ""P"" for Packing Item"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(4, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(760, 28)
        Me.lbltitle.TabIndex = 75
        Me.lbltitle.Text = "Manufacturing Equipment"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(523, 7)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 76
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(16, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 503
        Me.LblRight.Text = "Rights"
        '
        'Atxtset2
        '
        Me.Atxtset2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset2.CheckValue = False
        Me.Atxtset2.DbQuery = Nothing
        Me.Atxtset2.Location = New System.Drawing.Point(488, 592)
        Me.Atxtset2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Atxtset2.Name = "Atxtset2"
        Me.Atxtset2.Size = New System.Drawing.Size(161, 22)
        Me.Atxtset2.TabIndex = 48
        Me.Atxtset2.TabNm = "MstItm"
        Me.Atxtset2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset1
        '
        Me.Atxtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset1.CheckValue = False
        Me.Atxtset1.DbQuery = Nothing
        Me.Atxtset1.Location = New System.Drawing.Point(525, 562)
        Me.Atxtset1.Margin = New System.Windows.Forms.Padding(5)
        Me.Atxtset1.Name = "Atxtset1"
        Me.Atxtset1.Size = New System.Drawing.Size(216, 22)
        Me.Atxtset1.TabIndex = 46
        Me.Atxtset1.TabNm = "MstItm"
        Me.Atxtset1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo2
        '
        Me.AtxtsetPNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo2.CheckValue = False
        Me.AtxtsetPNo2.DbQuery = Nothing
        Me.AtxtsetPNo2.Location = New System.Drawing.Point(351, 592)
        Me.AtxtsetPNo2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.AtxtsetPNo2.Name = "AtxtsetPNo2"
        Me.AtxtsetPNo2.Size = New System.Drawing.Size(125, 22)
        Me.AtxtsetPNo2.TabIndex = 49
        Me.AtxtsetPNo2.TabNm = "MstItm"
        Me.AtxtsetPNo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(533, 427)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(207, 22)
        Me.Atxtset.TabIndex = 44
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo1
        '
        Me.AtxtsetPNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo1.CheckValue = False
        Me.AtxtsetPNo1.DbQuery = Nothing
        Me.AtxtsetPNo1.Location = New System.Drawing.Point(391, 562)
        Me.AtxtsetPNo1.Margin = New System.Windows.Forms.Padding(5)
        Me.AtxtsetPNo1.Name = "AtxtsetPNo1"
        Me.AtxtsetPNo1.Size = New System.Drawing.Size(124, 22)
        Me.AtxtsetPNo1.TabIndex = 47
        Me.AtxtsetPNo1.TabNm = "MstItm"
        Me.AtxtsetPNo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo
        '
        Me.AtxtsetPNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo.CheckValue = False
        Me.AtxtsetPNo.DbQuery = Nothing
        Me.AtxtsetPNo.Location = New System.Drawing.Point(441, 427)
        Me.AtxtsetPNo.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetPNo.Name = "AtxtsetPNo"
        Me.AtxtsetPNo.Size = New System.Drawing.Size(84, 22)
        Me.AtxtsetPNo.TabIndex = 45
        Me.AtxtsetPNo.TabNm = "MstItm"
        Me.AtxtsetPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(4, 1)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(625, 110)
        Me.MSF2.TabIndex = 0
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(5, 1)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(625, 110)
        Me.MSF1.TabIndex = 0
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(2, 2)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(625, 110)
        Me.MSF.TabIndex = 22
        Me.MSF.Visible = False
        '
        'Frm109_ManufacturingEquipment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 499)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm109_ManufacturingEquipment"
        Me.Text = "Manufacturing Equipment"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TC1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
