Namespace Inventory
Partial Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm115_EquipmentMaster_Calculation))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkphydis = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnprint = New System.Windows.Forms.Button
        Me.txtset3 = New System.Windows.Forms.TextBox
        Me.txteqpno = New System.Windows.Forms.TextBox
        Me.lbleqpno = New System.Windows.Forms.Label
        Me.Btnshow = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Btnsave = New System.Windows.Forms.Button
        Me.MSFCAL = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblEqpName = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.txtext2 = New System.Windows.Forms.TextBox
        Me.lblext2 = New System.Windows.Forms.Label
        Me.txtext1 = New System.Windows.Forms.TextBox
        Me.lblext1 = New System.Windows.Forms.Label
        Me.txts = New System.Windows.Forms.TextBox
        Me.lblset = New System.Windows.Forms.Label
        Me.TxtFoot = New System.Windows.Forms.TextBox
        Me.lblfoot = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbpartname = New System.Windows.Forms.RadioButton
        Me.rbpartno = New System.Windows.Forms.RadioButton
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.lblmsg = New System.Windows.Forms.Label
        Me.TC1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lbltotqty1 = New System.Windows.Forms.Label
        Me.txtset2 = New System.Windows.Forms.TextBox
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtset1 = New System.Windows.Forms.TextBox
        Me.lbltotqty = New System.Windows.Forms.Label
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtset = New System.Windows.Forms.TextBox
        Me.lbltotalqty = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.dgvitem = New System.Windows.Forms.DataGridView
        Me.txtequipmentno = New System.Windows.Forms.TextBox
        Me.lblequipmentno = New System.Windows.Forms.Label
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
        Me.chkdelete = New System.Windows.Forms.CheckBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Atxtset2 = New gridtxt1
        Me.Atxtset1 = New gridtxt1
        Me.AtxtsetPNo2 = New gridtxt1
        Me.Atxtset = New gridtxt1
        Me.AtxtsetPNo1 = New gridtxt1
        Me.AtxtsetPNo = New gridtxt1
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSFCAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkphydis)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.txtext2)
        Me.Panel1.Controls.Add(Me.lblext2)
        Me.Panel1.Controls.Add(Me.txtext1)
        Me.Panel1.Controls.Add(Me.lblext1)
        Me.Panel1.Controls.Add(Me.txts)
        Me.Panel1.Controls.Add(Me.lblset)
        Me.Panel1.Controls.Add(Me.TxtFoot)
        Me.Panel1.Controls.Add(Me.lblfoot)
        Me.Panel1.Controls.Add(Me.Atxtset2)
        Me.Panel1.Controls.Add(Me.Atxtset1)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo2)
        Me.Panel1.Controls.Add(Me.Atxtset)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo1)
        Me.Panel1.Controls.Add(Me.AtxtsetPNo)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.TC1)
        Me.Panel1.Controls.Add(Me.dgvitem)
        Me.Panel1.Controls.Add(Me.txtequipmentno)
        Me.Panel1.Controls.Add(Me.lblequipmentno)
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
        Me.Panel1.Controls.Add(Me.chkdelete)
        Me.Panel1.Controls.Add(Me.lbltype)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(2, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(664, 446)
        Me.Panel1.TabIndex = 0
        '
        'chkphydis
        '
        Me.chkphydis.Location = New System.Drawing.Point(259, 6)
        Me.chkphydis.Name = "chkphydis"
        Me.chkphydis.Size = New System.Drawing.Size(121, 19)
        Me.chkphydis.TabIndex = 608
        Me.chkphydis.Text = "Part Phy. Disp"
        Me.chkphydis.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnprint)
        Me.Panel2.Controls.Add(Me.txtset3)
        Me.Panel2.Controls.Add(Me.txteqpno)
        Me.Panel2.Controls.Add(Me.lbleqpno)
        Me.Panel2.Controls.Add(Me.Btnshow)
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Btnsave)
        Me.Panel2.Controls.Add(Me.MSFCAL)
        Me.Panel2.Controls.Add(Me.lblEqpName)
        Me.Panel2.Controls.Add(Me.ComboBox2)
        Me.Panel2.Location = New System.Drawing.Point(632, 414)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(664, 299)
        Me.Panel2.TabIndex = 606
        '
        'btnprint
        '
        Me.btnprint.Location = New System.Drawing.Point(224, 268)
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(75, 23)
        Me.btnprint.TabIndex = 563
        Me.btnprint.Text = "PRINT"
        Me.btnprint.UseVisualStyleBackColor = True
        '
        'txtset3
        '
        Me.txtset3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset3.Location = New System.Drawing.Point(251, 136)
        Me.txtset3.Name = "txtset3"
        Me.txtset3.Size = New System.Drawing.Size(100, 22)
        Me.txtset3.TabIndex = 562
        '
        'txteqpno
        '
        Me.txteqpno.BackColor = System.Drawing.SystemColors.Window
        Me.txteqpno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txteqpno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txteqpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txteqpno.Location = New System.Drawing.Point(120, 3)
        Me.txteqpno.MaxLength = 12
        Me.txteqpno.Name = "txteqpno"
        Me.txteqpno.Size = New System.Drawing.Size(107, 22)
        Me.txteqpno.TabIndex = 560
        '
        'lbleqpno
        '
        Me.lbleqpno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleqpno.ForeColor = System.Drawing.Color.Navy
        Me.lbleqpno.Location = New System.Drawing.Point(8, 6)
        Me.lbleqpno.Name = "lbleqpno"
        Me.lbleqpno.Size = New System.Drawing.Size(110, 21)
        Me.lbleqpno.TabIndex = 561
        Me.lbleqpno.Text = "EQP No"
        '
        'Btnshow
        '
        Me.Btnshow.Location = New System.Drawing.Point(391, 10)
        Me.Btnshow.Name = "Btnshow"
        Me.Btnshow.Size = New System.Drawing.Size(79, 23)
        Me.Btnshow.TabIndex = 4
        Me.Btnshow.Text = "Show"
        Me.Btnshow.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(636, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "X"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Btnsave
        '
        Me.Btnsave.Location = New System.Drawing.Point(36, 268)
        Me.Btnsave.Name = "Btnsave"
        Me.Btnsave.Size = New System.Drawing.Size(75, 23)
        Me.Btnsave.TabIndex = 2
        Me.Btnsave.Text = "Save"
        Me.Btnsave.UseVisualStyleBackColor = True
        '
        'MSFCAL
        '
        Me.MSFCAL.Location = New System.Drawing.Point(4, 50)
        Me.MSFCAL.Name = "MSFCAL"
        Me.MSFCAL.OcxState = CType(resources.GetObject("MSFCAL.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFCAL.Size = New System.Drawing.Size(641, 213)
        Me.MSFCAL.TabIndex = 1
        '
        'lblEqpName
        '
        Me.lblEqpName.Location = New System.Drawing.Point(8, 28)
        Me.lblEqpName.Name = "lblEqpName"
        Me.lblEqpName.Size = New System.Drawing.Size(256, 21)
        Me.lblEqpName.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox2.Location = New System.Drawing.Point(315, 267)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(114, 24)
        Me.ComboBox2.TabIndex = 590
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(4, 412)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(196, 23)
        Me.Button2.TabIndex = 605
        Me.Button2.Text = "Export To Equipment Master"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtext2
        '
        Me.txtext2.BackColor = System.Drawing.SystemColors.Window
        Me.txtext2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtext2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtext2.Location = New System.Drawing.Point(596, 122)
        Me.txtext2.MaxLength = 20
        Me.txtext2.Name = "txtext2"
        Me.txtext2.Size = New System.Drawing.Size(55, 22)
        Me.txtext2.TabIndex = 602
        Me.txtext2.Visible = False
        '
        'lblext2
        '
        Me.lblext2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblext2.ForeColor = System.Drawing.Color.Navy
        Me.lblext2.Location = New System.Drawing.Point(536, 122)
        Me.lblext2.Name = "lblext2"
        Me.lblext2.Size = New System.Drawing.Size(58, 21)
        Me.lblext2.TabIndex = 604
        Me.lblext2.Text = "Ext2"
        Me.lblext2.Visible = False
        '
        'txtext1
        '
        Me.txtext1.BackColor = System.Drawing.SystemColors.Window
        Me.txtext1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtext1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtext1.Location = New System.Drawing.Point(475, 122)
        Me.txtext1.MaxLength = 8
        Me.txtext1.Name = "txtext1"
        Me.txtext1.Size = New System.Drawing.Size(55, 22)
        Me.txtext1.TabIndex = 601
        Me.txtext1.Visible = False
        '
        'lblext1
        '
        Me.lblext1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblext1.ForeColor = System.Drawing.Color.Navy
        Me.lblext1.Location = New System.Drawing.Point(385, 122)
        Me.lblext1.Name = "lblext1"
        Me.lblext1.Size = New System.Drawing.Size(85, 21)
        Me.lblext1.TabIndex = 603
        Me.lblext1.Text = "Ext1"
        Me.lblext1.Visible = False
        '
        'txts
        '
        Me.txts.BackColor = System.Drawing.SystemColors.Window
        Me.txts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txts.Location = New System.Drawing.Point(280, 122)
        Me.txts.MaxLength = 20
        Me.txts.Name = "txts"
        Me.txts.Size = New System.Drawing.Size(103, 22)
        Me.txts.TabIndex = 598
        '
        'lblset
        '
        Me.lblset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblset.ForeColor = System.Drawing.Color.Navy
        Me.lblset.Location = New System.Drawing.Point(221, 124)
        Me.lblset.Name = "lblset"
        Me.lblset.Size = New System.Drawing.Size(58, 21)
        Me.lblset.TabIndex = 600
        Me.lblset.Text = "Set (S)"
        '
        'TxtFoot
        '
        Me.TxtFoot.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFoot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFoot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFoot.Location = New System.Drawing.Point(113, 122)
        Me.TxtFoot.MaxLength = 8
        Me.TxtFoot.Name = "TxtFoot"
        Me.TxtFoot.Size = New System.Drawing.Size(107, 22)
        Me.TxtFoot.TabIndex = 597
        '
        'lblfoot
        '
        Me.lblfoot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfoot.ForeColor = System.Drawing.Color.Navy
        Me.lblfoot.Location = New System.Drawing.Point(1, 126)
        Me.lblfoot.Name = "lblfoot"
        Me.lblfoot.Size = New System.Drawing.Size(110, 21)
        Me.lblfoot.TabIndex = 599
        Me.lblfoot.Text = "Feet (F)"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbpartname)
        Me.Panel6.Controls.Add(Me.rbpartno)
        Me.Panel6.Location = New System.Drawing.Point(659, 138)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(94, 43)
        Me.Panel6.TabIndex = 545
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
        Me.rbpartname.Text = "Item Name"
        Me.rbpartname.UseVisualStyleBackColor = True
        '
        'rbpartno
        '
        Me.rbpartno.AutoSize = True
        Me.rbpartno.Checked = True
        Me.rbpartno.ForeColor = System.Drawing.Color.Navy
        Me.rbpartno.Location = New System.Drawing.Point(2, 2)
        Me.rbpartno.Name = "rbpartno"
        Me.rbpartno.Size = New System.Drawing.Size(72, 20)
        Me.rbpartno.TabIndex = 10
        Me.rbpartno.TabStop = True
        Me.rbpartno.Text = "Item No"
        Me.rbpartno.UseVisualStyleBackColor = True
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(4, 370)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(343, 36)
        Me.PanBtn.TabIndex = 589
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(254, 6)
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
        Me.btnprint1.Visible = False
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
        Me.Button1.Location = New System.Drawing.Point(259, 412)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 588
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Row Material Item", "Direct Item", "Packing List Item"})
        Me.ComboBox1.Location = New System.Drawing.Point(213, 412)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 585
        Me.ComboBox1.Visible = False
        '
        'lblmsg
        '
        Me.lblmsg.ForeColor = System.Drawing.Color.Navy
        Me.lblmsg.Location = New System.Drawing.Point(428, 334)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(228, 21)
        Me.lblmsg.TabIndex = 583
        Me.lblmsg.Text = "Message"
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TabPage3)
        Me.TC1.Controls.Add(Me.TabPage2)
        Me.TC1.Controls.Add(Me.TabPage1)
        Me.TC1.Location = New System.Drawing.Point(3, 147)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(653, 162)
        Me.TC1.TabIndex = 561
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.lbltotqty1)
        Me.TabPage3.Controls.Add(Me.txtset2)
        Me.TabPage3.Controls.Add(Me.MSF2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(645, 133)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "          Packing List Item          "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lbltotqty1
        '
        Me.lbltotqty1.AutoSize = True
        Me.lbltotqty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotqty1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotqty1.Location = New System.Drawing.Point(585, 111)
        Me.lbltotqty1.Name = "lbltotqty1"
        Me.lbltotqty1.Size = New System.Drawing.Size(19, 20)
        Me.lbltotqty1.TabIndex = 507
        Me.lbltotqty1.Text = "0"
        '
        'txtset2
        '
        Me.txtset2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset2.Location = New System.Drawing.Point(268, 54)
        Me.txtset2.Name = "txtset2"
        Me.txtset2.Size = New System.Drawing.Size(107, 22)
        Me.txtset2.TabIndex = 591
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(1, 1)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(641, 110)
        Me.MSF2.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.txtset1)
        Me.TabPage2.Controls.Add(Me.lbltotqty)
        Me.TabPage2.Controls.Add(Me.MSF1)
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
        Me.txtset1.Location = New System.Drawing.Point(263, 51)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(100, 22)
        Me.txtset1.TabIndex = 591
        '
        'lbltotqty
        '
        Me.lbltotqty.AutoSize = True
        Me.lbltotqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotqty.Location = New System.Drawing.Point(535, 111)
        Me.lbltotqty.Name = "lbltotqty"
        Me.lbltotqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotqty.TabIndex = 2
        Me.lbltotqty.Text = "0"
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(1, 1)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(641, 110)
        Me.MSF1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.txtset)
        Me.TabPage1.Controls.Add(Me.lbltotalqty)
        Me.TabPage1.Controls.Add(Me.MSF)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(645, 133)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "                                             "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(272, 57)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 22)
        Me.txtset.TabIndex = 591
        '
        'lbltotalqty
        '
        Me.lbltotalqty.AutoSize = True
        Me.lbltotalqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotalqty.Location = New System.Drawing.Point(582, 110)
        Me.lbltotalqty.Name = "lbltotalqty"
        Me.lbltotalqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotalqty.TabIndex = 43
        Me.lbltotalqty.Text = "0"
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(1, 1)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(641, 110)
        Me.MSF.TabIndex = 0
        '
        'dgvitem
        '
        Me.dgvitem.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvitem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvitem.Location = New System.Drawing.Point(386, 3)
        Me.dgvitem.MultiSelect = False
        Me.dgvitem.Name = "dgvitem"
        Me.dgvitem.ReadOnly = True
        Me.dgvitem.RowHeadersVisible = False
        Me.dgvitem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvitem.Size = New System.Drawing.Size(273, 116)
        Me.dgvitem.TabIndex = 560
        '
        'txtequipmentno
        '
        Me.txtequipmentno.BackColor = System.Drawing.SystemColors.Window
        Me.txtequipmentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtequipmentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtequipmentno.Location = New System.Drawing.Point(113, 26)
        Me.txtequipmentno.MaxLength = 12
        Me.txtequipmentno.Name = "txtequipmentno"
        Me.txtequipmentno.Size = New System.Drawing.Size(107, 22)
        Me.txtequipmentno.TabIndex = 548
        '
        'lblequipmentno
        '
        Me.lblequipmentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblequipmentno.ForeColor = System.Drawing.Color.Navy
        Me.lblequipmentno.Location = New System.Drawing.Point(1, 29)
        Me.lblequipmentno.Name = "lblequipmentno"
        Me.lblequipmentno.Size = New System.Drawing.Size(110, 21)
        Me.lblequipmentno.TabIndex = 559
        Me.lblequipmentno.Text = "EQP No"
        '
        'txtsaledesc
        '
        Me.txtsaledesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtsaledesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsaledesc.Location = New System.Drawing.Point(113, 72)
        Me.txtsaledesc.MaxLength = 100
        Me.txtsaledesc.Multiline = True
        Me.txtsaledesc.Name = "txtsaledesc"
        Me.txtsaledesc.Size = New System.Drawing.Size(270, 24)
        Me.txtsaledesc.TabIndex = 550
        '
        'lblsaledesc
        '
        Me.lblsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsaledesc.ForeColor = System.Drawing.Color.Navy
        Me.lblsaledesc.Location = New System.Drawing.Point(1, 75)
        Me.lblsaledesc.Name = "lblsaledesc"
        Me.lblsaledesc.Size = New System.Drawing.Size(110, 21)
        Me.lblsaledesc.TabIndex = 557
        Me.lblsaledesc.Text = "Sale Desc."
        '
        'txtsize
        '
        Me.txtsize.BackColor = System.Drawing.SystemColors.Window
        Me.txtsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsize.Location = New System.Drawing.Point(280, 97)
        Me.txtsize.MaxLength = 20
        Me.txtsize.Name = "txtsize"
        Me.txtsize.Size = New System.Drawing.Size(103, 22)
        Me.txtsize.TabIndex = 553
        '
        'lblsize
        '
        Me.lblsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsize.ForeColor = System.Drawing.Color.Navy
        Me.lblsize.Location = New System.Drawing.Point(221, 99)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(58, 21)
        Me.lblsize.TabIndex = 556
        Me.lblsize.Text = "Size"
        '
        'txtweight
        '
        Me.txtweight.BackColor = System.Drawing.SystemColors.Window
        Me.txtweight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtweight.Location = New System.Drawing.Point(113, 97)
        Me.txtweight.MaxLength = 8
        Me.txtweight.Name = "txtweight"
        Me.txtweight.Size = New System.Drawing.Size(107, 22)
        Me.txtweight.TabIndex = 551
        '
        'lblweight
        '
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.Color.Navy
        Me.lblweight.Location = New System.Drawing.Point(1, 101)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(110, 21)
        Me.lblweight.TabIndex = 555
        Me.lblweight.Text = "Weight"
        '
        'txtname
        '
        Me.txtname.BackColor = System.Drawing.SystemColors.Window
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtname.Location = New System.Drawing.Point(113, 49)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(270, 22)
        Me.txtname.TabIndex = 549
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.ForeColor = System.Drawing.Color.Navy
        Me.lblname.Location = New System.Drawing.Point(1, 52)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(110, 21)
        Me.lblname.TabIndex = 554
        Me.lblname.Text = "EQP Name "
        '
        'txtcdequipment
        '
        Me.txtcdequipment.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcdequipment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcdequipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdequipment.Location = New System.Drawing.Point(113, 3)
        Me.txtcdequipment.Name = "txtcdequipment"
        Me.txtcdequipment.ReadOnly = True
        Me.txtcdequipment.Size = New System.Drawing.Size(107, 22)
        Me.txtcdequipment.TabIndex = 558
        '
        'lblcdequipment
        '
        Me.lblcdequipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdequipment.ForeColor = System.Drawing.Color.Navy
        Me.lblcdequipment.Location = New System.Drawing.Point(1, 6)
        Me.lblcdequipment.Name = "lblcdequipment"
        Me.lblcdequipment.Size = New System.Drawing.Size(110, 21)
        Me.lblcdequipment.TabIndex = 552
        Me.lblcdequipment.Text = "Code "
        '
        'chkdelete
        '
        Me.chkdelete.ForeColor = System.Drawing.Color.DarkRed
        Me.chkdelete.Location = New System.Drawing.Point(556, 363)
        Me.chkdelete.Name = "chkdelete"
        Me.chkdelete.Size = New System.Drawing.Size(107, 21)
        Me.chkdelete.TabIndex = 584
        Me.chkdelete.Text = "Delete Row"
        Me.chkdelete.UseVisualStyleBackColor = True
        '
        'lbltype
        '
        Me.lbltype.ForeColor = System.Drawing.Color.Red
        Me.lbltype.Location = New System.Drawing.Point(357, 312)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(300, 21)
        Me.lbltype.TabIndex = 607
        Me.lbltype.Text = """C"" for Consumable And ""P"" for Packing Item"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(10, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 506
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(517, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 505
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-2, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(675, 28)
        Me.lbltitle.TabIndex = 504
        Me.lbltitle.Text = "Equipment Master (Calculation)"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Atxtset2
        '
        Me.Atxtset2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset2.CheckValue = False
        Me.Atxtset2.DbQuery = Nothing
        Me.Atxtset2.Location = New System.Drawing.Point(493, 622)
        Me.Atxtset2.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.Atxtset2.Name = "Atxtset2"
        Me.Atxtset2.Size = New System.Drawing.Size(215, 22)
        Me.Atxtset2.TabIndex = 595
        Me.Atxtset2.TabNm = "MstItm"
        Me.Atxtset2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset1
        '
        Me.Atxtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset1.CheckValue = False
        Me.Atxtset1.DbQuery = Nothing
        Me.Atxtset1.Location = New System.Drawing.Point(543, 583)
        Me.Atxtset1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Atxtset1.Name = "Atxtset1"
        Me.Atxtset1.Size = New System.Drawing.Size(288, 22)
        Me.Atxtset1.TabIndex = 593
        Me.Atxtset1.TabNm = "MstItm"
        Me.Atxtset1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo2
        '
        Me.AtxtsetPNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo2.CheckValue = False
        Me.AtxtsetPNo2.DbQuery = Nothing
        Me.AtxtsetPNo2.Location = New System.Drawing.Point(311, 622)
        Me.AtxtsetPNo2.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.AtxtsetPNo2.Name = "AtxtsetPNo2"
        Me.AtxtsetPNo2.Size = New System.Drawing.Size(167, 23)
        Me.AtxtsetPNo2.TabIndex = 596
        Me.AtxtsetPNo2.TabNm = "MstItm"
        Me.AtxtsetPNo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset
        '
        Me.Atxtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtset.CheckValue = False
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(435, 383)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(5)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(276, 23)
        Me.Atxtset.TabIndex = 591
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo1
        '
        Me.AtxtsetPNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo1.CheckValue = False
        Me.AtxtsetPNo1.DbQuery = Nothing
        Me.AtxtsetPNo1.Location = New System.Drawing.Point(364, 583)
        Me.AtxtsetPNo1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.AtxtsetPNo1.Name = "AtxtsetPNo1"
        Me.AtxtsetPNo1.Size = New System.Drawing.Size(165, 23)
        Me.AtxtsetPNo1.TabIndex = 594
        Me.AtxtsetPNo1.TabNm = "MstItm"
        Me.AtxtsetPNo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo
        '
        Me.AtxtsetPNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetPNo.CheckValue = False
        Me.AtxtsetPNo.DbQuery = Nothing
        Me.AtxtsetPNo.Location = New System.Drawing.Point(431, 356)
        Me.AtxtsetPNo.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.AtxtsetPNo.Name = "AtxtsetPNo"
        Me.AtxtsetPNo.Size = New System.Drawing.Size(149, 28)
        Me.AtxtsetPNo.TabIndex = 592
        Me.AtxtsetPNo.TabNm = "MstItm"
        Me.AtxtsetPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm115_EquipmentMaster_Calculation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 482)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm115_EquipmentMaster_Calculation"
        Me.Text = "Frm115_EquipmentMaster_Calculation"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSFCAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.TC1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
