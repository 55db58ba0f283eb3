Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Inquriryform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Inquriryform))
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblinqno = New System.Windows.Forms.Label
        Me.lbldate = New System.Windows.Forms.Label
        Me.txtinquiryno = New System.Windows.Forms.TextBox
        Me.mtbinquirydate = New System.Windows.Forms.MaskedTextBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.mainpanel = New System.Windows.Forms.Panel
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.Gridtxt111 = New Inventory.gridtxt1
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.txtsrchseries = New System.Windows.Forms.TextBox
        Me.txtserchinquiryno = New System.Windows.Forms.TextBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.chkinqno = New System.Windows.Forms.CheckBox
        Me.gridpartynm = New Inventory.gridtxt1
        Me.chkdepartment = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbdtninqdt = New System.Windows.Forms.RadioButton
        Me.rbdtnInqno = New System.Windows.Forms.RadioButton
        Me.lblsearch = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Gridtxt112 = New Inventory.gridtxt1
        Me.lblissueby = New System.Windows.Forms.Label
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.griddepartment = New Inventory.gridtxt1
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.txtseries = New System.Windows.Forms.TextBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbdtnitemcode = New System.Windows.Forms.RadioButton
        Me.rbdtnitemnm = New System.Windows.Forms.RadioButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Gridtxt110 = New Inventory.gridtxt1
        Me.Gridtxt19 = New Inventory.gridtxt1
        Me.Gridtxt18 = New Inventory.gridtxt1
        Me.Gridtxt17 = New Inventory.gridtxt1
        Me.Gridtxt16 = New Inventory.gridtxt1
        Me.Gridtxt15 = New Inventory.gridtxt1
        Me.Gridtxt14 = New Inventory.gridtxt1
        Me.Gridtxt13 = New Inventory.gridtxt1
        Me.Gridtxt12 = New Inventory.gridtxt1
        Me.Gridtxt11 = New Inventory.gridtxt1
        Me.lbldelterms = New System.Windows.Forms.Label
        Me.lblfreight = New System.Windows.Forms.Label
        Me.lblpayterms = New System.Windows.Forms.Label
        Me.lblexciseduty = New System.Windows.Forms.Label
        Me.lblpf = New System.Windows.Forms.Label
        Me.lblinsurance = New System.Windows.Forms.Label
        Me.lblcstgst = New System.Windows.Forms.Label
        Me.lbldispinstruction = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbladd = New System.Windows.Forms.Label
        Me.lblprevendorforpurchase = New System.Windows.Forms.Label
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblmode = New System.Windows.Forms.Label
        Me.mainpanel.SuspendLayout()
        Me.panelsearch.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-20, -2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(754, 28)
        Me.lbltitle.TabIndex = 48
        Me.lbltitle.Text = "INQUIRY   FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblinqno
        '
        Me.lblinqno.AutoSize = True
        Me.lblinqno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinqno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblinqno.Location = New System.Drawing.Point(33, 6)
        Me.lblinqno.Name = "lblinqno"
        Me.lblinqno.Size = New System.Drawing.Size(71, 16)
        Me.lblinqno.TabIndex = 49
        Me.lblinqno.Text = "Inquiry No."
        Me.lblinqno.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldate
        '
        Me.lbldate.AutoSize = True
        Me.lbldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldate.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbldate.Location = New System.Drawing.Point(26, 33)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(79, 16)
        Me.lbldate.TabIndex = 50
        Me.lbldate.Text = "Inquiry Date"
        Me.lbldate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtinquiryno
        '
        Me.txtinquiryno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtinquiryno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtinquiryno.Location = New System.Drawing.Point(139, 3)
        Me.txtinquiryno.Name = "txtinquiryno"
        Me.txtinquiryno.Size = New System.Drawing.Size(86, 22)
        Me.txtinquiryno.TabIndex = 53
        '
        'mtbinquirydate
        '
        Me.mtbinquirydate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbinquirydate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbinquirydate.Location = New System.Drawing.Point(108, 30)
        Me.mtbinquirydate.Mask = "00/00/0000"
        Me.mtbinquirydate.Name = "mtbinquirydate"
        Me.mtbinquirydate.Size = New System.Drawing.Size(100, 22)
        Me.mtbinquirydate.TabIndex = 54
        Me.mtbinquirydate.ValidatingType = GetType(Date)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(206, 30)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(19, 22)
        Me.DateTimePicker1.TabIndex = 55
        '
        'mainpanel
        '
        Me.mainpanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mainpanel.Controls.Add(Me.panelsearch)
        Me.mainpanel.Controls.Add(Me.Gridtxt112)
        Me.mainpanel.Controls.Add(Me.lblissueby)
        Me.mainpanel.Controls.Add(Me.txtremark)
        Me.mainpanel.Controls.Add(Me.lblremarks)
        Me.mainpanel.Controls.Add(Me.LBMessage)
        Me.mainpanel.Controls.Add(Me.Label12)
        Me.mainpanel.Controls.Add(Me.CheckedListBox1)
        Me.mainpanel.Controls.Add(Me.griddepartment)
        Me.mainpanel.Controls.Add(Me.lbldepartment)
        Me.mainpanel.Controls.Add(Me.txtseries)
        Me.mainpanel.Controls.Add(Me.Panel6)
        Me.mainpanel.Controls.Add(Me.TabControl1)
        Me.mainpanel.Controls.Add(Me.AxMSFlexGrid1)
        Me.mainpanel.Controls.Add(Me.lblinqno)
        Me.mainpanel.Controls.Add(Me.DateTimePicker1)
        Me.mainpanel.Controls.Add(Me.lbldate)
        Me.mainpanel.Controls.Add(Me.mtbinquirydate)
        Me.mainpanel.Controls.Add(Me.txtinquiryno)
        Me.mainpanel.Location = New System.Drawing.Point(3, 34)
        Me.mainpanel.Name = "mainpanel"
        Me.mainpanel.Size = New System.Drawing.Size(716, 528)
        Me.mainpanel.TabIndex = 59
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.Gridtxt111)
        Me.panelsearch.Controls.Add(Me.CheckBox1)
        Me.panelsearch.Controls.Add(Me.txtsrchseries)
        Me.panelsearch.Controls.Add(Me.txtserchinquiryno)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.Panel3)
        Me.panelsearch.Controls.Add(Me.chkinqno)
        Me.panelsearch.Controls.Add(Me.gridpartynm)
        Me.panelsearch.Controls.Add(Me.chkdepartment)
        Me.panelsearch.Controls.Add(Me.Panel1)
        Me.panelsearch.Controls.Add(Me.lblsearch)
        Me.panelsearch.Controls.Add(Me.DataGridView1)
        Me.panelsearch.Location = New System.Drawing.Point(639, 454)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(716, 556)
        Me.panelsearch.TabIndex = 79
        '
        'Gridtxt111
        '
        Me.Gridtxt111.DbQuery = Nothing
        Me.Gridtxt111.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt111.Location = New System.Drawing.Point(254, 78)
        Me.Gridtxt111.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt111.Name = "Gridtxt111"
        Me.Gridtxt111.Size = New System.Drawing.Size(313, 24)
        Me.Gridtxt111.TabIndex = 98
        Me.Gridtxt111.TabNm = Nothing
        Me.Gridtxt111.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt111.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox1.Location = New System.Drawing.Point(154, 79)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(98, 20)
        Me.CheckBox1.TabIndex = 97
        Me.CheckBox1.Text = "Party Name"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'txtsrchseries
        '
        Me.txtsrchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchseries.Location = New System.Drawing.Point(254, 32)
        Me.txtsrchseries.Name = "txtsrchseries"
        Me.txtsrchseries.Size = New System.Drawing.Size(31, 22)
        Me.txtsrchseries.TabIndex = 96
        '
        'txtserchinquiryno
        '
        Me.txtserchinquiryno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtserchinquiryno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtserchinquiryno.Location = New System.Drawing.Point(286, 32)
        Me.txtserchinquiryno.Name = "txtserchinquiryno"
        Me.txtserchinquiryno.Size = New System.Drawing.Size(86, 22)
        Me.txtserchinquiryno.TabIndex = 95
        '
        'lblorderby
        '
        Me.lblorderby.AutoSize = True
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(15, 72)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(48, 13)
        Me.lblorderby.TabIndex = 76
        Me.lblorderby.Text = "Order By"
        '
        'chkdatewise
        '
        Me.chkdatewise.AutoSize = True
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(123, 95)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(56, 20)
        Me.chkdatewise.TabIndex = 73
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdescending)
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Location = New System.Drawing.Point(403, 106)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(120, 42)
        Me.Panel4.TabIndex = 74
        '
        'rbdescending
        '
        Me.rbdescending.AutoSize = True
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(9, 21)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(82, 17)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.AutoSize = True
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(9, 3)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(75, 17)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.DateTimePicker3)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.DateTimePicker2)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(112, 106)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(290, 42)
        Me.Panel3.TabIndex = 72
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(181, 14)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker3.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(155, 17)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(65, 14)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker2.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(26, 17)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chkinqno
        '
        Me.chkinqno.AutoSize = True
        Me.chkinqno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinqno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkinqno.Location = New System.Drawing.Point(154, 33)
        Me.chkinqno.Name = "chkinqno"
        Me.chkinqno.Size = New System.Drawing.Size(90, 20)
        Me.chkinqno.TabIndex = 66
        Me.chkinqno.Text = "Inquiry No."
        Me.chkinqno.UseVisualStyleBackColor = True
        '
        'gridpartynm
        '
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridpartynm.Location = New System.Drawing.Point(254, 55)
        Me.gridpartynm.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(313, 24)
        Me.gridpartynm.TabIndex = 65
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkdepartment
        '
        Me.chkdepartment.AutoSize = True
        Me.chkdepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepartment.ForeColor = System.Drawing.Color.Blue
        Me.chkdepartment.Location = New System.Drawing.Point(154, 56)
        Me.chkdepartment.Name = "chkdepartment"
        Me.chkdepartment.Size = New System.Drawing.Size(97, 20)
        Me.chkdepartment.TabIndex = 64
        Me.chkdepartment.Text = "Department"
        Me.chkdepartment.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbdtninqdt)
        Me.Panel1.Controls.Add(Me.rbdtnInqno)
        Me.Panel1.Location = New System.Drawing.Point(4, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 67)
        Me.Panel1.TabIndex = 61
        '
        'rbdtninqdt
        '
        Me.rbdtninqdt.AutoSize = True
        Me.rbdtninqdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtninqdt.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtninqdt.Location = New System.Drawing.Point(3, 25)
        Me.rbdtninqdt.Name = "rbdtninqdt"
        Me.rbdtninqdt.Size = New System.Drawing.Size(55, 20)
        Me.rbdtninqdt.TabIndex = 63
        Me.rbdtninqdt.TabStop = True
        Me.rbdtninqdt.Text = "Date"
        Me.rbdtninqdt.UseVisualStyleBackColor = True
        '
        'rbdtnInqno
        '
        Me.rbdtnInqno.AutoSize = True
        Me.rbdtnInqno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnInqno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnInqno.Location = New System.Drawing.Point(3, 7)
        Me.rbdtnInqno.Name = "rbdtnInqno"
        Me.rbdtnInqno.Size = New System.Drawing.Size(89, 20)
        Me.rbdtnInqno.TabIndex = 62
        Me.rbdtnInqno.TabStop = True
        Me.rbdtnInqno.Text = "Inquiry No."
        Me.rbdtnInqno.UseVisualStyleBackColor = True
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(1, 2)
        Me.lblsearch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(713, 28)
        Me.lblsearch.TabIndex = 53
        Me.lblsearch.Text = "INQUIRY  SEARCH   FORM"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(2, 153)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(709, 400)
        Me.DataGridView1.TabIndex = 59
        '
        'Column1
        '
        Me.Column1.HeaderText = "Inquiry No."
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Inquiry Date"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Remarks"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 415
        '
        'Gridtxt112
        '
        Me.Gridtxt112.DbQuery = Nothing
        Me.Gridtxt112.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt112.Location = New System.Drawing.Point(100, 452)
        Me.Gridtxt112.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt112.Name = "Gridtxt112"
        Me.Gridtxt112.Size = New System.Drawing.Size(169, 24)
        Me.Gridtxt112.TabIndex = 511
        Me.Gridtxt112.TabNm = Nothing
        Me.Gridtxt112.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt112.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblissueby
        '
        Me.lblissueby.AutoSize = True
        Me.lblissueby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueby.ForeColor = System.Drawing.Color.Blue
        Me.lblissueby.Location = New System.Drawing.Point(31, 454)
        Me.lblissueby.Name = "lblissueby"
        Me.lblissueby.Size = New System.Drawing.Size(66, 16)
        Me.lblissueby.TabIndex = 510
        Me.lblissueby.Text = "Inquiry By"
        Me.lblissueby.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtremark.Location = New System.Drawing.Point(100, 429)
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(381, 22)
        Me.txtremark.TabIndex = 509
        '
        'lblremarks
        '
        Me.lblremarks.AutoSize = True
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblremarks.Location = New System.Drawing.Point(34, 433)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(63, 16)
        Me.lblremarks.TabIndex = 508
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(493, 482)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 507
        Me.LBMessage.Text = "Message"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label12.Location = New System.Drawing.Point(314, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 16)
        Me.Label12.TabIndex = 101
        Me.Label12.Text = "Indent No."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(388, 3)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(143, 77)
        Me.CheckedListBox1.TabIndex = 100
        '
        'griddepartment
        '
        Me.griddepartment.DbQuery = Nothing
        Me.griddepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.griddepartment.Location = New System.Drawing.Point(109, 56)
        Me.griddepartment.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.griddepartment.Name = "griddepartment"
        Me.griddepartment.Size = New System.Drawing.Size(204, 22)
        Me.griddepartment.TabIndex = 99
        Me.griddepartment.TabNm = Nothing
        Me.griddepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griddepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbldepartment
        '
        Me.lbldepartment.AutoSize = True
        Me.lbldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.Blue
        Me.lbldepartment.Location = New System.Drawing.Point(27, 59)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(78, 16)
        Me.lbldepartment.TabIndex = 98
        Me.lbldepartment.Text = "Department"
        Me.lbldepartment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtseries
        '
        Me.txtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtseries.Location = New System.Drawing.Point(107, 3)
        Me.txtseries.Name = "txtseries"
        Me.txtseries.Size = New System.Drawing.Size(31, 22)
        Me.txtseries.TabIndex = 94
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbdtnitemcode)
        Me.Panel6.Controls.Add(Me.rbdtnitemnm)
        Me.Panel6.Location = New System.Drawing.Point(607, 29)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(105, 51)
        Me.Panel6.TabIndex = 83
        '
        'rbdtnitemcode
        '
        Me.rbdtnitemcode.AutoSize = True
        Me.rbdtnitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemcode.Location = New System.Drawing.Point(3, 3)
        Me.rbdtnitemcode.Name = "rbdtnitemcode"
        Me.rbdtnitemcode.Size = New System.Drawing.Size(87, 20)
        Me.rbdtnitemcode.TabIndex = 80
        Me.rbdtnitemcode.TabStop = True
        Me.rbdtnitemcode.Text = "Item Code"
        Me.rbdtnitemcode.UseVisualStyleBackColor = True
        '
        'rbdtnitemnm
        '
        Me.rbdtnitemnm.AutoSize = True
        Me.rbdtnitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemnm.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemnm.Location = New System.Drawing.Point(3, 27)
        Me.rbdtnitemnm.Name = "rbdtnitemnm"
        Me.rbdtnitemnm.Size = New System.Drawing.Size(91, 20)
        Me.rbdtnitemnm.TabIndex = 81
        Me.rbdtnitemnm.TabStop = True
        Me.rbdtnitemnm.Text = "Item Name"
        Me.rbdtnitemnm.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 265)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(706, 161)
        Me.TabControl1.TabIndex = 82
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.Gridtxt110)
        Me.TabPage1.Controls.Add(Me.Gridtxt19)
        Me.TabPage1.Controls.Add(Me.Gridtxt18)
        Me.TabPage1.Controls.Add(Me.Gridtxt17)
        Me.TabPage1.Controls.Add(Me.Gridtxt16)
        Me.TabPage1.Controls.Add(Me.Gridtxt15)
        Me.TabPage1.Controls.Add(Me.Gridtxt14)
        Me.TabPage1.Controls.Add(Me.Gridtxt13)
        Me.TabPage1.Controls.Add(Me.Gridtxt12)
        Me.TabPage1.Controls.Add(Me.Gridtxt11)
        Me.TabPage1.Controls.Add(Me.lbldelterms)
        Me.TabPage1.Controls.Add(Me.lblfreight)
        Me.TabPage1.Controls.Add(Me.lblpayterms)
        Me.TabPage1.Controls.Add(Me.lblexciseduty)
        Me.TabPage1.Controls.Add(Me.lblpf)
        Me.TabPage1.Controls.Add(Me.lblinsurance)
        Me.TabPage1.Controls.Add(Me.lblcstgst)
        Me.TabPage1.Controls.Add(Me.lbldispinstruction)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(698, 135)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "                 Terms & Condition                   "
        '
        'Gridtxt110
        '
        Me.Gridtxt110.DbQuery = Nothing
        Me.Gridtxt110.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt110.Location = New System.Drawing.Point(468, 108)
        Me.Gridtxt110.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt110.Name = "Gridtxt110"
        Me.Gridtxt110.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt110.TabIndex = 77
        Me.Gridtxt110.TabNm = Nothing
        Me.Gridtxt110.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt110.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt19
        '
        Me.Gridtxt19.DbQuery = Nothing
        Me.Gridtxt19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt19.Location = New System.Drawing.Point(468, 83)
        Me.Gridtxt19.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt19.Name = "Gridtxt19"
        Me.Gridtxt19.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt19.TabIndex = 76
        Me.Gridtxt19.TabNm = Nothing
        Me.Gridtxt19.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt19.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt18
        '
        Me.Gridtxt18.DbQuery = Nothing
        Me.Gridtxt18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt18.Location = New System.Drawing.Point(468, 58)
        Me.Gridtxt18.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt18.Name = "Gridtxt18"
        Me.Gridtxt18.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt18.TabIndex = 75
        Me.Gridtxt18.TabNm = Nothing
        Me.Gridtxt18.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt18.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt17
        '
        Me.Gridtxt17.DbQuery = Nothing
        Me.Gridtxt17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt17.Location = New System.Drawing.Point(468, 33)
        Me.Gridtxt17.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt17.Name = "Gridtxt17"
        Me.Gridtxt17.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt17.TabIndex = 74
        Me.Gridtxt17.TabNm = Nothing
        Me.Gridtxt17.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt17.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt16
        '
        Me.Gridtxt16.DbQuery = Nothing
        Me.Gridtxt16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt16.Location = New System.Drawing.Point(468, 8)
        Me.Gridtxt16.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt16.Name = "Gridtxt16"
        Me.Gridtxt16.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt16.TabIndex = 73
        Me.Gridtxt16.TabNm = Nothing
        Me.Gridtxt16.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt16.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt15
        '
        Me.Gridtxt15.DbQuery = Nothing
        Me.Gridtxt15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt15.Location = New System.Drawing.Point(93, 108)
        Me.Gridtxt15.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt15.Name = "Gridtxt15"
        Me.Gridtxt15.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt15.TabIndex = 72
        Me.Gridtxt15.TabNm = Nothing
        Me.Gridtxt15.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt15.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt14
        '
        Me.Gridtxt14.DbQuery = Nothing
        Me.Gridtxt14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt14.Location = New System.Drawing.Point(93, 83)
        Me.Gridtxt14.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt14.Name = "Gridtxt14"
        Me.Gridtxt14.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt14.TabIndex = 71
        Me.Gridtxt14.TabNm = Nothing
        Me.Gridtxt14.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt14.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt13
        '
        Me.Gridtxt13.DbQuery = Nothing
        Me.Gridtxt13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt13.Location = New System.Drawing.Point(93, 58)
        Me.Gridtxt13.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt13.Name = "Gridtxt13"
        Me.Gridtxt13.Size = New System.Drawing.Size(214, 24)
        Me.Gridtxt13.TabIndex = 70
        Me.Gridtxt13.TabNm = Nothing
        Me.Gridtxt13.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt13.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt12
        '
        Me.Gridtxt12.DbQuery = Nothing
        Me.Gridtxt12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt12.Location = New System.Drawing.Point(92, 33)
        Me.Gridtxt12.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt12.Name = "Gridtxt12"
        Me.Gridtxt12.Size = New System.Drawing.Size(215, 24)
        Me.Gridtxt12.TabIndex = 69
        Me.Gridtxt12.TabNm = Nothing
        Me.Gridtxt12.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt12.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxt11
        '
        Me.Gridtxt11.DbQuery = Nothing
        Me.Gridtxt11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt11.Location = New System.Drawing.Point(92, 8)
        Me.Gridtxt11.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt11.Name = "Gridtxt11"
        Me.Gridtxt11.Size = New System.Drawing.Size(215, 22)
        Me.Gridtxt11.TabIndex = 68
        Me.Gridtxt11.TabNm = Nothing
        Me.Gridtxt11.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt11.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbldelterms
        '
        Me.lbldelterms.AutoSize = True
        Me.lbldelterms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldelterms.ForeColor = System.Drawing.Color.Blue
        Me.lbldelterms.Location = New System.Drawing.Point(15, 12)
        Me.lbldelterms.Name = "lbldelterms"
        Me.lbldelterms.Size = New System.Drawing.Size(74, 16)
        Me.lbldelterms.TabIndex = 63
        Me.lbldelterms.Text = "Del. Terms"
        Me.lbldelterms.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblfreight
        '
        Me.lblfreight.AutoSize = True
        Me.lblfreight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfreight.ForeColor = System.Drawing.Color.Blue
        Me.lblfreight.Location = New System.Drawing.Point(40, 112)
        Me.lblfreight.Name = "lblfreight"
        Me.lblfreight.Size = New System.Drawing.Size(49, 16)
        Me.lblfreight.TabIndex = 59
        Me.lblfreight.Text = "Freight"
        Me.lblfreight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblpayterms
        '
        Me.lblpayterms.AutoSize = True
        Me.lblpayterms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpayterms.ForeColor = System.Drawing.Color.Blue
        Me.lblpayterms.Location = New System.Drawing.Point(362, 12)
        Me.lblpayterms.Name = "lblpayterms"
        Me.lblpayterms.Size = New System.Drawing.Size(103, 16)
        Me.lblpayterms.TabIndex = 60
        Me.lblpayterms.Text = "Payment Terms"
        Me.lblpayterms.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblexciseduty
        '
        Me.lblexciseduty.AutoSize = True
        Me.lblexciseduty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexciseduty.ForeColor = System.Drawing.Color.Blue
        Me.lblexciseduty.Location = New System.Drawing.Point(11, 62)
        Me.lblexciseduty.Name = "lblexciseduty"
        Me.lblexciseduty.Size = New System.Drawing.Size(78, 16)
        Me.lblexciseduty.TabIndex = 61
        Me.lblexciseduty.Text = "Excise Duty"
        Me.lblexciseduty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblpf
        '
        Me.lblpf.AutoSize = True
        Me.lblpf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpf.ForeColor = System.Drawing.Color.Blue
        Me.lblpf.Location = New System.Drawing.Point(49, 37)
        Me.lblpf.Name = "lblpf"
        Me.lblpf.Size = New System.Drawing.Size(40, 16)
        Me.lblpf.TabIndex = 62
        Me.lblpf.Text = "P && F"
        Me.lblpf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblinsurance
        '
        Me.lblinsurance.AutoSize = True
        Me.lblinsurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinsurance.ForeColor = System.Drawing.Color.Blue
        Me.lblinsurance.Location = New System.Drawing.Point(399, 37)
        Me.lblinsurance.Name = "lblinsurance"
        Me.lblinsurance.Size = New System.Drawing.Size(66, 16)
        Me.lblinsurance.TabIndex = 64
        Me.lblinsurance.Text = "Insurance"
        Me.lblinsurance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblcstgst
        '
        Me.lblcstgst.AutoSize = True
        Me.lblcstgst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcstgst.ForeColor = System.Drawing.Color.Blue
        Me.lblcstgst.Location = New System.Drawing.Point(16, 88)
        Me.lblcstgst.Name = "lblcstgst"
        Me.lblcstgst.Size = New System.Drawing.Size(73, 16)
        Me.lblcstgst.TabIndex = 65
        Me.lblcstgst.Text = "CST / GST"
        Me.lblcstgst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldispinstruction
        '
        Me.lbldispinstruction.AutoSize = True
        Me.lbldispinstruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldispinstruction.ForeColor = System.Drawing.Color.Blue
        Me.lbldispinstruction.Location = New System.Drawing.Point(335, 62)
        Me.lbldispinstruction.Name = "lbldispinstruction"
        Me.lbldispinstruction.Size = New System.Drawing.Size(130, 16)
        Me.lbldispinstruction.TabIndex = 66
        Me.lbldispinstruction.Text = "Dispatch Instructions"
        Me.lbldispinstruction.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(333, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 16)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "The Above Price are"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.AxMSFlexGrid2)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.lbladd)
        Me.TabPage2.Controls.Add(Me.lblprevendorforpurchase)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(698, 135)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "                  Party Name                  "
        '
        'AxMSFlexGrid2
        '
        Me.AxMSFlexGrid2.Location = New System.Drawing.Point(2, 21)
        Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
        Me.AxMSFlexGrid2.OcxState = CType(resources.GetObject("AxMSFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid2.Size = New System.Drawing.Size(329, 136)
        Me.AxMSFlexGrid2.TabIndex = 78
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(283, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 77
        Me.Label11.Text = "Delete"
        '
        'lbladd
        '
        Me.lbladd.AutoSize = True
        Me.lbladd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbladd.Location = New System.Drawing.Point(250, 5)
        Me.lbladd.Name = "lbladd"
        Me.lbladd.Size = New System.Drawing.Size(26, 13)
        Me.lbladd.TabIndex = 76
        Me.lbladd.Text = "Add"
        '
        'lblprevendorforpurchase
        '
        Me.lblprevendorforpurchase.AutoSize = True
        Me.lblprevendorforpurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprevendorforpurchase.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblprevendorforpurchase.Location = New System.Drawing.Point(3, 3)
        Me.lblprevendorforpurchase.Name = "lblprevendorforpurchase"
        Me.lblprevendorforpurchase.Size = New System.Drawing.Size(174, 16)
        Me.lblprevendorforpurchase.TabIndex = 75
        Me.lblprevendorforpurchase.Text = "Prefer Vendor For Purchase"
        '
        'AxMSFlexGrid1
        '
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(6, 82)
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.OcxState = CType(resources.GetObject("AxMSFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(706, 182)
        Me.AxMSFlexGrid1.TabIndex = 58
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(586, 2)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 95
        Me.lblmode.Text = "INSERT MODE"
        '
        'Frm_Inquriryform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(722, 576)
        Me.Controls.Add(Me.mainpanel)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_Inquriryform"
        Me.Text = "Inquriryform"
        Me.mainpanel.ResumeLayout(False)
        Me.mainpanel.PerformLayout()
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblinqno As System.Windows.Forms.Label
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents txtinquiryno As System.Windows.Forms.TextBox
    Friend WithEvents mtbinquirydate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents mainpanel As System.Windows.Forms.Panel
    Friend WithEvents lblfreight As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbldispinstruction As System.Windows.Forms.Label
    Friend WithEvents lblcstgst As System.Windows.Forms.Label
    Friend WithEvents lblinsurance As System.Windows.Forms.Label
    Friend WithEvents lbldelterms As System.Windows.Forms.Label
    Friend WithEvents lblpf As System.Windows.Forms.Label
    Friend WithEvents lblexciseduty As System.Windows.Forms.Label
    Friend WithEvents lblpayterms As System.Windows.Forms.Label
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents rbdtnitemnm As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbladd As System.Windows.Forms.Label
    Friend WithEvents lblprevendorforpurchase As System.Windows.Forms.Label
    Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbdtninqdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnInqno As System.Windows.Forms.RadioButton

    Friend WithEvents gridpartynm As Inventory.gridtxt1
    Friend WithEvents chkdepartment As System.Windows.Forms.CheckBox
    Friend WithEvents chkinqno As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxt12 As Inventory.gridtxt1
    Friend WithEvents Gridtxt11 As Inventory.gridtxt1
    Friend WithEvents Gridtxt110 As Inventory.gridtxt1
    Friend WithEvents Gridtxt19 As Inventory.gridtxt1
    Friend WithEvents Gridtxt18 As Inventory.gridtxt1
    Friend WithEvents Gridtxt17 As Inventory.gridtxt1
    Friend WithEvents Gridtxt16 As Inventory.gridtxt1
    Friend WithEvents Gridtxt15 As Inventory.gridtxt1
    Friend WithEvents Gridtxt14 As Inventory.gridtxt1
    Friend WithEvents Gridtxt13 As Inventory.gridtxt1
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtseries As System.Windows.Forms.TextBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtsrchseries As System.Windows.Forms.TextBox
    Friend WithEvents txtserchinquiryno As System.Windows.Forms.TextBox
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents griddepartment As gridtxt1
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Gridtxt111 As Inventory.gridtxt1
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents txtremark As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents Gridtxt112 As Inventory.gridtxt1
    Friend WithEvents lblissueby As System.Windows.Forms.Label
End Class
End Namespace
