Namespace Inventory
Partial Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_PaymentReceipt))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lbltitle = New System.Windows.Forms.Label
        Me.cmbpaycashbank = New System.Windows.Forms.ComboBox
        Me.cmbpaydetail = New System.Windows.Forms.ComboBox
        Me.lblpartynm = New System.Windows.Forms.Label
        Me.mktpaydate = New System.Windows.Forms.MaskedTextBox
        Me.txtpayvoucher = New System.Windows.Forms.TextBox
        Me.lblvoucher = New System.Windows.Forms.Label
        Me.lbltransactiondt = New System.Windows.Forms.Label
        Me.txtpayamt = New System.Windows.Forms.TextBox
        Me.txtpaycheque = New System.Windows.Forms.TextBox
        Me.txtpayremarks = New System.Windows.Forms.TextBox
        Me.lblremarks = New System.Windows.Forms.Label
        Me.lblchque = New System.Windows.Forms.Label
        Me.lblamount = New System.Windows.Forms.Label
        Me.panelmain = New System.Windows.Forms.Panel
        Me.gridtxtAgreeNo = New gridtxt1
        Me.lblAgreeNo = New System.Windows.Forms.Label
        Me.cmbAgainst = New System.Windows.Forms.ComboBox
        Me.lblAgainst = New System.Windows.Forms.Label
        Me.chksaveprint = New System.Windows.Forms.CheckBox
        Me.gridtxtentno = New gridtxt1
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblbilltobill = New System.Windows.Forms.Label
        Me.panbilltobill = New System.Windows.Forms.Panel
        Me.txtset = New System.Windows.Forms.TextBox
        Me.lblpartyname = New System.Windows.Forms.Label
        Me.MSF1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.dtpikerdate = New System.Windows.Forms.DateTimePicker
        Me.gridpaypartynm = New gridtxt1
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblbal1 = New System.Windows.Forms.Label
        Me.lblbal2 = New System.Windows.Forms.Label
        Me.panelsearch = New System.Windows.Forms.Panel
        Me.chkdate = New System.Windows.Forms.CheckBox
        Me.dgvsearch = New System.Windows.Forms.DataGridView
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnpayadvice = New System.Windows.Forms.Button
        Me.btnrecpayvou = New System.Windows.Forms.Button
        Me.btnchequeprint = New System.Windows.Forms.Button
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.txtsearchcheque = New System.Windows.Forms.TextBox
        Me.lblsearchcheque = New System.Windows.Forms.Label
        Me.cmbsearchcc = New System.Windows.Forms.ComboBox
        Me.chkcashcheque = New System.Windows.Forms.CheckBox
        Me.txtsearchamt = New System.Windows.Forms.TextBox
        Me.chkamt = New System.Windows.Forms.CheckBox
        Me.txtsearchvoucher = New System.Windows.Forms.TextBox
        Me.chkvoucher = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbdtndesc = New System.Windows.Forms.RadioButton
        Me.rbdtnasc = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbdtnamt = New System.Windows.Forms.RadioButton
        Me.rbdtndt = New System.Windows.Forms.RadioButton
        Me.rdbtnvoucher = New System.Windows.Forms.RadioButton
        Me.rdbtnparty = New System.Windows.Forms.RadioButton
        Me.gridsearchpartynm = New gridtxt1
        Me.chksearchpartynm = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Gridtxt11 = New gridtxt1
        Me.TabControl1.SuspendLayout()
        Me.panelmain.SuspendLayout()
        Me.panbilltobill.SuspendLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelsearch.SuspendLayout()
        CType(Me.dgvsearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(1, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(712, 29)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(704, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "                                      Payment/Contra                                                       "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(704, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "                                              Receipt                                     "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.Location = New System.Drawing.Point(1, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(716, 30)
        Me.lbltitle.TabIndex = 1
        Me.lbltitle.Text = "Label2"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbpaycashbank
        '
        Me.cmbpaycashbank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpaycashbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpaycashbank.FormattingEnabled = True
        Me.cmbpaycashbank.Items.AddRange(New Object() {"Bank", "Cash"})
        Me.cmbpaycashbank.Location = New System.Drawing.Point(83, 3)
        Me.cmbpaycashbank.Name = "cmbpaycashbank"
        Me.cmbpaycashbank.Size = New System.Drawing.Size(86, 24)
        Me.cmbpaycashbank.TabIndex = 1
        '
        'cmbpaydetail
        '
        Me.cmbpaydetail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpaydetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbpaydetail.FormattingEnabled = True
        Me.cmbpaydetail.Location = New System.Drawing.Point(171, 3)
        Me.cmbpaydetail.Name = "cmbpaydetail"
        Me.cmbpaydetail.Size = New System.Drawing.Size(254, 24)
        Me.cmbpaydetail.TabIndex = 2
        '
        'lblpartynm
        '
        Me.lblpartynm.AutoSize = True
        Me.lblpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpartynm.Location = New System.Drawing.Point(81, 34)
        Me.lblpartynm.Name = "lblpartynm"
        Me.lblpartynm.Size = New System.Drawing.Size(83, 15)
        Me.lblpartynm.TabIndex = 9
        Me.lblpartynm.Text = "Ledger Name"
        '
        'mktpaydate
        '
        Me.mktpaydate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mktpaydate.Location = New System.Drawing.Point(70, 80)
        Me.mktpaydate.Mask = "00/00/0000"
        Me.mktpaydate.Name = "mktpaydate"
        Me.mktpaydate.Size = New System.Drawing.Size(100, 26)
        Me.mktpaydate.TabIndex = 4
        Me.mktpaydate.ValidatingType = GetType(Date)
        '
        'txtpayvoucher
        '
        Me.txtpayvoucher.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpayvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpayvoucher.Location = New System.Drawing.Point(70, 110)
        Me.txtpayvoucher.MaxLength = 10
        Me.txtpayvoucher.Name = "txtpayvoucher"
        Me.txtpayvoucher.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtpayvoucher.Size = New System.Drawing.Size(99, 26)
        Me.txtpayvoucher.TabIndex = 5
        '
        'lblvoucher
        '
        Me.lblvoucher.AutoSize = True
        Me.lblvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvoucher.Location = New System.Drawing.Point(2, 113)
        Me.lblvoucher.Name = "lblvoucher"
        Me.lblvoucher.Size = New System.Drawing.Size(62, 20)
        Me.lblvoucher.TabIndex = 13
        Me.lblvoucher.Text = "Vou No"
        '
        'lbltransactiondt
        '
        Me.lbltransactiondt.AutoSize = True
        Me.lbltransactiondt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltransactiondt.Location = New System.Drawing.Point(10, 83)
        Me.lbltransactiondt.Name = "lbltransactiondt"
        Me.lbltransactiondt.Size = New System.Drawing.Size(48, 20)
        Me.lbltransactiondt.TabIndex = 14
        Me.lbltransactiondt.Text = "Date "
        '
        'txtpayamt
        '
        Me.txtpayamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpayamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpayamt.Location = New System.Drawing.Point(70, 139)
        Me.txtpayamt.MaxLength = 15
        Me.txtpayamt.Name = "txtpayamt"
        Me.txtpayamt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtpayamt.Size = New System.Drawing.Size(99, 26)
        Me.txtpayamt.TabIndex = 6
        '
        'txtpaycheque
        '
        Me.txtpaycheque.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpaycheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpaycheque.Location = New System.Drawing.Point(70, 168)
        Me.txtpaycheque.MaxLength = 15
        Me.txtpaycheque.Name = "txtpaycheque"
        Me.txtpaycheque.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtpaycheque.Size = New System.Drawing.Size(99, 26)
        Me.txtpaycheque.TabIndex = 7
        '
        'txtpayremarks
        '
        Me.txtpayremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpayremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpayremarks.Location = New System.Drawing.Point(70, 198)
        Me.txtpayremarks.Name = "txtpayremarks"
        Me.txtpayremarks.Size = New System.Drawing.Size(369, 26)
        Me.txtpayremarks.TabIndex = 8
        '
        'lblremarks
        '
        Me.lblremarks.AutoSize = True
        Me.lblremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremarks.Location = New System.Drawing.Point(2, 204)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(65, 20)
        Me.lblremarks.TabIndex = 10
        Me.lblremarks.Text = "Remark"
        '
        'lblchque
        '
        Me.lblchque.AutoSize = True
        Me.lblchque.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchque.Location = New System.Drawing.Point(1, 171)
        Me.lblchque.Name = "lblchque"
        Me.lblchque.Size = New System.Drawing.Size(62, 20)
        Me.lblchque.TabIndex = 11
        Me.lblchque.Text = "Chq No"
        '
        'lblamount
        '
        Me.lblamount.AutoSize = True
        Me.lblamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamount.Location = New System.Drawing.Point(2, 142)
        Me.lblamount.Name = "lblamount"
        Me.lblamount.Size = New System.Drawing.Size(65, 20)
        Me.lblamount.TabIndex = 12
        Me.lblamount.Text = "Amount"
        '
        'panelmain
        '
        Me.panelmain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelmain.Controls.Add(Me.gridtxtAgreeNo)
        Me.panelmain.Controls.Add(Me.lblAgreeNo)
        Me.panelmain.Controls.Add(Me.cmbAgainst)
        Me.panelmain.Controls.Add(Me.lblAgainst)
        Me.panelmain.Controls.Add(Me.chksaveprint)
        Me.panelmain.Controls.Add(Me.gridtxtentno)
        Me.panelmain.Controls.Add(Me.Label7)
        Me.panelmain.Controls.Add(Me.lblbilltobill)
        Me.panelmain.Controls.Add(Me.panbilltobill)
        Me.panelmain.Controls.Add(Me.Panel1)
        Me.panelmain.Controls.Add(Me.dtpikerdate)
        Me.panelmain.Controls.Add(Me.gridpaypartynm)
        Me.panelmain.Controls.Add(Me.txtcode)
        Me.panelmain.Controls.Add(Me.MSF)
        Me.panelmain.Controls.Add(Me.cmbpaycashbank)
        Me.panelmain.Controls.Add(Me.lbltransactiondt)
        Me.panelmain.Controls.Add(Me.lblvoucher)
        Me.panelmain.Controls.Add(Me.cmbpaydetail)
        Me.panelmain.Controls.Add(Me.lblamount)
        Me.panelmain.Controls.Add(Me.lblpartynm)
        Me.panelmain.Controls.Add(Me.lblchque)
        Me.panelmain.Controls.Add(Me.txtpayamt)
        Me.panelmain.Controls.Add(Me.txtpayvoucher)
        Me.panelmain.Controls.Add(Me.lblremarks)
        Me.panelmain.Controls.Add(Me.txtpaycheque)
        Me.panelmain.Controls.Add(Me.txtpayremarks)
        Me.panelmain.Controls.Add(Me.mktpaydate)
        Me.panelmain.Controls.Add(Me.lblbal1)
        Me.panelmain.Controls.Add(Me.lblbal2)
        Me.panelmain.Location = New System.Drawing.Point(1, 64)
        Me.panelmain.Name = "panelmain"
        Me.panelmain.Size = New System.Drawing.Size(708, 448)
        Me.panelmain.TabIndex = 2
        '
        'gridtxtAgreeNo
        '
        Me.gridtxtAgreeNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtAgreeNo.CheckValue = False
        Me.gridtxtAgreeNo.DbQuery = Nothing
        Me.gridtxtAgreeNo.Location = New System.Drawing.Point(618, 201)
        Me.gridtxtAgreeNo.Name = "gridtxtAgreeNo"
        Me.gridtxtAgreeNo.Size = New System.Drawing.Size(73, 22)
        Me.gridtxtAgreeNo.TabIndex = 5431153
        Me.gridtxtAgreeNo.TabNm = Nothing
        Me.gridtxtAgreeNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtAgreeNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblAgreeNo
        '
        Me.lblAgreeNo.AutoSize = True
        Me.lblAgreeNo.Location = New System.Drawing.Point(536, 206)
        Me.lblAgreeNo.Name = "lblAgreeNo"
        Me.lblAgreeNo.Size = New System.Drawing.Size(78, 13)
        Me.lblAgreeNo.TabIndex = 5431152
        Me.lblAgreeNo.Text = "Agreement No."
        '
        'cmbAgainst
        '
        Me.cmbAgainst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgainst.FormattingEnabled = True
        Me.cmbAgainst.Items.AddRange(New Object() {"PURCHASE", "NONE"})
        Me.cmbAgainst.Location = New System.Drawing.Point(70, 55)
        Me.cmbAgainst.Name = "cmbAgainst"
        Me.cmbAgainst.Size = New System.Drawing.Size(97, 21)
        Me.cmbAgainst.TabIndex = 5431149
        '
        'lblAgainst
        '
        Me.lblAgainst.AutoSize = True
        Me.lblAgainst.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgainst.Location = New System.Drawing.Point(2, 56)
        Me.lblAgainst.Name = "lblAgainst"
        Me.lblAgainst.Size = New System.Drawing.Size(63, 20)
        Me.lblAgainst.TabIndex = 5431148
        Me.lblAgainst.Text = "Against"
        '
        'chksaveprint
        '
        Me.chksaveprint.ForeColor = System.Drawing.Color.DarkBlue
        Me.chksaveprint.Location = New System.Drawing.Point(557, 234)
        Me.chksaveprint.Name = "chksaveprint"
        Me.chksaveprint.Size = New System.Drawing.Size(138, 21)
        Me.chksaveprint.TabIndex = 5431147
        Me.chksaveprint.Text = "Save And Print"
        Me.chksaveprint.UseVisualStyleBackColor = True
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(562, 32)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(129, 22)
        Me.gridtxtentno.TabIndex = 5431146
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Fuchsia
        Me.Label7.Location = New System.Drawing.Point(443, 201)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(250, 21)
        Me.Label7.TabIndex = 5431145
        Me.Label7.Text = "Label7"
        '
        'lblbilltobill
        '
        Me.lblbilltobill.AutoSize = True
        Me.lblbilltobill.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbilltobill.ForeColor = System.Drawing.Color.Red
        Me.lblbilltobill.Location = New System.Drawing.Point(21, 270)
        Me.lblbilltobill.Name = "lblbilltobill"
        Me.lblbilltobill.Size = New System.Drawing.Size(75, 20)
        Me.lblbilltobill.TabIndex = 5431144
        Me.lblbilltobill.Text = "Bill To Bill"
        '
        'panbilltobill
        '
        Me.panbilltobill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panbilltobill.Controls.Add(Me.txtset)
        Me.panbilltobill.Controls.Add(Me.lblpartyname)
        Me.panbilltobill.Controls.Add(Me.MSF1)
        Me.panbilltobill.Location = New System.Drawing.Point(4, 265)
        Me.panbilltobill.Name = "panbilltobill"
        Me.panbilltobill.Size = New System.Drawing.Size(691, 178)
        Me.panbilltobill.TabIndex = 5431143
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(187, 102)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 20)
        Me.txtset.TabIndex = 2
        '
        'lblpartyname
        '
        Me.lblpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpartyname.ForeColor = System.Drawing.Color.Fuchsia
        Me.lblpartyname.Location = New System.Drawing.Point(131, 3)
        Me.lblpartyname.Name = "lblpartyname"
        Me.lblpartyname.Size = New System.Drawing.Size(470, 20)
        Me.lblpartyname.TabIndex = 1
        Me.lblpartyname.Text = "Label7"
        Me.lblpartyname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MSF1
        '
        Me.MSF1.Location = New System.Drawing.Point(-1, 32)
        Me.MSF1.Name = "MSF1"
        Me.MSF1.OcxState = CType(resources.GetObject("MSF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF1.Size = New System.Drawing.Size(686, 145)
        Me.MSF1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnprint1)
        Me.Panel1.Controls.Add(Me.btnexit1)
        Me.Panel1.Controls.Add(Me.btnnew1)
        Me.Panel1.Controls.Add(Me.btnsave1)
        Me.Panel1.Controls.Add(Me.btnsearch1)
        Me.Panel1.Controls.Add(Me.btndelete1)
        Me.Panel1.Location = New System.Drawing.Point(71, 226)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(482, 36)
        Me.Panel1.TabIndex = 5431142
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(319, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 571
        Me.btnprint1.Text = "&Print"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(397, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "&Exit"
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
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 568
        Me.btnsearch1.Text = "&Search"
        Me.btnsearch1.UseVisualStyleBackColor = True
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
        'dtpikerdate
        '
        Me.dtpikerdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpikerdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpikerdate.Location = New System.Drawing.Point(152, 80)
        Me.dtpikerdate.Name = "dtpikerdate"
        Me.dtpikerdate.Size = New System.Drawing.Size(17, 26)
        Me.dtpikerdate.TabIndex = 562
        '
        'gridpaypartynm
        '
        Me.gridpaypartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpaypartynm.CheckValue = False
        Me.gridpaypartynm.DbQuery = Nothing
        Me.gridpaypartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridpaypartynm.Location = New System.Drawing.Point(171, 30)
        Me.gridpaypartynm.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridpaypartynm.Name = "gridpaypartynm"
        Me.gridpaypartynm.Size = New System.Drawing.Size(252, 24)
        Me.gridpaypartynm.TabIndex = 3
        Me.gridpaypartynm.TabNm = Nothing
        Me.gridpaypartynm.TxtBkCo = System.Drawing.Color.Empty
        Me.gridpaypartynm.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(569, 7)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(120, 22)
        Me.txtcode.TabIndex = 559
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(169, 55)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(532, 141)
        Me.MSF.TabIndex = 558
        '
        'lblbal1
        '
        Me.lblbal1.AutoSize = True
        Me.lblbal1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblbal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbal1.Location = New System.Drawing.Point(431, 7)
        Me.lblbal1.Name = "lblbal1"
        Me.lblbal1.Size = New System.Drawing.Size(40, 20)
        Me.lblbal1.TabIndex = 560
        Me.lblbal1.Text = "0.00"
        '
        'lblbal2
        '
        Me.lblbal2.AutoSize = True
        Me.lblbal2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblbal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbal2.Location = New System.Drawing.Point(430, 33)
        Me.lblbal2.Name = "lblbal2"
        Me.lblbal2.Size = New System.Drawing.Size(40, 20)
        Me.lblbal2.TabIndex = 561
        Me.lblbal2.Text = "0.00"
        '
        'panelsearch
        '
        Me.panelsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelsearch.Controls.Add(Me.chkdate)
        Me.panelsearch.Controls.Add(Me.dgvsearch)
        Me.panelsearch.Controls.Add(Me.Panel8)
        Me.panelsearch.Controls.Add(Me.txtsearchcheque)
        Me.panelsearch.Controls.Add(Me.lblsearchcheque)
        Me.panelsearch.Controls.Add(Me.cmbsearchcc)
        Me.panelsearch.Controls.Add(Me.chkcashcheque)
        Me.panelsearch.Controls.Add(Me.txtsearchamt)
        Me.panelsearch.Controls.Add(Me.chkamt)
        Me.panelsearch.Controls.Add(Me.txtsearchvoucher)
        Me.panelsearch.Controls.Add(Me.chkvoucher)
        Me.panelsearch.Controls.Add(Me.Panel7)
        Me.panelsearch.Controls.Add(Me.Panel6)
        Me.panelsearch.Controls.Add(Me.Panel4)
        Me.panelsearch.Controls.Add(Me.gridsearchpartynm)
        Me.panelsearch.Controls.Add(Me.chksearchpartynm)
        Me.panelsearch.Location = New System.Drawing.Point(661, 518)
        Me.panelsearch.Name = "panelsearch"
        Me.panelsearch.Size = New System.Drawing.Size(719, 472)
        Me.panelsearch.TabIndex = 5
        '
        'chkdate
        '
        Me.chkdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdate.Location = New System.Drawing.Point(173, 97)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(63, 21)
        Me.chkdate.TabIndex = 71
        Me.chkdate.Text = "Date"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'dgvsearch
        '
        Me.dgvsearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvsearch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column7, Me.Column8})
        Me.dgvsearch.Location = New System.Drawing.Point(3, 197)
        Me.dgvsearch.Name = "dgvsearch"
        Me.dgvsearch.ReadOnly = True
        Me.dgvsearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvsearch.Size = New System.Drawing.Size(711, 246)
        Me.dgvsearch.TabIndex = 69
        '
        'Column6
        '
        Me.Column6.HeaderText = "EntNo"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        Me.Column6.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Party Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 250
        '
        'Column2
        '
        Me.Column2.HeaderText = "Voucher No."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 110
        '
        'Column3
        '
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 80
        '
        'Column4
        '
        Me.Column4.HeaderText = "Cash/Chq/Ref.No."
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 130
        '
        'Column5
        '
        Me.Column5.HeaderText = "Amount"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "Remarks"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column8
        '
        Me.Column8.HeaderText = "Account No."
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnpayadvice)
        Me.Panel8.Controls.Add(Me.btnrecpayvou)
        Me.Panel8.Controls.Add(Me.btnchequeprint)
        Me.Panel8.Controls.Add(Me.btnclose1)
        Me.Panel8.Controls.Add(Me.btnfind1)
        Me.Panel8.Location = New System.Drawing.Point(43, 152)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(606, 42)
        Me.Panel8.TabIndex = 68
        '
        'btnpayadvice
        '
        Me.btnpayadvice.Location = New System.Drawing.Point(464, 9)
        Me.btnpayadvice.Name = "btnpayadvice"
        Me.btnpayadvice.Size = New System.Drawing.Size(137, 23)
        Me.btnpayadvice.TabIndex = 575
        Me.btnpayadvice.Text = "&PAYMENT ADVICE"
        Me.btnpayadvice.UseVisualStyleBackColor = True
        '
        'btnrecpayvou
        '
        Me.btnrecpayvou.Location = New System.Drawing.Point(268, 9)
        Me.btnrecpayvou.Name = "btnrecpayvou"
        Me.btnrecpayvou.Size = New System.Drawing.Size(193, 23)
        Me.btnrecpayvou.TabIndex = 574
        Me.btnrecpayvou.Text = "&RECEIPT/PAYMENT VOUCHAR"
        Me.btnrecpayvou.UseVisualStyleBackColor = True
        '
        'btnchequeprint
        '
        Me.btnchequeprint.Location = New System.Drawing.Point(159, 9)
        Me.btnchequeprint.Name = "btnchequeprint"
        Me.btnchequeprint.Size = New System.Drawing.Size(106, 23)
        Me.btnchequeprint.TabIndex = 573
        Me.btnchequeprint.Text = "&CHEQUE PRINT"
        Me.btnchequeprint.UseVisualStyleBackColor = True
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(81, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 572
        Me.btnclose1.Text = "&Exit"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(3, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 571
        Me.btnfind1.Text = "&Search"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'txtsearchcheque
        '
        Me.txtsearchcheque.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchcheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchcheque.Location = New System.Drawing.Point(558, 73)
        Me.txtsearchcheque.MaxLength = 15
        Me.txtsearchcheque.Name = "txtsearchcheque"
        Me.txtsearchcheque.Size = New System.Drawing.Size(139, 22)
        Me.txtsearchcheque.TabIndex = 18
        '
        'lblsearchcheque
        '
        Me.lblsearchcheque.AutoSize = True
        Me.lblsearchcheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearchcheque.Location = New System.Drawing.Point(455, 75)
        Me.lblsearchcheque.Name = "lblsearchcheque"
        Me.lblsearchcheque.Size = New System.Drawing.Size(79, 16)
        Me.lblsearchcheque.TabIndex = 17
        Me.lblsearchcheque.Text = "Cheque No."
        '
        'cmbsearchcc
        '
        Me.cmbsearchcc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsearchcc.FormattingEnabled = True
        Me.cmbsearchcc.Items.AddRange(New Object() {"Cash", "Cheque"})
        Me.cmbsearchcc.Location = New System.Drawing.Point(558, 52)
        Me.cmbsearchcc.Name = "cmbsearchcc"
        Me.cmbsearchcc.Size = New System.Drawing.Size(139, 21)
        Me.cmbsearchcc.TabIndex = 16
        '
        'chkcashcheque
        '
        Me.chkcashcheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcashcheque.Location = New System.Drawing.Point(432, 51)
        Me.chkcashcheque.Name = "chkcashcheque"
        Me.chkcashcheque.Size = New System.Drawing.Size(125, 21)
        Me.chkcashcheque.TabIndex = 15
        Me.chkcashcheque.Text = "Cash/Cheque"
        Me.chkcashcheque.UseVisualStyleBackColor = True
        '
        'txtsearchamt
        '
        Me.txtsearchamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchamt.Location = New System.Drawing.Point(558, 30)
        Me.txtsearchamt.MaxLength = 10
        Me.txtsearchamt.Name = "txtsearchamt"
        Me.txtsearchamt.Size = New System.Drawing.Size(139, 22)
        Me.txtsearchamt.TabIndex = 14
        '
        'chkamt
        '
        Me.chkamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamt.Location = New System.Drawing.Point(432, 27)
        Me.chkamt.Name = "chkamt"
        Me.chkamt.Size = New System.Drawing.Size(84, 21)
        Me.chkamt.TabIndex = 13
        Me.chkamt.Text = "Amount"
        Me.chkamt.UseVisualStyleBackColor = True
        '
        'txtsearchvoucher
        '
        Me.txtsearchvoucher.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearchvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearchvoucher.Location = New System.Drawing.Point(558, 7)
        Me.txtsearchvoucher.MaxLength = 10
        Me.txtsearchvoucher.Name = "txtsearchvoucher"
        Me.txtsearchvoucher.Size = New System.Drawing.Size(139, 22)
        Me.txtsearchvoucher.TabIndex = 12
        '
        'chkvoucher
        '
        Me.chkvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkvoucher.Location = New System.Drawing.Point(432, 6)
        Me.chkvoucher.Name = "chkvoucher"
        Me.chkvoucher.Size = New System.Drawing.Size(116, 21)
        Me.chkvoucher.TabIndex = 11
        Me.chkvoucher.Text = "Voucher No."
        Me.chkvoucher.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.dtpickerto)
        Me.Panel7.Controls.Add(Me.dtpickerfrom)
        Me.Panel7.Controls.Add(Me.lblto)
        Me.Panel7.Controls.Add(Me.lblfrom)
        Me.Panel7.Location = New System.Drawing.Point(168, 105)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(347, 42)
        Me.Panel7.TabIndex = 10
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(226, 11)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(105, 22)
        Me.dtpickerto.TabIndex = 5
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(71, 11)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(103, 22)
        Me.dtpickerfrom.TabIndex = 4
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(190, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 3
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(13, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 2
        Me.lblfrom.Text = "From"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbdtndesc)
        Me.Panel6.Controls.Add(Me.rbdtnasc)
        Me.Panel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel6.Location = New System.Drawing.Point(518, 105)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(158, 42)
        Me.Panel6.TabIndex = 9
        '
        'rbdtndesc
        '
        Me.rbdtndesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndesc.Location = New System.Drawing.Point(3, 18)
        Me.rbdtndesc.Name = "rbdtndesc"
        Me.rbdtndesc.Size = New System.Drawing.Size(144, 21)
        Me.rbdtndesc.TabIndex = 6
        Me.rbdtndesc.Text = "Descending"
        Me.rbdtndesc.UseVisualStyleBackColor = True
        '
        'rbdtnasc
        '
        Me.rbdtnasc.Checked = True
        Me.rbdtnasc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnasc.Location = New System.Drawing.Point(4, 1)
        Me.rbdtnasc.Name = "rbdtnasc"
        Me.rbdtnasc.Size = New System.Drawing.Size(144, 21)
        Me.rbdtnasc.TabIndex = 5
        Me.rbdtnasc.TabStop = True
        Me.rbdtnasc.Text = "Ascending"
        Me.rbdtnasc.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbdtnamt)
        Me.Panel4.Controls.Add(Me.rbdtndt)
        Me.Panel4.Controls.Add(Me.rdbtnvoucher)
        Me.Panel4.Controls.Add(Me.rdbtnparty)
        Me.Panel4.Location = New System.Drawing.Point(6, 47)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(159, 100)
        Me.Panel4.TabIndex = 4
        '
        'rbdtnamt
        '
        Me.rbdtnamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnamt.Location = New System.Drawing.Point(3, 74)
        Me.rbdtnamt.Name = "rbdtnamt"
        Me.rbdtnamt.Size = New System.Drawing.Size(83, 21)
        Me.rbdtnamt.TabIndex = 8
        Me.rbdtnamt.TabStop = True
        Me.rbdtnamt.Text = "Amount"
        Me.rbdtnamt.UseVisualStyleBackColor = True
        '
        'rbdtndt
        '
        Me.rbdtndt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndt.Location = New System.Drawing.Point(3, 51)
        Me.rbdtndt.Name = "rbdtndt"
        Me.rbdtndt.Size = New System.Drawing.Size(62, 21)
        Me.rbdtndt.TabIndex = 7
        Me.rbdtndt.TabStop = True
        Me.rbdtndt.Text = "Date"
        Me.rbdtndt.UseVisualStyleBackColor = True
        '
        'rdbtnvoucher
        '
        Me.rdbtnvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbtnvoucher.Location = New System.Drawing.Point(3, 28)
        Me.rdbtnvoucher.Name = "rdbtnvoucher"
        Me.rdbtnvoucher.Size = New System.Drawing.Size(115, 21)
        Me.rdbtnvoucher.TabIndex = 6
        Me.rdbtnvoucher.TabStop = True
        Me.rdbtnvoucher.Text = "Voucher No."
        Me.rdbtnvoucher.UseVisualStyleBackColor = True
        '
        'rdbtnparty
        '
        Me.rdbtnparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbtnparty.Location = New System.Drawing.Point(3, 5)
        Me.rdbtnparty.Name = "rdbtnparty"
        Me.rdbtnparty.Size = New System.Drawing.Size(109, 21)
        Me.rdbtnparty.TabIndex = 5
        Me.rdbtnparty.TabStop = True
        Me.rdbtnparty.Text = "Party Name"
        Me.rdbtnparty.UseVisualStyleBackColor = True
        '
        'gridsearchpartynm
        '
        Me.gridsearchpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridsearchpartynm.CheckValue = False
        Me.gridsearchpartynm.DbQuery = Nothing
        Me.gridsearchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridsearchpartynm.Location = New System.Drawing.Point(121, 4)
        Me.gridsearchpartynm.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridsearchpartynm.Name = "gridsearchpartynm"
        Me.gridsearchpartynm.Size = New System.Drawing.Size(276, 22)
        Me.gridsearchpartynm.TabIndex = 3
        Me.gridsearchpartynm.TabNm = Nothing
        Me.gridsearchpartynm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridsearchpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chksearchpartynm
        '
        Me.chksearchpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksearchpartynm.Location = New System.Drawing.Point(8, 6)
        Me.chksearchpartynm.Name = "chksearchpartynm"
        Me.chksearchpartynm.Size = New System.Drawing.Size(110, 21)
        Me.chksearchpartynm.TabIndex = 0
        Me.chksearchpartynm.Text = "Party Name"
        Me.chksearchpartynm.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(335, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(354, 37)
        Me.Panel2.TabIndex = 557
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(412, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 20)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Transaction Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(446, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Voucher No."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(478, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 20)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Amount"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(546, 125)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(143, 26)
        Me.TextBox1.TabIndex = 7
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(546, 98)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(143, 26)
        Me.TextBox2.TabIndex = 6
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(546, 71)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(143, 26)
        Me.TextBox3.TabIndex = 5
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBox1.Location = New System.Drawing.Point(546, 43)
        Me.MaskedTextBox1.Mask = "00/00/0000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(143, 26)
        Me.MaskedTextBox1.TabIndex = 4
        Me.MaskedTextBox1.ValidatingType = GetType(Date)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Bank", "Cash"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 6)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(86, 28)
        Me.ComboBox1.TabIndex = 1
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(420, 152)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(269, 26)
        Me.TextBox4.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(451, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 20)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Cheque No."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(344, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 20)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Remarks"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 20)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Party Name"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(99, 5)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(192, 28)
        Me.ComboBox2.TabIndex = 2
        '
        'AxMSFlexGrid2
        '
        Me.AxMSFlexGrid2.Location = New System.Drawing.Point(2, 216)
        Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
        Me.AxMSFlexGrid2.OcxState = CType(resources.GetObject("AxMSFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid2.Size = New System.Drawing.Size(682, 167)
        Me.AxMSFlexGrid2.TabIndex = 558
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(567, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 5431141
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(8, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 5431142
        Me.LblRight.Text = "Rights"
        '
        'Gridtxt11
        '
        Me.Gridtxt11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt11.CheckValue = False
        Me.Gridtxt11.DbQuery = Nothing
        Me.Gridtxt11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt11.Location = New System.Drawing.Point(99, 43)
        Me.Gridtxt11.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Gridtxt11.Name = "Gridtxt11"
        Me.Gridtxt11.Size = New System.Drawing.Size(266, 28)
        Me.Gridtxt11.TabIndex = 3
        Me.Gridtxt11.TabNm = Nothing
        Me.Gridtxt11.TxtBkCo = System.Drawing.Color.Empty
        Me.Gridtxt11.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Frm_PaymentReceipt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 510)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.panelsearch)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.panelmain)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Frm_PaymentReceipt"
        Me.Text = "PaymentReceipt"
        Me.TabControl1.ResumeLayout(False)
        Me.panelmain.ResumeLayout(False)
        Me.panelmain.PerformLayout()
        Me.panbilltobill.ResumeLayout(False)
        Me.panbilltobill.PerformLayout()
        CType(Me.MSF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelsearch.ResumeLayout(False)
        Me.panelsearch.PerformLayout()
        CType(Me.dgvsearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
