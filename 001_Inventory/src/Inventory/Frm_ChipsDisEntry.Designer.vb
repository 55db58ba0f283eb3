Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ChipsDisEntry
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.Gridtxtsrchpartyname = New Inventory.gridtxt1
        Me.chkpartyname = New System.Windows.Forms.CheckBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.LblPartyNm = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.lblprint = New System.Windows.Forms.Label
        Me.cmbprint = New System.Windows.Forms.ComboBox
        Me.gridtxtPartnm = New Inventory.gridtxt1
        Me.gridtxtitemnm = New Inventory.gridtxt1
        Me.LblFrm = New System.Windows.Forms.Label
        Me.DtTimeFrom = New System.Windows.Forms.DateTimePicker
        Me.LbTo = New System.Windows.Forms.Label
        Me.DtTimeTo = New System.Windows.Forms.DateTimePicker
        Me.LblChips = New System.Windows.Forms.Label
        Me.LblAmt = New System.Windows.Forms.Label
        Me.TxtAmt = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TxtQty = New System.Windows.Forms.TextBox
        Me.LblDate = New System.Windows.Forms.Label
        Me.LblItmNm = New System.Windows.Forms.Label
        Me.LblQty = New System.Windows.Forms.Label
        Me.DtTimeDiscDt = New System.Windows.Forms.DateTimePicker
        Me.LblDiscDt = New System.Windows.Forms.Label
        Me.LblEntno = New System.Windows.Forms.Label
        Me.LblEntno1 = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.LblPartyNm)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.chksaveprint)
        Me.Panel1.Controls.Add(Me.lblprint)
        Me.Panel1.Controls.Add(Me.cmbprint)
        Me.Panel1.Controls.Add(Me.gridtxtPartnm)
        Me.Panel1.Controls.Add(Me.gridtxtitemnm)
        Me.Panel1.Controls.Add(Me.LblFrm)
        Me.Panel1.Controls.Add(Me.DtTimeFrom)
        Me.Panel1.Controls.Add(Me.LbTo)
        Me.Panel1.Controls.Add(Me.DtTimeTo)
        Me.Panel1.Controls.Add(Me.LblChips)
        Me.Panel1.Controls.Add(Me.LblAmt)
        Me.Panel1.Controls.Add(Me.TxtAmt)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.TxtQty)
        Me.Panel1.Controls.Add(Me.LblDate)
        Me.Panel1.Controls.Add(Me.LblItmNm)
        Me.Panel1.Controls.Add(Me.LblQty)
        Me.Panel1.Controls.Add(Me.DtTimeDiscDt)
        Me.Panel1.Controls.Add(Me.LblDiscDt)
        Me.Panel1.Controls.Add(Me.LblEntno)
        Me.Panel1.Controls.Add(Me.LblEntno1)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(554, 241)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Controls.Add(Me.Gridtxtsrchpartyname)
        Me.Panel3.Controls.Add(Me.chkpartyname)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Controls.Add(Me.chkdatewise)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.DGV)
        Me.Panel3.Location = New System.Drawing.Point(485, 177)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(564, 248)
        Me.Panel3.TabIndex = 539
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnclose1)
        Me.Panel7.Controls.Add(Me.btnfind1)
        Me.Panel7.Location = New System.Drawing.Point(472, 1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(84, 62)
        Me.Panel7.TabIndex = 551
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(3, 32)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(3, 3)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'Gridtxtsrchpartyname
        '
        Me.Gridtxtsrchpartyname.DbQuery = Nothing
        Me.Gridtxtsrchpartyname.Location = New System.Drawing.Point(193, 4)
        Me.Gridtxtsrchpartyname.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.Gridtxtsrchpartyname.Name = "Gridtxtsrchpartyname"
        Me.Gridtxtsrchpartyname.Size = New System.Drawing.Size(248, 23)
        Me.Gridtxtsrchpartyname.TabIndex = 546
        Me.Gridtxtsrchpartyname.TabNm = Nothing
        Me.Gridtxtsrchpartyname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrchpartyname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkpartyname
        '
        Me.chkpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartyname.ForeColor = System.Drawing.Color.Blue
        Me.chkpartyname.Location = New System.Drawing.Point(90, 5)
        Me.chkpartyname.Name = "chkpartyname"
        Me.chkpartyname.Size = New System.Drawing.Size(99, 21)
        Me.chkpartyname.TabIndex = 545
        Me.chkpartyname.Text = "Party Name"
        Me.chkpartyname.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(259, 33)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(210, 30)
        Me.Panel10.TabIndex = 27
        '
        'rbdescending
        '
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(106, 3)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(104, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(5, 3)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(100, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(8, 18)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(72, 21)
        Me.chkdatewise.TabIndex = 15
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(2, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(254, 30)
        Me.Panel4.TabIndex = 14
        '
        'dtpickerto
        '
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(157, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(133, 8)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(36, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(2, 8)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(2, 67)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(548, 172)
        Me.DGV.TabIndex = 550
        '
        'LblPartyNm
        '
        Me.LblPartyNm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPartyNm.Location = New System.Drawing.Point(79, 5)
        Me.LblPartyNm.Name = "LblPartyNm"
        Me.LblPartyNm.Size = New System.Drawing.Size(99, 21)
        Me.LblPartyNm.TabIndex = 591
        Me.LblPartyNm.Text = "Party Name"
        Me.LblPartyNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.Panel8.Location = New System.Drawing.Point(74, 197)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(405, 36)
        Me.Panel8.TabIndex = 10
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(319, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(7, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 1
        Me.btnnew1.Text = "&NEW"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(390, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        Me.btnprint1.Visible = False
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(85, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 2
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 4
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(163, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 3
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.Navy
        Me.chksaveprint.Location = New System.Drawing.Point(454, 89)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(135, 21)
        Me.chksaveprint.TabIndex = 540
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'lblprint
        '
        Me.lblprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprint.Location = New System.Drawing.Point(468, 113)
        Me.lblprint.Name = "lblprint"
        Me.lblprint.Size = New System.Drawing.Size(80, 21)
        Me.lblprint.TabIndex = 590
        Me.lblprint.Text = "Print Format"
        Me.lblprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbprint
        '
        Me.cmbprint.FormattingEnabled = True
        Me.cmbprint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbprint.Location = New System.Drawing.Point(455, 147)
        Me.cmbprint.Name = "cmbprint"
        Me.cmbprint.Size = New System.Drawing.Size(93, 24)
        Me.cmbprint.TabIndex = 589
        '
        'gridtxtPartnm
        '
        Me.gridtxtPartnm.DbQuery = Nothing
        Me.gridtxtPartnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtPartnm.Location = New System.Drawing.Point(187, 5)
        Me.gridtxtPartnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtPartnm.Name = "gridtxtPartnm"
        Me.gridtxtPartnm.Size = New System.Drawing.Size(290, 22)
        Me.gridtxtPartnm.TabIndex = 1
        Me.gridtxtPartnm.TabNm = Nothing
        Me.gridtxtPartnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtPartnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(187, 35)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 3
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LblFrm
        '
        Me.LblFrm.AutoSize = True
        Me.LblFrm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFrm.ForeColor = System.Drawing.Color.Navy
        Me.LblFrm.Location = New System.Drawing.Point(184, 104)
        Me.LblFrm.Name = "LblFrm"
        Me.LblFrm.Size = New System.Drawing.Size(47, 16)
        Me.LblFrm.TabIndex = 0
        Me.LblFrm.Text = "From:"
        '
        'DtTimeFrom
        '
        Me.DtTimeFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtTimeFrom.Location = New System.Drawing.Point(234, 98)
        Me.DtTimeFrom.Name = "DtTimeFrom"
        Me.DtTimeFrom.Size = New System.Drawing.Size(90, 22)
        Me.DtTimeFrom.TabIndex = 5
        '
        'LbTo
        '
        Me.LbTo.AutoSize = True
        Me.LbTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTo.ForeColor = System.Drawing.Color.Navy
        Me.LbTo.Location = New System.Drawing.Point(331, 105)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(27, 16)
        Me.LbTo.TabIndex = 0
        Me.LbTo.Text = "To"
        '
        'DtTimeTo
        '
        Me.DtTimeTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtTimeTo.Location = New System.Drawing.Point(360, 98)
        Me.DtTimeTo.Name = "DtTimeTo"
        Me.DtTimeTo.Size = New System.Drawing.Size(90, 22)
        Me.DtTimeTo.TabIndex = 6
        '
        'LblChips
        '
        Me.LblChips.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChips.Location = New System.Drawing.Point(122, 157)
        Me.LblChips.Name = "LblChips"
        Me.LblChips.Size = New System.Drawing.Size(59, 21)
        Me.LblChips.TabIndex = 0
        Me.LblChips.Text = "Chips"
        Me.LblChips.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAmt
        '
        Me.LblAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAmt.Location = New System.Drawing.Point(296, 133)
        Me.LblAmt.Name = "LblAmt"
        Me.LblAmt.Size = New System.Drawing.Size(101, 21)
        Me.LblAmt.TabIndex = 0
        Me.LblAmt.Text = "Disc Amount"
        Me.LblAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtAmt
        '
        Me.TxtAmt.Location = New System.Drawing.Point(327, 157)
        Me.TxtAmt.Name = "TxtAmt"
        Me.TxtAmt.Size = New System.Drawing.Size(82, 22)
        Me.TxtAmt.TabIndex = 9
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"+", "-"})
        Me.ComboBox1.Location = New System.Drawing.Point(293, 157)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(34, 23)
        Me.ComboBox1.TabIndex = 8
        '
        'TxtQty
        '
        Me.TxtQty.Location = New System.Drawing.Point(187, 157)
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.ReadOnly = True
        Me.TxtQty.Size = New System.Drawing.Size(100, 22)
        Me.TxtQty.TabIndex = 7
        '
        'LblDate
        '
        Me.LblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDate.Location = New System.Drawing.Point(118, 100)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(60, 21)
        Me.LblDate.TabIndex = 0
        Me.LblDate.Text = "Date"
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblItmNm
        '
        Me.LblItmNm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblItmNm.Location = New System.Drawing.Point(79, 35)
        Me.LblItmNm.Name = "LblItmNm"
        Me.LblItmNm.Size = New System.Drawing.Size(99, 21)
        Me.LblItmNm.TabIndex = 592
        Me.LblItmNm.Text = "Item Name"
        Me.LblItmNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblQty
        '
        Me.LblQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblQty.Location = New System.Drawing.Point(184, 134)
        Me.LblQty.Name = "LblQty"
        Me.LblQty.Size = New System.Drawing.Size(32, 21)
        Me.LblQty.TabIndex = 593
        Me.LblQty.Text = "Qty"
        Me.LblQty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DtTimeDiscDt
        '
        Me.DtTimeDiscDt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtTimeDiscDt.Location = New System.Drawing.Point(187, 65)
        Me.DtTimeDiscDt.Name = "DtTimeDiscDt"
        Me.DtTimeDiscDt.Size = New System.Drawing.Size(90, 22)
        Me.DtTimeDiscDt.TabIndex = 4
        '
        'LblDiscDt
        '
        Me.LblDiscDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDiscDt.Location = New System.Drawing.Point(90, 66)
        Me.LblDiscDt.Name = "LblDiscDt"
        Me.LblDiscDt.Size = New System.Drawing.Size(88, 21)
        Me.LblDiscDt.TabIndex = 595
        Me.LblDiscDt.Text = "Date"
        Me.LblDiscDt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEntno
        '
        Me.LblEntno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEntno.Location = New System.Drawing.Point(376, 65)
        Me.LblEntno.Name = "LblEntno"
        Me.LblEntno.Size = New System.Drawing.Size(51, 21)
        Me.LblEntno.TabIndex = 596
        Me.LblEntno.Text = "EntNo"
        Me.LblEntno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblEntno1
        '
        Me.LblEntno1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEntno1.Location = New System.Drawing.Point(437, 65)
        Me.LblEntno1.Name = "LblEntno1"
        Me.LblEntno1.Size = New System.Drawing.Size(68, 21)
        Me.LblEntno1.TabIndex = 597
        Me.LblEntno1.Text = "1111111"
        Me.LblEntno1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(421, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 0
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(554, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Chips Discount Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(24, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 0
        Me.LblRight.Text = "Rights"
        '
        'Frm_ChipsDisEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 275)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_ChipsDisEntry"
        Me.Tag = "220"
        Me.Text = "Chips Discount"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtsrchpartyname As Inventory.gridtxt1
    Friend WithEvents chkpartyname As System.Windows.Forms.CheckBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents DtTimeTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents LbTo As System.Windows.Forms.Label
    Friend WithEvents DtTimeFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblFrm As System.Windows.Forms.Label
    Friend WithEvents gridtxtPartnm As Inventory.gridtxt1
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents LblAmt As System.Windows.Forms.Label
    Friend WithEvents LblChips As System.Windows.Forms.Label
    Friend WithEvents TxtAmt As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtQty As System.Windows.Forms.TextBox
    Friend WithEvents LblItmNm As System.Windows.Forms.Label
    Friend WithEvents LblPartyNm As System.Windows.Forms.Label
    Friend WithEvents LblQty As System.Windows.Forms.Label
    Friend WithEvents LblDiscDt As System.Windows.Forms.Label
    Friend WithEvents DtTimeDiscDt As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblEntno As System.Windows.Forms.Label
    Friend WithEvents LblEntno1 As System.Windows.Forms.Label
End Class
End Namespace
