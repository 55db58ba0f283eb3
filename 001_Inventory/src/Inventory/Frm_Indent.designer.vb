Namespace Inventory
Partial Class Frm_Indent
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Indent))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkDeleteRow = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmbrecords = New System.Windows.Forms.ComboBox
        Me.lblrecords = New System.Windows.Forms.Label
        Me.Gridtxtserchdepartment = New Inventory.gridtxt1
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rbindentby = New System.Windows.Forms.RadioButton
        Me.rbdepartment = New System.Windows.Forms.RadioButton
        Me.rbindentno = New System.Windows.Forms.RadioButton
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.lbltotal = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtprickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.chkdepartment = New System.Windows.Forms.CheckBox
        Me.chkindentno = New System.Windows.Forms.CheckBox
        Me.txtserchindentno = New System.Windows.Forms.TextBox
        Me.txtsrchserise = New System.Windows.Forms.TextBox
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.griditemname = New Inventory.gridtxt1
        Me.griditemcode = New Inventory.gridtxt1
        Me.dtpmsf = New System.Windows.Forms.DateTimePicker
        Me.txtmsfindent = New System.Windows.Forms.TextBox
        Me.LBLEFTINFO = New System.Windows.Forms.Label
        Me.dtpickerapproveddt = New System.Windows.Forms.DateTimePicker
        Me.lblapproveddt = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.gridtxtindentby = New Inventory.gridtxt1
        Me.gridtxtdepartment = New Inventory.gridtxt1
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.LBLEFTheadname = New System.Windows.Forms.Label
        Me.txtcodeno = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.lblindentby = New System.Windows.Forms.Label
        Me.txtremarks = New System.Windows.Forms.TextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.dtpicker = New System.Windows.Forms.DateTimePicker
        Me.lblindentdate = New System.Windows.Forms.Label
        Me.lblhead = New System.Windows.Forms.Label
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.txtindentno = New System.Windows.Forms.TextBox
        Me.lblindentno = New System.Windows.Forms.Label
        Me.cmbindenttype = New System.Windows.Forms.ComboBox
        Me.lblIndenttype = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbitemname = New System.Windows.Forms.RadioButton
        Me.rbitemcode = New System.Windows.Forms.RadioButton
        Me.lblitemnm = New System.Windows.Forms.Label
        Me.chkcloseindent = New System.Windows.Forms.CheckBox
        Me.cmbIndentHead = New System.Windows.Forms.ComboBox
        Me.lblIndentHead = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkDeleteRow)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.griditemname)
        Me.Panel1.Controls.Add(Me.griditemcode)
        Me.Panel1.Controls.Add(Me.dtpmsf)
        Me.Panel1.Controls.Add(Me.txtmsfindent)
        Me.Panel1.Controls.Add(Me.LBLEFTINFO)
        Me.Panel1.Controls.Add(Me.dtpickerapproveddt)
        Me.Panel1.Controls.Add(Me.lblapproveddt)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.gridtxtindentby)
        Me.Panel1.Controls.Add(Me.gridtxtdepartment)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.LBLEFTheadname)
        Me.Panel1.Controls.Add(Me.txtcodeno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.lblindentby)
        Me.Panel1.Controls.Add(Me.txtremarks)
        Me.Panel1.Controls.Add(Me.lblremarks)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.dtpicker)
        Me.Panel1.Controls.Add(Me.lblindentdate)
        Me.Panel1.Controls.Add(Me.lblhead)
        Me.Panel1.Controls.Add(Me.lbldepartment)
        Me.Panel1.Controls.Add(Me.txtindentno)
        Me.Panel1.Controls.Add(Me.lblindentno)
        Me.Panel1.Controls.Add(Me.cmbindenttype)
        Me.Panel1.Controls.Add(Me.lblIndenttype)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.lblitemnm)
        Me.Panel1.Controls.Add(Me.chkcloseindent)
        Me.Panel1.Controls.Add(Me.cmbIndentHead)
        Me.Panel1.Controls.Add(Me.lblIndentHead)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.ForeColor = System.Drawing.Color.Navy
        Me.Panel1.Location = New System.Drawing.Point(4, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(735, 405)
        Me.Panel1.TabIndex = 0
        '
        'chkDeleteRow
        '
        Me.chkDeleteRow.Location = New System.Drawing.Point(340, 304)
        Me.chkDeleteRow.Name = "chkDeleteRow"
        Me.chkDeleteRow.Size = New System.Drawing.Size(109, 20)
        Me.chkDeleteRow.TabIndex = 594
        Me.chkDeleteRow.Text = "Remove Row"
        Me.chkDeleteRow.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbrecords)
        Me.Panel2.Controls.Add(Me.lblrecords)
        Me.Panel2.Controls.Add(Me.Gridtxtserchdepartment)
        Me.Panel2.Controls.Add(Me.DGV)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.chkdatewise)
        Me.Panel2.Controls.Add(Me.lbltotal)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.chkdepartment)
        Me.Panel2.Controls.Add(Me.chkindentno)
        Me.Panel2.Controls.Add(Me.txtserchindentno)
        Me.Panel2.Controls.Add(Me.txtsrchserise)
        Me.Panel2.Location = New System.Drawing.Point(566, 348)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(733, 419)
        Me.Panel2.TabIndex = 537
        '
        'cmbrecords
        '
        Me.cmbrecords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbrecords.FormattingEnabled = True
        Me.cmbrecords.Items.AddRange(New Object() {"All", "Approved", "Pending"})
        Me.cmbrecords.Location = New System.Drawing.Point(501, 3)
        Me.cmbrecords.Name = "cmbrecords"
        Me.cmbrecords.Size = New System.Drawing.Size(121, 24)
        Me.cmbrecords.TabIndex = 31
        '
        'lblrecords
        '
        Me.lblrecords.Location = New System.Drawing.Point(398, 6)
        Me.lblrecords.Name = "lblrecords"
        Me.lblrecords.Size = New System.Drawing.Size(100, 21)
        Me.lblrecords.TabIndex = 30
        Me.lblrecords.Text = "Records"
        '
        'Gridtxtserchdepartment
        '
        Me.Gridtxtserchdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtserchdepartment.CheckValue = False
        Me.Gridtxtserchdepartment.DbQuery = Nothing
        Me.Gridtxtserchdepartment.Location = New System.Drawing.Point(248, 30)
        Me.Gridtxtserchdepartment.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtserchdepartment.Name = "Gridtxtserchdepartment"
        Me.Gridtxtserchdepartment.Size = New System.Drawing.Size(245, 24)
        Me.Gridtxtserchdepartment.TabIndex = 18
        Me.Gridtxtserchdepartment.TabNm = Nothing
        Me.Gridtxtserchdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtserchdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'DGV
        '
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column10, Me.Column7, Me.Column2, Me.Column8, Me.Column3, Me.Column9, Me.Column4})
        Me.DGV.Location = New System.Drawing.Point(9, 101)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(712, 299)
        Me.DGV.TabIndex = 29
        '
        'Column10
        '
        Me.Column10.HeaderText = "Indent No"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 90
        '
        'Column7
        '
        Me.Column7.HeaderText = "code"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column2
        '
        Me.Column2.HeaderText = "Date"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 90
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'Column3
        '
        Me.Column3.HeaderText = "IndentBy"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 200
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Visible = False
        '
        'Column4
        '
        Me.Column4.HeaderText = "Department"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 200
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnclose1)
        Me.Panel7.Controls.Add(Me.btnfind1)
        Me.Panel7.Location = New System.Drawing.Point(537, 58)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(184, 42)
        Me.Panel7.TabIndex = 28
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
        'lblorderby
        '
        Me.lblorderby.AutoSize = True
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(13, 19)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(48, 13)
        Me.lblorderby.TabIndex = 27
        Me.lblorderby.Text = "Order By"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rbindentby)
        Me.Panel5.Controls.Add(Me.rbdepartment)
        Me.Panel5.Controls.Add(Me.rbindentno)
        Me.Panel5.Location = New System.Drawing.Point(9, 26)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(122, 74)
        Me.Panel5.TabIndex = 15
        '
        'rbindentby
        '
        Me.rbindentby.ForeColor = System.Drawing.Color.Navy
        Me.rbindentby.Location = New System.Drawing.Point(7, 53)
        Me.rbindentby.Name = "rbindentby"
        Me.rbindentby.Size = New System.Drawing.Size(110, 21)
        Me.rbindentby.TabIndex = 2
        Me.rbindentby.Text = "Indent By"
        Me.rbindentby.UseVisualStyleBackColor = True
        '
        'rbdepartment
        '
        Me.rbdepartment.ForeColor = System.Drawing.Color.Navy
        Me.rbdepartment.Location = New System.Drawing.Point(7, 31)
        Me.rbdepartment.Name = "rbdepartment"
        Me.rbdepartment.Size = New System.Drawing.Size(110, 21)
        Me.rbdepartment.TabIndex = 1
        Me.rbdepartment.Text = "Department"
        Me.rbdepartment.UseVisualStyleBackColor = True
        '
        'rbindentno
        '
        Me.rbindentno.Checked = True
        Me.rbindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindentno.ForeColor = System.Drawing.Color.Navy
        Me.rbindentno.Location = New System.Drawing.Point(7, 10)
        Me.rbindentno.Name = "rbindentno"
        Me.rbindentno.Size = New System.Drawing.Size(110, 21)
        Me.rbindentno.TabIndex = 0
        Me.rbindentno.TabStop = True
        Me.rbindentno.Text = "Indent No"
        Me.rbindentno.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(138, 48)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(63, 21)
        Me.chkdatewise.TabIndex = 17
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'lbltotal
        '
        Me.lbltotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.Location = New System.Drawing.Point(586, 35)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(135, 18)
        Me.lbltotal.TabIndex = 12
        Me.lbltotal.Text = "Total : 0"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdescending)
        Me.Panel4.Controls.Add(Me.rbascending)
        Me.Panel4.Location = New System.Drawing.Point(401, 58)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(134, 42)
        Me.Panel4.TabIndex = 14
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(7, 19)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(120, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(7, 1)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(120, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.dtprickerfrom)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(133, 58)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(266, 42)
        Me.Panel3.TabIndex = 9
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(165, 11)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(139, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtprickerfrom
        '
        Me.dtprickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtprickerfrom.Location = New System.Drawing.Point(48, 11)
        Me.dtprickerfrom.Name = "dtprickerfrom"
        Me.dtprickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtprickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(8, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chkdepartment
        '
        Me.chkdepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepartment.ForeColor = System.Drawing.Color.Blue
        Me.chkdepartment.Location = New System.Drawing.Point(138, 27)
        Me.chkdepartment.Name = "chkdepartment"
        Me.chkdepartment.Size = New System.Drawing.Size(121, 21)
        Me.chkdepartment.TabIndex = 4
        Me.chkdepartment.Text = "Department"
        Me.chkdepartment.UseVisualStyleBackColor = True
        '
        'chkindentno
        '
        Me.chkindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkindentno.ForeColor = System.Drawing.Color.Navy
        Me.chkindentno.Location = New System.Drawing.Point(138, 3)
        Me.chkindentno.Name = "chkindentno"
        Me.chkindentno.Size = New System.Drawing.Size(100, 21)
        Me.chkindentno.TabIndex = 2
        Me.chkindentno.Text = "Indent No"
        Me.chkindentno.UseVisualStyleBackColor = True
        '
        'txtserchindentno
        '
        Me.txtserchindentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtserchindentno.Location = New System.Drawing.Point(299, 4)
        Me.txtserchindentno.Name = "txtserchindentno"
        Me.txtserchindentno.Size = New System.Drawing.Size(64, 22)
        Me.txtserchindentno.TabIndex = 3
        '
        'txtsrchserise
        '
        Me.txtsrchserise.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsrchserise.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsrchserise.Location = New System.Drawing.Point(248, 4)
        Me.txtsrchserise.Name = "txtsrchserise"
        Me.txtsrchserise.Size = New System.Drawing.Size(50, 22)
        Me.txtsrchserise.TabIndex = 20
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(461, 304)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(135, 21)
        Me.chksaveprint.TabIndex = 586
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'griditemname
        '
        Me.griditemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.griditemname.CheckValue = False
        Me.griditemname.DbQuery = Nothing
        Me.griditemname.Location = New System.Drawing.Point(121, 160)
        Me.griditemname.Margin = New System.Windows.Forms.Padding(4)
        Me.griditemname.Name = "griditemname"
        Me.griditemname.Size = New System.Drawing.Size(333, 22)
        Me.griditemname.TabIndex = 7
        Me.griditemname.TabNm = Nothing
        Me.griditemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griditemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'griditemcode
        '
        Me.griditemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.griditemcode.CheckValue = False
        Me.griditemcode.DbQuery = Nothing
        Me.griditemcode.Location = New System.Drawing.Point(8, 202)
        Me.griditemcode.Margin = New System.Windows.Forms.Padding(4)
        Me.griditemcode.Name = "griditemcode"
        Me.griditemcode.Size = New System.Drawing.Size(115, 22)
        Me.griditemcode.TabIndex = 6
        Me.griditemcode.TabNm = Nothing
        Me.griditemcode.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.griditemcode.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'dtpmsf
        '
        Me.dtpmsf.CustomFormat = ""
        Me.dtpmsf.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmsf.Location = New System.Drawing.Point(544, 202)
        Me.dtpmsf.Name = "dtpmsf"
        Me.dtpmsf.Size = New System.Drawing.Size(88, 22)
        Me.dtpmsf.TabIndex = 562
        Me.dtpmsf.Value = New Date(2010, 1, 2, 0, 0, 0, 0)
        '
        'txtmsfindent
        '
        Me.txtmsfindent.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtmsfindent.Location = New System.Drawing.Point(348, 210)
        Me.txtmsfindent.Name = "txtmsfindent"
        Me.txtmsfindent.Size = New System.Drawing.Size(115, 22)
        Me.txtmsfindent.TabIndex = 8
        '
        'LBLEFTINFO
        '
        Me.LBLEFTINFO.Location = New System.Drawing.Point(336, 277)
        Me.LBLEFTINFO.Name = "LBLEFTINFO"
        Me.LBLEFTINFO.Size = New System.Drawing.Size(387, 26)
        Me.LBLEFTINFO.TabIndex = 585
        '
        'dtpickerapproveddt
        '
        Me.dtpickerapproveddt.Enabled = False
        Me.dtpickerapproveddt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerapproveddt.Location = New System.Drawing.Point(600, 325)
        Me.dtpickerapproveddt.Name = "dtpickerapproveddt"
        Me.dtpickerapproveddt.Size = New System.Drawing.Size(127, 22)
        Me.dtpickerapproveddt.TabIndex = 584
        Me.dtpickerapproveddt.Visible = False
        '
        'lblapproveddt
        '
        Me.lblapproveddt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblapproveddt.Location = New System.Drawing.Point(457, 327)
        Me.lblapproveddt.Name = "lblapproveddt"
        Me.lblapproveddt.Size = New System.Drawing.Size(136, 21)
        Me.lblapproveddt.TabIndex = 583
        Me.lblapproveddt.Text = "Approved Date"
        Me.lblapproveddt.Visible = False
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblcode.Location = New System.Drawing.Point(366, 6)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(50, 21)
        Me.lblcode.TabIndex = 582
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridtxtindentby
        '
        Me.gridtxtindentby.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtindentby.CheckValue = False
        Me.gridtxtindentby.DbQuery = Nothing
        Me.gridtxtindentby.Location = New System.Drawing.Point(85, 326)
        Me.gridtxtindentby.Margin = New System.Windows.Forms.Padding(5)
        Me.gridtxtindentby.Name = "gridtxtindentby"
        Me.gridtxtindentby.Size = New System.Drawing.Size(186, 23)
        Me.gridtxtindentby.TabIndex = 9
        Me.gridtxtindentby.TabNm = "MstEmp"
        Me.gridtxtindentby.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtindentby.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtdepartment
        '
        Me.gridtxtdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtdepartment.CheckValue = False
        Me.gridtxtdepartment.DbQuery = Nothing
        Me.gridtxtdepartment.Location = New System.Drawing.Point(121, 30)
        Me.gridtxtdepartment.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtdepartment.Name = "gridtxtdepartment"
        Me.gridtxtdepartment.Size = New System.Drawing.Size(127, 23)
        Me.gridtxtdepartment.TabIndex = 2
        Me.gridtxtdepartment.TabNm = Nothing
        Me.gridtxtdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(121, 55)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(63, 22)
        Me.gridtxtseries.TabIndex = 3
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LBLEFTheadname
        '
        Me.LBLEFTheadname.BackColor = System.Drawing.SystemColors.Control
        Me.LBLEFTheadname.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTheadname.Location = New System.Drawing.Point(418, 31)
        Me.LBLEFTheadname.Name = "LBLEFTheadname"
        Me.LBLEFTheadname.Size = New System.Drawing.Size(212, 21)
        Me.LBLEFTheadname.TabIndex = 558
        Me.LBLEFTheadname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcodeno
        '
        Me.txtcodeno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcodeno.Location = New System.Drawing.Point(418, 6)
        Me.txtcodeno.Name = "txtcodeno"
        Me.txtcodeno.ReadOnly = True
        Me.txtcodeno.Size = New System.Drawing.Size(121, 22)
        Me.txtcodeno.TabIndex = 557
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
        Me.Panel8.Location = New System.Drawing.Point(18, 359)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 536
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
        'lblindentby
        '
        Me.lblindentby.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblindentby.ForeColor = System.Drawing.Color.Blue
        Me.lblindentby.Location = New System.Drawing.Point(5, 324)
        Me.lblindentby.Name = "lblindentby"
        Me.lblindentby.Size = New System.Drawing.Size(64, 27)
        Me.lblindentby.TabIndex = 17
        Me.lblindentby.Text = "Indent By"
        Me.lblindentby.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Location = New System.Drawing.Point(85, 283)
        Me.txtremarks.MaxLength = 100
        Me.txtremarks.Multiline = True
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(249, 40)
        Me.txtremarks.TabIndex = 10
        '
        'lblremarks
        '
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.Location = New System.Drawing.Point(10, 291)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(71, 21)
        Me.lblremarks.TabIndex = 15
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 102)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(727, 175)
        Me.MSF.TabIndex = 14
        '
        'dtpicker
        '
        Me.dtpicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpicker.Location = New System.Drawing.Point(121, 79)
        Me.dtpicker.Name = "dtpicker"
        Me.dtpicker.Size = New System.Drawing.Size(128, 22)
        Me.dtpicker.TabIndex = 5
        '
        'lblindentdate
        '
        Me.lblindentdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblindentdate.Location = New System.Drawing.Point(6, 82)
        Me.lblindentdate.Name = "lblindentdate"
        Me.lblindentdate.Size = New System.Drawing.Size(100, 21)
        Me.lblindentdate.TabIndex = 9
        Me.lblindentdate.Text = "Indent Date"
        '
        'lblhead
        '
        Me.lblhead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhead.ForeColor = System.Drawing.Color.Blue
        Me.lblhead.Location = New System.Drawing.Point(366, 31)
        Me.lblhead.Name = "lblhead"
        Me.lblhead.Size = New System.Drawing.Size(45, 21)
        Me.lblhead.TabIndex = 7
        Me.lblhead.Text = "Head"
        '
        'lbldepartment
        '
        Me.lbldepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.Blue
        Me.lbldepartment.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbldepartment.Location = New System.Drawing.Point(6, 31)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(100, 21)
        Me.lbldepartment.TabIndex = 5
        Me.lbldepartment.Text = "Department"
        '
        'txtindentno
        '
        Me.txtindentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtindentno.Location = New System.Drawing.Point(187, 55)
        Me.txtindentno.Name = "txtindentno"
        Me.txtindentno.Size = New System.Drawing.Size(59, 22)
        Me.txtindentno.TabIndex = 4
        '
        'lblindentno
        '
        Me.lblindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblindentno.Location = New System.Drawing.Point(6, 57)
        Me.lblindentno.Name = "lblindentno"
        Me.lblindentno.Size = New System.Drawing.Size(100, 21)
        Me.lblindentno.TabIndex = 3
        Me.lblindentno.Text = "Indent No"
        '
        'cmbindenttype
        '
        Me.cmbindenttype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbindenttype.FormattingEnabled = True
        Me.cmbindenttype.Items.AddRange(New Object() {"P.O.", "W.O."})
        Me.cmbindenttype.Location = New System.Drawing.Point(121, 3)
        Me.cmbindenttype.Name = "cmbindenttype"
        Me.cmbindenttype.Size = New System.Drawing.Size(130, 24)
        Me.cmbindenttype.TabIndex = 1
        '
        'lblIndenttype
        '
        Me.lblIndenttype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndenttype.Location = New System.Drawing.Point(6, 8)
        Me.lblIndenttype.Name = "lblIndenttype"
        Me.lblIndenttype.Size = New System.Drawing.Size(100, 21)
        Me.lblIndenttype.TabIndex = 1
        Me.lblIndenttype.Text = "Indent Type"
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(510, 358)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(0, 17)
        Me.LBMessage.TabIndex = 555
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(510, 348)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(158, 21)
        Me.lblprint.TabIndex = 588
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(509, 371)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 24)
        Me.cmbprint.TabIndex = 587
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(547, 6)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(157, 23)
        Me.gridtxtentno.TabIndex = 589
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbitemname)
        Me.Panel6.Controls.Add(Me.rbitemcode)
        Me.Panel6.Location = New System.Drawing.Point(608, 58)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(118, 43)
        Me.Panel6.TabIndex = 538
        '
        'rbitemname
        '
        Me.rbitemname.Location = New System.Drawing.Point(2, 19)
        Me.rbitemname.Name = "rbitemname"
        Me.rbitemname.Size = New System.Drawing.Size(115, 21)
        Me.rbitemname.TabIndex = 1
        Me.rbitemname.TabStop = True
        Me.rbitemname.Text = "Item Name"
        Me.rbitemname.UseVisualStyleBackColor = True
        '
        'rbitemcode
        '
        Me.rbitemcode.Location = New System.Drawing.Point(2, 2)
        Me.rbitemcode.Name = "rbitemcode"
        Me.rbitemcode.Size = New System.Drawing.Size(111, 21)
        Me.rbitemcode.TabIndex = 0
        Me.rbitemcode.TabStop = True
        Me.rbitemcode.Text = "Item No."
        Me.rbitemcode.UseVisualStyleBackColor = True
        '
        'lblitemnm
        '
        Me.lblitemnm.Location = New System.Drawing.Point(260, 79)
        Me.lblitemnm.Name = "lblitemnm"
        Me.lblitemnm.Size = New System.Drawing.Size(333, 21)
        Me.lblitemnm.TabIndex = 590
        Me.lblitemnm.Text = "Label1"
        '
        'chkcloseindent
        '
        Me.chkcloseindent.Location = New System.Drawing.Point(599, 304)
        Me.chkcloseindent.Name = "chkcloseindent"
        Me.chkcloseindent.Size = New System.Drawing.Size(135, 21)
        Me.chkcloseindent.TabIndex = 591
        Me.chkcloseindent.Text = "Close Indent"
        Me.chkcloseindent.UseVisualStyleBackColor = True
        Me.chkcloseindent.Visible = False
        '
        'cmbIndentHead
        '
        Me.cmbIndentHead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndentHead.FormattingEnabled = True
        Me.cmbIndentHead.Location = New System.Drawing.Point(375, 51)
        Me.cmbIndentHead.Name = "cmbIndentHead"
        Me.cmbIndentHead.Size = New System.Drawing.Size(130, 24)
        Me.cmbIndentHead.TabIndex = 593
        '
        'lblIndentHead
        '
        Me.lblIndentHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndentHead.Location = New System.Drawing.Point(260, 56)
        Me.lblIndentHead.Name = "lblIndentHead"
        Me.lblIndentHead.Size = New System.Drawing.Size(100, 21)
        Me.lblIndentHead.TabIndex = 592
        Me.lblIndentHead.Text = "Indent Head"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(603, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 554
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(1, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(743, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Indent"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(19, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 555
        Me.LblRight.Text = "Rights"
        '
        'Frm_Indent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 440)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_Indent"
        Me.Text = "TrnIndent"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
