Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AddUser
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
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lbluserid = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblEmployee = New System.Windows.Forms.Label()
        Me.txtdesig = New System.Windows.Forms.TextBox()
        Me.cmbusertype = New System.Windows.Forms.ComboBox()
        Me.txtconfirm = New System.Windows.Forms.TextBox()
        Me.txtpassword = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtusernm = New System.Windows.Forms.TextBox()
        Me.txtuserid = New System.Windows.Forms.TextBox()
        Me.lblusernm = New System.Windows.Forms.Label()
        Me.lblpassword = New System.Windows.Forms.Label()
        Me.lblconfirm = New System.Windows.Forms.Label()
        Me.lbldesig = New System.Windows.Forms.Label()
        Me.lblusertype = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dtpbirthdate = New System.Windows.Forms.DateTimePicker()
        Me.lblbirthdate = New System.Windows.Forms.Label()
        Me.txtemailid = New System.Windows.Forms.TextBox()
        Me.txtstate = New System.Windows.Forms.TextBox()
        Me.txtcity = New System.Windows.Forms.TextBox()
        Me.txtadd2 = New System.Windows.Forms.TextBox()
        Me.txtadd1 = New System.Windows.Forms.TextBox()
        Me.lblstate = New System.Windows.Forms.Label()
        Me.lblcity = New System.Windows.Forms.Label()
        Me.lbladd2 = New System.Windows.Forms.Label()
        Me.txtphoneno = New System.Windows.Forms.TextBox()
        Me.txtmobile = New System.Windows.Forms.TextBox()
        Me.lblemailid = New System.Windows.Forms.Label()
        Me.lbladd1 = New System.Windows.Forms.Label()
        Me.lblphone = New System.Windows.Forms.Label()
        Me.lblmobile = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lboxregistration = New System.Windows.Forms.ListBox()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.GridtxtEmployee = New Inventory.gridtxt1()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltitle.Location = New System.Drawing.Point(-3, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(627, 31)
        Me.lbltitle.TabIndex = 48
        Me.lbltitle.Text = "Add New User"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbluserid
        '
        Me.lbluserid.AutoSize = True
        Me.lbluserid.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lbluserid.ForeColor = System.Drawing.Color.Navy
        Me.lbluserid.Location = New System.Drawing.Point(87, 23)
        Me.lbluserid.Name = "lbluserid"
        Me.lbluserid.Size = New System.Drawing.Size(47, 15)
        Me.lbluserid.TabIndex = 49
        Me.lbluserid.Text = "User Id"
        Me.lbluserid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblEmployee)
        Me.Panel1.Controls.Add(Me.txtdesig)
        Me.Panel1.Controls.Add(Me.cmbusertype)
        Me.Panel1.Controls.Add(Me.txtconfirm)
        Me.Panel1.Controls.Add(Me.txtpassword)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtusernm)
        Me.Panel1.Controls.Add(Me.txtuserid)
        Me.Panel1.Controls.Add(Me.lblusernm)
        Me.Panel1.Controls.Add(Me.lblpassword)
        Me.Panel1.Controls.Add(Me.lblconfirm)
        Me.Panel1.Controls.Add(Me.lbldesig)
        Me.Panel1.Controls.Add(Me.lblusertype)
        Me.Panel1.Controls.Add(Me.lbluserid)
        Me.Panel1.Location = New System.Drawing.Point(9, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(307, 242)
        Me.Panel1.TabIndex = 0
        '
        'lblEmployee
        '
        Me.lblEmployee.AutoSize = True
        Me.lblEmployee.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblEmployee.ForeColor = System.Drawing.Color.Navy
        Me.lblEmployee.Location = New System.Drawing.Point(35, 197)
        Me.lblEmployee.Name = "lblEmployee"
        Me.lblEmployee.Size = New System.Drawing.Size(99, 15)
        Me.lblEmployee.TabIndex = 125
        Me.lblEmployee.Text = "Employee Name"
        Me.lblEmployee.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtdesig
        '
        Me.txtdesig.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesig.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdesig.Location = New System.Drawing.Point(139, 165)
        Me.txtdesig.MaxLength = 50
        Me.txtdesig.Name = "txtdesig"
        Me.txtdesig.Size = New System.Drawing.Size(158, 26)
        Me.txtdesig.TabIndex = 4
        '
        'cmbusertype
        '
        Me.cmbusertype.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbusertype.FormattingEnabled = True
        Me.cmbusertype.Items.AddRange(New Object() {"User", "Admin"})
        Me.cmbusertype.Location = New System.Drawing.Point(139, 136)
        Me.cmbusertype.Name = "cmbusertype"
        Me.cmbusertype.Size = New System.Drawing.Size(160, 26)
        Me.cmbusertype.TabIndex = 3
        '
        'txtconfirm
        '
        Me.txtconfirm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtconfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtconfirm.Location = New System.Drawing.Point(139, 107)
        Me.txtconfirm.MaxLength = 50
        Me.txtconfirm.Name = "txtconfirm"
        Me.txtconfirm.Size = New System.Drawing.Size(158, 26)
        Me.txtconfirm.TabIndex = 2
        Me.txtconfirm.UseSystemPasswordChar = True
        '
        'txtpassword
        '
        Me.txtpassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassword.Location = New System.Drawing.Point(139, 78)
        Me.txtpassword.MaxLength = 50
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.Size = New System.Drawing.Size(158, 26)
        Me.txtpassword.TabIndex = 1
        Me.txtpassword.UseSystemPasswordChar = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 20)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "User Details"
        '
        'txtusernm
        '
        Me.txtusernm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtusernm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtusernm.Location = New System.Drawing.Point(139, 49)
        Me.txtusernm.MaxLength = 50
        Me.txtusernm.Name = "txtusernm"
        Me.txtusernm.Size = New System.Drawing.Size(158, 26)
        Me.txtusernm.TabIndex = 0
        '
        'txtuserid
        '
        Me.txtuserid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtuserid.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtuserid.Location = New System.Drawing.Point(139, 20)
        Me.txtuserid.Name = "txtuserid"
        Me.txtuserid.ReadOnly = True
        Me.txtuserid.Size = New System.Drawing.Size(113, 26)
        Me.txtuserid.TabIndex = 123
        '
        'lblusernm
        '
        Me.lblusernm.AutoSize = True
        Me.lblusernm.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblusernm.ForeColor = System.Drawing.Color.Navy
        Me.lblusernm.Location = New System.Drawing.Point(63, 52)
        Me.lblusernm.Name = "lblusernm"
        Me.lblusernm.Size = New System.Drawing.Size(71, 15)
        Me.lblusernm.TabIndex = 55
        Me.lblusernm.Text = "User Name"
        Me.lblusernm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblpassword
        '
        Me.lblpassword.AutoSize = True
        Me.lblpassword.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblpassword.ForeColor = System.Drawing.Color.Navy
        Me.lblpassword.Location = New System.Drawing.Point(71, 81)
        Me.lblpassword.Name = "lblpassword"
        Me.lblpassword.Size = New System.Drawing.Size(63, 15)
        Me.lblpassword.TabIndex = 54
        Me.lblpassword.Text = "Password"
        Me.lblpassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblconfirm
        '
        Me.lblconfirm.AutoSize = True
        Me.lblconfirm.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblconfirm.ForeColor = System.Drawing.Color.Navy
        Me.lblconfirm.Location = New System.Drawing.Point(24, 110)
        Me.lblconfirm.Name = "lblconfirm"
        Me.lblconfirm.Size = New System.Drawing.Size(110, 15)
        Me.lblconfirm.TabIndex = 53
        Me.lblconfirm.Text = "Confirm Password"
        Me.lblconfirm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldesig
        '
        Me.lbldesig.AutoSize = True
        Me.lbldesig.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lbldesig.ForeColor = System.Drawing.Color.Navy
        Me.lbldesig.Location = New System.Drawing.Point(60, 168)
        Me.lbldesig.Name = "lbldesig"
        Me.lbldesig.Size = New System.Drawing.Size(74, 15)
        Me.lbldesig.TabIndex = 52
        Me.lbldesig.Text = "Designation"
        Me.lbldesig.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblusertype
        '
        Me.lblusertype.AutoSize = True
        Me.lblusertype.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblusertype.ForeColor = System.Drawing.Color.Navy
        Me.lblusertype.Location = New System.Drawing.Point(71, 139)
        Me.lblusertype.Name = "lblusertype"
        Me.lblusertype.Size = New System.Drawing.Size(63, 15)
        Me.lblusertype.TabIndex = 51
        Me.lblusertype.Text = "User Type"
        Me.lblusertype.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.dtpbirthdate)
        Me.Panel2.Controls.Add(Me.lblbirthdate)
        Me.Panel2.Controls.Add(Me.txtemailid)
        Me.Panel2.Controls.Add(Me.txtstate)
        Me.Panel2.Controls.Add(Me.txtcity)
        Me.Panel2.Controls.Add(Me.txtadd2)
        Me.Panel2.Controls.Add(Me.txtadd1)
        Me.Panel2.Controls.Add(Me.lblstate)
        Me.Panel2.Controls.Add(Me.lblcity)
        Me.Panel2.Controls.Add(Me.lbladd2)
        Me.Panel2.Controls.Add(Me.txtphoneno)
        Me.Panel2.Controls.Add(Me.txtmobile)
        Me.Panel2.Controls.Add(Me.lblemailid)
        Me.Panel2.Controls.Add(Me.lbladd1)
        Me.Panel2.Controls.Add(Me.lblphone)
        Me.Panel2.Controls.Add(Me.lblmobile)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(9, 253)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(583, 176)
        Me.Panel2.TabIndex = 3
        '
        'dtpbirthdate
        '
        Me.dtpbirthdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpbirthdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpbirthdate.Location = New System.Drawing.Point(102, 25)
        Me.dtpbirthdate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpbirthdate.Name = "dtpbirthdate"
        Me.dtpbirthdate.Size = New System.Drawing.Size(120, 26)
        Me.dtpbirthdate.TabIndex = 5
        '
        'lblbirthdate
        '
        Me.lblbirthdate.AutoSize = True
        Me.lblbirthdate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblbirthdate.ForeColor = System.Drawing.Color.Navy
        Me.lblbirthdate.Location = New System.Drawing.Point(36, 28)
        Me.lblbirthdate.Name = "lblbirthdate"
        Me.lblbirthdate.Size = New System.Drawing.Size(61, 15)
        Me.lblbirthdate.TabIndex = 71
        Me.lblbirthdate.Text = "Birth Date"
        '
        'txtemailid
        '
        Me.txtemailid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtemailid.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemailid.Location = New System.Drawing.Point(374, 82)
        Me.txtemailid.MaxLength = 50
        Me.txtemailid.Name = "txtemailid"
        Me.txtemailid.Size = New System.Drawing.Size(195, 26)
        Me.txtemailid.TabIndex = 12
        '
        'txtstate
        '
        Me.txtstate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstate.Location = New System.Drawing.Point(374, 53)
        Me.txtstate.MaxLength = 50
        Me.txtstate.Name = "txtstate"
        Me.txtstate.Size = New System.Drawing.Size(195, 26)
        Me.txtstate.TabIndex = 11
        '
        'txtcity
        '
        Me.txtcity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcity.Location = New System.Drawing.Point(374, 24)
        Me.txtcity.MaxLength = 50
        Me.txtcity.Name = "txtcity"
        Me.txtcity.Size = New System.Drawing.Size(195, 26)
        Me.txtcity.TabIndex = 10
        '
        'txtadd2
        '
        Me.txtadd2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtadd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtadd2.Location = New System.Drawing.Point(102, 141)
        Me.txtadd2.MaxLength = 50
        Me.txtadd2.Name = "txtadd2"
        Me.txtadd2.Size = New System.Drawing.Size(195, 26)
        Me.txtadd2.TabIndex = 9
        '
        'txtadd1
        '
        Me.txtadd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtadd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtadd1.Location = New System.Drawing.Point(102, 112)
        Me.txtadd1.MaxLength = 50
        Me.txtadd1.Name = "txtadd1"
        Me.txtadd1.Size = New System.Drawing.Size(195, 26)
        Me.txtadd1.TabIndex = 8
        '
        'lblstate
        '
        Me.lblstate.AutoSize = True
        Me.lblstate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblstate.ForeColor = System.Drawing.Color.Navy
        Me.lblstate.Location = New System.Drawing.Point(334, 56)
        Me.lblstate.Name = "lblstate"
        Me.lblstate.Size = New System.Drawing.Size(35, 15)
        Me.lblstate.TabIndex = 69
        Me.lblstate.Text = "State"
        '
        'lblcity
        '
        Me.lblcity.AutoSize = True
        Me.lblcity.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblcity.ForeColor = System.Drawing.Color.Navy
        Me.lblcity.Location = New System.Drawing.Point(342, 27)
        Me.lblcity.Name = "lblcity"
        Me.lblcity.Size = New System.Drawing.Size(27, 15)
        Me.lblcity.TabIndex = 67
        Me.lblcity.Text = "City"
        '
        'lbladd2
        '
        Me.lbladd2.AutoSize = True
        Me.lbladd2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lbladd2.ForeColor = System.Drawing.Color.Navy
        Me.lbladd2.Location = New System.Drawing.Point(62, 144)
        Me.lbladd2.Name = "lbladd2"
        Me.lbladd2.Size = New System.Drawing.Size(35, 15)
        Me.lbladd2.TabIndex = 65
        Me.lbladd2.Text = "Add2"
        '
        'txtphoneno
        '
        Me.txtphoneno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtphoneno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtphoneno.Location = New System.Drawing.Point(102, 83)
        Me.txtphoneno.MaxLength = 10
        Me.txtphoneno.Name = "txtphoneno"
        Me.txtphoneno.Size = New System.Drawing.Size(195, 26)
        Me.txtphoneno.TabIndex = 7
        '
        'txtmobile
        '
        Me.txtmobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmobile.Location = New System.Drawing.Point(102, 54)
        Me.txtmobile.MaxLength = 10
        Me.txtmobile.Name = "txtmobile"
        Me.txtmobile.Size = New System.Drawing.Size(195, 26)
        Me.txtmobile.TabIndex = 6
        '
        'lblemailid
        '
        Me.lblemailid.AutoSize = True
        Me.lblemailid.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblemailid.ForeColor = System.Drawing.Color.Navy
        Me.lblemailid.Location = New System.Drawing.Point(317, 85)
        Me.lblemailid.Name = "lblemailid"
        Me.lblemailid.Size = New System.Drawing.Size(52, 15)
        Me.lblemailid.TabIndex = 63
        Me.lblemailid.Text = "Email Id"
        '
        'lbladd1
        '
        Me.lbladd1.AutoSize = True
        Me.lbladd1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lbladd1.ForeColor = System.Drawing.Color.Navy
        Me.lbladd1.Location = New System.Drawing.Point(62, 115)
        Me.lbladd1.Name = "lbladd1"
        Me.lbladd1.Size = New System.Drawing.Size(35, 15)
        Me.lbladd1.TabIndex = 62
        Me.lbladd1.Text = "Add1"
        '
        'lblphone
        '
        Me.lblphone.AutoSize = True
        Me.lblphone.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblphone.ForeColor = System.Drawing.Color.Navy
        Me.lblphone.Location = New System.Drawing.Point(32, 86)
        Me.lblphone.Name = "lblphone"
        Me.lblphone.Size = New System.Drawing.Size(65, 15)
        Me.lblphone.TabIndex = 61
        Me.lblphone.Text = "Phone No."
        '
        'lblmobile
        '
        Me.lblmobile.AutoSize = True
        Me.lblmobile.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblmobile.ForeColor = System.Drawing.Color.Navy
        Me.lblmobile.Location = New System.Drawing.Point(32, 57)
        Me.lblmobile.Name = "lblmobile"
        Me.lblmobile.Size = New System.Drawing.Size(65, 15)
        Me.lblmobile.TabIndex = 60
        Me.lblmobile.Text = "Mobile No."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Personal Details"
        '
        'lboxregistration
        '
        Me.lboxregistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lboxregistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxregistration.FormattingEnabled = True
        Me.lboxregistration.ItemHeight = 16
        Me.lboxregistration.Location = New System.Drawing.Point(320, 4)
        Me.lboxregistration.Name = "lboxregistration"
        Me.lboxregistration.Size = New System.Drawing.Size(272, 242)
        Me.lboxregistration.TabIndex = 2
        '
        'lblmode
        '
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(468, 7)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(134, 16)
        Me.lblmode.TabIndex = 54
        Me.lblmode.Text = "INSERT MODE"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.GridtxtEmployee)
        Me.Panel3.Controls.Add(Me.PanBtn)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.lboxregistration)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Location = New System.Drawing.Point(9, 34)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(604, 475)
        Me.Panel3.TabIndex = 503
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(119, 431)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(364, 38)
        Me.PanBtn.TabIndex = 4
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.Image = Global.My.Resources.Resources.Exit_ico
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
        Me.btndelete1.Image = Global.My.Resources.Resources.deletebtn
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
        Me.btnsave1.Image = Global.My.Resources.Resources.Save_Ico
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
        Me.btnnew1.Image = Global.My.Resources.Resources.NewDoc_ico
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 4
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'GridtxtEmployee
        '
        Me.GridtxtEmployee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEmployee.CheckValue = False
        Me.GridtxtEmployee.DbQuery = Nothing
        Me.GridtxtEmployee.Location = New System.Drawing.Point(149, 200)
        Me.GridtxtEmployee.Name = "GridtxtEmployee"
        Me.GridtxtEmployee.Size = New System.Drawing.Size(158, 22)
        Me.GridtxtEmployee.TabIndex = 1
        Me.GridtxtEmployee.TabNm = Nothing
        Me.GridtxtEmployee.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtEmployee.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Frm_AddUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 517)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_AddUser"
        Me.Text = "Registrationmaster"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lbluserid As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblusernm As System.Windows.Forms.Label
    Friend WithEvents lblpassword As System.Windows.Forms.Label
    Friend WithEvents lblconfirm As System.Windows.Forms.Label
    Friend WithEvents lbldesig As System.Windows.Forms.Label
    Friend WithEvents lblusertype As System.Windows.Forms.Label
    Friend WithEvents txtuserid As System.Windows.Forms.TextBox
    Friend WithEvents txtusernm As System.Windows.Forms.TextBox
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtconfirm As System.Windows.Forms.TextBox
    Friend WithEvents txtdesig As System.Windows.Forms.TextBox
    Friend WithEvents cmbusertype As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblemailid As System.Windows.Forms.Label
    Friend WithEvents lbladd1 As System.Windows.Forms.Label
    Friend WithEvents lblphone As System.Windows.Forms.Label
    Friend WithEvents lblmobile As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtphoneno As System.Windows.Forms.TextBox
    Friend WithEvents txtmobile As System.Windows.Forms.TextBox
    Friend WithEvents lboxregistration As System.Windows.Forms.ListBox
    Friend WithEvents lbladd2 As System.Windows.Forms.Label
    Friend WithEvents lblstate As System.Windows.Forms.Label
    Friend WithEvents lblcity As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents txtadd1 As System.Windows.Forms.TextBox
    Friend WithEvents txtadd2 As System.Windows.Forms.TextBox
    Friend WithEvents txtcity As System.Windows.Forms.TextBox
    Friend WithEvents txtstate As System.Windows.Forms.TextBox
    Friend WithEvents txtemailid As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblbirthdate As System.Windows.Forms.Label
    Friend WithEvents dtpbirthdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblEmployee As System.Windows.Forms.Label
    Friend WithEvents GridtxtEmployee As Inventory.gridtxt1
End Class
End Namespace
