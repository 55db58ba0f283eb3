Namespace Inventory
Partial Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbname = New System.Windows.Forms.Label
        Me.txtlegnme = New System.Windows.Forms.TextBox
        Me.txtaliase = New System.Windows.Forms.TextBox
        Me.lbalias = New System.Windows.Forms.Label
        Me.lbaccttype = New System.Windows.Forms.Label
        Me.lblgroup = New System.Windows.Forms.Label
        Me.lbsubgroup = New System.Windows.Forms.Label
        Me.comboacctype = New System.Windows.Forms.ComboBox
        Me.tbc = New System.Windows.Forms.TabControl
        Me.tbpaddreg = New System.Windows.Forms.TabPage
        Me.mktstaxdate = New System.Windows.Forms.MaskedTextBox
        Me.mktcstdate = New System.Windows.Forms.MaskedTextBox
        Me.mktgstdate = New System.Windows.Forms.MaskedTextBox
        Me.chkstax = New System.Windows.Forms.CheckBox
        Me.chkcst = New System.Windows.Forms.CheckBox
        Me.chkgst = New System.Windows.Forms.CheckBox
        Me.txtother = New System.Windows.Forms.TextBox
        Me.lbother = New System.Windows.Forms.Label
        Me.txtpanno = New System.Windows.Forms.TextBox
        Me.lbpanno = New System.Windows.Forms.Label
        Me.txtstax = New System.Windows.Forms.TextBox
        Me.txtcst = New System.Windows.Forms.TextBox
        Me.txtgst = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.lbemail = New System.Windows.Forms.Label
        Me.txtmobile = New System.Windows.Forms.TextBox
        Me.lbmobile = New System.Windows.Forms.Label
        Me.txtphone = New System.Windows.Forms.TextBox
        Me.lbphone = New System.Windows.Forms.Label
        Me.txtcity = New System.Windows.Forms.TextBox
        Me.lbcity = New System.Windows.Forms.Label
        Me.txtstate = New System.Windows.Forms.TextBox
        Me.lbstate = New System.Windows.Forms.Label
        Me.txtdistrict = New System.Windows.Forms.TextBox
        Me.lbdistrict = New System.Windows.Forms.Label
        Me.txtaddress2 = New System.Windows.Forms.TextBox
        Me.txtaddress1 = New System.Windows.Forms.TextBox
        Me.lbaddress = New System.Windows.Forms.Label
        Me.tbpaccper = New System.Windows.Forms.TabPage
        Me.txtaccno = New System.Windows.Forms.TextBox
        Me.lblaccno = New System.Windows.Forms.Label
        Me.combocrdr = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.combogrprate = New System.Windows.Forms.ComboBox
        Me.txtdueper = New System.Windows.Forms.TextBox
        Me.lbdueper = New System.Windows.Forms.Label
        Me.lbgrprate = New System.Windows.Forms.Label
        Me.combosalestatus = New System.Windows.Forms.ComboBox
        Me.combosaletype = New System.Windows.Forms.ComboBox
        Me.chbbill = New System.Windows.Forms.CheckBox
        Me.txtbal = New System.Windows.Forms.TextBox
        Me.txtbankdet = New System.Windows.Forms.TextBox
        Me.lbbankdet = New System.Windows.Forms.Label
        Me.txtrefname = New System.Windows.Forms.TextBox
        Me.lbrefname = New System.Windows.Forms.Label
        Me.txtauthname = New System.Windows.Forms.TextBox
        Me.lbauthname = New System.Windows.Forms.Label
        Me.txtsalesman = New System.Windows.Forms.TextBox
        Me.lbsalesman = New System.Windows.Forms.Label
        Me.txtbroker = New System.Windows.Forms.TextBox
        Me.lbbroker = New System.Windows.Forms.Label
        Me.txtarea = New System.Windows.Forms.TextBox
        Me.lbarea = New System.Windows.Forms.Label
        Me.lbsaletype = New System.Windows.Forms.Label
        Me.txtduedays = New System.Windows.Forms.TextBox
        Me.lbduedays = New System.Windows.Forms.Label
        Me.lbsalestatus = New System.Windows.Forms.Label
        Me.lblopenbal = New System.Windows.Forms.Label
        Me.tbpotherdetail = New System.Windows.Forms.TabPage
        Me.chkapprove = New System.Windows.Forms.CheckBox
        Me.txtExpPercentage = New System.Windows.Forms.TextBox
        Me.lblExpPercentage = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtnewAcccode = New System.Windows.Forms.TextBox
        Me.txtoldAcccode = New System.Windows.Forms.TextBox
        Me.lblnewAccname = New System.Windows.Forms.Label
        Me.lblnewAccno = New System.Windows.Forms.Label
        Me.lbloldAccname = New System.Windows.Forms.Label
        Me.lbloldaccno = New System.Windows.Forms.Label
        Me.txtnewitemno = New System.Windows.Forms.TextBox
        Me.txtnewitemname = New System.Windows.Forms.TextBox
        Me.btnsaveitem = New System.Windows.Forms.Button
        Me.btnclose = New System.Windows.Forms.Button
        Me.chkDeactive = New System.Windows.Forms.CheckBox
        Me.txtpurlimit = New System.Windows.Forms.TextBox
        Me.lblpurlimit = New System.Windows.Forms.Label
        Me.txtsalelimit = New System.Windows.Forms.TextBox
        Me.lblsalelimit = New System.Windows.Forms.Label
        Me.txtcreditlimit = New System.Windows.Forms.TextBox
        Me.lbllimit = New System.Windows.Forms.Label
        Me.txtother5 = New System.Windows.Forms.TextBox
        Me.lbother5 = New System.Windows.Forms.Label
        Me.txtother4 = New System.Windows.Forms.TextBox
        Me.lbother4 = New System.Windows.Forms.Label
        Me.txtother3 = New System.Windows.Forms.TextBox
        Me.lbother3 = New System.Windows.Forms.Label
        Me.txtother2 = New System.Windows.Forms.TextBox
        Me.lbother2 = New System.Windows.Forms.Label
        Me.txtother1 = New System.Windows.Forms.TextBox
        Me.lbother1 = New System.Windows.Forms.Label
        Me.lboxledger = New System.Windows.Forms.ListBox
        Me.txtledgercode = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ChkAllType = New System.Windows.Forms.CheckBox
        Me.ChkSMS = New System.Windows.Forms.CheckBox
        Me.cmbtype = New System.Windows.Forms.ComboBox
        Me.lbltype = New System.Windows.Forms.Label
        Me.cmbAPA = New System.Windows.Forms.ComboBox
        Me.BtnTranAcc = New System.Windows.Forms.Button
        Me.lblcode = New System.Windows.Forms.Label
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lbllastbal = New System.Windows.Forms.Label
        Me.lblclos = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Gridtxt12 = New Inventory.gridtxt1
        Me.Gridtxt13 = New Inventory.gridtxt1
        Me.GridtxtOldAccno = New Inventory.gridtxt1
        Me.GridtxtoldAccname = New Inventory.gridtxt1
        Me.GridtxtnewAccno = New Inventory.gridtxt1
        Me.GridtxtnewAccname = New Inventory.gridtxt1
        Me.tbc.SuspendLayout()
        Me.tbpaddreg.SuspendLayout()
        Me.tbpaccper.SuspendLayout()
        Me.tbpotherdetail.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbname
        '
        Me.lbname.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbname.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbname.Location = New System.Drawing.Point(2, 28)
        Me.lbname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbname.Name = "lbname"
        Me.lbname.Size = New System.Drawing.Size(95, 21)
        Me.lbname.TabIndex = 2
        Me.lbname.Text = "Name"
        Me.lbname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtlegnme
        '
        Me.txtlegnme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlegnme.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtlegnme.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlegnme.Location = New System.Drawing.Point(98, 26)
        Me.txtlegnme.Margin = New System.Windows.Forms.Padding(4)
        Me.txtlegnme.MaxLength = 40
        Me.txtlegnme.Name = "txtlegnme"
        Me.txtlegnme.Size = New System.Drawing.Size(237, 22)
        Me.txtlegnme.TabIndex = 1
        '
        'txtaliase
        '
        Me.txtaliase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaliase.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtaliase.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaliase.Location = New System.Drawing.Point(98, 49)
        Me.txtaliase.Margin = New System.Windows.Forms.Padding(4)
        Me.txtaliase.MaxLength = 50
        Me.txtaliase.Name = "txtaliase"
        Me.txtaliase.Size = New System.Drawing.Size(237, 22)
        Me.txtaliase.TabIndex = 2
        '
        'lbalias
        '
        Me.lbalias.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbalias.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbalias.Location = New System.Drawing.Point(2, 51)
        Me.lbalias.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbalias.Name = "lbalias"
        Me.lbalias.Size = New System.Drawing.Size(95, 21)
        Me.lbalias.TabIndex = 4
        Me.lbalias.Text = "Alias"
        Me.lbalias.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbaccttype
        '
        Me.lbaccttype.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaccttype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaccttype.Location = New System.Drawing.Point(2, 74)
        Me.lbaccttype.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbaccttype.Name = "lbaccttype"
        Me.lbaccttype.Size = New System.Drawing.Size(95, 21)
        Me.lbaccttype.TabIndex = 6
        Me.lbaccttype.Text = "Acct. Type"
        Me.lbaccttype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblgroup
        '
        Me.lblgroup.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblgroup.Location = New System.Drawing.Point(2, 98)
        Me.lblgroup.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblgroup.Name = "lblgroup"
        Me.lblgroup.Size = New System.Drawing.Size(95, 21)
        Me.lblgroup.TabIndex = 8
        Me.lblgroup.Text = "Group"
        Me.lblgroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbsubgroup
        '
        Me.lbsubgroup.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsubgroup.ForeColor = System.Drawing.Color.Blue
        Me.lbsubgroup.Location = New System.Drawing.Point(2, 123)
        Me.lbsubgroup.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbsubgroup.Name = "lbsubgroup"
        Me.lbsubgroup.Size = New System.Drawing.Size(95, 21)
        Me.lbsubgroup.TabIndex = 10
        Me.lbsubgroup.Text = "Sub-Group"
        Me.lbsubgroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboacctype
        '
        Me.comboacctype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboacctype.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboacctype.Items.AddRange(New Object() {"AS PER GROUP", "CASH BOOK", "BANK BOOK", "SUNDRY CREDITORS", "SUNDRY DEBITORS", "BROKER", "SALESMAN", "PURCHASE BOOK", "SALES BOOK", "J.V. BOOK", "PROPRIETOR", "PARTNER"})
        Me.comboacctype.Location = New System.Drawing.Point(98, 72)
        Me.comboacctype.Name = "comboacctype"
        Me.comboacctype.Size = New System.Drawing.Size(237, 23)
        Me.comboacctype.TabIndex = 3
        '
        'tbc
        '
        Me.tbc.Controls.Add(Me.tbpaddreg)
        Me.tbc.Controls.Add(Me.tbpaccper)
        Me.tbc.Controls.Add(Me.tbpotherdetail)
        Me.tbc.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbc.Location = New System.Drawing.Point(3, 210)
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(665, 201)
        Me.tbc.TabIndex = 6
        '
        'tbpaddreg
        '
        Me.tbpaddreg.BackColor = System.Drawing.Color.Transparent
        Me.tbpaddreg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbpaddreg.Controls.Add(Me.mktstaxdate)
        Me.tbpaddreg.Controls.Add(Me.mktcstdate)
        Me.tbpaddreg.Controls.Add(Me.mktgstdate)
        Me.tbpaddreg.Controls.Add(Me.chkstax)
        Me.tbpaddreg.Controls.Add(Me.chkcst)
        Me.tbpaddreg.Controls.Add(Me.chkgst)
        Me.tbpaddreg.Controls.Add(Me.txtother)
        Me.tbpaddreg.Controls.Add(Me.lbother)
        Me.tbpaddreg.Controls.Add(Me.txtpanno)
        Me.tbpaddreg.Controls.Add(Me.lbpanno)
        Me.tbpaddreg.Controls.Add(Me.txtstax)
        Me.tbpaddreg.Controls.Add(Me.txtcst)
        Me.tbpaddreg.Controls.Add(Me.txtgst)
        Me.tbpaddreg.Controls.Add(Me.Label5)
        Me.tbpaddreg.Controls.Add(Me.Label3)
        Me.tbpaddreg.Controls.Add(Me.txtemail)
        Me.tbpaddreg.Controls.Add(Me.lbemail)
        Me.tbpaddreg.Controls.Add(Me.txtmobile)
        Me.tbpaddreg.Controls.Add(Me.lbmobile)
        Me.tbpaddreg.Controls.Add(Me.txtphone)
        Me.tbpaddreg.Controls.Add(Me.lbphone)
        Me.tbpaddreg.Controls.Add(Me.txtcity)
        Me.tbpaddreg.Controls.Add(Me.lbcity)
        Me.tbpaddreg.Controls.Add(Me.txtstate)
        Me.tbpaddreg.Controls.Add(Me.lbstate)
        Me.tbpaddreg.Controls.Add(Me.txtdistrict)
        Me.tbpaddreg.Controls.Add(Me.lbdistrict)
        Me.tbpaddreg.Controls.Add(Me.txtaddress2)
        Me.tbpaddreg.Controls.Add(Me.txtaddress1)
        Me.tbpaddreg.Controls.Add(Me.lbaddress)
        Me.tbpaddreg.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbpaddreg.Location = New System.Drawing.Point(4, 25)
        Me.tbpaddreg.Name = "tbpaddreg"
        Me.tbpaddreg.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpaddreg.Size = New System.Drawing.Size(657, 172)
        Me.tbpaddreg.TabIndex = 0
        Me.tbpaddreg.Text = "      Address/Registration      "
        Me.tbpaddreg.UseVisualStyleBackColor = True
        '
        'mktstaxdate
        '
        Me.mktstaxdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktstaxdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktstaxdate.Location = New System.Drawing.Point(552, 69)
        Me.mktstaxdate.Mask = "00/00/0000"
        Me.mktstaxdate.Name = "mktstaxdate"
        Me.mktstaxdate.Size = New System.Drawing.Size(85, 22)
        Me.mktstaxdate.TabIndex = 23
        Me.mktstaxdate.ValidatingType = GetType(Date)
        '
        'mktcstdate
        '
        Me.mktcstdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktcstdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktcstdate.Location = New System.Drawing.Point(552, 46)
        Me.mktcstdate.Mask = "00/00/0000"
        Me.mktcstdate.Name = "mktcstdate"
        Me.mktcstdate.Size = New System.Drawing.Size(85, 22)
        Me.mktcstdate.TabIndex = 20
        Me.mktcstdate.ValidatingType = GetType(Date)
        '
        'mktgstdate
        '
        Me.mktgstdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktgstdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktgstdate.Location = New System.Drawing.Point(552, 23)
        Me.mktgstdate.Mask = "00/00/0000"
        Me.mktgstdate.Name = "mktgstdate"
        Me.mktgstdate.Size = New System.Drawing.Size(85, 22)
        Me.mktgstdate.TabIndex = 17
        Me.mktgstdate.ValidatingType = GetType(Date)
        '
        'chkstax
        '
        Me.chkstax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkstax.Location = New System.Drawing.Point(335, 71)
        Me.chkstax.Name = "chkstax"
        Me.chkstax.Size = New System.Drawing.Size(67, 21)
        Me.chkstax.TabIndex = 21
        Me.chkstax.Text = "S TAX "
        Me.chkstax.UseVisualStyleBackColor = True
        '
        'chkcst
        '
        Me.chkcst.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcst.Location = New System.Drawing.Point(335, 48)
        Me.chkcst.Name = "chkcst"
        Me.chkcst.Size = New System.Drawing.Size(56, 21)
        Me.chkcst.TabIndex = 18
        Me.chkcst.Text = "CST "
        Me.chkcst.UseVisualStyleBackColor = True
        '
        'chkgst
        '
        Me.chkgst.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkgst.Location = New System.Drawing.Point(335, 25)
        Me.chkgst.Name = "chkgst"
        Me.chkgst.Size = New System.Drawing.Size(67, 21)
        Me.chkgst.TabIndex = 15
        Me.chkgst.Text = "TIN"
        Me.chkgst.UseVisualStyleBackColor = True
        '
        'txtother
        '
        Me.txtother.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother.Location = New System.Drawing.Point(403, 115)
        Me.txtother.Margin = New System.Windows.Forms.Padding(4)
        Me.txtother.MaxLength = 50
        Me.txtother.Name = "txtother"
        Me.txtother.Size = New System.Drawing.Size(149, 22)
        Me.txtother.TabIndex = 25
        '
        'lbother
        '
        Me.lbother.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbother.Location = New System.Drawing.Point(353, 117)
        Me.lbother.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbother.Name = "lbother"
        Me.lbother.Size = New System.Drawing.Size(49, 21)
        Me.lbother.TabIndex = 39
        Me.lbother.Text = "Other "
        Me.lbother.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtpanno
        '
        Me.txtpanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpanno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpanno.Location = New System.Drawing.Point(403, 92)
        Me.txtpanno.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpanno.MaxLength = 10
        Me.txtpanno.Name = "txtpanno"
        Me.txtpanno.Size = New System.Drawing.Size(149, 22)
        Me.txtpanno.TabIndex = 24
        '
        'lbpanno
        '
        Me.lbpanno.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbpanno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbpanno.Location = New System.Drawing.Point(339, 95)
        Me.lbpanno.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbpanno.Name = "lbpanno"
        Me.lbpanno.Size = New System.Drawing.Size(63, 21)
        Me.lbpanno.TabIndex = 37
        Me.lbpanno.Text = "PAN No "
        Me.lbpanno.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtstax
        '
        Me.txtstax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstax.Enabled = False
        Me.txtstax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstax.Location = New System.Drawing.Point(403, 69)
        Me.txtstax.Margin = New System.Windows.Forms.Padding(4)
        Me.txtstax.MaxLength = 50
        Me.txtstax.Name = "txtstax"
        Me.txtstax.Size = New System.Drawing.Size(148, 22)
        Me.txtstax.TabIndex = 22
        '
        'txtcst
        '
        Me.txtcst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcst.Enabled = False
        Me.txtcst.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcst.Location = New System.Drawing.Point(403, 46)
        Me.txtcst.Margin = New System.Windows.Forms.Padding(4)
        Me.txtcst.MaxLength = 50
        Me.txtcst.Name = "txtcst"
        Me.txtcst.Size = New System.Drawing.Size(148, 22)
        Me.txtcst.TabIndex = 19
        '
        'txtgst
        '
        Me.txtgst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgst.Enabled = False
        Me.txtgst.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtgst.Location = New System.Drawing.Point(403, 23)
        Me.txtgst.Margin = New System.Windows.Forms.Padding(4)
        Me.txtgst.MaxLength = 50
        Me.txtgst.Name = "txtgst"
        Me.txtgst.Size = New System.Drawing.Size(148, 22)
        Me.txtgst.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(334, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(303, 21)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "_____________Registration Detail"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(317, 21)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "_______________________Address Detail"
        '
        'txtemail
        '
        Me.txtemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtemail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(76, 139)
        Me.txtemail.Margin = New System.Windows.Forms.Padding(4)
        Me.txtemail.MaxLength = 50
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(248, 22)
        Me.txtemail.TabIndex = 14
        '
        'lbemail
        '
        Me.lbemail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemail.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbemail.Location = New System.Drawing.Point(3, 141)
        Me.lbemail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbemail.Name = "lbemail"
        Me.lbemail.Size = New System.Drawing.Size(70, 21)
        Me.lbemail.TabIndex = 24
        Me.lbemail.Text = "E-Mail "
        Me.lbemail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtmobile
        '
        Me.txtmobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmobile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmobile.Location = New System.Drawing.Point(239, 116)
        Me.txtmobile.Margin = New System.Windows.Forms.Padding(4)
        Me.txtmobile.MaxLength = 10
        Me.txtmobile.Name = "txtmobile"
        Me.txtmobile.Size = New System.Drawing.Size(85, 22)
        Me.txtmobile.TabIndex = 13
        '
        'lbmobile
        '
        Me.lbmobile.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmobile.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbmobile.Location = New System.Drawing.Point(171, 116)
        Me.lbmobile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbmobile.Name = "lbmobile"
        Me.lbmobile.Size = New System.Drawing.Size(69, 21)
        Me.lbmobile.TabIndex = 21
        Me.lbmobile.Text = "Mobile"
        Me.lbmobile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtphone
        '
        Me.txtphone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtphone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtphone.Location = New System.Drawing.Point(76, 116)
        Me.txtphone.Margin = New System.Windows.Forms.Padding(4)
        Me.txtphone.MaxLength = 50
        Me.txtphone.Name = "txtphone"
        Me.txtphone.Size = New System.Drawing.Size(93, 22)
        Me.txtphone.TabIndex = 12
        '
        'lbphone
        '
        Me.lbphone.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbphone.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbphone.Location = New System.Drawing.Point(3, 118)
        Me.lbphone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbphone.Name = "lbphone"
        Me.lbphone.Size = New System.Drawing.Size(70, 21)
        Me.lbphone.TabIndex = 20
        Me.lbphone.Text = "Phone "
        Me.lbphone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcity
        '
        Me.txtcity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcity.Location = New System.Drawing.Point(76, 70)
        Me.txtcity.Margin = New System.Windows.Forms.Padding(4)
        Me.txtcity.MaxLength = 50
        Me.txtcity.Name = "txtcity"
        Me.txtcity.Size = New System.Drawing.Size(248, 22)
        Me.txtcity.TabIndex = 9
        '
        'lbcity
        '
        Me.lbcity.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcity.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbcity.Location = New System.Drawing.Point(3, 69)
        Me.lbcity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbcity.Name = "lbcity"
        Me.lbcity.Size = New System.Drawing.Size(70, 21)
        Me.lbcity.TabIndex = 16
        Me.lbcity.Text = "City "
        Me.lbcity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtstate
        '
        Me.txtstate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstate.Location = New System.Drawing.Point(239, 93)
        Me.txtstate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtstate.MaxLength = 50
        Me.txtstate.Name = "txtstate"
        Me.txtstate.Size = New System.Drawing.Size(85, 22)
        Me.txtstate.TabIndex = 11
        '
        'lbstate
        '
        Me.lbstate.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstate.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbstate.Location = New System.Drawing.Point(171, 94)
        Me.lbstate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbstate.Name = "lbstate"
        Me.lbstate.Size = New System.Drawing.Size(69, 21)
        Me.lbstate.TabIndex = 18
        Me.lbstate.Text = "State"
        Me.lbstate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdistrict
        '
        Me.txtdistrict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdistrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdistrict.Location = New System.Drawing.Point(76, 93)
        Me.txtdistrict.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdistrict.MaxLength = 50
        Me.txtdistrict.Name = "txtdistrict"
        Me.txtdistrict.Size = New System.Drawing.Size(93, 22)
        Me.txtdistrict.TabIndex = 10
        '
        'lbdistrict
        '
        Me.lbdistrict.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdistrict.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbdistrict.Location = New System.Drawing.Point(3, 96)
        Me.lbdistrict.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbdistrict.Name = "lbdistrict"
        Me.lbdistrict.Size = New System.Drawing.Size(70, 21)
        Me.lbdistrict.TabIndex = 18
        Me.lbdistrict.Text = "District "
        Me.lbdistrict.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtaddress2
        '
        Me.txtaddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaddress2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaddress2.Location = New System.Drawing.Point(76, 47)
        Me.txtaddress2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtaddress2.MaxLength = 50
        Me.txtaddress2.Name = "txtaddress2"
        Me.txtaddress2.Size = New System.Drawing.Size(248, 22)
        Me.txtaddress2.TabIndex = 8
        '
        'txtaddress1
        '
        Me.txtaddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaddress1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaddress1.Location = New System.Drawing.Point(76, 24)
        Me.txtaddress1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtaddress1.MaxLength = 50
        Me.txtaddress1.Name = "txtaddress1"
        Me.txtaddress1.Size = New System.Drawing.Size(248, 22)
        Me.txtaddress1.TabIndex = 7
        '
        'lbaddress
        '
        Me.lbaddress.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaddress.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaddress.Location = New System.Drawing.Point(3, 27)
        Me.lbaddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbaddress.Name = "lbaddress"
        Me.lbaddress.Size = New System.Drawing.Size(70, 21)
        Me.lbaddress.TabIndex = 12
        Me.lbaddress.Text = "Address "
        Me.lbaddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpaccper
        '
        Me.tbpaccper.BackColor = System.Drawing.Color.Transparent
        Me.tbpaccper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbpaccper.Controls.Add(Me.txtaccno)
        Me.tbpaccper.Controls.Add(Me.lblaccno)
        Me.tbpaccper.Controls.Add(Me.combocrdr)
        Me.tbpaccper.Controls.Add(Me.Label6)
        Me.tbpaccper.Controls.Add(Me.Label7)
        Me.tbpaccper.Controls.Add(Me.combogrprate)
        Me.tbpaccper.Controls.Add(Me.txtdueper)
        Me.tbpaccper.Controls.Add(Me.lbdueper)
        Me.tbpaccper.Controls.Add(Me.lbgrprate)
        Me.tbpaccper.Controls.Add(Me.combosalestatus)
        Me.tbpaccper.Controls.Add(Me.combosaletype)
        Me.tbpaccper.Controls.Add(Me.chbbill)
        Me.tbpaccper.Controls.Add(Me.txtbal)
        Me.tbpaccper.Controls.Add(Me.txtbankdet)
        Me.tbpaccper.Controls.Add(Me.lbbankdet)
        Me.tbpaccper.Controls.Add(Me.txtrefname)
        Me.tbpaccper.Controls.Add(Me.lbrefname)
        Me.tbpaccper.Controls.Add(Me.txtauthname)
        Me.tbpaccper.Controls.Add(Me.lbauthname)
        Me.tbpaccper.Controls.Add(Me.txtsalesman)
        Me.tbpaccper.Controls.Add(Me.lbsalesman)
        Me.tbpaccper.Controls.Add(Me.txtbroker)
        Me.tbpaccper.Controls.Add(Me.lbbroker)
        Me.tbpaccper.Controls.Add(Me.txtarea)
        Me.tbpaccper.Controls.Add(Me.lbarea)
        Me.tbpaccper.Controls.Add(Me.lbsaletype)
        Me.tbpaccper.Controls.Add(Me.txtduedays)
        Me.tbpaccper.Controls.Add(Me.lbduedays)
        Me.tbpaccper.Controls.Add(Me.lbsalestatus)
        Me.tbpaccper.Controls.Add(Me.lblopenbal)
        Me.tbpaccper.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbpaccper.Location = New System.Drawing.Point(4, 25)
        Me.tbpaccper.Name = "tbpaccper"
        Me.tbpaccper.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpaccper.Size = New System.Drawing.Size(657, 172)
        Me.tbpaccper.TabIndex = 1
        Me.tbpaccper.Text = "      Account/Personal      "
        Me.tbpaccper.UseVisualStyleBackColor = True
        '
        'txtaccno
        '
        Me.txtaccno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaccno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaccno.Location = New System.Drawing.Point(405, 160)
        Me.txtaccno.Margin = New System.Windows.Forms.Padding(4)
        Me.txtaccno.MaxLength = 50
        Me.txtaccno.Name = "txtaccno"
        Me.txtaccno.Size = New System.Drawing.Size(218, 22)
        Me.txtaccno.TabIndex = 102
        '
        'lblaccno
        '
        Me.lblaccno.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblaccno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblaccno.Location = New System.Drawing.Point(319, 161)
        Me.lblaccno.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblaccno.Name = "lblaccno"
        Me.lblaccno.Size = New System.Drawing.Size(85, 21)
        Me.lblaccno.TabIndex = 103
        Me.lblaccno.Text = "A/c No"
        Me.lblaccno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'combocrdr
        '
        Me.combocrdr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combocrdr.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combocrdr.FormattingEnabled = True
        Me.combocrdr.Items.AddRange(New Object() {"Dr", "Cr"})
        Me.combocrdr.Location = New System.Drawing.Point(227, 22)
        Me.combocrdr.Name = "combocrdr"
        Me.combocrdr.Size = New System.Drawing.Size(48, 23)
        Me.combocrdr.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(376, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(247, 21)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "____________Personal Detail"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(17, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(278, 21)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "_________________Account Detail"
        '
        'combogrprate
        '
        Me.combogrprate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combogrprate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combogrprate.FormattingEnabled = True
        Me.combogrprate.Items.AddRange(New Object() {"None", "R1", "R2", "R3", "R4", "R5", "R6", "R7", "R8", "R9", "R10", "R11", "R12", "R13", "R14", "R15", "R16", "R17", "R18", "R19", "R20", "R21"})
        Me.combogrprate.Location = New System.Drawing.Point(100, 115)
        Me.combogrprate.Name = "combogrprate"
        Me.combogrprate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.combogrprate.Size = New System.Drawing.Size(176, 23)
        Me.combogrprate.TabIndex = 6
        '
        'txtdueper
        '
        Me.txtdueper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdueper.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdueper.Location = New System.Drawing.Point(234, 140)
        Me.txtdueper.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdueper.MaxLength = 8
        Me.txtdueper.Name = "txtdueper"
        Me.txtdueper.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtdueper.Size = New System.Drawing.Size(42, 25)
        Me.txtdueper.TabIndex = 8
        '
        'lbdueper
        '
        Me.lbdueper.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdueper.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbdueper.Location = New System.Drawing.Point(149, 142)
        Me.lbdueper.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbdueper.Name = "lbdueper"
        Me.lbdueper.Size = New System.Drawing.Size(85, 21)
        Me.lbdueper.TabIndex = 80
        Me.lbdueper.Text = "Due Per(%)"
        Me.lbdueper.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbgrprate
        '
        Me.lbgrprate.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbgrprate.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbgrprate.Location = New System.Drawing.Point(5, 116)
        Me.lbgrprate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbgrprate.Name = "lbgrprate"
        Me.lbgrprate.Size = New System.Drawing.Size(95, 21)
        Me.lbgrprate.TabIndex = 79
        Me.lbgrprate.Text = "Group Rate"
        Me.lbgrprate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'combosalestatus
        '
        Me.combosalestatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combosalestatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combosalestatus.FormattingEnabled = True
        Me.combosalestatus.Location = New System.Drawing.Point(101, 91)
        Me.combosalestatus.Name = "combosalestatus"
        Me.combosalestatus.Size = New System.Drawing.Size(175, 23)
        Me.combosalestatus.TabIndex = 5
        '
        'combosaletype
        '
        Me.combosaletype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combosaletype.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combosaletype.FormattingEnabled = True
        Me.combosaletype.Items.AddRange(New Object() {""})
        Me.combosaletype.Location = New System.Drawing.Point(101, 67)
        Me.combosaletype.Name = "combosaletype"
        Me.combosaletype.Size = New System.Drawing.Size(175, 23)
        Me.combosaletype.TabIndex = 4
        '
        'chbbill
        '
        Me.chbbill.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbbill.Location = New System.Drawing.Point(101, 47)
        Me.chbbill.Name = "chbbill"
        Me.chbbill.Size = New System.Drawing.Size(122, 21)
        Me.chbbill.TabIndex = 3
        Me.chbbill.Text = "Bill To Bill"
        Me.chbbill.UseVisualStyleBackColor = True
        '
        'txtbal
        '
        Me.txtbal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbal.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbal.Location = New System.Drawing.Point(101, 22)
        Me.txtbal.Margin = New System.Windows.Forms.Padding(4)
        Me.txtbal.MaxLength = 14
        Me.txtbal.Name = "txtbal"
        Me.txtbal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtbal.Size = New System.Drawing.Size(122, 25)
        Me.txtbal.TabIndex = 1
        Me.txtbal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtbankdet
        '
        Me.txtbankdet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbankdet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbankdet.Location = New System.Drawing.Point(405, 137)
        Me.txtbankdet.Margin = New System.Windows.Forms.Padding(4)
        Me.txtbankdet.MaxLength = 50
        Me.txtbankdet.Name = "txtbankdet"
        Me.txtbankdet.Size = New System.Drawing.Size(218, 22)
        Me.txtbankdet.TabIndex = 14
        '
        'lbbankdet
        '
        Me.lbbankdet.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbbankdet.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbbankdet.Location = New System.Drawing.Point(319, 139)
        Me.lbbankdet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbbankdet.Name = "lbbankdet"
        Me.lbbankdet.Size = New System.Drawing.Size(85, 21)
        Me.lbbankdet.TabIndex = 71
        Me.lbbankdet.Text = "Bank Det."
        Me.lbbankdet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtrefname
        '
        Me.txtrefname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrefname.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrefname.Location = New System.Drawing.Point(405, 114)
        Me.txtrefname.Margin = New System.Windows.Forms.Padding(4)
        Me.txtrefname.MaxLength = 50
        Me.txtrefname.Name = "txtrefname"
        Me.txtrefname.Size = New System.Drawing.Size(218, 22)
        Me.txtrefname.TabIndex = 13
        '
        'lbrefname
        '
        Me.lbrefname.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbrefname.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbrefname.Location = New System.Drawing.Point(319, 117)
        Me.lbrefname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbrefname.Name = "lbrefname"
        Me.lbrefname.Size = New System.Drawing.Size(85, 21)
        Me.lbrefname.TabIndex = 69
        Me.lbrefname.Text = "Ref.Name"
        Me.lbrefname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtauthname
        '
        Me.txtauthname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtauthname.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtauthname.Location = New System.Drawing.Point(405, 91)
        Me.txtauthname.Margin = New System.Windows.Forms.Padding(4)
        Me.txtauthname.MaxLength = 50
        Me.txtauthname.Name = "txtauthname"
        Me.txtauthname.Size = New System.Drawing.Size(218, 22)
        Me.txtauthname.TabIndex = 12
        '
        'lbauthname
        '
        Me.lbauthname.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbauthname.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbauthname.Location = New System.Drawing.Point(319, 94)
        Me.lbauthname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbauthname.Name = "lbauthname"
        Me.lbauthname.Size = New System.Drawing.Size(85, 21)
        Me.lbauthname.TabIndex = 67
        Me.lbauthname.Text = "Auth.Name"
        Me.lbauthname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtsalesman
        '
        Me.txtsalesman.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsalesman.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsalesman.Location = New System.Drawing.Point(405, 68)
        Me.txtsalesman.Margin = New System.Windows.Forms.Padding(4)
        Me.txtsalesman.MaxLength = 50
        Me.txtsalesman.Name = "txtsalesman"
        Me.txtsalesman.Size = New System.Drawing.Size(218, 22)
        Me.txtsalesman.TabIndex = 11
        '
        'lbsalesman
        '
        Me.lbsalesman.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsalesman.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbsalesman.Location = New System.Drawing.Point(319, 71)
        Me.lbsalesman.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbsalesman.Name = "lbsalesman"
        Me.lbsalesman.Size = New System.Drawing.Size(85, 21)
        Me.lbsalesman.TabIndex = 64
        Me.lbsalesman.Text = "SalesMan"
        Me.lbsalesman.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbroker
        '
        Me.txtbroker.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbroker.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbroker.Location = New System.Drawing.Point(405, 45)
        Me.txtbroker.Margin = New System.Windows.Forms.Padding(4)
        Me.txtbroker.MaxLength = 50
        Me.txtbroker.Name = "txtbroker"
        Me.txtbroker.Size = New System.Drawing.Size(218, 22)
        Me.txtbroker.TabIndex = 10
        '
        'lbbroker
        '
        Me.lbbroker.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbbroker.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbbroker.Location = New System.Drawing.Point(319, 48)
        Me.lbbroker.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbbroker.Name = "lbbroker"
        Me.lbbroker.Size = New System.Drawing.Size(85, 21)
        Me.lbbroker.TabIndex = 61
        Me.lbbroker.Text = "Broker"
        Me.lbbroker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtarea
        '
        Me.txtarea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarea.Location = New System.Drawing.Point(405, 22)
        Me.txtarea.Margin = New System.Windows.Forms.Padding(4)
        Me.txtarea.MaxLength = 50
        Me.txtarea.Name = "txtarea"
        Me.txtarea.Size = New System.Drawing.Size(218, 22)
        Me.txtarea.TabIndex = 9
        '
        'lbarea
        '
        Me.lbarea.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbarea.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbarea.Location = New System.Drawing.Point(319, 25)
        Me.lbarea.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbarea.Name = "lbarea"
        Me.lbarea.Size = New System.Drawing.Size(85, 21)
        Me.lbarea.TabIndex = 58
        Me.lbarea.Text = "Area"
        Me.lbarea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbsaletype
        '
        Me.lbsaletype.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsaletype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbsaletype.Location = New System.Drawing.Point(5, 68)
        Me.lbsaletype.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbsaletype.Name = "lbsaletype"
        Me.lbsaletype.Size = New System.Drawing.Size(95, 21)
        Me.lbsaletype.TabIndex = 44
        Me.lbsaletype.Text = "Sale Type"
        Me.lbsaletype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtduedays
        '
        Me.txtduedays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtduedays.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtduedays.Location = New System.Drawing.Point(100, 140)
        Me.txtduedays.Margin = New System.Windows.Forms.Padding(4)
        Me.txtduedays.MaxLength = 8
        Me.txtduedays.Name = "txtduedays"
        Me.txtduedays.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtduedays.Size = New System.Drawing.Size(49, 25)
        Me.txtduedays.TabIndex = 7
        '
        'lbduedays
        '
        Me.lbduedays.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbduedays.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbduedays.Location = New System.Drawing.Point(5, 142)
        Me.lbduedays.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbduedays.Name = "lbduedays"
        Me.lbduedays.Size = New System.Drawing.Size(95, 21)
        Me.lbduedays.TabIndex = 47
        Me.lbduedays.Text = "Due Days"
        Me.lbduedays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbsalestatus
        '
        Me.lbsalestatus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsalestatus.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbsalestatus.Location = New System.Drawing.Point(5, 94)
        Me.lbsalestatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbsalestatus.Name = "lbsalestatus"
        Me.lbsalestatus.Size = New System.Drawing.Size(95, 21)
        Me.lbsalestatus.TabIndex = 46
        Me.lbsalestatus.Text = "Sale Status"
        Me.lbsalestatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblopenbal
        '
        Me.lblopenbal.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblopenbal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblopenbal.Location = New System.Drawing.Point(5, 25)
        Me.lblopenbal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblopenbal.Name = "lblopenbal"
        Me.lblopenbal.Size = New System.Drawing.Size(95, 21)
        Me.lblopenbal.TabIndex = 41
        Me.lblopenbal.Text = "Open Bal."
        Me.lblopenbal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpotherdetail
        '
        Me.tbpotherdetail.BackColor = System.Drawing.Color.Transparent
        Me.tbpotherdetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbpotherdetail.Controls.Add(Me.chkapprove)
        Me.tbpotherdetail.Controls.Add(Me.txtExpPercentage)
        Me.tbpotherdetail.Controls.Add(Me.lblExpPercentage)
        Me.tbpotherdetail.Controls.Add(Me.Panel1)
        Me.tbpotherdetail.Controls.Add(Me.chkDeactive)
        Me.tbpotherdetail.Controls.Add(Me.txtpurlimit)
        Me.tbpotherdetail.Controls.Add(Me.lblpurlimit)
        Me.tbpotherdetail.Controls.Add(Me.txtsalelimit)
        Me.tbpotherdetail.Controls.Add(Me.lblsalelimit)
        Me.tbpotherdetail.Controls.Add(Me.txtcreditlimit)
        Me.tbpotherdetail.Controls.Add(Me.lbllimit)
        Me.tbpotherdetail.Controls.Add(Me.txtother5)
        Me.tbpotherdetail.Controls.Add(Me.lbother5)
        Me.tbpotherdetail.Controls.Add(Me.txtother4)
        Me.tbpotherdetail.Controls.Add(Me.lbother4)
        Me.tbpotherdetail.Controls.Add(Me.txtother3)
        Me.tbpotherdetail.Controls.Add(Me.lbother3)
        Me.tbpotherdetail.Controls.Add(Me.txtother2)
        Me.tbpotherdetail.Controls.Add(Me.lbother2)
        Me.tbpotherdetail.Controls.Add(Me.txtother1)
        Me.tbpotherdetail.Controls.Add(Me.lbother1)
        Me.tbpotherdetail.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbpotherdetail.Location = New System.Drawing.Point(4, 25)
        Me.tbpotherdetail.Name = "tbpotherdetail"
        Me.tbpotherdetail.Size = New System.Drawing.Size(657, 172)
        Me.tbpotherdetail.TabIndex = 2
        Me.tbpotherdetail.Text = "      Other Detail        "
        Me.tbpotherdetail.UseVisualStyleBackColor = True
        '
        'chkapprove
        '
        Me.chkapprove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkapprove.Location = New System.Drawing.Point(547, 55)
        Me.chkapprove.Name = "chkapprove"
        Me.chkapprove.Size = New System.Drawing.Size(73, 19)
        Me.chkapprove.TabIndex = 570
        Me.chkapprove.Text = "Approve"
        Me.chkapprove.UseVisualStyleBackColor = True
        '
        'txtExpPercentage
        '
        Me.txtExpPercentage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpPercentage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpPercentage.Location = New System.Drawing.Point(420, 111)
        Me.txtExpPercentage.MaxLength = 50
        Me.txtExpPercentage.Name = "txtExpPercentage"
        Me.txtExpPercentage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtExpPercentage.Size = New System.Drawing.Size(116, 22)
        Me.txtExpPercentage.TabIndex = 569
        '
        'lblExpPercentage
        '
        Me.lblExpPercentage.AutoSize = True
        Me.lblExpPercentage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpPercentage.Location = New System.Drawing.Point(304, 111)
        Me.lblExpPercentage.Name = "lblExpPercentage"
        Me.lblExpPercentage.Size = New System.Drawing.Size(82, 17)
        Me.lblExpPercentage.TabIndex = 568
        Me.lblExpPercentage.Text = "Expense %"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtnewAcccode)
        Me.Panel1.Controls.Add(Me.txtoldAcccode)
        Me.Panel1.Controls.Add(Me.lblnewAccname)
        Me.Panel1.Controls.Add(Me.lblnewAccno)
        Me.Panel1.Controls.Add(Me.lbloldAccname)
        Me.Panel1.Controls.Add(Me.lbloldaccno)
        Me.Panel1.Controls.Add(Me.txtnewitemno)
        Me.Panel1.Controls.Add(Me.txtnewitemname)
        Me.Panel1.Controls.Add(Me.GridtxtOldAccno)
        Me.Panel1.Controls.Add(Me.GridtxtoldAccname)
        Me.Panel1.Controls.Add(Me.GridtxtnewAccno)
        Me.Panel1.Controls.Add(Me.GridtxtnewAccname)
        Me.Panel1.Controls.Add(Me.btnsaveitem)
        Me.Panel1.Controls.Add(Me.btnclose)
        Me.Panel1.Location = New System.Drawing.Point(89, 154)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(665, 225)
        Me.Panel1.TabIndex = 567
        '
        'txtnewAcccode
        '
        Me.txtnewAcccode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewAcccode.Location = New System.Drawing.Point(355, 62)
        Me.txtnewAcccode.Name = "txtnewAcccode"
        Me.txtnewAcccode.ReadOnly = True
        Me.txtnewAcccode.Size = New System.Drawing.Size(100, 21)
        Me.txtnewAcccode.TabIndex = 15
        '
        'txtoldAcccode
        '
        Me.txtoldAcccode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtoldAcccode.Location = New System.Drawing.Point(355, 14)
        Me.txtoldAcccode.Name = "txtoldAcccode"
        Me.txtoldAcccode.ReadOnly = True
        Me.txtoldAcccode.Size = New System.Drawing.Size(100, 21)
        Me.txtoldAcccode.TabIndex = 12
        '
        'lblnewAccname
        '
        Me.lblnewAccname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnewAccname.ForeColor = System.Drawing.Color.Navy
        Me.lblnewAccname.Location = New System.Drawing.Point(7, 88)
        Me.lblnewAccname.Name = "lblnewAccname"
        Me.lblnewAccname.Size = New System.Drawing.Size(170, 21)
        Me.lblnewAccname.TabIndex = 5
        Me.lblnewAccname.Text = "New Account Name"
        '
        'lblnewAccno
        '
        Me.lblnewAccno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnewAccno.ForeColor = System.Drawing.Color.Navy
        Me.lblnewAccno.Location = New System.Drawing.Point(7, 64)
        Me.lblnewAccno.Name = "lblnewAccno"
        Me.lblnewAccno.Size = New System.Drawing.Size(170, 21)
        Me.lblnewAccno.TabIndex = 4
        Me.lblnewAccno.Text = "New Account No."
        Me.lblnewAccno.Visible = False
        '
        'lbloldAccname
        '
        Me.lbloldAccname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbloldAccname.ForeColor = System.Drawing.Color.Navy
        Me.lbloldAccname.Location = New System.Drawing.Point(7, 40)
        Me.lbloldAccname.Name = "lbloldAccname"
        Me.lbloldAccname.Size = New System.Drawing.Size(170, 21)
        Me.lbloldAccname.TabIndex = 3
        Me.lbloldAccname.Text = "Old Account Name"
        '
        'lbloldaccno
        '
        Me.lbloldaccno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbloldaccno.ForeColor = System.Drawing.Color.Navy
        Me.lbloldaccno.Location = New System.Drawing.Point(7, 16)
        Me.lbloldaccno.Name = "lbloldaccno"
        Me.lbloldaccno.Size = New System.Drawing.Size(170, 21)
        Me.lbloldaccno.TabIndex = 2
        Me.lbloldaccno.Text = "Old Account No."
        Me.lbloldaccno.Visible = False
        '
        'txtnewitemno
        '
        Me.txtnewitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewitemno.Location = New System.Drawing.Point(378, 148)
        Me.txtnewitemno.Name = "txtnewitemno"
        Me.txtnewitemno.Size = New System.Drawing.Size(145, 21)
        Me.txtnewitemno.TabIndex = 8
        Me.txtnewitemno.Visible = False
        '
        'txtnewitemname
        '
        Me.txtnewitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewitemname.Location = New System.Drawing.Point(378, 174)
        Me.txtnewitemname.Name = "txtnewitemname"
        Me.txtnewitemname.Size = New System.Drawing.Size(278, 21)
        Me.txtnewitemname.TabIndex = 9
        Me.txtnewitemname.Visible = False
        '
        'btnsaveitem
        '
        Me.btnsaveitem.Location = New System.Drawing.Point(94, 158)
        Me.btnsaveitem.Name = "btnsaveitem"
        Me.btnsaveitem.Size = New System.Drawing.Size(142, 23)
        Me.btnsaveitem.TabIndex = 10
        Me.btnsaveitem.Text = "Save Transfer Account"
        Me.btnsaveitem.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(261, 158)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 23)
        Me.btnclose.TabIndex = 11
        Me.btnclose.Text = "Exit"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'chkDeactive
        '
        Me.chkDeactive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeactive.Location = New System.Drawing.Point(547, 38)
        Me.chkDeactive.Name = "chkDeactive"
        Me.chkDeactive.Size = New System.Drawing.Size(79, 19)
        Me.chkDeactive.TabIndex = 14
        Me.chkDeactive.Text = "Black List"
        Me.chkDeactive.UseVisualStyleBackColor = True
        '
        'txtpurlimit
        '
        Me.txtpurlimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpurlimit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpurlimit.Location = New System.Drawing.Point(420, 62)
        Me.txtpurlimit.MaxLength = 50
        Me.txtpurlimit.Name = "txtpurlimit"
        Me.txtpurlimit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtpurlimit.Size = New System.Drawing.Size(116, 22)
        Me.txtpurlimit.TabIndex = 12
        '
        'lblpurlimit
        '
        Me.lblpurlimit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpurlimit.Location = New System.Drawing.Point(304, 64)
        Me.lblpurlimit.Name = "lblpurlimit"
        Me.lblpurlimit.Size = New System.Drawing.Size(116, 21)
        Me.lblpurlimit.TabIndex = 13
        Me.lblpurlimit.Text = "Purchase Limit"
        '
        'txtsalelimit
        '
        Me.txtsalelimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsalelimit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsalelimit.Location = New System.Drawing.Point(420, 38)
        Me.txtsalelimit.MaxLength = 50
        Me.txtsalelimit.Name = "txtsalelimit"
        Me.txtsalelimit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtsalelimit.Size = New System.Drawing.Size(116, 22)
        Me.txtsalelimit.TabIndex = 10
        '
        'lblsalelimit
        '
        Me.lblsalelimit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsalelimit.Location = New System.Drawing.Point(304, 39)
        Me.lblsalelimit.Name = "lblsalelimit"
        Me.lblsalelimit.Size = New System.Drawing.Size(116, 21)
        Me.lblsalelimit.TabIndex = 11
        Me.lblsalelimit.Text = "Sale Limit"
        '
        'txtcreditlimit
        '
        Me.txtcreditlimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcreditlimit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcreditlimit.Location = New System.Drawing.Point(420, 87)
        Me.txtcreditlimit.MaxLength = 50
        Me.txtcreditlimit.Name = "txtcreditlimit"
        Me.txtcreditlimit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtcreditlimit.Size = New System.Drawing.Size(116, 22)
        Me.txtcreditlimit.TabIndex = 6
        Me.txtcreditlimit.Visible = False
        '
        'lbllimit
        '
        Me.lbllimit.AutoSize = True
        Me.lbllimit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllimit.Location = New System.Drawing.Point(304, 88)
        Me.lbllimit.Name = "lbllimit"
        Me.lbllimit.Size = New System.Drawing.Size(82, 17)
        Me.lbllimit.TabIndex = 9
        Me.lbllimit.Text = "Credit Limit"
        Me.lbllimit.Visible = False
        '
        'txtother5
        '
        Me.txtother5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtother5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother5.Location = New System.Drawing.Point(92, 128)
        Me.txtother5.MaxLength = 50
        Me.txtother5.Name = "txtother5"
        Me.txtother5.Size = New System.Drawing.Size(200, 22)
        Me.txtother5.TabIndex = 5
        '
        'lbother5
        '
        Me.lbother5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother5.Location = New System.Drawing.Point(8, 130)
        Me.lbother5.Name = "lbother5"
        Me.lbother5.Size = New System.Drawing.Size(85, 21)
        Me.lbother5.TabIndex = 8
        Me.lbother5.Text = "Other 5 "
        '
        'txtother4
        '
        Me.txtother4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother4.Location = New System.Drawing.Point(92, 105)
        Me.txtother4.MaxLength = 50
        Me.txtother4.Name = "txtother4"
        Me.txtother4.Size = New System.Drawing.Size(200, 22)
        Me.txtother4.TabIndex = 4
        '
        'lbother4
        '
        Me.lbother4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother4.Location = New System.Drawing.Point(8, 107)
        Me.lbother4.Name = "lbother4"
        Me.lbother4.Size = New System.Drawing.Size(85, 21)
        Me.lbother4.TabIndex = 6
        Me.lbother4.Text = "Other 4 "
        '
        'txtother3
        '
        Me.txtother3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother3.Location = New System.Drawing.Point(92, 82)
        Me.txtother3.MaxLength = 50
        Me.txtother3.Name = "txtother3"
        Me.txtother3.Size = New System.Drawing.Size(200, 22)
        Me.txtother3.TabIndex = 3
        '
        'lbother3
        '
        Me.lbother3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother3.Location = New System.Drawing.Point(8, 86)
        Me.lbother3.Name = "lbother3"
        Me.lbother3.Size = New System.Drawing.Size(85, 21)
        Me.lbother3.TabIndex = 4
        Me.lbother3.Text = "Other 3 "
        '
        'txtother2
        '
        Me.txtother2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother2.Location = New System.Drawing.Point(92, 59)
        Me.txtother2.MaxLength = 50
        Me.txtother2.Name = "txtother2"
        Me.txtother2.Size = New System.Drawing.Size(200, 22)
        Me.txtother2.TabIndex = 2
        '
        'lbother2
        '
        Me.lbother2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother2.Location = New System.Drawing.Point(8, 62)
        Me.lbother2.Name = "lbother2"
        Me.lbother2.Size = New System.Drawing.Size(85, 21)
        Me.lbother2.TabIndex = 2
        Me.lbother2.Text = "Other 2 "
        '
        'txtother1
        '
        Me.txtother1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtother1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtother1.Location = New System.Drawing.Point(92, 36)
        Me.txtother1.MaxLength = 50
        Me.txtother1.Name = "txtother1"
        Me.txtother1.Size = New System.Drawing.Size(200, 22)
        Me.txtother1.TabIndex = 1
        '
        'lbother1
        '
        Me.lbother1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother1.Location = New System.Drawing.Point(8, 38)
        Me.lbother1.Name = "lbother1"
        Me.lbother1.Size = New System.Drawing.Size(85, 21)
        Me.lbother1.TabIndex = 0
        Me.lbother1.Text = "Other 1 "
        '
        'lboxledger
        '
        Me.lboxledger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxledger.FormattingEnabled = True
        Me.lboxledger.ItemHeight = 16
        Me.lboxledger.Location = New System.Drawing.Point(339, 3)
        Me.lboxledger.Name = "lboxledger"
        Me.lboxledger.ScrollAlwaysVisible = True
        Me.lboxledger.Size = New System.Drawing.Size(328, 164)
        Me.lboxledger.Sorted = True
        Me.lboxledger.TabIndex = 108
        '
        'txtledgercode
        '
        Me.txtledgercode.BackColor = System.Drawing.SystemColors.GrayText
        Me.txtledgercode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtledgercode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtledgercode.Location = New System.Drawing.Point(98, 3)
        Me.txtledgercode.Name = "txtledgercode"
        Me.txtledgercode.ReadOnly = True
        Me.txtledgercode.Size = New System.Drawing.Size(122, 22)
        Me.txtledgercode.TabIndex = 109
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.ChkAllType)
        Me.Panel3.Controls.Add(Me.ChkSMS)
        Me.Panel3.Controls.Add(Me.cmbtype)
        Me.Panel3.Controls.Add(Me.lbltype)
        Me.Panel3.Controls.Add(Me.cmbAPA)
        Me.Panel3.Controls.Add(Me.BtnTranAcc)
        Me.Panel3.Controls.Add(Me.lblcode)
        Me.Panel3.Controls.Add(Me.Gridtxt12)
        Me.Panel3.Controls.Add(Me.Gridtxt13)
        Me.Panel3.Controls.Add(Me.PanBtn)
        Me.Panel3.Controls.Add(Me.LBMessage)
        Me.Panel3.Controls.Add(Me.lbllastbal)
        Me.Panel3.Controls.Add(Me.lblclos)
        Me.Panel3.Controls.Add(Me.txtledgercode)
        Me.Panel3.Controls.Add(Me.lbname)
        Me.Panel3.Controls.Add(Me.txtlegnme)
        Me.Panel3.Controls.Add(Me.lbalias)
        Me.Panel3.Controls.Add(Me.lboxledger)
        Me.Panel3.Controls.Add(Me.txtaliase)
        Me.Panel3.Controls.Add(Me.lbaccttype)
        Me.Panel3.Controls.Add(Me.lblgroup)
        Me.Panel3.Controls.Add(Me.lbsubgroup)
        Me.Panel3.Controls.Add(Me.comboacctype)
        Me.Panel3.Controls.Add(Me.tbc)
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(2, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(673, 476)
        Me.Panel3.TabIndex = 111
        '
        'ChkAllType
        '
        Me.ChkAllType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAllType.Location = New System.Drawing.Point(351, 181)
        Me.ChkAllType.Name = "ChkAllType"
        Me.ChkAllType.Size = New System.Drawing.Size(103, 21)
        Me.ChkAllType.TabIndex = 571
        Me.ChkAllType.Text = "All Company"
        Me.ChkAllType.UseVisualStyleBackColor = True
        '
        'ChkSMS
        '
        Me.ChkSMS.Location = New System.Drawing.Point(555, 179)
        Me.ChkSMS.Name = "ChkSMS"
        Me.ChkSMS.Size = New System.Drawing.Size(104, 24)
        Me.ChkSMS.TabIndex = 570
        Me.ChkSMS.Text = "Send SMS"
        Me.ChkSMS.UseVisualStyleBackColor = True
        '
        'cmbtype
        '
        Me.cmbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtype.Items.AddRange(New Object() {"BL", "PL", "TR"})
        Me.cmbtype.Location = New System.Drawing.Point(98, 146)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(113, 21)
        Me.cmbtype.TabIndex = 569
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltype.Location = New System.Drawing.Point(2, 146)
        Me.lbltype.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(95, 21)
        Me.lbltype.TabIndex = 568
        Me.lbltype.Text = "Type"
        Me.lbltype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAPA
        '
        Me.cmbAPA.Items.AddRange(New Object() {"All", "Approved", "Pending"})
        Me.cmbAPA.Location = New System.Drawing.Point(222, 4)
        Me.cmbAPA.Name = "cmbAPA"
        Me.cmbAPA.Size = New System.Drawing.Size(113, 21)
        Me.cmbAPA.TabIndex = 567
        '
        'BtnTranAcc
        '
        Me.BtnTranAcc.Location = New System.Drawing.Point(512, 437)
        Me.BtnTranAcc.Name = "BtnTranAcc"
        Me.BtnTranAcc.Size = New System.Drawing.Size(148, 23)
        Me.BtnTranAcc.TabIndex = 566
        Me.BtnTranAcc.Text = "Transfer Account"
        Me.BtnTranAcc.UseVisualStyleBackColor = True
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcode.Location = New System.Drawing.Point(0, 3)
        Me.lblcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(95, 21)
        Me.lblcode.TabIndex = 508
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(3, 422)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(364, 38)
        Me.PanBtn.TabIndex = 507
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.Image = My.Resources.Resources.Exit_ico
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnexit1.Location = New System.Drawing.Point(274, 5)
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
        Me.btndelete1.Image = My.Resources.Resources.deletebtn
        Me.btndelete1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndelete1.Location = New System.Drawing.Point(186, 5)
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
        Me.btnsave1.Image = My.Resources.Resources.Save_Ico
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnsave1.Location = New System.Drawing.Point(98, 5)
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
        Me.btnnew1.Image = My.Resources.Resources.NewDoc_ico
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 4
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(371, 425)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(286, 21)
        Me.LBMessage.TabIndex = 506
        Me.LBMessage.Text = "Message"
        '
        'lbllastbal
        '
        Me.lbllastbal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllastbal.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbllastbal.Location = New System.Drawing.Point(179, 181)
        Me.lbllastbal.Name = "lbllastbal"
        Me.lbllastbal.Size = New System.Drawing.Size(145, 21)
        Me.lbllastbal.TabIndex = 113
        Me.lbllastbal.Text = "Label10"
        '
        'lblclos
        '
        Me.lblclos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblclos.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblclos.Location = New System.Drawing.Point(87, 181)
        Me.lblclos.Name = "lblclos"
        Me.lblclos.Size = New System.Drawing.Size(91, 21)
        Me.lblclos.TabIndex = 112
        Me.lblclos.Text = "Closing Bal."
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-10, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(699, 28)
        Me.lbltitle.TabIndex = 504
        Me.lbltitle.Text = "LEDGER   MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(513, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 505
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(13, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 509
        Me.LblRight.Text = "Rights"
        '
        'Gridtxt12
        '
        Me.Gridtxt12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt12.CheckValue = False
        Me.Gridtxt12.DbQuery = "select GrpNme,CdGrp from MstGrp"
        Me.Gridtxt12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt12.Location = New System.Drawing.Point(98, 96)
        Me.Gridtxt12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxt12.Name = "Gridtxt12"
        Me.Gridtxt12.Size = New System.Drawing.Size(237, 22)
        Me.Gridtxt12.TabIndex = 4
        Me.Gridtxt12.TabNm = "MstGrp"
        Me.Gridtxt12.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt12.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt13
        '
        Me.Gridtxt13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt13.CheckValue = False
        Me.Gridtxt13.DbQuery = "select SubNme,CdGrp from MstSub"
        Me.Gridtxt13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt13.Location = New System.Drawing.Point(98, 120)
        Me.Gridtxt13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxt13.Name = "Gridtxt13"
        Me.Gridtxt13.Size = New System.Drawing.Size(237, 24)
        Me.Gridtxt13.TabIndex = 5
        Me.Gridtxt13.TabNm = "MstSub"
        Me.Gridtxt13.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt13.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtOldAccno
        '
        Me.GridtxtOldAccno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtOldAccno.CheckValue = False
        Me.GridtxtOldAccno.DbQuery = Nothing
        Me.GridtxtOldAccno.Location = New System.Drawing.Point(177, 14)
        Me.GridtxtOldAccno.Name = "GridtxtOldAccno"
        Me.GridtxtOldAccno.Size = New System.Drawing.Size(145, 22)
        Me.GridtxtOldAccno.TabIndex = 6
        Me.GridtxtOldAccno.TabNm = Nothing
        Me.GridtxtOldAccno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtOldAccno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtOldAccno.Visible = False
        '
        'GridtxtoldAccname
        '
        Me.GridtxtoldAccname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtoldAccname.CheckValue = False
        Me.GridtxtoldAccname.DbQuery = Nothing
        Me.GridtxtoldAccname.Location = New System.Drawing.Point(177, 38)
        Me.GridtxtoldAccname.Name = "GridtxtoldAccname"
        Me.GridtxtoldAccname.Size = New System.Drawing.Size(278, 22)
        Me.GridtxtoldAccname.TabIndex = 7
        Me.GridtxtoldAccname.TabNm = Nothing
        Me.GridtxtoldAccname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtoldAccname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtnewAccno
        '
        Me.GridtxtnewAccno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtnewAccno.CheckValue = False
        Me.GridtxtnewAccno.DbQuery = Nothing
        Me.GridtxtnewAccno.Location = New System.Drawing.Point(177, 61)
        Me.GridtxtnewAccno.Name = "GridtxtnewAccno"
        Me.GridtxtnewAccno.Size = New System.Drawing.Size(145, 20)
        Me.GridtxtnewAccno.TabIndex = 13
        Me.GridtxtnewAccno.TabNm = Nothing
        Me.GridtxtnewAccno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtnewAccno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtnewAccno.Visible = False
        '
        'GridtxtnewAccname
        '
        Me.GridtxtnewAccname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtnewAccname.CheckValue = False
        Me.GridtxtnewAccname.DbQuery = Nothing
        Me.GridtxtnewAccname.Location = New System.Drawing.Point(177, 86)
        Me.GridtxtnewAccname.Name = "GridtxtnewAccname"
        Me.GridtxtnewAccname.Size = New System.Drawing.Size(278, 20)
        Me.GridtxtnewAccname.TabIndex = 14
        Me.GridtxtnewAccname.TabNm = Nothing
        Me.GridtxtnewAccname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtnewAccname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'frm103_LedgerMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(676, 508)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel3)
        Me.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.DarkBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm103_LedgerMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ledger Master"
        Me.tbc.ResumeLayout(False)
        Me.tbpaddreg.ResumeLayout(False)
        Me.tbpaddreg.PerformLayout()
        Me.tbpaccper.ResumeLayout(False)
        Me.tbpaccper.PerformLayout()
        Me.tbpotherdetail.ResumeLayout(False)
        Me.tbpotherdetail.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
