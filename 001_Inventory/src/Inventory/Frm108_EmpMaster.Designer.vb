Namespace Inventory
Partial Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbluserid = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblcategory = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtusernm = New System.Windows.Forms.TextBox
        Me.txtuserid = New System.Windows.Forms.TextBox
        Me.lblusernm = New System.Windows.Forms.Label
        Me.lbldesig = New System.Windows.Forms.Label
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.cmbstatus = New System.Windows.Forms.ComboBox
        Me.lblstatus = New System.Windows.Forms.Label
        Me.txtbloodgrp = New System.Windows.Forms.TextBox
        Me.lblbloodgroup = New System.Windows.Forms.Label
        Me.lblresigndt = New System.Windows.Forms.Label
        Me.lbljoindt = New System.Windows.Forms.Label
        Me.dtpresdt = New System.Windows.Forms.DateTimePicker
        Me.dtpjoindt = New System.Windows.Forms.DateTimePicker
        Me.dtpbirthdt = New System.Windows.Forms.DateTimePicker
        Me.mktresdt = New System.Windows.Forms.MaskedTextBox
        Me.mktjoindt = New System.Windows.Forms.MaskedTextBox
        Me.mktbirthdt = New System.Windows.Forms.MaskedTextBox
        Me.lblbirthdt = New System.Windows.Forms.Label
        Me.txtpreemail = New System.Windows.Forms.TextBox
        Me.lbemail = New System.Windows.Forms.Label
        Me.txtpremobile = New System.Windows.Forms.TextBox
        Me.lbmobile = New System.Windows.Forms.Label
        Me.txtprephone = New System.Windows.Forms.TextBox
        Me.lbphone = New System.Windows.Forms.Label
        Me.txtprecity = New System.Windows.Forms.TextBox
        Me.lbcity = New System.Windows.Forms.Label
        Me.txtprestate = New System.Windows.Forms.TextBox
        Me.lbstate = New System.Windows.Forms.Label
        Me.txtpredistrict = New System.Windows.Forms.TextBox
        Me.lbdistrict = New System.Windows.Forms.Label
        Me.txtpreadd2 = New System.Windows.Forms.TextBox
        Me.txtpreadd1 = New System.Windows.Forms.TextBox
        Me.lbaddress = New System.Windows.Forms.Label
        Me.lboxregistration = New System.Windows.Forms.ListBox
        Me.lblmode = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.LBMessage = New System.Windows.Forms.Label
        Me.gridcate = New gridtxt1
        Me.gridtxtdesig = New gridtxt1
        Me.tbc = New System.Windows.Forms.TabControl
        Me.tbc1 = New System.Windows.Forms.TabPage
        Me.btnbrowse = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtimgfilenm = New System.Windows.Forms.TextBox
        Me.lblimage = New System.Windows.Forms.Label
        Me.tbc2 = New System.Windows.Forms.TabPage
        Me.txtref = New System.Windows.Forms.TextBox
        Me.lblrefernce = New System.Windows.Forms.Label
        Me.txtpercity = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtperadd1 = New System.Windows.Forms.TextBox
        Me.txtperadd2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtperdistrict = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtperphone = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtperemail = New System.Windows.Forms.TextBox
        Me.txtpermob = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtperstate = New System.Windows.Forms.TextBox
        Me.griddept = New gridtxt1
        Me.lbltitle = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.tbc.SuspendLayout()
        Me.tbc1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbc2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbluserid
        '
        Me.lbluserid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbluserid.ForeColor = System.Drawing.Color.Navy
        Me.lbluserid.Location = New System.Drawing.Point(64, 27)
        Me.lbluserid.Name = "lbluserid"
        Me.lbluserid.Size = New System.Drawing.Size(43, 16)
        Me.lbluserid.TabIndex = 49
        Me.lbluserid.Text = "Code"
        Me.lbluserid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblcategory)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtusernm)
        Me.Panel1.Controls.Add(Me.txtuserid)
        Me.Panel1.Controls.Add(Me.lblusernm)
        Me.Panel1.Controls.Add(Me.lbldesig)
        Me.Panel1.Controls.Add(Me.lbldepartment)
        Me.Panel1.Controls.Add(Me.lbluserid)
        Me.Panel1.Location = New System.Drawing.Point(5, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(395, 178)
        Me.Panel1.TabIndex = 1
        '
        'lblcategory
        '
        Me.lblcategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcategory.ForeColor = System.Drawing.Color.Blue
        Me.lblcategory.Location = New System.Drawing.Point(20, 146)
        Me.lblcategory.Name = "lblcategory"
        Me.lblcategory.Size = New System.Drawing.Size(87, 16)
        Me.lblcategory.TabIndex = 60
        Me.lblcategory.Text = "Category"
        Me.lblcategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 20)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Emp Details"
        '
        'txtusernm
        '
        Me.txtusernm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtusernm.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtusernm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtusernm.Location = New System.Drawing.Point(115, 52)
        Me.txtusernm.MaxLength = 50
        Me.txtusernm.Name = "txtusernm"
        Me.txtusernm.Size = New System.Drawing.Size(269, 22)
        Me.txtusernm.TabIndex = 1
        '
        'txtuserid
        '
        Me.txtuserid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtuserid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtuserid.Location = New System.Drawing.Point(115, 24)
        Me.txtuserid.Name = "txtuserid"
        Me.txtuserid.ReadOnly = True
        Me.txtuserid.Size = New System.Drawing.Size(113, 22)
        Me.txtuserid.TabIndex = 569
        '
        'lblusernm
        '
        Me.lblusernm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblusernm.ForeColor = System.Drawing.Color.Navy
        Me.lblusernm.Location = New System.Drawing.Point(38, 55)
        Me.lblusernm.Name = "lblusernm"
        Me.lblusernm.Size = New System.Drawing.Size(69, 16)
        Me.lblusernm.TabIndex = 55
        Me.lblusernm.Text = "Name"
        Me.lblusernm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldesig
        '
        Me.lbldesig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldesig.ForeColor = System.Drawing.Color.Navy
        Me.lbldesig.Location = New System.Drawing.Point(3, 116)
        Me.lbldesig.Name = "lbldesig"
        Me.lbldesig.Size = New System.Drawing.Size(104, 16)
        Me.lbldesig.TabIndex = 52
        Me.lbldesig.Text = "Designation"
        Me.lbldesig.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldepartment
        '
        Me.lbldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.Blue
        Me.lbldepartment.Location = New System.Drawing.Point(5, 84)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(102, 16)
        Me.lbldepartment.TabIndex = 51
        Me.lbldepartment.Text = "Department"
        Me.lbldepartment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbstatus
        '
        Me.cmbstatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbstatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbstatus.FormattingEnabled = True
        Me.cmbstatus.Items.AddRange(New Object() {"Y", "N"})
        Me.cmbstatus.Location = New System.Drawing.Point(519, 124)
        Me.cmbstatus.Name = "cmbstatus"
        Me.cmbstatus.Size = New System.Drawing.Size(132, 24)
        Me.cmbstatus.TabIndex = 26
        '
        'lblstatus
        '
        Me.lblstatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblstatus.Location = New System.Drawing.Point(444, 131)
        Me.lblstatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(71, 16)
        Me.lblstatus.TabIndex = 90
        Me.lblstatus.Text = "Status"
        Me.lblstatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbloodgrp
        '
        Me.txtbloodgrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbloodgrp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbloodgrp.Location = New System.Drawing.Point(519, 100)
        Me.txtbloodgrp.Margin = New System.Windows.Forms.Padding(4)
        Me.txtbloodgrp.MaxLength = 10
        Me.txtbloodgrp.Name = "txtbloodgrp"
        Me.txtbloodgrp.Size = New System.Drawing.Size(132, 22)
        Me.txtbloodgrp.TabIndex = 25
        '
        'lblbloodgroup
        '
        Me.lblbloodgroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbloodgroup.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblbloodgroup.Location = New System.Drawing.Point(410, 105)
        Me.lblbloodgroup.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbloodgroup.Name = "lblbloodgroup"
        Me.lblbloodgroup.Size = New System.Drawing.Size(105, 16)
        Me.lblbloodgroup.TabIndex = 86
        Me.lblbloodgroup.Text = "Blood Group"
        Me.lblbloodgroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblresigndt
        '
        Me.lblresigndt.Enabled = False
        Me.lblresigndt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblresigndt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblresigndt.Location = New System.Drawing.Point(411, 80)
        Me.lblresigndt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblresigndt.Name = "lblresigndt"
        Me.lblresigndt.Size = New System.Drawing.Size(104, 16)
        Me.lblresigndt.TabIndex = 85
        Me.lblresigndt.Text = "Resign Date"
        Me.lblresigndt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbljoindt
        '
        Me.lbljoindt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbljoindt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbljoindt.Location = New System.Drawing.Point(428, 57)
        Me.lbljoindt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbljoindt.Name = "lbljoindt"
        Me.lbljoindt.Size = New System.Drawing.Size(87, 16)
        Me.lbljoindt.TabIndex = 84
        Me.lbljoindt.Text = "Join Date"
        Me.lbljoindt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpresdt
        '
        Me.dtpresdt.Enabled = False
        Me.dtpresdt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpresdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpresdt.Location = New System.Drawing.Point(631, 77)
        Me.dtpresdt.Name = "dtpresdt"
        Me.dtpresdt.Size = New System.Drawing.Size(20, 22)
        Me.dtpresdt.TabIndex = 83
        '
        'dtpjoindt
        '
        Me.dtpjoindt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpjoindt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpjoindt.Location = New System.Drawing.Point(631, 53)
        Me.dtpjoindt.Name = "dtpjoindt"
        Me.dtpjoindt.Size = New System.Drawing.Size(20, 22)
        Me.dtpjoindt.TabIndex = 82
        '
        'dtpbirthdt
        '
        Me.dtpbirthdt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpbirthdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpbirthdt.Location = New System.Drawing.Point(631, 29)
        Me.dtpbirthdt.Name = "dtpbirthdt"
        Me.dtpbirthdt.Size = New System.Drawing.Size(20, 22)
        Me.dtpbirthdt.TabIndex = 81
        '
        'mktresdt
        '
        Me.mktresdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktresdt.Enabled = False
        Me.mktresdt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktresdt.Location = New System.Drawing.Point(519, 76)
        Me.mktresdt.Mask = "00/00/0000"
        Me.mktresdt.Name = "mktresdt"
        Me.mktresdt.Size = New System.Drawing.Size(112, 22)
        Me.mktresdt.TabIndex = 24
        Me.mktresdt.ValidatingType = GetType(Date)
        '
        'mktjoindt
        '
        Me.mktjoindt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktjoindt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktjoindt.Location = New System.Drawing.Point(519, 52)
        Me.mktjoindt.Mask = "00/00/0000"
        Me.mktjoindt.Name = "mktjoindt"
        Me.mktjoindt.Size = New System.Drawing.Size(112, 22)
        Me.mktjoindt.TabIndex = 23
        Me.mktjoindt.ValidatingType = GetType(Date)
        '
        'mktbirthdt
        '
        Me.mktbirthdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktbirthdt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktbirthdt.Location = New System.Drawing.Point(519, 28)
        Me.mktbirthdt.Mask = "00/00/0000"
        Me.mktbirthdt.Name = "mktbirthdt"
        Me.mktbirthdt.Size = New System.Drawing.Size(112, 22)
        Me.mktbirthdt.TabIndex = 22
        Me.mktbirthdt.ValidatingType = GetType(Date)
        '
        'lblbirthdt
        '
        Me.lblbirthdt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbirthdt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblbirthdt.Location = New System.Drawing.Point(424, 33)
        Me.lblbirthdt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbirthdt.Name = "lblbirthdt"
        Me.lblbirthdt.Size = New System.Drawing.Size(91, 16)
        Me.lblbirthdt.TabIndex = 77
        Me.lblbirthdt.Text = "Birth Date"
        Me.lblbirthdt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpreemail
        '
        Me.txtpreemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpreemail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpreemail.Location = New System.Drawing.Point(78, 132)
        Me.txtpreemail.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpreemail.MaxLength = 50
        Me.txtpreemail.Name = "txtpreemail"
        Me.txtpreemail.Size = New System.Drawing.Size(313, 22)
        Me.txtpreemail.TabIndex = 12
        '
        'lbemail
        '
        Me.lbemail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemail.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbemail.Location = New System.Drawing.Point(5, 136)
        Me.lbemail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbemail.Name = "lbemail"
        Me.lbemail.Size = New System.Drawing.Size(69, 16)
        Me.lbemail.TabIndex = 74
        Me.lbemail.Text = "E-Mail "
        '
        'txtpremobile
        '
        Me.txtpremobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpremobile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpremobile.Location = New System.Drawing.Point(270, 108)
        Me.txtpremobile.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpremobile.MaxLength = 10
        Me.txtpremobile.Name = "txtpremobile"
        Me.txtpremobile.Size = New System.Drawing.Size(121, 22)
        Me.txtpremobile.TabIndex = 11
        '
        'lbmobile
        '
        Me.lbmobile.AutoSize = True
        Me.lbmobile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmobile.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbmobile.Location = New System.Drawing.Point(214, 111)
        Me.lbmobile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbmobile.Name = "lbmobile"
        Me.lbmobile.Size = New System.Drawing.Size(50, 16)
        Me.lbmobile.TabIndex = 73
        Me.lbmobile.Text = "Mobile "
        Me.lbmobile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtprephone
        '
        Me.txtprephone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtprephone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtprephone.Location = New System.Drawing.Point(78, 108)
        Me.txtprephone.Margin = New System.Windows.Forms.Padding(4)
        Me.txtprephone.MaxLength = 50
        Me.txtprephone.Name = "txtprephone"
        Me.txtprephone.Size = New System.Drawing.Size(132, 22)
        Me.txtprephone.TabIndex = 10
        '
        'lbphone
        '
        Me.lbphone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbphone.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbphone.Location = New System.Drawing.Point(5, 111)
        Me.lbphone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbphone.Name = "lbphone"
        Me.lbphone.Size = New System.Drawing.Size(69, 16)
        Me.lbphone.TabIndex = 72
        Me.lbphone.Text = "Phone "
        '
        'txtprecity
        '
        Me.txtprecity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtprecity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtprecity.Location = New System.Drawing.Point(78, 60)
        Me.txtprecity.Margin = New System.Windows.Forms.Padding(4)
        Me.txtprecity.MaxLength = 50
        Me.txtprecity.Name = "txtprecity"
        Me.txtprecity.Size = New System.Drawing.Size(313, 22)
        Me.txtprecity.TabIndex = 7
        '
        'lbcity
        '
        Me.lbcity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcity.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbcity.Location = New System.Drawing.Point(19, 64)
        Me.lbcity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbcity.Name = "lbcity"
        Me.lbcity.Size = New System.Drawing.Size(55, 16)
        Me.lbcity.TabIndex = 69
        Me.lbcity.Text = "City "
        '
        'txtprestate
        '
        Me.txtprestate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtprestate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtprestate.Location = New System.Drawing.Point(270, 84)
        Me.txtprestate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtprestate.MaxLength = 50
        Me.txtprestate.Name = "txtprestate"
        Me.txtprestate.Size = New System.Drawing.Size(121, 22)
        Me.txtprestate.TabIndex = 9
        '
        'lbstate
        '
        Me.lbstate.AutoSize = True
        Me.lbstate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstate.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbstate.Location = New System.Drawing.Point(214, 86)
        Me.lbstate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbstate.Name = "lbstate"
        Me.lbstate.Size = New System.Drawing.Size(43, 16)
        Me.lbstate.TabIndex = 71
        Me.lbstate.Text = "State "
        Me.lbstate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtpredistrict
        '
        Me.txtpredistrict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpredistrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpredistrict.Location = New System.Drawing.Point(78, 84)
        Me.txtpredistrict.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpredistrict.MaxLength = 50
        Me.txtpredistrict.Name = "txtpredistrict"
        Me.txtpredistrict.Size = New System.Drawing.Size(132, 22)
        Me.txtpredistrict.TabIndex = 8
        '
        'lbdistrict
        '
        Me.lbdistrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdistrict.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbdistrict.Location = New System.Drawing.Point(1, 88)
        Me.lbdistrict.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbdistrict.Name = "lbdistrict"
        Me.lbdistrict.Size = New System.Drawing.Size(73, 16)
        Me.lbdistrict.TabIndex = 70
        Me.lbdistrict.Text = "District "
        '
        'txtpreadd2
        '
        Me.txtpreadd2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpreadd2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpreadd2.Location = New System.Drawing.Point(78, 36)
        Me.txtpreadd2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpreadd2.MaxLength = 50
        Me.txtpreadd2.Name = "txtpreadd2"
        Me.txtpreadd2.Size = New System.Drawing.Size(313, 22)
        Me.txtpreadd2.TabIndex = 6
        '
        'txtpreadd1
        '
        Me.txtpreadd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpreadd1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpreadd1.Location = New System.Drawing.Point(78, 12)
        Me.txtpreadd1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpreadd1.MaxLength = 50
        Me.txtpreadd1.Name = "txtpreadd1"
        Me.txtpreadd1.Size = New System.Drawing.Size(313, 22)
        Me.txtpreadd1.TabIndex = 5
        '
        'lbaddress
        '
        Me.lbaddress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaddress.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaddress.Location = New System.Drawing.Point(3, 15)
        Me.lbaddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbaddress.Name = "lbaddress"
        Me.lbaddress.Size = New System.Drawing.Size(71, 16)
        Me.lbaddress.TabIndex = 64
        Me.lbaddress.Text = "Address "
        Me.lbaddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lboxregistration
        '
        Me.lboxregistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lboxregistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxregistration.FormattingEnabled = True
        Me.lboxregistration.ItemHeight = 16
        Me.lboxregistration.Location = New System.Drawing.Point(404, 3)
        Me.lboxregistration.Name = "lboxregistration"
        Me.lboxregistration.Size = New System.Drawing.Size(295, 178)
        Me.lboxregistration.Sorted = True
        Me.lboxregistration.TabIndex = 52
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(579, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 54
        Me.lblmode.Text = "INSERT MODE"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.LBMessage)
        Me.Panel3.Controls.Add(Me.gridcate)
        Me.Panel3.Controls.Add(Me.gridtxtdesig)
        Me.Panel3.Controls.Add(Me.tbc)
        Me.Panel3.Controls.Add(Me.lboxregistration)
        Me.Panel3.Controls.Add(Me.griddept)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Location = New System.Drawing.Point(4, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(707, 427)
        Me.Panel3.TabIndex = 503
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(7, 385)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(327, 36)
        Me.Panel8.TabIndex = 537
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(241, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&xit"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(7, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 565
        Me.btnnew1.Text = "&New"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(85, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&Save"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(163, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 567
        Me.btndelete1.Text = "&Delete"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(348, 386)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 507
        Me.LBMessage.Text = "Message"
        '
        'gridcate
        '
        Me.gridcate.DbQuery = Nothing
        Me.gridcate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridcate.Location = New System.Drawing.Point(427, 393)
        Me.gridcate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridcate.Name = "gridcate"
        Me.gridcate.Size = New System.Drawing.Size(269, 24)
        Me.gridcate.TabIndex = 4
        Me.gridcate.TabNm = Nothing
        Me.gridcate.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridcate.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtdesig
        '
        Me.gridtxtdesig.DbQuery = Nothing
        Me.gridtxtdesig.Location = New System.Drawing.Point(427, 396)
        Me.gridtxtdesig.Name = "gridtxtdesig"
        Me.gridtxtdesig.Size = New System.Drawing.Size(269, 20)
        Me.gridtxtdesig.TabIndex = 3
        Me.gridtxtdesig.TabNm = Nothing
        Me.gridtxtdesig.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdesig.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'tbc
        '
        Me.tbc.Controls.Add(Me.tbc1)
        Me.tbc.Controls.Add(Me.tbc2)
        Me.tbc.Location = New System.Drawing.Point(5, 184)
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(696, 200)
        Me.tbc.TabIndex = 505
        '
        'tbc1
        '
        Me.tbc1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbc1.Controls.Add(Me.btnbrowse)
        Me.tbc1.Controls.Add(Me.PictureBox1)
        Me.tbc1.Controls.Add(Me.txtprecity)
        Me.tbc1.Controls.Add(Me.txtimgfilenm)
        Me.tbc1.Controls.Add(Me.lbaddress)
        Me.tbc1.Controls.Add(Me.lblimage)
        Me.tbc1.Controls.Add(Me.txtpreadd1)
        Me.tbc1.Controls.Add(Me.txtpreadd2)
        Me.tbc1.Controls.Add(Me.lbdistrict)
        Me.tbc1.Controls.Add(Me.txtpredistrict)
        Me.tbc1.Controls.Add(Me.lbcity)
        Me.tbc1.Controls.Add(Me.lbphone)
        Me.tbc1.Controls.Add(Me.txtprephone)
        Me.tbc1.Controls.Add(Me.lbemail)
        Me.tbc1.Controls.Add(Me.txtpreemail)
        Me.tbc1.Controls.Add(Me.txtpremobile)
        Me.tbc1.Controls.Add(Me.lbstate)
        Me.tbc1.Controls.Add(Me.lbmobile)
        Me.tbc1.Controls.Add(Me.txtprestate)
        Me.tbc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbc1.Location = New System.Drawing.Point(4, 22)
        Me.tbc1.Name = "tbc1"
        Me.tbc1.Padding = New System.Windows.Forms.Padding(3)
        Me.tbc1.Size = New System.Drawing.Size(688, 174)
        Me.tbc1.TabIndex = 0
        Me.tbc1.Text = "                             Present Address                                "
        Me.tbc1.UseVisualStyleBackColor = True
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(624, 5)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(57, 23)
        Me.btnbrowse.TabIndex = 507
        Me.btnbrowse.Text = "Button1"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(520, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(162, 136)
        Me.PictureBox1.TabIndex = 504
        Me.PictureBox1.TabStop = False
        '
        'txtimgfilenm
        '
        Me.txtimgfilenm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtimgfilenm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtimgfilenm.Location = New System.Drawing.Point(520, 7)
        Me.txtimgfilenm.Name = "txtimgfilenm"
        Me.txtimgfilenm.Size = New System.Drawing.Size(100, 22)
        Me.txtimgfilenm.TabIndex = 506
        '
        'lblimage
        '
        Me.lblimage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblimage.ForeColor = System.Drawing.Color.Navy
        Me.lblimage.Location = New System.Drawing.Point(392, 12)
        Me.lblimage.Name = "lblimage"
        Me.lblimage.Size = New System.Drawing.Size(124, 21)
        Me.lblimage.TabIndex = 505
        Me.lblimage.Text = "Image File Name"
        '
        'tbc2
        '
        Me.tbc2.Controls.Add(Me.txtref)
        Me.tbc2.Controls.Add(Me.lblrefernce)
        Me.tbc2.Controls.Add(Me.cmbstatus)
        Me.tbc2.Controls.Add(Me.txtpercity)
        Me.tbc2.Controls.Add(Me.lblstatus)
        Me.tbc2.Controls.Add(Me.Label1)
        Me.tbc2.Controls.Add(Me.txtperadd1)
        Me.tbc2.Controls.Add(Me.txtperadd2)
        Me.tbc2.Controls.Add(Me.txtbloodgrp)
        Me.tbc2.Controls.Add(Me.lblbloodgroup)
        Me.tbc2.Controls.Add(Me.Label4)
        Me.tbc2.Controls.Add(Me.lblresigndt)
        Me.tbc2.Controls.Add(Me.txtperdistrict)
        Me.tbc2.Controls.Add(Me.lbljoindt)
        Me.tbc2.Controls.Add(Me.Label5)
        Me.tbc2.Controls.Add(Me.dtpresdt)
        Me.tbc2.Controls.Add(Me.Label6)
        Me.tbc2.Controls.Add(Me.dtpjoindt)
        Me.tbc2.Controls.Add(Me.txtperphone)
        Me.tbc2.Controls.Add(Me.dtpbirthdt)
        Me.tbc2.Controls.Add(Me.Label7)
        Me.tbc2.Controls.Add(Me.mktresdt)
        Me.tbc2.Controls.Add(Me.txtperemail)
        Me.tbc2.Controls.Add(Me.mktjoindt)
        Me.tbc2.Controls.Add(Me.txtpermob)
        Me.tbc2.Controls.Add(Me.mktbirthdt)
        Me.tbc2.Controls.Add(Me.Label9)
        Me.tbc2.Controls.Add(Me.lblbirthdt)
        Me.tbc2.Controls.Add(Me.Label10)
        Me.tbc2.Controls.Add(Me.txtperstate)
        Me.tbc2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbc2.Location = New System.Drawing.Point(4, 22)
        Me.tbc2.Name = "tbc2"
        Me.tbc2.Padding = New System.Windows.Forms.Padding(3)
        Me.tbc2.Size = New System.Drawing.Size(688, 174)
        Me.tbc2.TabIndex = 1
        Me.tbc2.Text = "                            Permanent Address                            "
        Me.tbc2.UseVisualStyleBackColor = True
        '
        'txtref
        '
        Me.txtref.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtref.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtref.Location = New System.Drawing.Point(519, 4)
        Me.txtref.Margin = New System.Windows.Forms.Padding(4)
        Me.txtref.MaxLength = 10
        Me.txtref.Name = "txtref"
        Me.txtref.Size = New System.Drawing.Size(132, 22)
        Me.txtref.TabIndex = 21
        '
        'lblrefernce
        '
        Me.lblrefernce.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrefernce.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblrefernce.Location = New System.Drawing.Point(424, 8)
        Me.lblrefernce.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblrefernce.Name = "lblrefernce"
        Me.lblrefernce.Size = New System.Drawing.Size(91, 16)
        Me.lblrefernce.TabIndex = 92
        Me.lblrefernce.Text = "Reference"
        Me.lblrefernce.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpercity
        '
        Me.txtpercity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpercity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpercity.Location = New System.Drawing.Point(81, 57)
        Me.txtpercity.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpercity.MaxLength = 50
        Me.txtpercity.Name = "txtpercity"
        Me.txtpercity.Size = New System.Drawing.Size(326, 22)
        Me.txtpercity.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 16)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Address "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtperadd1
        '
        Me.txtperadd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperadd1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperadd1.Location = New System.Drawing.Point(81, 9)
        Me.txtperadd1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperadd1.MaxLength = 50
        Me.txtperadd1.Name = "txtperadd1"
        Me.txtperadd1.Size = New System.Drawing.Size(326, 22)
        Me.txtperadd1.TabIndex = 13
        '
        'txtperadd2
        '
        Me.txtperadd2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperadd2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperadd2.Location = New System.Drawing.Point(81, 33)
        Me.txtperadd2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperadd2.MaxLength = 50
        Me.txtperadd2.Name = "txtperadd2"
        Me.txtperadd2.Size = New System.Drawing.Size(326, 22)
        Me.txtperadd2.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(1, 85)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "District "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtperdistrict
        '
        Me.txtperdistrict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperdistrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperdistrict.Location = New System.Drawing.Point(81, 81)
        Me.txtperdistrict.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperdistrict.MaxLength = 50
        Me.txtperdistrict.Name = "txtperdistrict"
        Me.txtperdistrict.Size = New System.Drawing.Size(132, 22)
        Me.txtperdistrict.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(19, 61)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 16)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "City "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(5, 108)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "Phone "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtperphone
        '
        Me.txtperphone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperphone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperphone.Location = New System.Drawing.Point(81, 105)
        Me.txtperphone.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperphone.MaxLength = 50
        Me.txtperphone.Name = "txtperphone"
        Me.txtperphone.Size = New System.Drawing.Size(132, 22)
        Me.txtperphone.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Location = New System.Drawing.Point(5, 133)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "E-Mail "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtperemail
        '
        Me.txtperemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperemail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperemail.Location = New System.Drawing.Point(81, 129)
        Me.txtperemail.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperemail.MaxLength = 50
        Me.txtperemail.Name = "txtperemail"
        Me.txtperemail.Size = New System.Drawing.Size(326, 22)
        Me.txtperemail.TabIndex = 20
        '
        'txtpermob
        '
        Me.txtpermob.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpermob.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpermob.Location = New System.Drawing.Point(273, 105)
        Me.txtpermob.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpermob.MaxLength = 10
        Me.txtpermob.Name = "txtpermob"
        Me.txtpermob.Size = New System.Drawing.Size(134, 22)
        Me.txtpermob.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(216, 83)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 16)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "State "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(215, 108)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "Mobile "
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtperstate
        '
        Me.txtperstate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtperstate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtperstate.Location = New System.Drawing.Point(273, 81)
        Me.txtperstate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtperstate.MaxLength = 50
        Me.txtperstate.Name = "txtperstate"
        Me.txtperstate.Size = New System.Drawing.Size(134, 22)
        Me.txtperstate.TabIndex = 17
        '
        'griddept
        '
        Me.griddept.DbQuery = Nothing
        Me.griddept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.griddept.Location = New System.Drawing.Point(433, 392)
        Me.griddept.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.griddept.Name = "griddept"
        Me.griddept.Size = New System.Drawing.Size(269, 24)
        Me.griddept.TabIndex = 2
        Me.griddept.TabNm = Nothing
        Me.griddept.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griddept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-2, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(717, 28)
        Me.lbltitle.TabIndex = 504
        Me.lbltitle.Text = "EMPLOYEE   MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(8, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 505
        Me.LblRight.Text = "Rights"
        '
        'Frm108_EmpMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(717, 463)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm108_EmpMaster"
        Me.Text = "Frm108_EmpMaster"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.tbc.ResumeLayout(False)
        Me.tbc1.ResumeLayout(False)
        Me.tbc1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbc2.ResumeLayout(False)
        Me.tbc2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
