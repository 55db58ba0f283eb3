Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm107_CompanyMaster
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtalias = New System.Windows.Forms.TextBox()
        Me.lbaliaseng = New System.Windows.Forms.Label()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.lbnameeng = New System.Windows.Forms.Label()
        Me.lbno = New System.Windows.Forms.Label()
        Me.lbsrno = New System.Windows.Forms.Label()
        Me.txtsrno = New System.Windows.Forms.TextBox()
        Me.txtlicno = New System.Windows.Forms.TextBox()
        Me.lbother = New System.Windows.Forms.Label()
        Me.txtregno = New System.Windows.Forms.TextBox()
        Me.lbregno = New System.Windows.Forms.Label()
        Me.txtstax = New System.Windows.Forms.TextBox()
        Me.lbstax = New System.Windows.Forms.Label()
        Me.txtcst = New System.Windows.Forms.TextBox()
        Me.lbcst = New System.Windows.Forms.Label()
        Me.txtgst = New System.Windows.Forms.TextBox()
        Me.lbgst = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.lbemail = New System.Windows.Forms.Label()
        Me.txtmobile = New System.Windows.Forms.TextBox()
        Me.lbmobile = New System.Windows.Forms.Label()
        Me.txtphone = New System.Windows.Forms.TextBox()
        Me.lbphone = New System.Windows.Forms.Label()
        Me.txtcity = New System.Windows.Forms.TextBox()
        Me.lbcity = New System.Windows.Forms.Label()
        Me.txtaddress2 = New System.Windows.Forms.TextBox()
        Me.txtaddress1 = New System.Windows.Forms.TextBox()
        Me.lbaddress = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbconstitution = New System.Windows.Forms.ComboBox()
        Me.lbaccttype = New System.Windows.Forms.Label()
        Me.txtpanno = New System.Windows.Forms.TextBox()
        Me.lbpanno = New System.Windows.Forms.Label()
        Me.lbacctyear = New System.Windows.Forms.Label()
        Me.lbto = New System.Windows.Forms.Label()
        Me.chkihide = New System.Windows.Forms.CheckBox()
        Me.txtsetting = New System.Windows.Forms.TextBox()
        Me.lbsetting = New System.Windows.Forms.Label()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.dtpaccyear = New System.Windows.Forms.DateTimePicker()
        Me.dtpaccyearto = New System.Windows.Forms.DateTimePicker()
        Me.lbldb = New System.Windows.Forms.Label()
        Me.txtdb = New System.Windows.Forms.TextBox()
        Me.dtpgstdt = New System.Windows.Forms.MaskedTextBox()
        Me.dtpcstdt = New System.Windows.Forms.MaskedTextBox()
        Me.dtpstdt = New System.Windows.Forms.MaskedTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtShortName = New System.Windows.Forms.TextBox()
        Me.lblShortName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAdPass = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.txtno1 = New System.Windows.Forms.TextBox()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtalias
        '
        Me.txtalias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtalias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtalias.Location = New System.Drawing.Point(84, 56)
        Me.txtalias.MaxLength = 50
        Me.txtalias.Name = "txtalias"
        Me.txtalias.Size = New System.Drawing.Size(312, 22)
        Me.txtalias.TabIndex = 4
        '
        'lbaliaseng
        '
        Me.lbaliaseng.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaliaseng.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaliaseng.Location = New System.Drawing.Point(4, 59)
        Me.lbaliaseng.Name = "lbaliaseng"
        Me.lbaliaseng.Size = New System.Drawing.Size(80, 21)
        Me.lbaliaseng.TabIndex = 8
        Me.lbaliaseng.Text = "Alias"
        Me.lbaliaseng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtname
        '
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtname.Location = New System.Drawing.Point(84, 31)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(312, 22)
        Me.txtname.TabIndex = 2
        '
        'lbnameeng
        '
        Me.lbnameeng.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbnameeng.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbnameeng.Location = New System.Drawing.Point(4, 34)
        Me.lbnameeng.Name = "lbnameeng"
        Me.lbnameeng.Size = New System.Drawing.Size(80, 21)
        Me.lbnameeng.TabIndex = 7
        Me.lbnameeng.Text = "Name"
        Me.lbnameeng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbno
        '
        Me.lbno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbno.Location = New System.Drawing.Point(4, 8)
        Me.lbno.Name = "lbno"
        Me.lbno.Size = New System.Drawing.Size(80, 21)
        Me.lbno.TabIndex = 28
        Me.lbno.Text = "No"
        Me.lbno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbsrno
        '
        Me.lbsrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsrno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbsrno.Location = New System.Drawing.Point(160, 6)
        Me.lbsrno.Name = "lbsrno"
        Me.lbsrno.Size = New System.Drawing.Size(90, 21)
        Me.lbsrno.TabIndex = 29
        Me.lbsrno.Text = "Sr No"
        Me.lbsrno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtsrno
        '
        Me.txtsrno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrno.Location = New System.Drawing.Point(251, 6)
        Me.txtsrno.MaxLength = 10
        Me.txtsrno.Name = "txtsrno"
        Me.txtsrno.Size = New System.Drawing.Size(53, 22)
        Me.txtsrno.TabIndex = 1
        '
        'txtlicno
        '
        Me.txtlicno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlicno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno.Location = New System.Drawing.Point(490, 129)
        Me.txtlicno.MaxLength = 50
        Me.txtlicno.Name = "txtlicno"
        Me.txtlicno.Size = New System.Drawing.Size(217, 22)
        Me.txtlicno.TabIndex = 25
        '
        'lbother
        '
        Me.lbother.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbother.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbother.Location = New System.Drawing.Point(409, 131)
        Me.lbother.Name = "lbother"
        Me.lbother.Size = New System.Drawing.Size(80, 21)
        Me.lbother.TabIndex = 69
        Me.lbother.Text = "Lic No"
        Me.lbother.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtregno
        '
        Me.txtregno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtregno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtregno.Location = New System.Drawing.Point(490, 103)
        Me.txtregno.MaxLength = 50
        Me.txtregno.Name = "txtregno"
        Me.txtregno.Size = New System.Drawing.Size(217, 22)
        Me.txtregno.TabIndex = 24
        '
        'lbregno
        '
        Me.lbregno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbregno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbregno.Location = New System.Drawing.Point(409, 106)
        Me.lbregno.Name = "lbregno"
        Me.lbregno.Size = New System.Drawing.Size(80, 21)
        Me.lbregno.TabIndex = 68
        Me.lbregno.Text = "Reg. No"
        Me.lbregno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtstax
        '
        Me.txtstax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstax.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtstax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstax.Location = New System.Drawing.Point(490, 76)
        Me.txtstax.MaxLength = 50
        Me.txtstax.Name = "txtstax"
        Me.txtstax.Size = New System.Drawing.Size(128, 22)
        Me.txtstax.TabIndex = 22
        '
        'lbstax
        '
        Me.lbstax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstax.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbstax.Location = New System.Drawing.Point(409, 79)
        Me.lbstax.Name = "lbstax"
        Me.lbstax.Size = New System.Drawing.Size(80, 21)
        Me.lbstax.TabIndex = 67
        Me.lbstax.Text = "GSTIN"
        Me.lbstax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcst
        '
        Me.txtcst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcst.Location = New System.Drawing.Point(490, 49)
        Me.txtcst.MaxLength = 50
        Me.txtcst.Name = "txtcst"
        Me.txtcst.Size = New System.Drawing.Size(128, 22)
        Me.txtcst.TabIndex = 20
        '
        'lbcst
        '
        Me.lbcst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcst.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbcst.Location = New System.Drawing.Point(409, 51)
        Me.lbcst.Name = "lbcst"
        Me.lbcst.Size = New System.Drawing.Size(80, 21)
        Me.lbcst.TabIndex = 66
        Me.lbcst.Text = "CST No"
        Me.lbcst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtgst
        '
        Me.txtgst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtgst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtgst.Location = New System.Drawing.Point(490, 23)
        Me.txtgst.MaxLength = 50
        Me.txtgst.Name = "txtgst"
        Me.txtgst.Size = New System.Drawing.Size(128, 22)
        Me.txtgst.TabIndex = 18
        '
        'lbgst
        '
        Me.lbgst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbgst.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbgst.Location = New System.Drawing.Point(409, 25)
        Me.lbgst.Name = "lbgst"
        Me.lbgst.Size = New System.Drawing.Size(80, 21)
        Me.lbgst.TabIndex = 65
        Me.lbgst.Text = "TIN No"
        Me.lbgst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(446, 2)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(259, 21)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "________________________Reg. Detail"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(2, 81)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(408, 21)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "____________________________________________Reg. Address"
        '
        'txtemail
        '
        Me.txtemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(84, 203)
        Me.txtemail.MaxLength = 50
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(312, 22)
        Me.txtemail.TabIndex = 11
        '
        'lbemail
        '
        Me.lbemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemail.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbemail.Location = New System.Drawing.Point(4, 204)
        Me.lbemail.Name = "lbemail"
        Me.lbemail.Size = New System.Drawing.Size(80, 21)
        Me.lbemail.TabIndex = 62
        Me.lbemail.Text = "E-Mail"
        Me.lbemail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtmobile
        '
        Me.txtmobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmobile.Location = New System.Drawing.Point(285, 177)
        Me.txtmobile.MaxLength = 10
        Me.txtmobile.Name = "txtmobile"
        Me.txtmobile.Size = New System.Drawing.Size(111, 22)
        Me.txtmobile.TabIndex = 10
        '
        'lbmobile
        '
        Me.lbmobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmobile.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbmobile.Location = New System.Drawing.Point(224, 177)
        Me.lbmobile.Name = "lbmobile"
        Me.lbmobile.Size = New System.Drawing.Size(61, 21)
        Me.lbmobile.TabIndex = 61
        Me.lbmobile.Text = "Mobile"
        Me.lbmobile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtphone
        '
        Me.txtphone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtphone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtphone.Location = New System.Drawing.Point(84, 177)
        Me.txtphone.MaxLength = 50
        Me.txtphone.Name = "txtphone"
        Me.txtphone.Size = New System.Drawing.Size(139, 22)
        Me.txtphone.TabIndex = 9
        '
        'lbphone
        '
        Me.lbphone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbphone.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbphone.Location = New System.Drawing.Point(4, 179)
        Me.lbphone.Name = "lbphone"
        Me.lbphone.Size = New System.Drawing.Size(80, 21)
        Me.lbphone.TabIndex = 58
        Me.lbphone.Text = "Phone"
        Me.lbphone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcity
        '
        Me.txtcity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcity.Location = New System.Drawing.Point(84, 151)
        Me.txtcity.MaxLength = 50
        Me.txtcity.Name = "txtcity"
        Me.txtcity.Size = New System.Drawing.Size(220, 22)
        Me.txtcity.TabIndex = 8
        '
        'lbcity
        '
        Me.lbcity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcity.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbcity.Location = New System.Drawing.Point(4, 153)
        Me.lbcity.Name = "lbcity"
        Me.lbcity.Size = New System.Drawing.Size(80, 21)
        Me.lbcity.TabIndex = 52
        Me.lbcity.Text = "City"
        Me.lbcity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtaddress2
        '
        Me.txtaddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaddress2.Location = New System.Drawing.Point(84, 126)
        Me.txtaddress2.MaxLength = 70
        Me.txtaddress2.Name = "txtaddress2"
        Me.txtaddress2.Size = New System.Drawing.Size(312, 22)
        Me.txtaddress2.TabIndex = 7
        '
        'txtaddress1
        '
        Me.txtaddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaddress1.Location = New System.Drawing.Point(84, 101)
        Me.txtaddress1.MaxLength = 70
        Me.txtaddress1.Name = "txtaddress1"
        Me.txtaddress1.Size = New System.Drawing.Size(312, 22)
        Me.txtaddress1.TabIndex = 6
        '
        'lbaddress
        '
        Me.lbaddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaddress.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaddress.Location = New System.Drawing.Point(4, 103)
        Me.lbaddress.Name = "lbaddress"
        Me.lbaddress.Size = New System.Drawing.Size(80, 21)
        Me.lbaddress.TabIndex = 47
        Me.lbaddress.Text = "Address"
        Me.lbaddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(446, 154)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 21)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "___________________Personal Detail"
        '
        'cbconstitution
        '
        Me.cbconstitution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbconstitution.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbconstitution.FormattingEnabled = True
        Me.cbconstitution.Items.AddRange(New Object() {"PARTNERSHIP", "PRIVATE LTD", "PROPERIETOR", "PUBLIC LTD"})
        Me.cbconstitution.Location = New System.Drawing.Point(490, 174)
        Me.cbconstitution.Margin = New System.Windows.Forms.Padding(2)
        Me.cbconstitution.Name = "cbconstitution"
        Me.cbconstitution.Size = New System.Drawing.Size(219, 24)
        Me.cbconstitution.TabIndex = 26
        '
        'lbaccttype
        '
        Me.lbaccttype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaccttype.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbaccttype.Location = New System.Drawing.Point(405, 174)
        Me.lbaccttype.Name = "lbaccttype"
        Me.lbaccttype.Size = New System.Drawing.Size(85, 21)
        Me.lbaccttype.TabIndex = 84
        Me.lbaccttype.Text = "Cons."
        Me.lbaccttype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpanno
        '
        Me.txtpanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpanno.Location = New System.Drawing.Point(490, 202)
        Me.txtpanno.MaxLength = 50
        Me.txtpanno.Name = "txtpanno"
        Me.txtpanno.Size = New System.Drawing.Size(219, 22)
        Me.txtpanno.TabIndex = 27
        '
        'lbpanno
        '
        Me.lbpanno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbpanno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbpanno.Location = New System.Drawing.Point(405, 204)
        Me.lbpanno.Name = "lbpanno"
        Me.lbpanno.Size = New System.Drawing.Size(85, 21)
        Me.lbpanno.TabIndex = 86
        Me.lbpanno.Text = "PAN No"
        Me.lbpanno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbacctyear
        '
        Me.lbacctyear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbacctyear.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbacctyear.Location = New System.Drawing.Point(404, 231)
        Me.lbacctyear.Name = "lbacctyear"
        Me.lbacctyear.Size = New System.Drawing.Size(59, 21)
        Me.lbacctyear.TabIndex = 88
        Me.lbacctyear.Text = "From"
        Me.lbacctyear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbto
        '
        Me.lbto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbto.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbto.Location = New System.Drawing.Point(586, 229)
        Me.lbto.Name = "lbto"
        Me.lbto.Size = New System.Drawing.Size(34, 21)
        Me.lbto.TabIndex = 90
        Me.lbto.Text = "To"
        Me.lbto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkihide
        '
        Me.chkihide.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkihide.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkihide.Location = New System.Drawing.Point(309, 151)
        Me.chkihide.Margin = New System.Windows.Forms.Padding(2)
        Me.chkihide.Name = "chkihide"
        Me.chkihide.Size = New System.Drawing.Size(88, 21)
        Me.chkihide.TabIndex = 31
        Me.chkihide.Text = "Hide"
        Me.chkihide.UseVisualStyleBackColor = True
        '
        'txtsetting
        '
        Me.txtsetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsetting.Location = New System.Drawing.Point(271, 227)
        Me.txtsetting.MaxLength = 50
        Me.txtsetting.Name = "txtsetting"
        Me.txtsetting.Size = New System.Drawing.Size(125, 22)
        Me.txtsetting.TabIndex = 33
        '
        'lbsetting
        '
        Me.lbsetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsetting.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbsetting.Location = New System.Drawing.Point(205, 228)
        Me.lbsetting.Name = "lbsetting"
        Me.lbsetting.Size = New System.Drawing.Size(63, 21)
        Me.lbsetting.TabIndex = 94
        Me.lbsetting.Text = "Setting"
        Me.lbsetting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.Control
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(375, 6)
        Me.txtcode.Margin = New System.Windows.Forms.Padding(2)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(67, 22)
        Me.txtcode.TabIndex = 106
        '
        'dtpaccyear
        '
        Me.dtpaccyear.CustomFormat = "dd/MM/yyyy"
        Me.dtpaccyear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpaccyear.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpaccyear.Location = New System.Drawing.Point(490, 229)
        Me.dtpaccyear.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpaccyear.Name = "dtpaccyear"
        Me.dtpaccyear.Size = New System.Drawing.Size(89, 22)
        Me.dtpaccyear.TabIndex = 28
        '
        'dtpaccyearto
        '
        Me.dtpaccyearto.CustomFormat = "dd/MM/yyyy"
        Me.dtpaccyearto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpaccyearto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpaccyearto.Location = New System.Drawing.Point(622, 228)
        Me.dtpaccyearto.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpaccyearto.Name = "dtpaccyearto"
        Me.dtpaccyearto.Size = New System.Drawing.Size(88, 22)
        Me.dtpaccyearto.TabIndex = 29
        '
        'lbldb
        '
        Me.lbldb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldb.ForeColor = System.Drawing.Color.Navy
        Me.lbldb.Location = New System.Drawing.Point(4, 228)
        Me.lbldb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbldb.Name = "lbldb"
        Me.lbldb.Size = New System.Drawing.Size(80, 21)
        Me.lbldb.TabIndex = 112
        Me.lbldb.Text = "DataBase"
        Me.lbldb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdb
        '
        Me.txtdb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdb.Location = New System.Drawing.Point(84, 228)
        Me.txtdb.Margin = New System.Windows.Forms.Padding(2)
        Me.txtdb.MaxLength = 50
        Me.txtdb.Name = "txtdb"
        Me.txtdb.Size = New System.Drawing.Size(117, 22)
        Me.txtdb.TabIndex = 32
        '
        'dtpgstdt
        '
        Me.dtpgstdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpgstdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpgstdt.Location = New System.Drawing.Point(620, 23)
        Me.dtpgstdt.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpgstdt.Mask = "00/00/0000"
        Me.dtpgstdt.Name = "dtpgstdt"
        Me.dtpgstdt.Size = New System.Drawing.Size(87, 22)
        Me.dtpgstdt.TabIndex = 19
        Me.dtpgstdt.ValidatingType = GetType(Date)
        '
        'dtpcstdt
        '
        Me.dtpcstdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpcstdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpcstdt.Location = New System.Drawing.Point(620, 49)
        Me.dtpcstdt.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpcstdt.Mask = "00/00/0000"
        Me.dtpcstdt.Name = "dtpcstdt"
        Me.dtpcstdt.Size = New System.Drawing.Size(87, 22)
        Me.dtpcstdt.TabIndex = 21
        Me.dtpcstdt.ValidatingType = GetType(Date)
        '
        'dtpstdt
        '
        Me.dtpstdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpstdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpstdt.Location = New System.Drawing.Point(620, 76)
        Me.dtpstdt.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpstdt.Mask = "00/00/0000"
        Me.dtpstdt.Name = "dtpstdt"
        Me.dtpstdt.Size = New System.Drawing.Size(87, 22)
        Me.dtpstdt.TabIndex = 23
        Me.dtpstdt.ValidatingType = GetType(Date)
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtShortName)
        Me.Panel2.Controls.Add(Me.lblShortName)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtAdPass)
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Controls.Add(Me.PanBtn)
        Me.Panel2.Controls.Add(Me.txtno1)
        Me.Panel2.Controls.Add(Me.txtdb)
        Me.Panel2.Controls.Add(Me.dtpstdt)
        Me.Panel2.Controls.Add(Me.lbldb)
        Me.Panel2.Controls.Add(Me.lbnameeng)
        Me.Panel2.Controls.Add(Me.dtpaccyearto)
        Me.Panel2.Controls.Add(Me.txtsetting)
        Me.Panel2.Controls.Add(Me.dtpcstdt)
        Me.Panel2.Controls.Add(Me.lbsetting)
        Me.Panel2.Controls.Add(Me.dtpaccyear)
        Me.Panel2.Controls.Add(Me.chkihide)
        Me.Panel2.Controls.Add(Me.txtname)
        Me.Panel2.Controls.Add(Me.dtpgstdt)
        Me.Panel2.Controls.Add(Me.lbaliaseng)
        Me.Panel2.Controls.Add(Me.txtalias)
        Me.Panel2.Controls.Add(Me.txtsrno)
        Me.Panel2.Controls.Add(Me.lbsrno)
        Me.Panel2.Controls.Add(Me.lbto)
        Me.Panel2.Controls.Add(Me.lbno)
        Me.Panel2.Controls.Add(Me.lbacctyear)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.txtpanno)
        Me.Panel2.Controls.Add(Me.lbaddress)
        Me.Panel2.Controls.Add(Me.lbpanno)
        Me.Panel2.Controls.Add(Me.cbconstitution)
        Me.Panel2.Controls.Add(Me.txtaddress1)
        Me.Panel2.Controls.Add(Me.lbaccttype)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtaddress2)
        Me.Panel2.Controls.Add(Me.lbcity)
        Me.Panel2.Controls.Add(Me.txtcity)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.lbgst)
        Me.Panel2.Controls.Add(Me.txtgst)
        Me.Panel2.Controls.Add(Me.lbcst)
        Me.Panel2.Controls.Add(Me.txtcst)
        Me.Panel2.Controls.Add(Me.lbstax)
        Me.Panel2.Controls.Add(Me.txtlicno)
        Me.Panel2.Controls.Add(Me.txtstax)
        Me.Panel2.Controls.Add(Me.lbother)
        Me.Panel2.Controls.Add(Me.txtphone)
        Me.Panel2.Controls.Add(Me.txtregno)
        Me.Panel2.Controls.Add(Me.lbphone)
        Me.Panel2.Controls.Add(Me.lbregno)
        Me.Panel2.Controls.Add(Me.lbmobile)
        Me.Panel2.Controls.Add(Me.txtemail)
        Me.Panel2.Controls.Add(Me.txtmobile)
        Me.Panel2.Controls.Add(Me.lbemail)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(6, 33)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(716, 447)
        Me.Panel2.TabIndex = 113
        '
        'txtShortName
        '
        Me.txtShortName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortName.Location = New System.Drawing.Point(84, 252)
        Me.txtShortName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtShortName.MaxLength = 50
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Size = New System.Drawing.Size(117, 22)
        Me.txtShortName.TabIndex = 117
        '
        'lblShortName
        '
        Me.lblShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShortName.ForeColor = System.Drawing.Color.Navy
        Me.lblShortName.Location = New System.Drawing.Point(4, 252)
        Me.lblShortName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblShortName.Name = "lblShortName"
        Me.lblShortName.Size = New System.Drawing.Size(80, 21)
        Me.lblShortName.TabIndex = 118
        Me.lblShortName.Text = "Short Name"
        Me.lblShortName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(356, 410)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 21)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Admin Password"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAdPass
        '
        Me.txtAdPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAdPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdPass.Location = New System.Drawing.Point(548, 407)
        Me.txtAdPass.MaxLength = 50
        Me.txtAdPass.Name = "txtAdPass"
        Me.txtAdPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAdPass.Size = New System.Drawing.Size(121, 22)
        Me.txtAdPass.TabIndex = 115
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(7, 279)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(703, 121)
        Me.DataGridView1.TabIndex = 114
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnexit)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Controls.Add(Me.btnsave)
        Me.PanBtn.Location = New System.Drawing.Point(8, 402)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(340, 37)
        Me.PanBtn.TabIndex = 113
        '
        'btndelete1
        '
        Me.btndelete1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndelete1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndelete1.Image = My.Resources.Resources.deletebtn
        Me.btndelete1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndelete1.Location = New System.Drawing.Point(172, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 24
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit.Image = My.Resources.Resources.Exit_ico
        Me.btnexit.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnexit.Location = New System.Drawing.Point(255, 5)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(77, 25)
        Me.btnexit.TabIndex = 7
        Me.btnexit.Text = "E &X I T"
        Me.btnexit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnnew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnnew1.Image = My.Resources.Resources.NewDoc_ico
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnnew1.Location = New System.Drawing.Point(6, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 23
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.Image = My.Resources.Resources.Save_Ico
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnsave.Location = New System.Drawing.Point(89, 5)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(77, 25)
        Me.btnsave.TabIndex = 5
        Me.btnsave.Text = "&S A V E"
        Me.btnsave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'txtno1
        '
        Me.txtno1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtno1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtno1.Location = New System.Drawing.Point(84, 6)
        Me.txtno1.MaxLength = 10
        Me.txtno1.Name = "txtno1"
        Me.txtno1.ReadOnly = True
        Me.txtno1.Size = New System.Drawing.Size(53, 22)
        Me.txtno1.TabIndex = 0
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(2, -2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(765, 28)
        Me.lbltitle.TabIndex = 114
        Me.lbltitle.Text = "C O M P A N Y  M A S T E R"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.DarkRed
        Me.lblmode.Location = New System.Drawing.Point(596, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(112, 16)
        Me.lblmode.TabIndex = 115
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(18, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 503
        Me.LblRight.Text = "Rights"
        '
        'Frm107_CompanyMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(725, 482)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm107_CompanyMaster"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "frmCompanyMaster"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtalias As System.Windows.Forms.TextBox
    Friend WithEvents lbaliaseng As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents lbnameeng As System.Windows.Forms.Label
    Friend WithEvents lbno As System.Windows.Forms.Label
    Friend WithEvents lbsrno As System.Windows.Forms.Label
    Friend WithEvents txtsrno As System.Windows.Forms.TextBox
    Friend WithEvents txtlicno As System.Windows.Forms.TextBox
    Friend WithEvents lbother As System.Windows.Forms.Label
    Friend WithEvents txtregno As System.Windows.Forms.TextBox
    Friend WithEvents lbregno As System.Windows.Forms.Label
    Friend WithEvents txtstax As System.Windows.Forms.TextBox
    Friend WithEvents lbstax As System.Windows.Forms.Label
    Friend WithEvents txtcst As System.Windows.Forms.TextBox
    Friend WithEvents lbcst As System.Windows.Forms.Label
    Friend WithEvents txtgst As System.Windows.Forms.TextBox
    Friend WithEvents lbgst As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents lbemail As System.Windows.Forms.Label
    Friend WithEvents txtmobile As System.Windows.Forms.TextBox
    Friend WithEvents lbmobile As System.Windows.Forms.Label
    Friend WithEvents txtphone As System.Windows.Forms.TextBox
    Friend WithEvents lbphone As System.Windows.Forms.Label
    Friend WithEvents txtcity As System.Windows.Forms.TextBox
    Friend WithEvents lbcity As System.Windows.Forms.Label
    Friend WithEvents txtaddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress1 As System.Windows.Forms.TextBox
    Friend WithEvents lbaddress As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbconstitution As System.Windows.Forms.ComboBox
    Friend WithEvents lbaccttype As System.Windows.Forms.Label
    Friend WithEvents txtpanno As System.Windows.Forms.TextBox
    Friend WithEvents lbpanno As System.Windows.Forms.Label
    Friend WithEvents lbacctyear As System.Windows.Forms.Label
    Friend WithEvents lbto As System.Windows.Forms.Label
    Friend WithEvents chkihide As System.Windows.Forms.CheckBox
    Friend WithEvents txtsetting As System.Windows.Forms.TextBox
    Friend WithEvents lbsetting As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents dtpaccyear As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpaccyearto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbldb As System.Windows.Forms.Label
    Friend WithEvents txtdb As System.Windows.Forms.TextBox
    Friend WithEvents dtpgstdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpcstdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpstdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents txtno1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAdPass As System.Windows.Forms.TextBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents txtShortName As System.Windows.Forms.TextBox
    Friend WithEvents lblShortName As System.Windows.Forms.Label
End Class
End Namespace
