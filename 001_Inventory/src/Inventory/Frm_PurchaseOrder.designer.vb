Namespace Inventory
Partial Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_PurchaseOrder))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblpono = New System.Windows.Forms.Label
        Me.maipanel = New System.Windows.Forms.Panel
        Me.gridtxtdepartment = New Inventory.gridtxt1
        Me.lblCatagory = New System.Windows.Forms.Label
        Me.chkSendSMS = New System.Windows.Forms.CheckBox
        Me.chkDeleteRow = New System.Windows.Forms.CheckBox
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.gridpartynm = New Inventory.gridtxt1
        Me.gridtxtemployee = New Inventory.gridtxt1
        Me.gridtxtitemname = New Inventory.gridtxt1
        Me.gridtxtitemcode = New Inventory.gridtxt1
        Me.txtpomsf = New System.Windows.Forms.TextBox
        Me.LBLEFTemployeenm = New System.Windows.Forms.Label
        Me.lbldepart = New System.Windows.Forms.Label
        Me.LBLEFTINFO = New System.Windows.Forms.Label
        Me.lbltotal = New System.Windows.Forms.Label
        Me.txtdispamt = New System.Windows.Forms.TextBox
        Me.txtpocode = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cmbpotype = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtpono = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.gridtxtpo6 = New Inventory.gridtxt1
        Me.gridtxtpo7 = New Inventory.gridtxt1
        Me.gridtxtpo8 = New Inventory.gridtxt1
        Me.gridtxtpo9 = New Inventory.gridtxt1
        Me.gridtxtpo10 = New Inventory.gridtxt1
        Me.gridtxtpo1 = New Inventory.gridtxt1
        Me.gridtxtpo2 = New Inventory.gridtxt1
        Me.gridtxtpo3 = New Inventory.gridtxt1
        Me.gridtxtpo4 = New Inventory.gridtxt1
        Me.gridtxtpo5 = New Inventory.gridtxt1
        Me.lblpo10 = New System.Windows.Forms.Label
        Me.lblpo1 = New System.Windows.Forms.Label
        Me.lblpo5 = New System.Windows.Forms.Label
        Me.lblpo6 = New System.Windows.Forms.Label
        Me.lblpo3 = New System.Windows.Forms.Label
        Me.lblpo2 = New System.Windows.Forms.Label
        Me.lblpo7 = New System.Windows.Forms.Label
        Me.lblpo4 = New System.Windows.Forms.Label
        Me.lblpo8 = New System.Windows.Forms.Label
        Me.lblpo9 = New System.Windows.Forms.Label
        Me.msf2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtpomsf2 = New System.Windows.Forms.TextBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.LBMessage = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.LBLEFTpartynm = New System.Windows.Forms.Label
        Me.txtdesc = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbdtnitemnm = New System.Windows.Forms.RadioButton
        Me.rbdtnitemcd = New System.Windows.Forms.RadioButton
        Me.txtrefno = New System.Windows.Forms.TextBox
        Me.lblrefno = New System.Windows.Forms.Label
        Me.dtpicker = New System.Windows.Forms.DateTimePicker
        Me.mktextboxdt = New System.Windows.Forms.MaskedTextBox
        Me.lblpodt = New System.Windows.Forms.Label
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.msf = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lbllastthreeratedisplay = New System.Windows.Forms.Label
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.MSF3 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.chklistindentno = New System.Windows.Forms.CheckedListBox
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.Pri1 = New System.Windows.Forms.Button
        Me.lblfinalamt = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.gridsearchpartynm = New Inventory.gridtxt1
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtprickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtsearchseries = New System.Windows.Forms.TextBox
        Me.txtsearchpono = New System.Windows.Forms.TextBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtsearchamt = New System.Windows.Forms.TextBox
        Me.chkpoamt = New System.Windows.Forms.CheckBox
        Me.chkpono = New System.Windows.Forms.CheckBox
        Me.chkpartynm = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbdtnparty = New System.Windows.Forms.RadioButton
        Me.rbdtnpodate = New System.Windows.Forms.RadioButton
        Me.rbdtnpono = New System.Windows.Forms.RadioButton
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblmode = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.LblRight = New System.Windows.Forms.Label
        Me.maipanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.msf2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelsearch.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(769, 28)
        Me.lbltitle.TabIndex = 54
        Me.lbltitle.Text = "PURCHASE  ORDER   FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblpono
        '
        Me.lblpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpono.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblpono.Location = New System.Drawing.Point(1, 26)
        Me.lblpono.Name = "lblpono"
        Me.lblpono.Size = New System.Drawing.Size(80, 21)
        Me.lblpono.TabIndex = 55
        Me.lblpono.Text = "P O NO."
        Me.lblpono.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'maipanel
        '
        Me.maipanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.maipanel.Controls.Add(Me.gridtxtdepartment)
        Me.maipanel.Controls.Add(Me.lblCatagory)
        Me.maipanel.Controls.Add(Me.chkSendSMS)
        Me.maipanel.Controls.Add(Me.chkDeleteRow)
        Me.maipanel.Controls.Add(Me.gridtxtseries)
        Me.maipanel.Controls.Add(Me.gridpartynm)
        Me.maipanel.Controls.Add(Me.gridtxtemployee)
        Me.maipanel.Controls.Add(Me.gridtxtitemname)
        Me.maipanel.Controls.Add(Me.gridtxtitemcode)
        Me.maipanel.Controls.Add(Me.txtpomsf)
        Me.maipanel.Controls.Add(Me.LBLEFTemployeenm)
        Me.maipanel.Controls.Add(Me.lbldepart)
        Me.maipanel.Controls.Add(Me.LBLEFTINFO)
        Me.maipanel.Controls.Add(Me.lbltotal)
        Me.maipanel.Controls.Add(Me.txtdispamt)
        Me.maipanel.Controls.Add(Me.txtpocode)
        Me.maipanel.Controls.Add(Me.Label23)
        Me.maipanel.Controls.Add(Me.cmbpotype)
        Me.maipanel.Controls.Add(Me.Label22)
        Me.maipanel.Controls.Add(Me.txtpono)
        Me.maipanel.Controls.Add(Me.Panel3)
        Me.maipanel.Controls.Add(Me.LBLEFTpartynm)
        Me.maipanel.Controls.Add(Me.txtdesc)
        Me.maipanel.Controls.Add(Me.Panel2)
        Me.maipanel.Controls.Add(Me.txtrefno)
        Me.maipanel.Controls.Add(Me.lblrefno)
        Me.maipanel.Controls.Add(Me.dtpicker)
        Me.maipanel.Controls.Add(Me.mktextboxdt)
        Me.maipanel.Controls.Add(Me.lblpodt)
        Me.maipanel.Controls.Add(Me.lblpono)
        Me.maipanel.Controls.Add(Me.gridtxtentno)
        Me.maipanel.Controls.Add(Me.msf)
        Me.maipanel.Controls.Add(Me.lbllastthreeratedisplay)
        Me.maipanel.Controls.Add(Me.chksaveprint)
        Me.maipanel.Controls.Add(Me.MSF3)
        Me.maipanel.Controls.Add(Me.chklistindentno)
        Me.maipanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.maipanel.Location = New System.Drawing.Point(3, 31)
        Me.maipanel.Name = "maipanel"
        Me.maipanel.Size = New System.Drawing.Size(748, 488)
        Me.maipanel.TabIndex = 57
        '
        'gridtxtdepartment
        '
        Me.gridtxtdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtdepartment.CheckValue = False
        Me.gridtxtdepartment.DbQuery = Nothing
        Me.gridtxtdepartment.Location = New System.Drawing.Point(366, 32)
        Me.gridtxtdepartment.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtdepartment.Name = "gridtxtdepartment"
        Me.gridtxtdepartment.Size = New System.Drawing.Size(142, 24)
        Me.gridtxtdepartment.TabIndex = 544
        Me.gridtxtdepartment.TabNm = Nothing
        Me.gridtxtdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblCatagory
        '
        Me.lblCatagory.Location = New System.Drawing.Point(368, 82)
        Me.lblCatagory.Name = "lblCatagory"
        Me.lblCatagory.Size = New System.Drawing.Size(138, 23)
        Me.lblCatagory.TabIndex = 597
        Me.lblCatagory.Text = "Label1"
        '
        'chkSendSMS
        '
        Me.chkSendSMS.Location = New System.Drawing.Point(323, 271)
        Me.chkSendSMS.Name = "chkSendSMS"
        Me.chkSendSMS.Size = New System.Drawing.Size(106, 22)
        Me.chkSendSMS.TabIndex = 596
        Me.chkSendSMS.Text = "Send SMS"
        Me.chkSendSMS.UseVisualStyleBackColor = True
        '
        'chkDeleteRow
        '
        Me.chkDeleteRow.Location = New System.Drawing.Point(435, 272)
        Me.chkDeleteRow.Name = "chkDeleteRow"
        Me.chkDeleteRow.Size = New System.Drawing.Size(118, 22)
        Me.chkDeleteRow.TabIndex = 595
        Me.chkDeleteRow.Text = "Remove Row"
        Me.chkDeleteRow.UseVisualStyleBackColor = True
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(88, 24)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(56, 24)
        Me.gridtxtseries.TabIndex = 2
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridpartynm
        '
        Me.gridpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpartynm.CheckValue = False
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Location = New System.Drawing.Point(88, 71)
        Me.gridpartynm.Margin = New System.Windows.Forms.Padding(4)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(274, 26)
        Me.gridpartynm.TabIndex = 545
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtemployee
        '
        Me.gridtxtemployee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtemployee.CheckValue = False
        Me.gridtxtemployee.DbQuery = Nothing
        Me.gridtxtemployee.Location = New System.Drawing.Point(88, 96)
        Me.gridtxtemployee.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtemployee.Name = "gridtxtemployee"
        Me.gridtxtemployee.Size = New System.Drawing.Size(274, 26)
        Me.gridtxtemployee.TabIndex = 547
        Me.gridtxtemployee.TabNm = Nothing
        Me.gridtxtemployee.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtemployee.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemname
        '
        Me.gridtxtitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemname.CheckValue = False
        Me.gridtxtitemname.DbQuery = Nothing
        Me.gridtxtitemname.Location = New System.Drawing.Point(126, 180)
        Me.gridtxtitemname.Margin = New System.Windows.Forms.Padding(6)
        Me.gridtxtitemname.Name = "gridtxtitemname"
        Me.gridtxtitemname.Size = New System.Drawing.Size(232, 24)
        Me.gridtxtitemname.TabIndex = 539
        Me.gridtxtitemname.TabNm = Nothing
        Me.gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemcode
        '
        Me.gridtxtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemcode.CheckValue = False
        Me.gridtxtitemcode.DbQuery = Nothing
        Me.gridtxtitemcode.Location = New System.Drawing.Point(22, 181)
        Me.gridtxtitemcode.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtitemcode.Name = "gridtxtitemcode"
        Me.gridtxtitemcode.Size = New System.Drawing.Size(76, 24)
        Me.gridtxtitemcode.TabIndex = 538
        Me.gridtxtitemcode.TabNm = Nothing
        Me.gridtxtitemcode.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemcode.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtpomsf
        '
        Me.txtpomsf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpomsf.Location = New System.Drawing.Point(376, 180)
        Me.txtpomsf.Name = "txtpomsf"
        Me.txtpomsf.Size = New System.Drawing.Size(108, 24)
        Me.txtpomsf.TabIndex = 512
        '
        'LBLEFTemployeenm
        '
        Me.LBLEFTemployeenm.AutoSize = True
        Me.LBLEFTemployeenm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTemployeenm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTemployeenm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTemployeenm.Location = New System.Drawing.Point(3, 100)
        Me.LBLEFTemployeenm.Name = "LBLEFTemployeenm"
        Me.LBLEFTemployeenm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTemployeenm.TabIndex = 546
        Me.LBLEFTemployeenm.Text = "Emp. Name"
        Me.LBLEFTemployeenm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldepart
        '
        Me.lbldepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbldepart.Location = New System.Drawing.Point(370, 3)
        Me.lbldepart.Name = "lbldepart"
        Me.lbldepart.Size = New System.Drawing.Size(134, 21)
        Me.lbldepart.TabIndex = 543
        Me.lbldepart.Text = "Department Name"
        Me.lbldepart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBLEFTINFO
        '
        Me.LBLEFTINFO.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LBLEFTINFO.Location = New System.Drawing.Point(1, 273)
        Me.LBLEFTINFO.Name = "LBLEFTINFO"
        Me.LBLEFTINFO.Size = New System.Drawing.Size(306, 22)
        Me.LBLEFTINFO.TabIndex = 542
        Me.LBLEFTINFO.Text = "Label1"
        '
        'lbltotal
        '
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbltotal.Location = New System.Drawing.Point(559, 272)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(55, 21)
        Me.lbltotal.TabIndex = 540
        Me.lbltotal.Text = "Total"
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdispamt
        '
        Me.txtdispamt.Location = New System.Drawing.Point(621, 270)
        Me.txtdispamt.Name = "txtdispamt"
        Me.txtdispamt.Size = New System.Drawing.Size(117, 24)
        Me.txtdispamt.TabIndex = 541
        Me.txtdispamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtpocode
        '
        Me.txtpocode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpocode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpocode.Location = New System.Drawing.Point(187, 1)
        Me.txtpocode.Name = "txtpocode"
        Me.txtpocode.ReadOnly = True
        Me.txtpocode.Size = New System.Drawing.Size(86, 22)
        Me.txtpocode.TabIndex = 513
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label23.Location = New System.Drawing.Point(276, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(81, 21)
        Me.Label23.TabIndex = 100
        Me.Label23.Text = "Indent No."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbpotype
        '
        Me.cmbpotype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpotype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpotype.FormattingEnabled = True
        Me.cmbpotype.Location = New System.Drawing.Point(88, 0)
        Me.cmbpotype.Name = "cmbpotype"
        Me.cmbpotype.Size = New System.Drawing.Size(98, 24)
        Me.cmbpotype.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label22.Location = New System.Drawing.Point(1, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 21)
        Me.Label22.TabIndex = 97
        Me.Label22.Text = "P O Type"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpono
        '
        Me.txtpono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpono.Location = New System.Drawing.Point(146, 24)
        Me.txtpono.MaxLength = 4
        Me.txtpono.Name = "txtpono"
        Me.txtpono.Size = New System.Drawing.Size(56, 24)
        Me.txtpono.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.gridtxtpo6)
        Me.Panel3.Controls.Add(Me.gridtxtpo7)
        Me.Panel3.Controls.Add(Me.gridtxtpo8)
        Me.Panel3.Controls.Add(Me.gridtxtpo9)
        Me.Panel3.Controls.Add(Me.gridtxtpo10)
        Me.Panel3.Controls.Add(Me.gridtxtpo1)
        Me.Panel3.Controls.Add(Me.gridtxtpo2)
        Me.Panel3.Controls.Add(Me.gridtxtpo3)
        Me.Panel3.Controls.Add(Me.gridtxtpo4)
        Me.Panel3.Controls.Add(Me.gridtxtpo5)
        Me.Panel3.Controls.Add(Me.lblpo10)
        Me.Panel3.Controls.Add(Me.lblpo1)
        Me.Panel3.Controls.Add(Me.lblpo5)
        Me.Panel3.Controls.Add(Me.lblpo6)
        Me.Panel3.Controls.Add(Me.lblpo3)
        Me.Panel3.Controls.Add(Me.lblpo2)
        Me.Panel3.Controls.Add(Me.lblpo7)
        Me.Panel3.Controls.Add(Me.lblpo4)
        Me.Panel3.Controls.Add(Me.lblpo8)
        Me.Panel3.Controls.Add(Me.lblpo9)
        Me.Panel3.Controls.Add(Me.msf2)
        Me.Panel3.Controls.Add(Me.txtpomsf2)
        Me.Panel3.Controls.Add(Me.lblprint)
        Me.Panel3.Controls.Add(Me.cmbprint)
        Me.Panel3.Controls.Add(Me.LBMessage)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(5, 301)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(735, 176)
        Me.Panel3.TabIndex = 69
        '
        'gridtxtpo6
        '
        Me.gridtxtpo6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo6.CheckValue = False
        Me.gridtxtpo6.DbQuery = Nothing
        Me.gridtxtpo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo6.Location = New System.Drawing.Point(472, 2)
        Me.gridtxtpo6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo6.Name = "gridtxtpo6"
        Me.gridtxtpo6.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo6.TabIndex = 92
        Me.gridtxtpo6.TabNm = Nothing
        Me.gridtxtpo6.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo6.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo7
        '
        Me.gridtxtpo7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo7.CheckValue = False
        Me.gridtxtpo7.DbQuery = Nothing
        Me.gridtxtpo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo7.Location = New System.Drawing.Point(472, 26)
        Me.gridtxtpo7.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo7.Name = "gridtxtpo7"
        Me.gridtxtpo7.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo7.TabIndex = 93
        Me.gridtxtpo7.TabNm = Nothing
        Me.gridtxtpo7.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo7.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo8
        '
        Me.gridtxtpo8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo8.CheckValue = False
        Me.gridtxtpo8.DbQuery = Nothing
        Me.gridtxtpo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo8.Location = New System.Drawing.Point(472, 50)
        Me.gridtxtpo8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo8.Name = "gridtxtpo8"
        Me.gridtxtpo8.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo8.TabIndex = 94
        Me.gridtxtpo8.TabNm = Nothing
        Me.gridtxtpo8.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo8.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo9
        '
        Me.gridtxtpo9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo9.CheckValue = False
        Me.gridtxtpo9.DbQuery = Nothing
        Me.gridtxtpo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo9.Location = New System.Drawing.Point(472, 74)
        Me.gridtxtpo9.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo9.Name = "gridtxtpo9"
        Me.gridtxtpo9.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo9.TabIndex = 95
        Me.gridtxtpo9.TabNm = Nothing
        Me.gridtxtpo9.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo9.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo10
        '
        Me.gridtxtpo10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo10.CheckValue = False
        Me.gridtxtpo10.DbQuery = Nothing
        Me.gridtxtpo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo10.Location = New System.Drawing.Point(472, 98)
        Me.gridtxtpo10.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo10.Name = "gridtxtpo10"
        Me.gridtxtpo10.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo10.TabIndex = 96
        Me.gridtxtpo10.TabNm = Nothing
        Me.gridtxtpo10.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo10.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo1
        '
        Me.gridtxtpo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo1.CheckValue = False
        Me.gridtxtpo1.DbQuery = Nothing
        Me.gridtxtpo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo1.Location = New System.Drawing.Point(109, 2)
        Me.gridtxtpo1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo1.Name = "gridtxtpo1"
        Me.gridtxtpo1.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo1.TabIndex = 87
        Me.gridtxtpo1.TabNm = Nothing
        Me.gridtxtpo1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo2
        '
        Me.gridtxtpo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo2.CheckValue = False
        Me.gridtxtpo2.DbQuery = Nothing
        Me.gridtxtpo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo2.Location = New System.Drawing.Point(109, 26)
        Me.gridtxtpo2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo2.Name = "gridtxtpo2"
        Me.gridtxtpo2.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo2.TabIndex = 88
        Me.gridtxtpo2.TabNm = Nothing
        Me.gridtxtpo2.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo2.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo3
        '
        Me.gridtxtpo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo3.CheckValue = False
        Me.gridtxtpo3.DbQuery = Nothing
        Me.gridtxtpo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo3.Location = New System.Drawing.Point(109, 50)
        Me.gridtxtpo3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo3.Name = "gridtxtpo3"
        Me.gridtxtpo3.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo3.TabIndex = 89
        Me.gridtxtpo3.TabNm = Nothing
        Me.gridtxtpo3.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo3.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo4
        '
        Me.gridtxtpo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo4.CheckValue = False
        Me.gridtxtpo4.DbQuery = Nothing
        Me.gridtxtpo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo4.Location = New System.Drawing.Point(109, 74)
        Me.gridtxtpo4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo4.Name = "gridtxtpo4"
        Me.gridtxtpo4.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo4.TabIndex = 90
        Me.gridtxtpo4.TabNm = Nothing
        Me.gridtxtpo4.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo4.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtpo5
        '
        Me.gridtxtpo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpo5.CheckValue = False
        Me.gridtxtpo5.DbQuery = Nothing
        Me.gridtxtpo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtpo5.Location = New System.Drawing.Point(109, 98)
        Me.gridtxtpo5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtpo5.Name = "gridtxtpo5"
        Me.gridtxtpo5.Size = New System.Drawing.Size(254, 24)
        Me.gridtxtpo5.TabIndex = 91
        Me.gridtxtpo5.TabNm = Nothing
        Me.gridtxtpo5.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtpo5.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblpo10
        '
        Me.lblpo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo10.ForeColor = System.Drawing.Color.Blue
        Me.lblpo10.Location = New System.Drawing.Point(381, 101)
        Me.lblpo10.Name = "lblpo10"
        Me.lblpo10.Size = New System.Drawing.Size(90, 21)
        Me.lblpo10.TabIndex = 97
        Me.lblpo10.Text = "Other"
        Me.lblpo10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo1
        '
        Me.lblpo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo1.ForeColor = System.Drawing.Color.Blue
        Me.lblpo1.Location = New System.Drawing.Point(18, 4)
        Me.lblpo1.Name = "lblpo1"
        Me.lblpo1.Size = New System.Drawing.Size(90, 21)
        Me.lblpo1.TabIndex = 82
        Me.lblpo1.Text = "Del. Terms"
        Me.lblpo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo5
        '
        Me.lblpo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo5.ForeColor = System.Drawing.Color.Blue
        Me.lblpo5.Location = New System.Drawing.Point(18, 100)
        Me.lblpo5.Name = "lblpo5"
        Me.lblpo5.Size = New System.Drawing.Size(90, 21)
        Me.lblpo5.TabIndex = 78
        Me.lblpo5.Text = "Freight"
        Me.lblpo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo6
        '
        Me.lblpo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo6.ForeColor = System.Drawing.Color.Blue
        Me.lblpo6.Location = New System.Drawing.Point(381, 5)
        Me.lblpo6.Name = "lblpo6"
        Me.lblpo6.Size = New System.Drawing.Size(90, 21)
        Me.lblpo6.TabIndex = 79
        Me.lblpo6.Text = "Payment Terms"
        Me.lblpo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo3
        '
        Me.lblpo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo3.ForeColor = System.Drawing.Color.Blue
        Me.lblpo3.Location = New System.Drawing.Point(17, 52)
        Me.lblpo3.Name = "lblpo3"
        Me.lblpo3.Size = New System.Drawing.Size(90, 21)
        Me.lblpo3.TabIndex = 80
        Me.lblpo3.Text = "Excise Duty"
        Me.lblpo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo2
        '
        Me.lblpo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo2.ForeColor = System.Drawing.Color.Blue
        Me.lblpo2.Location = New System.Drawing.Point(18, 28)
        Me.lblpo2.Name = "lblpo2"
        Me.lblpo2.Size = New System.Drawing.Size(90, 21)
        Me.lblpo2.TabIndex = 81
        Me.lblpo2.Text = "P && F"
        Me.lblpo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo7
        '
        Me.lblpo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo7.ForeColor = System.Drawing.Color.Blue
        Me.lblpo7.Location = New System.Drawing.Point(381, 28)
        Me.lblpo7.Name = "lblpo7"
        Me.lblpo7.Size = New System.Drawing.Size(90, 21)
        Me.lblpo7.TabIndex = 83
        Me.lblpo7.Text = "Insurance"
        Me.lblpo7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo4
        '
        Me.lblpo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo4.ForeColor = System.Drawing.Color.Blue
        Me.lblpo4.Location = New System.Drawing.Point(18, 76)
        Me.lblpo4.Name = "lblpo4"
        Me.lblpo4.Size = New System.Drawing.Size(90, 21)
        Me.lblpo4.TabIndex = 84
        Me.lblpo4.Text = "CST / VAT"
        Me.lblpo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo8
        '
        Me.lblpo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo8.ForeColor = System.Drawing.Color.Blue
        Me.lblpo8.Location = New System.Drawing.Point(381, 52)
        Me.lblpo8.Name = "lblpo8"
        Me.lblpo8.Size = New System.Drawing.Size(90, 21)
        Me.lblpo8.TabIndex = 85
        Me.lblpo8.Text = "Dispatch Instructions"
        Me.lblpo8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpo9
        '
        Me.lblpo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpo9.ForeColor = System.Drawing.Color.Blue
        Me.lblpo9.Location = New System.Drawing.Point(381, 77)
        Me.lblpo9.Name = "lblpo9"
        Me.lblpo9.Size = New System.Drawing.Size(90, 21)
        Me.lblpo9.TabIndex = 86
        Me.lblpo9.Text = "The Above Price are"
        Me.lblpo9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'msf2
        '
        Me.msf2.Location = New System.Drawing.Point(-1, -1)
        Me.msf2.Name = "msf2"
        Me.msf2.OcxState = CType(resources.GetObject("msf2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.msf2.Size = New System.Drawing.Size(472, 135)
        Me.msf2.TabIndex = 101
        '
        'txtpomsf2
        '
        Me.txtpomsf2.Location = New System.Drawing.Point(114, 58)
        Me.txtpomsf2.Name = "txtpomsf2"
        Me.txtpomsf2.Size = New System.Drawing.Size(100, 24)
        Me.txtpomsf2.TabIndex = 518
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(498, 138)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(119, 21)
        Me.lblprint.TabIndex = 589
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(619, 135)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 26)
        Me.cmbprint.TabIndex = 590
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(498, 121)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(234, 21)
        Me.LBMessage.TabIndex = 509
        Me.LBMessage.Text = "Message"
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
        Me.Panel8.Location = New System.Drawing.Point(2, 135)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(491, 36)
        Me.Panel8.TabIndex = 537
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(402, 4)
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
        Me.btnprint1.Location = New System.Drawing.Point(324, 4)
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
        Me.btnsearch1.Size = New System.Drawing.Size(82, 25)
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
        'LBLEFTpartynm
        '
        Me.LBLEFTpartynm.AutoSize = True
        Me.LBLEFTpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTpartynm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTpartynm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTpartynm.Location = New System.Drawing.Point(1, 76)
        Me.LBLEFTpartynm.Name = "LBLEFTpartynm"
        Me.LBLEFTpartynm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTpartynm.TabIndex = 64
        Me.LBLEFTpartynm.Text = "Party Name"
        Me.LBLEFTpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdesc
        '
        Me.txtdesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdesc.Location = New System.Drawing.Point(510, 2)
        Me.txtdesc.MaxLength = 100
        Me.txtdesc.Multiline = True
        Me.txtdesc.Name = "txtdesc"
        Me.txtdesc.Size = New System.Drawing.Size(229, 70)
        Me.txtdesc.TabIndex = 63
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rbdtnitemnm)
        Me.Panel2.Controls.Add(Me.rbdtnitemcd)
        Me.Panel2.Location = New System.Drawing.Point(512, 73)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(227, 25)
        Me.Panel2.TabIndex = 62
        '
        'rbdtnitemnm
        '
        Me.rbdtnitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemnm.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemnm.Location = New System.Drawing.Point(113, -1)
        Me.rbdtnitemnm.Name = "rbdtnitemnm"
        Me.rbdtnitemnm.Size = New System.Drawing.Size(107, 21)
        Me.rbdtnitemnm.TabIndex = 1
        Me.rbdtnitemnm.TabStop = True
        Me.rbdtnitemnm.Text = "Item Name"
        Me.rbdtnitemnm.UseVisualStyleBackColor = True
        '
        'rbdtnitemcd
        '
        Me.rbdtnitemcd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnitemcd.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnitemcd.Location = New System.Drawing.Point(3, -1)
        Me.rbdtnitemcd.Name = "rbdtnitemcd"
        Me.rbdtnitemcd.Size = New System.Drawing.Size(112, 20)
        Me.rbdtnitemcd.TabIndex = 0
        Me.rbdtnitemcd.TabStop = True
        Me.rbdtnitemcd.Text = "Item No."
        Me.rbdtnitemcd.UseVisualStyleBackColor = True
        '
        'txtrefno
        '
        Me.txtrefno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtrefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrefno.Location = New System.Drawing.Point(88, 49)
        Me.txtrefno.MaxLength = 50
        Me.txtrefno.Name = "txtrefno"
        Me.txtrefno.Size = New System.Drawing.Size(274, 22)
        Me.txtrefno.TabIndex = 6
        '
        'lblrefno
        '
        Me.lblrefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrefno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblrefno.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblrefno.Location = New System.Drawing.Point(1, 50)
        Me.lblrefno.Name = "lblrefno"
        Me.lblrefno.Size = New System.Drawing.Size(80, 21)
        Me.lblrefno.TabIndex = 60
        Me.lblrefno.Text = "Ref. No."
        Me.lblrefno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpicker
        '
        Me.dtpicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpicker.Location = New System.Drawing.Point(343, 25)
        Me.dtpicker.Name = "dtpicker"
        Me.dtpicker.Size = New System.Drawing.Size(20, 22)
        Me.dtpicker.TabIndex = 59
        '
        'mktextboxdt
        '
        Me.mktextboxdt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktextboxdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktextboxdt.Location = New System.Drawing.Point(265, 25)
        Me.mktextboxdt.Mask = "00/00/0000"
        Me.mktextboxdt.Name = "mktextboxdt"
        Me.mktextboxdt.Size = New System.Drawing.Size(81, 22)
        Me.mktextboxdt.TabIndex = 4
        Me.mktextboxdt.ValidatingType = GetType(Date)
        '
        'lblpodt
        '
        Me.lblpodt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpodt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpodt.Location = New System.Drawing.Point(204, 26)
        Me.lblpodt.Name = "lblpodt"
        Me.lblpodt.Size = New System.Drawing.Size(57, 21)
        Me.lblpodt.TabIndex = 57
        Me.lblpodt.Text = "P O Date"
        Me.lblpodt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(556, 102)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(6)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(184, 26)
        Me.gridtxtentno.TabIndex = 590
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'msf
        '
        Me.msf.Location = New System.Drawing.Point(3, 128)
        Me.msf.Name = "msf"
        Me.msf.OcxState = CType(resources.GetObject("msf.OcxState"), System.Windows.Forms.AxHost.State)
        Me.msf.Size = New System.Drawing.Size(737, 143)
        Me.msf.TabIndex = 68
        '
        'lbllastthreeratedisplay
        '
        Me.lbllastthreeratedisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbllastthreeratedisplay.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllastthreeratedisplay.Location = New System.Drawing.Point(-1, 301)
        Me.lbllastthreeratedisplay.Name = "lbllastthreeratedisplay"
        Me.lbllastthreeratedisplay.Size = New System.Drawing.Size(746, 121)
        Me.lbllastthreeratedisplay.TabIndex = 557
        Me.lbllastthreeratedisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbllastthreeratedisplay.Visible = False
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(376, 108)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(143, 21)
        Me.chksaveprint.TabIndex = 548
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'MSF3
        '
        Me.MSF3.Location = New System.Drawing.Point(492, 184)
        Me.MSF3.Name = "MSF3"
        Me.MSF3.OcxState = CType(resources.GetObject("MSF3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF3.Size = New System.Drawing.Size(244, 74)
        Me.MSF3.TabIndex = 517
        '
        'chklistindentno
        '
        Me.chklistindentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chklistindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chklistindentno.FormattingEnabled = True
        Me.chklistindentno.Location = New System.Drawing.Point(366, 1)
        Me.chklistindentno.Name = "chklistindentno"
        Me.chklistindentno.Size = New System.Drawing.Size(141, 70)
        Me.chklistindentno.TabIndex = 5
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.Pri1)
        Me.panelsearch.Controls.Add(Me.lblfinalamt)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.gridsearchpartynm)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.Panel1)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.txtsearchseries)
        Me.panelsearch.Controls.Add(Me.txtsearchpono)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.Label21)
        Me.panelsearch.Controls.Add(Me.txtsearchamt)
        Me.panelsearch.Controls.Add(Me.chkpoamt)
        Me.panelsearch.Controls.Add(Me.chkpono)
        Me.panelsearch.Controls.Add(Me.chkpartynm)
        Me.panelsearch.Controls.Add(Me.Panel5)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelsearch.Location = New System.Drawing.Point(775, 162)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(745, 483)
        Me.panelsearch.TabIndex = 80
        '
        'Pri1
        '
        Me.Pri1.Location = New System.Drawing.Point(616, 33)
        Me.Pri1.Name = "Pri1"
        Me.Pri1.Size = New System.Drawing.Size(75, 23)
        Me.Pri1.TabIndex = 105
        Me.Pri1.Text = "Print"
        Me.Pri1.UseVisualStyleBackColor = True
        '
        'lblfinalamt
        '
        Me.lblfinalamt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblfinalamt.Location = New System.Drawing.Point(615, 454)
        Me.lblfinalamt.Name = "lblfinalamt"
        Me.lblfinalamt.Size = New System.Drawing.Size(123, 23)
        Me.lblfinalamt.TabIndex = 104
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.btnclose1)
        Me.Panel4.Controls.Add(Me.btnfind1)
        Me.Panel4.Location = New System.Drawing.Point(526, 85)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(184, 42)
        Me.Panel4.TabIndex = 103
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(91, 7)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(7, 7)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'gridsearchpartynm
        '
        Me.gridsearchpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsearchpartynm.CheckValue = False
        Me.gridsearchpartynm.DbQuery = Nothing
        Me.gridsearchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsearchpartynm.Location = New System.Drawing.Point(221, 27)
        Me.gridsearchpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridsearchpartynm.Name = "gridsearchpartynm"
        Me.gridsearchpartynm.Size = New System.Drawing.Size(321, 22)
        Me.gridsearchpartynm.TabIndex = 71
        Me.gridsearchpartynm.TabNm = Nothing
        Me.gridsearchpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsearchpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(116, 75)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(64, 21)
        Me.chkdatewise.TabIndex = 102
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbdescending)
        Me.Panel1.Controls.Add(Me.rbascending)
        Me.Panel1.Location = New System.Drawing.Point(386, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(136, 42)
        Me.Panel1.TabIndex = 100
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(7, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(113, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(7, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(113, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.dtpickerto)
        Me.Panel6.Controls.Add(Me.lblto)
        Me.Panel6.Controls.Add(Me.dtprickerfrom)
        Me.Panel6.Controls.Add(Me.lblfrom)
        Me.Panel6.Location = New System.Drawing.Point(109, 85)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(275, 42)
        Me.Panel6.TabIndex = 99
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(166, 11)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(140, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtprickerfrom
        '
        Me.dtprickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtprickerfrom.Location = New System.Drawing.Point(49, 11)
        Me.dtprickerfrom.Name = "dtprickerfrom"
        Me.dtprickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtprickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(9, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtsearchseries
        '
        Me.txtsearchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchseries.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsearchseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchseries.Location = New System.Drawing.Point(221, 3)
        Me.txtsearchseries.Name = "txtsearchseries"
        Me.txtsearchseries.Size = New System.Drawing.Size(57, 22)
        Me.txtsearchseries.TabIndex = 98
        '
        'txtsearchpono
        '
        Me.txtsearchpono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchpono.Location = New System.Drawing.Point(279, 3)
        Me.txtsearchpono.Name = "txtsearchpono"
        Me.txtsearchpono.Size = New System.Drawing.Size(86, 22)
        Me.txtsearchpono.TabIndex = 97
        '
        'lblorderby
        '
        Me.lblorderby.AutoSize = True
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(11, 45)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(48, 13)
        Me.lblorderby.TabIndex = 82
        Me.lblorderby.Text = "Order By"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label21.Location = New System.Drawing.Point(617, 536)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(157, 20)
        Me.Label21.TabIndex = 77
        Me.Label21.Text = "Total"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtsearchamt
        '
        Me.txtsearchamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchamt.Location = New System.Drawing.Point(221, 52)
        Me.txtsearchamt.Name = "txtsearchamt"
        Me.txtsearchamt.Size = New System.Drawing.Size(120, 22)
        Me.txtsearchamt.TabIndex = 75
        '
        'chkpoamt
        '
        Me.chkpoamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpoamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkpoamt.Location = New System.Drawing.Point(117, 51)
        Me.chkpoamt.Name = "chkpoamt"
        Me.chkpoamt.Size = New System.Drawing.Size(95, 21)
        Me.chkpoamt.TabIndex = 74
        Me.chkpoamt.Text = "Amount"
        Me.chkpoamt.UseVisualStyleBackColor = True
        '
        'chkpono
        '
        Me.chkpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkpono.Location = New System.Drawing.Point(117, 3)
        Me.chkpono.Name = "chkpono"
        Me.chkpono.Size = New System.Drawing.Size(95, 21)
        Me.chkpono.TabIndex = 72
        Me.chkpono.Text = "PO No."
        Me.chkpono.UseVisualStyleBackColor = True
        '
        'chkpartynm
        '
        Me.chkpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartynm.ForeColor = System.Drawing.Color.Blue
        Me.chkpartynm.Location = New System.Drawing.Point(117, 27)
        Me.chkpartynm.Name = "chkpartynm"
        Me.chkpartynm.Size = New System.Drawing.Size(95, 21)
        Me.chkpartynm.TabIndex = 70
        Me.chkpartynm.Text = "Party Name"
        Me.chkpartynm.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbdtnparty)
        Me.Panel5.Controls.Add(Me.rbdtnpodate)
        Me.Panel5.Controls.Add(Me.rbdtnpono)
        Me.Panel5.Location = New System.Drawing.Point(3, 52)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(104, 77)
        Me.Panel5.TabIndex = 63
        '
        'rbdtnparty
        '
        Me.rbdtnparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnparty.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnparty.Location = New System.Drawing.Point(4, 49)
        Me.rbdtnparty.Name = "rbdtnparty"
        Me.rbdtnparty.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnparty.TabIndex = 64
        Me.rbdtnparty.TabStop = True
        Me.rbdtnparty.Text = "Party Name"
        Me.rbdtnparty.UseVisualStyleBackColor = True
        '
        'rbdtnpodate
        '
        Me.rbdtnpodate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnpodate.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnpodate.Location = New System.Drawing.Point(4, 29)
        Me.rbdtnpodate.Name = "rbdtnpodate"
        Me.rbdtnpodate.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnpodate.TabIndex = 63
        Me.rbdtnpodate.TabStop = True
        Me.rbdtnpodate.Text = "PO Date"
        Me.rbdtnpodate.UseVisualStyleBackColor = True
        '
        'rbdtnpono
        '
        Me.rbdtnpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnpono.Location = New System.Drawing.Point(4, 10)
        Me.rbdtnpono.Name = "rbdtnpono"
        Me.rbdtnpono.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnpono.TabIndex = 62
        Me.rbdtnpono.TabStop = True
        Me.rbdtnpono.Text = "PO No."
        Me.rbdtnpono.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column1})
        Me.DGV.Location = New System.Drawing.Point(3, 128)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(739, 322)
        Me.DGV.TabIndex = 56
        '
        'Column2
        '
        Me.Column2.HeaderText = "PO No."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 75
        '
        'Column3
        '
        Me.Column3.HeaderText = "Party Name"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 400
        '
        'Column4
        '
        Me.Column4.HeaderText = "Date"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 85
        '
        'Column5
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column5.HeaderText = "Amount"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 110
        '
        'Column1
        '
        Me.Column1.HeaderText = "Entno"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(599, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 102
        Me.lblmode.Text = "INSERT MODE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(3, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 20)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "Del. Terms"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(29, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 20)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Freight"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(330, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 20)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Payment Terms"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(-3, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 20)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Excise Duty"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(40, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "P && F"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox13
        '
        Me.TextBox13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(452, 122)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(195, 26)
        Me.TextBox13.TabIndex = 77
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Location = New System.Drawing.Point(369, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "Insurance"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox12
        '
        Me.TextBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(452, 94)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(195, 26)
        Me.TextBox12.TabIndex = 76
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label8.Location = New System.Drawing.Point(3, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 20)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "CST / GST"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox11
        '
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(452, 66)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(195, 26)
        Me.TextBox11.TabIndex = 75
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(291, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(159, 20)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "Dispatch Instructions"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox10
        '
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(452, 38)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(195, 26)
        Me.TextBox10.TabIndex = 74
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(298, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(151, 20)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "The Above Price are"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox9
        '
        Me.TextBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(91, 121)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(195, 26)
        Me.TextBox9.TabIndex = 73
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(91, 9)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(556, 26)
        Me.TextBox5.TabIndex = 69
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(91, 93)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(195, 26)
        Me.TextBox8.TabIndex = 72
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(91, 37)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(195, 26)
        Me.TextBox6.TabIndex = 70
        '
        'TextBox7
        '
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(91, 65)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(195, 26)
        Me.TextBox7.TabIndex = 71
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(14, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 556
        Me.LblRight.Text = "Rights"
        '
        'Frm_PurchaseOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(753, 524)
        Me.Controls.Add(Me.panelsearch)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.maipanel)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_PurchaseOrder"
        Me.Text = "PurchaseOrder"
        Me.maipanel.ResumeLayout(False)
        Me.maipanel.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.msf2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
