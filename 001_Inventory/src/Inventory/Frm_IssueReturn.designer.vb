Namespace Inventory
Partial Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_IssueReturn))
        Me.lblissueno = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblissuedt = New System.Windows.Forms.Label
        Me.mktissuedt = New System.Windows.Forms.MaskedTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpickerissuedt = New System.Windows.Forms.DateTimePicker
        Me.lblslipno = New System.Windows.Forms.Label
        Me.txtslipno = New System.Windows.Forms.TextBox
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblremarks = New System.Windows.Forms.Label
        Me.lblissueby = New System.Windows.Forms.Label
        Me.txtremarks = New System.Windows.Forms.TextBox
        Me.panelmain = New System.Windows.Forms.Panel
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.gridsrchitemwise = New Inventory.gridtxt1
        Me.gridsrchdepart = New Inventory.gridtxt1
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.txtsrchseries = New System.Windows.Forms.TextBox
        Me.txtsrchretissueno = New System.Windows.Forms.TextBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chksearchdt = New System.Windows.Forms.CheckBox
        Me.chkslipno = New System.Windows.Forms.CheckBox
        Me.txtsrchslipno = New System.Windows.Forms.TextBox
        Me.chkissueretno = New System.Windows.Forms.CheckBox
        Me.chkdepart = New System.Windows.Forms.CheckBox
        Me.chksearchitem = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbdtndesc = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdtndate = New System.Windows.Forms.RadioButton
        Me.rbdtndepart = New System.Windows.Forms.RadioButton
        Me.rbdtnissueno = New System.Windows.Forms.RadioButton
        Me.rbdtnslipno = New System.Windows.Forms.RadioButton
        Me.lblcode = New System.Windows.Forms.Label
        Me.gridtxtissueno = New Inventory.gridtxt1
        Me.LBLEFTheadname = New System.Windows.Forms.Label
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.gridtxtissreturnto = New Inventory.gridtxt1
        Me.gridtxtissreturnby = New Inventory.gridtxt1
        Me.lblissueto = New System.Windows.Forms.Label
        Me.txtmsf1 = New System.Windows.Forms.TextBox
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.gridtxtreturnseries = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.LBMessage = New System.Windows.Forms.Label
        Me.txtissreturn = New System.Windows.Forms.TextBox
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelmain.SuspendLayout()
        Me.panelsearch.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblissueno
        '
        Me.lblissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueno.ForeColor = System.Drawing.Color.Blue
        Me.lblissueno.Location = New System.Drawing.Point(2, 8)
        Me.lblissueno.Name = "lblissueno"
        Me.lblissueno.Size = New System.Drawing.Size(80, 21)
        Me.lblissueno.TabIndex = 67
        Me.lblissueno.Text = "Ret. No."
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(760, 28)
        Me.lbltitle.TabIndex = 55
        Me.lbltitle.Text = "ISSUE  RETURN  FORM"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblissuedt
        '
        Me.lblissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissuedt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblissuedt.Location = New System.Drawing.Point(212, 7)
        Me.lblissuedt.Name = "lblissuedt"
        Me.lblissuedt.Size = New System.Drawing.Size(79, 21)
        Me.lblissuedt.TabIndex = 74
        Me.lblissuedt.Text = "Ret. Date"
        '
        'mktissuedt
        '
        Me.mktissuedt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mktissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktissuedt.Location = New System.Drawing.Point(295, 6)
        Me.mktissuedt.Mask = "00/00/0000"
        Me.mktissuedt.Name = "mktissuedt"
        Me.mktissuedt.Size = New System.Drawing.Size(87, 22)
        Me.mktissuedt.TabIndex = 5
        Me.mktissuedt.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(212, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 21)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Issue No."
        '
        'dtpickerissuedt
        '
        Me.dtpickerissuedt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerissuedt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerissuedt.Location = New System.Drawing.Point(383, 6)
        Me.dtpickerissuedt.Name = "dtpickerissuedt"
        Me.dtpickerissuedt.Size = New System.Drawing.Size(17, 22)
        Me.dtpickerissuedt.TabIndex = 76
        '
        'lblslipno
        '
        Me.lblslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblslipno.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblslipno.Location = New System.Drawing.Point(2, 34)
        Me.lblslipno.Name = "lblslipno"
        Me.lblslipno.Size = New System.Drawing.Size(80, 21)
        Me.lblslipno.TabIndex = 72
        Me.lblslipno.Text = "Slip No."
        '
        'txtslipno
        '
        Me.txtslipno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtslipno.Location = New System.Drawing.Point(88, 34)
        Me.txtslipno.Name = "txtslipno"
        Me.txtslipno.ReadOnly = True
        Me.txtslipno.Size = New System.Drawing.Size(118, 22)
        Me.txtslipno.TabIndex = 3
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(3, 57)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(752, 217)
        Me.MSF1.TabIndex = 79
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblremarks.Location = New System.Drawing.Point(11, 309)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(105, 21)
        Me.lblremarks.TabIndex = 92
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblissueby
        '
        Me.lblissueby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueby.ForeColor = System.Drawing.Color.Blue
        Me.lblissueby.Location = New System.Drawing.Point(11, 281)
        Me.lblissueby.Name = "lblissueby"
        Me.lblissueby.Size = New System.Drawing.Size(105, 21)
        Me.lblissueby.TabIndex = 94
        Me.lblissueby.Text = "Issue Return By"
        Me.lblissueby.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtremarks.Location = New System.Drawing.Point(124, 306)
        Me.txtremarks.Multiline = True
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(385, 67)
        Me.txtremarks.TabIndex = 93
        '
        'panelmain
        '
        Me.panelmain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelmain.Controls.Add(Me.gridtxtentno)
        Me.panelmain.Controls.Add(Me.panelsearch)
        Me.panelmain.Controls.Add(Me.lblcode)
        Me.panelmain.Controls.Add(Me.gridtxtissueno)
        Me.panelmain.Controls.Add(Me.Label1)
        Me.panelmain.Controls.Add(Me.LBLEFTheadname)
        Me.panelmain.Controls.Add(Me.lbldepartment)
        Me.panelmain.Controls.Add(Me.gridtxtissreturnto)
        Me.panelmain.Controls.Add(Me.gridtxtissreturnby)
        Me.panelmain.Controls.Add(Me.lblissueto)
        Me.panelmain.Controls.Add(Me.txtmsf1)
        Me.panelmain.Controls.Add(Me.txtcode)
        Me.panelmain.Controls.Add(Me.gridtxtreturnseries)
        Me.panelmain.Controls.Add(Me.Panel8)
        Me.panelmain.Controls.Add(Me.LBMessage)
        Me.panelmain.Controls.Add(Me.txtissreturn)
        Me.panelmain.Controls.Add(Me.lblissueno)
        Me.panelmain.Controls.Add(Me.lblslipno)
        Me.panelmain.Controls.Add(Me.txtslipno)
        Me.panelmain.Controls.Add(Me.lblissueby)
        Me.panelmain.Controls.Add(Me.txtremarks)
        Me.panelmain.Controls.Add(Me.lblissuedt)
        Me.panelmain.Controls.Add(Me.lblremarks)
        Me.panelmain.Controls.Add(Me.mktissuedt)
        Me.panelmain.Controls.Add(Me.dtpickerissuedt)
        Me.panelmain.Controls.Add(Me.MSF1)
        Me.panelmain.Location = New System.Drawing.Point(4, 32)
        Me.panelmain.Name = "panelmain"
        Me.panelmain.Size = New System.Drawing.Size(763, 424)
        Me.panelmain.TabIndex = 100
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(609, 8)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(15, 11, 15, 11)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(137, 21)
        Me.gridtxtentno.TabIndex = 596
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.gridsrchitemwise)
        Me.panelsearch.Controls.Add(Me.gridsrchdepart)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.txtsrchseries)
        Me.panelsearch.Controls.Add(Me.txtsrchretissueno)
        Me.panelsearch.Controls.Add(Me.lblorderby)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Controls.Add(Me.chksearchdt)
        Me.panelsearch.Controls.Add(Me.chkslipno)
        Me.panelsearch.Controls.Add(Me.txtsrchslipno)
        Me.panelsearch.Controls.Add(Me.chkissueretno)
        Me.panelsearch.Controls.Add(Me.chkdepart)
        Me.panelsearch.Controls.Add(Me.chksearchitem)
        Me.panelsearch.Controls.Add(Me.Panel5)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.Panel3)
        Me.panelsearch.Location = New System.Drawing.Point(710, 376)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(763, 424)
        Me.panelsearch.TabIndex = 100
        '
        'gridsrchitemwise
        '
        Me.gridsrchitemwise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsrchitemwise.CheckValue = False
        Me.gridsrchitemwise.DbQuery = Nothing
        Me.gridsrchitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsrchitemwise.Location = New System.Drawing.Point(255, 27)
        Me.gridsrchitemwise.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridsrchitemwise.Name = "gridsrchitemwise"
        Me.gridsrchitemwise.Size = New System.Drawing.Size(222, 24)
        Me.gridsrchitemwise.TabIndex = 92
        Me.gridsrchitemwise.TabNm = Nothing
        Me.gridsrchitemwise.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsrchitemwise.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridsrchdepart
        '
        Me.gridsrchdepart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsrchdepart.CheckValue = False
        Me.gridsrchdepart.DbQuery = Nothing
        Me.gridsrchdepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsrchdepart.Location = New System.Drawing.Point(255, 51)
        Me.gridsrchdepart.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridsrchdepart.Name = "gridsrchdepart"
        Me.gridsrchdepart.Size = New System.Drawing.Size(222, 24)
        Me.gridsrchdepart.TabIndex = 94
        Me.gridsrchdepart.TabNm = Nothing
        Me.gridsrchdepart.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsrchdepart.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.btnclose1)
        Me.Panel6.Controls.Add(Me.btnfind1)
        Me.Panel6.Location = New System.Drawing.Point(562, 82)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(184, 43)
        Me.Panel6.TabIndex = 567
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
        'txtsrchseries
        '
        Me.txtsrchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchseries.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchseries.Location = New System.Drawing.Point(255, 3)
        Me.txtsrchseries.Name = "txtsrchseries"
        Me.txtsrchseries.Size = New System.Drawing.Size(59, 22)
        Me.txtsrchseries.TabIndex = 110
        '
        'txtsrchretissueno
        '
        Me.txtsrchretissueno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchretissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchretissueno.Location = New System.Drawing.Point(315, 3)
        Me.txtsrchretissueno.Name = "txtsrchretissueno"
        Me.txtsrchretissueno.Size = New System.Drawing.Size(58, 22)
        Me.txtsrchretissueno.TabIndex = 109
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(26, 30)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(60, 21)
        Me.lblorderby.TabIndex = 77
        Me.lblorderby.Text = "Order By"
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column4, Me.Column2, Me.Column6, Me.Column3, Me.Column7, Me.Column5, Me.Column8})
        Me.DGV.Location = New System.Drawing.Point(16, 127)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(730, 292)
        Me.DGV.TabIndex = 106
        '
        'Column1
        '
        Me.Column1.HeaderText = "Return No."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column2
        '
        Me.Column2.HeaderText = "Date"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column3
        '
        Me.Column3.HeaderText = "Slip No."
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 125
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Department"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 300
        '
        'Column8
        '
        Me.Column8.HeaderText = "entno"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'chksearchdt
        '
        Me.chksearchdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksearchdt.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksearchdt.Location = New System.Drawing.Point(144, 73)
        Me.chksearchdt.Name = "chksearchdt"
        Me.chksearchdt.Size = New System.Drawing.Size(68, 21)
        Me.chksearchdt.TabIndex = 67
        Me.chksearchdt.Text = "Date"
        Me.chksearchdt.UseVisualStyleBackColor = True
        '
        'chkslipno
        '
        Me.chkslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkslipno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkslipno.Location = New System.Drawing.Point(496, 3)
        Me.chkslipno.Name = "chkslipno"
        Me.chkslipno.Size = New System.Drawing.Size(80, 21)
        Me.chkslipno.TabIndex = 105
        Me.chkslipno.Text = "Slip No."
        Me.chkslipno.UseVisualStyleBackColor = True
        '
        'txtsrchslipno
        '
        Me.txtsrchslipno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsrchslipno.Location = New System.Drawing.Point(588, 1)
        Me.txtsrchslipno.Name = "txtsrchslipno"
        Me.txtsrchslipno.Size = New System.Drawing.Size(135, 22)
        Me.txtsrchslipno.TabIndex = 104
        '
        'chkissueretno
        '
        Me.chkissueretno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkissueretno.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkissueretno.Location = New System.Drawing.Point(143, 5)
        Me.chkissueretno.Name = "chkissueretno"
        Me.chkissueretno.Size = New System.Drawing.Size(100, 21)
        Me.chkissueretno.TabIndex = 103
        Me.chkissueretno.Text = "Return No."
        Me.chkissueretno.UseVisualStyleBackColor = True
        '
        'chkdepart
        '
        Me.chkdepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepart.ForeColor = System.Drawing.Color.Blue
        Me.chkdepart.Location = New System.Drawing.Point(143, 52)
        Me.chkdepart.Name = "chkdepart"
        Me.chkdepart.Size = New System.Drawing.Size(104, 21)
        Me.chkdepart.TabIndex = 102
        Me.chkdepart.Text = "Department"
        Me.chkdepart.UseVisualStyleBackColor = True
        '
        'chksearchitem
        '
        Me.chksearchitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksearchitem.ForeColor = System.Drawing.Color.Blue
        Me.chksearchitem.Location = New System.Drawing.Point(143, 28)
        Me.chksearchitem.Name = "chksearchitem"
        Me.chksearchitem.Size = New System.Drawing.Size(104, 21)
        Me.chksearchitem.TabIndex = 101
        Me.chksearchitem.Text = "Item Name"
        Me.chksearchitem.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.dtpickerto)
        Me.Panel5.Controls.Add(Me.lblto)
        Me.Panel5.Controls.Add(Me.lblfrom)
        Me.Panel5.Controls.Add(Me.dtpickerfrom)
        Me.Panel5.Location = New System.Drawing.Point(131, 82)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(308, 43)
        Me.Panel5.TabIndex = 97
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(197, 11)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(106, 22)
        Me.dtpickerto.TabIndex = 66
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblto.Location = New System.Drawing.Point(165, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 65
        Me.lblto.Text = "To"
        Me.lblto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblfrom.Location = New System.Drawing.Point(3, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 64
        Me.lblfrom.Text = "From"
        Me.lblfrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(52, 11)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(106, 22)
        Me.dtpickerfrom.TabIndex = 57
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdtndesc)
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Location = New System.Drawing.Point(441, 82)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(119, 43)
        Me.Panel4.TabIndex = 96
        '
        'rbdtndesc
        '
        Me.rbdtndesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndesc.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtndesc.Location = New System.Drawing.Point(2, 21)
        Me.rbdtndesc.Name = "rbdtndesc"
        Me.rbdtndesc.Size = New System.Drawing.Size(109, 21)
        Me.rbdtndesc.TabIndex = 63
        Me.rbdtndesc.TabStop = True
        Me.rbdtndesc.Text = "Descending"
        Me.rbdtndesc.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbascending.Location = New System.Drawing.Point(2, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(109, 21)
        Me.rbascending.TabIndex = 62
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdtndate)
        Me.Panel3.Controls.Add(Me.rbdtndepart)
        Me.Panel3.Controls.Add(Me.rbdtnissueno)
        Me.Panel3.Controls.Add(Me.rbdtnslipno)
        Me.Panel3.Location = New System.Drawing.Point(20, 43)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(109, 82)
        Me.Panel3.TabIndex = 95
        '
        'rbdtndate
        '
        Me.rbdtndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndate.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtndate.Location = New System.Drawing.Point(8, 22)
        Me.rbdtndate.Name = "rbdtndate"
        Me.rbdtndate.Size = New System.Drawing.Size(90, 21)
        Me.rbdtndate.TabIndex = 65
        Me.rbdtndate.TabStop = True
        Me.rbdtndate.Text = "Date"
        Me.rbdtndate.UseVisualStyleBackColor = True
        '
        'rbdtndepart
        '
        Me.rbdtndepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndepart.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtndepart.Location = New System.Drawing.Point(8, 39)
        Me.rbdtndepart.Name = "rbdtndepart"
        Me.rbdtndepart.Size = New System.Drawing.Size(96, 21)
        Me.rbdtndepart.TabIndex = 64
        Me.rbdtndepart.TabStop = True
        Me.rbdtndepart.Text = "Department"
        Me.rbdtndepart.UseVisualStyleBackColor = True
        '
        'rbdtnissueno
        '
        Me.rbdtnissueno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnissueno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnissueno.Location = New System.Drawing.Point(8, 6)
        Me.rbdtnissueno.Name = "rbdtnissueno"
        Me.rbdtnissueno.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnissueno.TabIndex = 63
        Me.rbdtnissueno.TabStop = True
        Me.rbdtnissueno.Text = "Return  No."
        Me.rbdtnissueno.UseVisualStyleBackColor = True
        '
        'rbdtnslipno
        '
        Me.rbdtnslipno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnslipno.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbdtnslipno.Location = New System.Drawing.Point(8, 57)
        Me.rbdtnslipno.Name = "rbdtnslipno"
        Me.rbdtnslipno.Size = New System.Drawing.Size(90, 21)
        Me.rbdtnslipno.TabIndex = 62
        Me.rbdtnslipno.TabStop = True
        Me.rbdtnslipno.Text = "Slip No."
        Me.rbdtnslipno.UseVisualStyleBackColor = True
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcode.Location = New System.Drawing.Point(409, 10)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(108, 21)
        Me.lblcode.TabIndex = 581
        Me.lblcode.Text = "Code"
        '
        'gridtxtissueno
        '
        Me.gridtxtissueno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissueno.CheckValue = False
        Me.gridtxtissueno.DbQuery = resources.GetString("gridtxtissueno.DbQuery")
        Me.gridtxtissueno.Location = New System.Drawing.Point(296, 33)
        Me.gridtxtissueno.Name = "gridtxtissueno"
        Me.gridtxtissueno.Size = New System.Drawing.Size(107, 20)
        Me.gridtxtissueno.TabIndex = 4
        Me.gridtxtissueno.TabNm = Nothing
        Me.gridtxtissueno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissueno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LBLEFTheadname
        '
        Me.LBLEFTheadname.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LBLEFTheadname.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LBLEFTheadname.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LBLEFTheadname.Location = New System.Drawing.Point(520, 33)
        Me.LBLEFTheadname.Name = "LBLEFTheadname"
        Me.LBLEFTheadname.Size = New System.Drawing.Size(172, 21)
        Me.LBLEFTheadname.TabIndex = 580
        '
        'lbldepartment
        '
        Me.lbldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbldepartment.Location = New System.Drawing.Point(409, 34)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(105, 21)
        Me.lbldepartment.TabIndex = 579
        Me.lbldepartment.Text = "Department"
        '
        'gridtxtissreturnto
        '
        Me.gridtxtissreturnto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissreturnto.CheckValue = False
        Me.gridtxtissreturnto.DbQuery = Nothing
        Me.gridtxtissreturnto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtissreturnto.Location = New System.Drawing.Point(500, 281)
        Me.gridtxtissreturnto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtissreturnto.Name = "gridtxtissreturnto"
        Me.gridtxtissreturnto.Size = New System.Drawing.Size(192, 24)
        Me.gridtxtissreturnto.TabIndex = 578
        Me.gridtxtissreturnto.TabNm = Nothing
        Me.gridtxtissreturnto.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissreturnto.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtissreturnby
        '
        Me.gridtxtissreturnby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtissreturnby.CheckValue = False
        Me.gridtxtissreturnby.DbQuery = Nothing
        Me.gridtxtissreturnby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtissreturnby.Location = New System.Drawing.Point(124, 281)
        Me.gridtxtissreturnby.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtissreturnby.Name = "gridtxtissreturnby"
        Me.gridtxtissreturnby.Size = New System.Drawing.Size(247, 24)
        Me.gridtxtissreturnby.TabIndex = 95
        Me.gridtxtissreturnby.TabNm = Nothing
        Me.gridtxtissreturnby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtissreturnby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblissueto
        '
        Me.lblissueto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblissueto.ForeColor = System.Drawing.Color.Blue
        Me.lblissueto.Location = New System.Drawing.Point(387, 283)
        Me.lblissueto.Name = "lblissueto"
        Me.lblissueto.Size = New System.Drawing.Size(102, 21)
        Me.lblissueto.TabIndex = 577
        Me.lblissueto.Text = "Issue To"
        '
        'txtmsf1
        '
        Me.txtmsf1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmsf1.Location = New System.Drawing.Point(315, 177)
        Me.txtmsf1.Name = "txtmsf1"
        Me.txtmsf1.Size = New System.Drawing.Size(100, 20)
        Me.txtmsf1.TabIndex = 572
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(520, 8)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(88, 22)
        Me.txtcode.TabIndex = 571
        '
        'gridtxtreturnseries
        '
        Me.gridtxtreturnseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtreturnseries.CheckValue = False
        Me.gridtxtreturnseries.DbQuery = Nothing
        Me.gridtxtreturnseries.Location = New System.Drawing.Point(88, 8)
        Me.gridtxtreturnseries.Name = "gridtxtreturnseries"
        Me.gridtxtreturnseries.Size = New System.Drawing.Size(55, 22)
        Me.gridtxtreturnseries.TabIndex = 1
        Me.gridtxtreturnseries.TabNm = Nothing
        Me.gridtxtreturnseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtreturnseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.Panel8.Location = New System.Drawing.Point(7, 376)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 565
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
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(502, 389)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(67, 17)
        Me.LBMessage.TabIndex = 508
        Me.LBMessage.Text = "Message"
        '
        'txtissreturn
        '
        Me.txtissreturn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtissreturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtissreturn.Location = New System.Drawing.Point(144, 8)
        Me.txtissreturn.Name = "txtissreturn"
        Me.txtissreturn.Size = New System.Drawing.Size(62, 22)
        Me.txtissreturn.TabIndex = 2
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(626, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 103
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(6, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_IssueReturn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(771, 461)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.panelmain)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_IssueReturn"
        Me.Text = "Issuereturnnote"
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelmain.ResumeLayout(False)
        Me.panelmain.PerformLayout()
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
