Namespace Inventory
Partial Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm110_ManufacturingMachine))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.chkdelete = New System.Windows.Forms.CheckBox()
        Me.txtmachineno = New System.Windows.Forms.TextBox()
        Me.lblmachineno = New System.Windows.Forms.Label()
        Me.dgvitem = New System.Windows.Forms.DataGridView()
        Me.lblmsg = New System.Windows.Forms.Label()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtset = New System.Windows.Forms.TextBox()
        Me.Atxtset = New Inventory.gridtxt1()
        Me.AtxtsetPNo = New Inventory.gridtxt1()
        Me.lbltotalqty = New System.Windows.Forms.Label()
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Atxtset1 = New Inventory.gridtxt1()
        Me.AtxtsetPNo1 = New Inventory.gridtxt1()
        Me.txtset1 = New System.Windows.Forms.TextBox()
        Me.lbltotqty = New System.Windows.Forms.Label()
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.AtxtsetPNo2 = New Inventory.gridtxt1()
        Me.Atxtset2 = New Inventory.gridtxt1()
        Me.txtset2 = New System.Windows.Forms.TextBox()
        Me.lbltqty = New System.Windows.Forms.Label()
        Me.MSF2 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rbpartname = New System.Windows.Forms.RadioButton()
        Me.rbpartno = New System.Windows.Forms.RadioButton()
        Me.txtspec5 = New System.Windows.Forms.TextBox()
        Me.txtspec4 = New System.Windows.Forms.TextBox()
        Me.txtspec3 = New System.Windows.Forms.TextBox()
        Me.txtspec2 = New System.Windows.Forms.TextBox()
        Me.txtspec1 = New System.Windows.Forms.TextBox()
        Me.lblspecification = New System.Windows.Forms.Label()
        Me.txtsaledesc = New System.Windows.Forms.TextBox()
        Me.lblsaledesc = New System.Windows.Forms.Label()
        Me.txtsize = New System.Windows.Forms.TextBox()
        Me.lblsize = New System.Windows.Forms.Label()
        Me.txtweight = New System.Windows.Forms.TextBox()
        Me.lblweight = New System.Windows.Forms.Label()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.lblname = New System.Windows.Forms.Label()
        Me.txtcdmachine = New System.Windows.Forms.TextBox()
        Me.lblcdmachine = New System.Windows.Forms.Label()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.chkdelete)
        Me.Panel1.Controls.Add(Me.txtmachineno)
        Me.Panel1.Controls.Add(Me.lblmachineno)
        Me.Panel1.Controls.Add(Me.dgvitem)
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.TC1)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.txtspec5)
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
        Me.Panel1.Controls.Add(Me.txtcdmachine)
        Me.Panel1.Controls.Add(Me.lblcdmachine)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(4, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(650, 448)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnexit1)
        Me.Panel2.Controls.Add(Me.btndelete1)
        Me.Panel2.Controls.Add(Me.btnsave1)
        Me.Panel2.Controls.Add(Me.btnnew1)
        Me.Panel2.Location = New System.Drawing.Point(6, 404)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(343, 38)
        Me.Panel2.TabIndex = 1002
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.Location = New System.Drawing.Point(253, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 7
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndelete1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndelete1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.Location = New System.Drawing.Point(172, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 6
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.Location = New System.Drawing.Point(91, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 5
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnnew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 4
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'chkdelete
        '
        Me.chkdelete.ForeColor = System.Drawing.Color.DarkRed
        Me.chkdelete.Location = New System.Drawing.Point(432, 210)
        Me.chkdelete.Name = "chkdelete"
        Me.chkdelete.Size = New System.Drawing.Size(80, 21)
        Me.chkdelete.TabIndex = 569
        Me.chkdelete.Text = "DELETE"
        Me.chkdelete.UseVisualStyleBackColor = True
        '
        'txtmachineno
        '
        Me.txtmachineno.BackColor = System.Drawing.SystemColors.Window
        Me.txtmachineno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmachineno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmachineno.Location = New System.Drawing.Point(133, 26)
        Me.txtmachineno.MaxLength = 12
        Me.txtmachineno.Name = "txtmachineno"
        Me.txtmachineno.Size = New System.Drawing.Size(123, 22)
        Me.txtmachineno.TabIndex = 0
        '
        'lblmachineno
        '
        Me.lblmachineno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmachineno.ForeColor = System.Drawing.Color.Navy
        Me.lblmachineno.Location = New System.Drawing.Point(2, 29)
        Me.lblmachineno.Name = "lblmachineno"
        Me.lblmachineno.Size = New System.Drawing.Size(130, 21)
        Me.lblmachineno.TabIndex = 568
        Me.lblmachineno.Text = "Machine No"
        '
        'dgvitem
        '
        Me.dgvitem.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvitem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvitem.Location = New System.Drawing.Point(400, 3)
        Me.dgvitem.MultiSelect = False
        Me.dgvitem.Name = "dgvitem"
        Me.dgvitem.ReadOnly = True
        Me.dgvitem.RowHeadersVisible = False
        Me.dgvitem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvitem.Size = New System.Drawing.Size(243, 174)
        Me.dgvitem.TabIndex = 566
        '
        'lblmsg
        '
        Me.lblmsg.ForeColor = System.Drawing.Color.Navy
        Me.lblmsg.Location = New System.Drawing.Point(351, 406)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(293, 21)
        Me.lblmsg.TabIndex = 565
        Me.lblmsg.Text = "Message"
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TabPage1)
        Me.TC1.Controls.Add(Me.TabPage2)
        Me.TC1.Controls.Add(Me.TabPage3)
        Me.TC1.Location = New System.Drawing.Point(6, 236)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(637, 166)
        Me.TC1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.txtset)
        Me.TabPage1.Controls.Add(Me.Atxtset)
        Me.TabPage1.Controls.Add(Me.AtxtsetPNo)
        Me.TabPage1.Controls.Add(Me.lbltotalqty)
        Me.TabPage1.Controls.Add(Me.MSF)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(629, 137)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "          Packing List Item (Group)          "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(435, 64)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 22)
        Me.txtset.TabIndex = 4
        '
        'Atxtset
        '
        Me.Atxtset.DbQuery = Nothing
        Me.Atxtset.Location = New System.Drawing.Point(190, 64)
        Me.Atxtset.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset.Name = "Atxtset"
        Me.Atxtset.Size = New System.Drawing.Size(214, 22)
        Me.Atxtset.TabIndex = 3
        Me.Atxtset.TabNm = "MstItm"
        Me.Atxtset.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo
        '
        Me.AtxtsetPNo.DbQuery = Nothing
        Me.AtxtsetPNo.Location = New System.Drawing.Point(79, 64)
        Me.AtxtsetPNo.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetPNo.Name = "AtxtsetPNo"
        Me.AtxtsetPNo.Size = New System.Drawing.Size(103, 22)
        Me.AtxtsetPNo.TabIndex = 2
        Me.AtxtsetPNo.TabNm = "MstItm"
        Me.AtxtsetPNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbltotalqty
        '
        Me.lbltotalqty.AutoSize = True
        Me.lbltotalqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotalqty.Location = New System.Drawing.Point(540, 116)
        Me.lbltotalqty.Name = "lbltotalqty"
        Me.lbltotalqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotalqty.TabIndex = 1
        Me.lbltotalqty.Text = "0"
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(2, 0)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(623, 115)
        Me.MSF.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.Atxtset1)
        Me.TabPage2.Controls.Add(Me.AtxtsetPNo1)
        Me.TabPage2.Controls.Add(Me.txtset1)
        Me.TabPage2.Controls.Add(Me.lbltotqty)
        Me.TabPage2.Controls.Add(Me.MSF1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(629, 137)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "               Equipment Item               "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Atxtset1
        '
        Me.Atxtset1.DbQuery = Nothing
        Me.Atxtset1.Location = New System.Drawing.Point(195, 68)
        Me.Atxtset1.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset1.Name = "Atxtset1"
        Me.Atxtset1.Size = New System.Drawing.Size(181, 22)
        Me.Atxtset1.TabIndex = 3
        Me.Atxtset1.TabNm = "MstItm"
        Me.Atxtset1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'AtxtsetPNo1
        '
        Me.AtxtsetPNo1.DbQuery = Nothing
        Me.AtxtsetPNo1.Location = New System.Drawing.Point(46, 68)
        Me.AtxtsetPNo1.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetPNo1.Name = "AtxtsetPNo1"
        Me.AtxtsetPNo1.Size = New System.Drawing.Size(96, 22)
        Me.AtxtsetPNo1.TabIndex = 2
        Me.AtxtsetPNo1.TabNm = "MstItm"
        Me.AtxtsetPNo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtset1
        '
        Me.txtset1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset1.Location = New System.Drawing.Point(437, 68)
        Me.txtset1.Name = "txtset1"
        Me.txtset1.Size = New System.Drawing.Size(100, 22)
        Me.txtset1.TabIndex = 4
        '
        'lbltotqty
        '
        Me.lbltotqty.AutoSize = True
        Me.lbltotqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltotqty.Location = New System.Drawing.Point(539, 116)
        Me.lbltotqty.Name = "lbltotqty"
        Me.lbltotqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltotqty.TabIndex = 1
        Me.lbltotqty.Text = "0"
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(1, 0)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(624, 115)
        Me.MSF1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.AtxtsetPNo2)
        Me.TabPage3.Controls.Add(Me.Atxtset2)
        Me.TabPage3.Controls.Add(Me.txtset2)
        Me.TabPage3.Controls.Add(Me.lbltqty)
        Me.TabPage3.Controls.Add(Me.MSF2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(629, 137)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "               Other Consumable               "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'AtxtsetPNo2
        '
        Me.AtxtsetPNo2.DbQuery = Nothing
        Me.AtxtsetPNo2.Location = New System.Drawing.Point(60, 59)
        Me.AtxtsetPNo2.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetPNo2.Name = "AtxtsetPNo2"
        Me.AtxtsetPNo2.Size = New System.Drawing.Size(129, 22)
        Me.AtxtsetPNo2.TabIndex = 2
        Me.AtxtsetPNo2.TabNm = "MstItm"
        Me.AtxtsetPNo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetPNo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtset2
        '
        Me.Atxtset2.DbQuery = Nothing
        Me.Atxtset2.Location = New System.Drawing.Point(226, 59)
        Me.Atxtset2.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtset2.Name = "Atxtset2"
        Me.Atxtset2.Size = New System.Drawing.Size(201, 22)
        Me.Atxtset2.TabIndex = 3
        Me.Atxtset2.TabNm = "MstItm"
        Me.Atxtset2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtset2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtset2
        '
        Me.txtset2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset2.Location = New System.Drawing.Point(461, 59)
        Me.txtset2.Name = "txtset2"
        Me.txtset2.Size = New System.Drawing.Size(100, 22)
        Me.txtset2.TabIndex = 4
        '
        'lbltqty
        '
        Me.lbltqty.AutoSize = True
        Me.lbltqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltqty.Location = New System.Drawing.Point(537, 117)
        Me.lbltqty.Name = "lbltqty"
        Me.lbltqty.Size = New System.Drawing.Size(19, 20)
        Me.lbltqty.TabIndex = 1
        Me.lbltqty.Text = "0"
        '
        'MSF2
        '
        Me.MSF2.Location = New System.Drawing.Point(0, -1)
        Me.MSF2.Name = "MSF2"
        Me.MSF2.OcxState = CType(resources.GetObject("MSF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF2.Size = New System.Drawing.Size(624, 115)
        Me.MSF2.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbpartname)
        Me.Panel6.Controls.Add(Me.rbpartno)
        Me.Panel6.Location = New System.Drawing.Point(549, 191)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(94, 43)
        Me.Panel6.TabIndex = 562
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
        'txtspec5
        '
        Me.txtspec5.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec5.Location = New System.Drawing.Point(133, 212)
        Me.txtspec5.MaxLength = 50
        Me.txtspec5.Name = "txtspec5"
        Me.txtspec5.Size = New System.Drawing.Size(264, 22)
        Me.txtspec5.TabIndex = 9
        '
        'txtspec4
        '
        Me.txtspec4.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec4.Location = New System.Drawing.Point(133, 189)
        Me.txtspec4.MaxLength = 50
        Me.txtspec4.Name = "txtspec4"
        Me.txtspec4.Size = New System.Drawing.Size(264, 22)
        Me.txtspec4.TabIndex = 8
        '
        'txtspec3
        '
        Me.txtspec3.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec3.Location = New System.Drawing.Point(133, 166)
        Me.txtspec3.MaxLength = 50
        Me.txtspec3.Name = "txtspec3"
        Me.txtspec3.Size = New System.Drawing.Size(264, 22)
        Me.txtspec3.TabIndex = 7
        '
        'txtspec2
        '
        Me.txtspec2.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec2.Location = New System.Drawing.Point(133, 143)
        Me.txtspec2.MaxLength = 50
        Me.txtspec2.Name = "txtspec2"
        Me.txtspec2.Size = New System.Drawing.Size(264, 22)
        Me.txtspec2.TabIndex = 6
        '
        'txtspec1
        '
        Me.txtspec1.BackColor = System.Drawing.SystemColors.Window
        Me.txtspec1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspec1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtspec1.Location = New System.Drawing.Point(133, 120)
        Me.txtspec1.MaxLength = 50
        Me.txtspec1.Name = "txtspec1"
        Me.txtspec1.Size = New System.Drawing.Size(264, 22)
        Me.txtspec1.TabIndex = 5
        '
        'lblspecification
        '
        Me.lblspecification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblspecification.ForeColor = System.Drawing.Color.Navy
        Me.lblspecification.Location = New System.Drawing.Point(2, 123)
        Me.lblspecification.Name = "lblspecification"
        Me.lblspecification.Size = New System.Drawing.Size(130, 21)
        Me.lblspecification.TabIndex = 556
        Me.lblspecification.Text = "Specification"
        '
        'txtsaledesc
        '
        Me.txtsaledesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtsaledesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsaledesc.Location = New System.Drawing.Point(133, 72)
        Me.txtsaledesc.MaxLength = 100
        Me.txtsaledesc.Multiline = True
        Me.txtsaledesc.Name = "txtsaledesc"
        Me.txtsaledesc.Size = New System.Drawing.Size(264, 24)
        Me.txtsaledesc.TabIndex = 2
        '
        'lblsaledesc
        '
        Me.lblsaledesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsaledesc.ForeColor = System.Drawing.Color.Navy
        Me.lblsaledesc.Location = New System.Drawing.Point(2, 75)
        Me.lblsaledesc.Name = "lblsaledesc"
        Me.lblsaledesc.Size = New System.Drawing.Size(130, 21)
        Me.lblsaledesc.TabIndex = 554
        Me.lblsaledesc.Text = "Sale Desc."
        '
        'txtsize
        '
        Me.txtsize.BackColor = System.Drawing.SystemColors.Window
        Me.txtsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsize.Location = New System.Drawing.Point(295, 97)
        Me.txtsize.MaxLength = 20
        Me.txtsize.Name = "txtsize"
        Me.txtsize.Size = New System.Drawing.Size(102, 22)
        Me.txtsize.TabIndex = 4
        '
        'lblsize
        '
        Me.lblsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsize.ForeColor = System.Drawing.Color.Navy
        Me.lblsize.Location = New System.Drawing.Point(237, 98)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(55, 21)
        Me.lblsize.TabIndex = 552
        Me.lblsize.Text = "Size"
        '
        'txtweight
        '
        Me.txtweight.BackColor = System.Drawing.SystemColors.Window
        Me.txtweight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtweight.Location = New System.Drawing.Point(133, 97)
        Me.txtweight.MaxLength = 8
        Me.txtweight.Name = "txtweight"
        Me.txtweight.Size = New System.Drawing.Size(100, 22)
        Me.txtweight.TabIndex = 3
        '
        'lblweight
        '
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.Color.Navy
        Me.lblweight.Location = New System.Drawing.Point(2, 100)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(130, 21)
        Me.lblweight.TabIndex = 550
        Me.lblweight.Text = "Weight"
        '
        'txtname
        '
        Me.txtname.BackColor = System.Drawing.SystemColors.Window
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtname.Location = New System.Drawing.Point(133, 49)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(264, 22)
        Me.txtname.TabIndex = 1
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.ForeColor = System.Drawing.Color.Navy
        Me.lblname.Location = New System.Drawing.Point(2, 52)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(130, 21)
        Me.lblname.TabIndex = 548
        Me.lblname.Text = "Machine Name "
        '
        'txtcdmachine
        '
        Me.txtcdmachine.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcdmachine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcdmachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdmachine.Location = New System.Drawing.Point(133, 3)
        Me.txtcdmachine.Name = "txtcdmachine"
        Me.txtcdmachine.Size = New System.Drawing.Size(123, 22)
        Me.txtcdmachine.TabIndex = 547
        '
        'lblcdmachine
        '
        Me.lblcdmachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdmachine.ForeColor = System.Drawing.Color.Navy
        Me.lblcdmachine.Location = New System.Drawing.Point(2, 6)
        Me.lblcdmachine.Name = "lblcdmachine"
        Me.lblcdmachine.Size = New System.Drawing.Size(130, 21)
        Me.lblcdmachine.TabIndex = 546
        Me.lblcdmachine.Text = "Code "
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(5, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(647, 28)
        Me.lbltitle.TabIndex = 77
        Me.lbltitle.Text = "Manufacturing Machine"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(513, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 78
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(18, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 503
        Me.LblRight.Text = "Rights"
        '
        'Frm110_ManufacturingMachine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 484)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm110_ManufacturingMachine"
        Me.Text = "Frm110_ManufacturingMachine"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TC1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.MSF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
