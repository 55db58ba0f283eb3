Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_J_voucher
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_J_voucher))
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.gridsearchpartynm = New Inventory.gridtxt1
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblfinalamt = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.chkdatewise = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtprickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtfindvono = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtsearchamt = New System.Windows.Forms.TextBox
        Me.chkamt = New System.Windows.Forms.CheckBox
        Me.chkvono = New System.Windows.Forms.CheckBox
        Me.chkpartynm = New System.Windows.Forms.CheckBox
        Me.MSFGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lbljvdt = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbljvno = New System.Windows.Forms.Label
        Me.txtjvno = New System.Windows.Forms.TextBox
        Me.jvdtp = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gridpartynm = New Inventory.gridtxt1
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblcode = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnclose = New System.Windows.Forms.Button
        Me.btnnew = New System.Windows.Forms.Button
        Me.btnsave = New System.Windows.Forms.Button
        Me.btnsearch = New System.Windows.Forms.Button
        Me.btndelete = New System.Windows.Forms.Button
        Me.txttotalcredit = New System.Windows.Forms.TextBox
        Me.txttotaldebit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtdiscription = New System.Windows.Forms.TextBox
        Me.txtcredit = New System.Windows.Forms.TextBox
        Me.txtdebit = New System.Windows.Forms.TextBox
        Me.LBLEFTpartynm = New System.Windows.Forms.Label
        Me.panelsearch.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.MSFGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, -1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(587, 28)
        Me.lbltitle.TabIndex = 506
        Me.lbltitle.Text = "Journal Voucher"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(2, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 508
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(451, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 509
        Me.lblmode.Text = "INSERT MODE"
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.gridsearchpartynm)
        Me.panelsearch.Controls.Add(Me.DGV)
        Me.panelsearch.Controls.Add(Me.lblfinalamt)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.chkdatewise)
        Me.panelsearch.Controls.Add(Me.Panel3)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.txtfindvono)
        Me.panelsearch.Controls.Add(Me.Label21)
        Me.panelsearch.Controls.Add(Me.txtsearchamt)
        Me.panelsearch.Controls.Add(Me.chkamt)
        Me.panelsearch.Controls.Add(Me.chkvono)
        Me.panelsearch.Controls.Add(Me.chkpartynm)
        Me.panelsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelsearch.Location = New System.Drawing.Point(595, 33)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(601, 484)
        Me.panelsearch.TabIndex = 562
        '
        'gridsearchpartynm
        '
        Me.gridsearchpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsearchpartynm.CheckValue = False
        Me.gridsearchpartynm.DbQuery = Nothing
        Me.gridsearchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsearchpartynm.Location = New System.Drawing.Point(111, 29)
        Me.gridsearchpartynm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridsearchpartynm.Name = "gridsearchpartynm"
        Me.gridsearchpartynm.Size = New System.Drawing.Size(179, 22)
        Me.gridsearchpartynm.TabIndex = 71
        Me.gridsearchpartynm.TabNm = Nothing
        Me.gridsearchpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsearchpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column5, Me.Amount, Me.Column4, Me.Column2})
        Me.DGV.Location = New System.Drawing.Point(3, 145)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(565, 334)
        Me.DGV.TabIndex = 570
        '
        'Column1
        '
        Me.Column1.HeaderText = "JV No."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column3
        '
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 75
        '
        'Column5
        '
        Me.Column5.HeaderText = "PartyName"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 200
        '
        'Amount
        '
        Me.Amount.HeaderText = "Debit"
        Me.Amount.Name = "Amount"
        Me.Amount.ReadOnly = True
        Me.Amount.Width = 75
        '
        'Column4
        '
        Me.Column4.HeaderText = "Credit"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 75
        '
        'Column2
        '
        Me.Column2.HeaderText = "Discription"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 250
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
        Me.Panel4.Location = New System.Drawing.Point(482, 29)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(93, 100)
        Me.Panel4.TabIndex = 103
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(5, 55)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(77, 25)
        Me.btnclose1.TabIndex = 571
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(4, 15)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(77, 25)
        Me.btnfind1.TabIndex = 569
        Me.btnfind1.Text = "SEA&RCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'chkdatewise
        '
        Me.chkdatewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdatewise.ForeColor = System.Drawing.Color.Navy
        Me.chkdatewise.Location = New System.Drawing.Point(17, 76)
        Me.chkdatewise.Name = "chkdatewise"
        Me.chkdatewise.Size = New System.Drawing.Size(64, 21)
        Me.chkdatewise.TabIndex = 102
        Me.chkdatewise.Text = "Date"
        Me.chkdatewise.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbdescending)
        Me.Panel3.Controls.Add(Me.rbascending)
        Me.Panel3.Location = New System.Drawing.Point(334, 80)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 42)
        Me.Panel3.TabIndex = 100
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
        Me.Panel6.Location = New System.Drawing.Point(10, 87)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(271, 39)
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
        Me.lblfrom.Location = New System.Drawing.Point(6, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtfindvono
        '
        Me.txtfindvono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfindvono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfindvono.Location = New System.Drawing.Point(111, 5)
        Me.txtfindvono.Name = "txtfindvono"
        Me.txtfindvono.Size = New System.Drawing.Size(86, 22)
        Me.txtfindvono.TabIndex = 97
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
        Me.txtsearchamt.Location = New System.Drawing.Point(111, 54)
        Me.txtsearchamt.Name = "txtsearchamt"
        Me.txtsearchamt.Size = New System.Drawing.Size(120, 22)
        Me.txtsearchamt.TabIndex = 75
        Me.txtsearchamt.Text = "="
        '
        'chkamt
        '
        Me.chkamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkamt.Location = New System.Drawing.Point(16, 53)
        Me.chkamt.Name = "chkamt"
        Me.chkamt.Size = New System.Drawing.Size(95, 21)
        Me.chkamt.TabIndex = 74
        Me.chkamt.Text = "Amount"
        Me.chkamt.UseVisualStyleBackColor = True
        '
        'chkvono
        '
        Me.chkvono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkvono.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkvono.Location = New System.Drawing.Point(16, 5)
        Me.chkvono.Name = "chkvono"
        Me.chkvono.Size = New System.Drawing.Size(95, 21)
        Me.chkvono.TabIndex = 72
        Me.chkvono.Text = "Vou. No."
        Me.chkvono.UseVisualStyleBackColor = True
        '
        'chkpartynm
        '
        Me.chkpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartynm.ForeColor = System.Drawing.Color.Blue
        Me.chkpartynm.Location = New System.Drawing.Point(16, 27)
        Me.chkpartynm.Name = "chkpartynm"
        Me.chkpartynm.Size = New System.Drawing.Size(101, 21)
        Me.chkpartynm.TabIndex = 70
        Me.chkpartynm.Text = "Party Name"
        Me.chkpartynm.UseVisualStyleBackColor = True
        '
        'MSFGrid1
        '
        Me.MSFGrid1.Location = New System.Drawing.Point(5, 150)
        Me.MSFGrid1.Name = "MSFGrid1"
        Me.MSFGrid1.OcxState = CType(resources.GetObject("MSFGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFGrid1.Size = New System.Drawing.Size(581, 240)
        Me.MSFGrid1.TabIndex = 6
        '
        'lbljvdt
        '
        Me.lbljvdt.AutoSize = True
        Me.lbljvdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbljvdt.ForeColor = System.Drawing.Color.Blue
        Me.lbljvdt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbljvdt.Location = New System.Drawing.Point(201, 27)
        Me.lbljvdt.Name = "lbljvdt"
        Me.lbljvdt.Size = New System.Drawing.Size(54, 16)
        Me.lbljvdt.TabIndex = 551
        Me.lbljvdt.Text = "Jv Date"
        Me.lbljvdt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(239, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 561
        Me.Label6.Text = "Debit"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbljvno
        '
        Me.lbljvno.AutoSize = True
        Me.lbljvno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbljvno.ForeColor = System.Drawing.Color.Blue
        Me.lbljvno.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbljvno.Location = New System.Drawing.Point(11, 61)
        Me.lbljvno.Name = "lbljvno"
        Me.lbljvno.Size = New System.Drawing.Size(46, 16)
        Me.lbljvno.TabIndex = 560
        Me.lbljvno.Text = "Jv No."
        Me.lbljvno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtjvno
        '
        Me.txtjvno.Location = New System.Drawing.Point(60, 61)
        Me.txtjvno.Name = "txtjvno"
        Me.txtjvno.Size = New System.Drawing.Size(100, 20)
        Me.txtjvno.TabIndex = 0
        '
        'jvdtp
        '
        Me.jvdtp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.jvdtp.Location = New System.Drawing.Point(257, 22)
        Me.jvdtp.Name = "jvdtp"
        Me.jvdtp.Size = New System.Drawing.Size(91, 20)
        Me.jvdtp.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.gridpartynm)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.txttotalcredit)
        Me.Panel1.Controls.Add(Me.txttotaldebit)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtdiscription)
        Me.Panel1.Controls.Add(Me.txtcredit)
        Me.Panel1.Controls.Add(Me.txtdebit)
        Me.Panel1.Controls.Add(Me.LBLEFTpartynm)
        Me.Panel1.Controls.Add(Me.MSFGrid1)
        Me.Panel1.Controls.Add(Me.jvdtp)
        Me.Panel1.Controls.Add(Me.txtjvno)
        Me.Panel1.Controls.Add(Me.lbljvno)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lbljvdt)
        Me.Panel1.Location = New System.Drawing.Point(1, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(588, 485)
        Me.Panel1.TabIndex = 559
        '
        'gridpartynm
        '
        Me.gridpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpartynm.CheckValue = False
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Location = New System.Drawing.Point(3, 121)
        Me.gridpartynm.Margin = New System.Windows.Forms.Padding(4)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(226, 22)
        Me.gridpartynm.TabIndex = 562
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtcode
        '
        Me.txtcode.Enabled = False
        Me.txtcode.Location = New System.Drawing.Point(60, 18)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(100, 20)
        Me.txtcode.TabIndex = 574
        '
        'lblcode
        '
        Me.lblcode.AutoSize = True
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Blue
        Me.lblcode.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblcode.Location = New System.Drawing.Point(14, 22)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(41, 16)
        Me.lblcode.TabIndex = 573
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnclose)
        Me.Panel2.Controls.Add(Me.btnnew)
        Me.Panel2.Controls.Add(Me.btnsave)
        Me.Panel2.Controls.Add(Me.btnsearch)
        Me.Panel2.Controls.Add(Me.btndelete)
        Me.Panel2.Location = New System.Drawing.Point(98, 437)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(409, 36)
        Me.Panel2.TabIndex = 572
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(324, 4)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(77, 25)
        Me.btnclose.TabIndex = 12
        Me.btnclose.Text = "E&XIT"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'btnnew
        '
        Me.btnnew.Location = New System.Drawing.Point(7, 4)
        Me.btnnew.Name = "btnnew"
        Me.btnnew.Size = New System.Drawing.Size(77, 25)
        Me.btnnew.TabIndex = 7
        Me.btnnew.Text = "&NEW"
        Me.btnnew.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(85, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(77, 25)
        Me.btnsave.TabIndex = 8
        Me.btnsave.Text = "&SAVE"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btnsearch
        '
        Me.btnsearch.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch.Name = "btnsearch"
        Me.btnsearch.Size = New System.Drawing.Size(82, 25)
        Me.btnsearch.TabIndex = 10
        Me.btnsearch.Text = "SEA&RCH"
        Me.btnsearch.UseVisualStyleBackColor = True
        '
        'btndelete
        '
        Me.btndelete.Location = New System.Drawing.Point(163, 4)
        Me.btndelete.Name = "btndelete"
        Me.btndelete.Size = New System.Drawing.Size(77, 25)
        Me.btndelete.TabIndex = 9
        Me.btndelete.Text = "&DELETE"
        Me.btndelete.UseVisualStyleBackColor = True
        '
        'txttotalcredit
        '
        Me.txttotalcredit.Location = New System.Drawing.Point(306, 399)
        Me.txttotalcredit.Name = "txttotalcredit"
        Me.txttotalcredit.Size = New System.Drawing.Size(72, 20)
        Me.txttotalcredit.TabIndex = 571
        '
        'txttotaldebit
        '
        Me.txttotaldebit.Location = New System.Drawing.Point(233, 399)
        Me.txttotaldebit.Name = "txttotaldebit"
        Me.txttotaldebit.Size = New System.Drawing.Size(68, 20)
        Me.txttotaldebit.TabIndex = 570
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(190, 402)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 16)
        Me.Label4.TabIndex = 569
        Me.Label4.Text = "Total"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(386, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 568
        Me.Label3.Text = "Description"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(310, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.TabIndex = 567
        Me.Label2.Text = "Credit"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdiscription
        '
        Me.txtdiscription.Location = New System.Drawing.Point(383, 121)
        Me.txtdiscription.Name = "txtdiscription"
        Me.txtdiscription.Size = New System.Drawing.Size(198, 20)
        Me.txtdiscription.TabIndex = 565
        '
        'txtcredit
        '
        Me.txtcredit.Location = New System.Drawing.Point(306, 121)
        Me.txtcredit.Name = "txtcredit"
        Me.txtcredit.Size = New System.Drawing.Size(72, 20)
        Me.txtcredit.TabIndex = 564
        '
        'txtdebit
        '
        Me.txtdebit.Location = New System.Drawing.Point(233, 121)
        Me.txtdebit.Name = "txtdebit"
        Me.txtdebit.Size = New System.Drawing.Size(68, 20)
        Me.txtdebit.TabIndex = 563
        '
        'LBLEFTpartynm
        '
        Me.LBLEFTpartynm.AutoSize = True
        Me.LBLEFTpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTpartynm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTpartynm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTpartynm.Location = New System.Drawing.Point(8, 99)
        Me.LBLEFTpartynm.Name = "LBLEFTpartynm"
        Me.LBLEFTpartynm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTpartynm.TabIndex = 566
        Me.LBLEFTpartynm.Text = "Party Name"
        Me.LBLEFTpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_J_voucher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 517)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panelsearch)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_J_voucher"
        Me.Text = "Frm_J_voucher"
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.MSFGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents panelsearch As System.Windows.Forms.Panel
    Friend WithEvents lblfinalamt As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents gridsearchpartynm As Inventory.gridtxt1
    Friend WithEvents chkdatewise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtprickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtfindvono As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtsearchamt As System.Windows.Forms.TextBox
    Friend WithEvents chkamt As System.Windows.Forms.CheckBox
    Friend WithEvents chkvono As System.Windows.Forms.CheckBox
    Friend WithEvents chkpartynm As System.Windows.Forms.CheckBox
    Friend WithEvents MSFGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbljvdt As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbljvno As System.Windows.Forms.Label
    Friend WithEvents txtjvno As System.Windows.Forms.TextBox
    Friend WithEvents jvdtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txttotalcredit As System.Windows.Forms.TextBox
    Friend WithEvents txttotaldebit As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gridpartynm As Inventory.gridtxt1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtdiscription As System.Windows.Forms.TextBox
    Friend WithEvents txtcredit As System.Windows.Forms.TextBox
    Friend WithEvents txtdebit As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFTpartynm As System.Windows.Forms.Label
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btnnew As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btnsearch As System.Windows.Forms.Button
    Friend WithEvents btndelete As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
