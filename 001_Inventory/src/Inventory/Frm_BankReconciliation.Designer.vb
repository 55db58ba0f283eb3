Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_BankReconciliation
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
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbtBankStatement = New System.Windows.Forms.RadioButton
        Me.rbtReconciliation = New System.Windows.Forms.RadioButton
        Me.GridtxtBankName = New Inventory.gridtxt1
        Me.lblBank = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.rbtReport = New System.Windows.Forms.RadioButton
        Me.rbtEdit = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.GridtxtAcc = New Inventory.gridtxt1
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtAmt = New System.Windows.Forms.TextBox
        Me.txtChq = New System.Windows.Forms.TextBox
        Me.rbtAmount = New System.Windows.Forms.RadioButton
        Me.rbtCheque = New System.Windows.Forms.RadioButton
        Me.rbtAccount = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbtPayment = New System.Windows.Forms.RadioButton
        Me.rbtReceipt = New System.Windows.Forms.RadioButton
        Me.rbtBoth = New System.Windows.Forms.RadioButton
        Me.lblType = New System.Windows.Forms.Label
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.rbtReconciled = New System.Windows.Forms.RadioButton
        Me.rbtPending = New System.Windows.Forms.RadioButton
        Me.rbtAll = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpReco = New System.Windows.Forms.DateTimePicker
        Me.dgvReco = New System.Windows.Forms.DataGridView
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.gridtxtAccountName = New Inventory.gridtxt1
        Me.btnExit2 = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.btnSave2 = New System.Windows.Forms.Button
        Me.lblAmount = New System.Windows.Forms.Label
        Me.lblChequeNo = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtChequeNo = New System.Windows.Forms.TextBox
        Me.lblAccountName = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.dtpickerDate = New System.Windows.Forms.DateTimePicker
        Me.btnInsert = New System.Windows.Forms.Button
        Me.txtBookBalance = New System.Windows.Forms.TextBox
        Me.lblBookBalance = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgvReco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.GridtxtBankName)
        Me.Panel1.Controls.Add(Me.lblBank)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.btnexit1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.dtpReco)
        Me.Panel1.Controls.Add(Me.dgvReco)
        Me.Panel1.Location = New System.Drawing.Point(5, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(734, 488)
        Me.Panel1.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbtBankStatement)
        Me.Panel9.Controls.Add(Me.rbtReconciliation)
        Me.Panel9.Location = New System.Drawing.Point(305, 78)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(168, 92)
        Me.Panel9.TabIndex = 14
        '
        'rbtBankStatement
        '
        Me.rbtBankStatement.Location = New System.Drawing.Point(8, 50)
        Me.rbtBankStatement.Name = "rbtBankStatement"
        Me.rbtBankStatement.Size = New System.Drawing.Size(149, 28)
        Me.rbtBankStatement.TabIndex = 2
        Me.rbtBankStatement.TabStop = True
        Me.rbtBankStatement.Text = "Bank Statement"
        Me.rbtBankStatement.UseVisualStyleBackColor = True
        '
        'rbtReconciliation
        '
        Me.rbtReconciliation.Location = New System.Drawing.Point(8, 13)
        Me.rbtReconciliation.Name = "rbtReconciliation"
        Me.rbtReconciliation.Size = New System.Drawing.Size(149, 28)
        Me.rbtReconciliation.TabIndex = 1
        Me.rbtReconciliation.TabStop = True
        Me.rbtReconciliation.Text = "Reconciliation"
        Me.rbtReconciliation.UseVisualStyleBackColor = True
        '
        'GridtxtBankName
        '
        Me.GridtxtBankName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtBankName.CheckValue = False
        Me.GridtxtBankName.DbQuery = Nothing
        Me.GridtxtBankName.Location = New System.Drawing.Point(96, 52)
        Me.GridtxtBankName.Name = "GridtxtBankName"
        Me.GridtxtBankName.Size = New System.Drawing.Size(377, 23)
        Me.GridtxtBankName.TabIndex = 11
        Me.GridtxtBankName.TabNm = Nothing
        Me.GridtxtBankName.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtBankName.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'lblBank
        '
        Me.lblBank.Location = New System.Drawing.Point(3, 55)
        Me.lblBank.Name = "lblBank"
        Me.lblBank.Size = New System.Drawing.Size(95, 20)
        Me.lblBank.TabIndex = 12
        Me.lblBank.Text = "Bank Name"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(9, 451)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.rbtReport)
        Me.Panel7.Controls.Add(Me.rbtEdit)
        Me.Panel7.Location = New System.Drawing.Point(3, 8)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(206, 38)
        Me.Panel7.TabIndex = 2
        '
        'rbtReport
        '
        Me.rbtReport.Location = New System.Drawing.Point(99, 6)
        Me.rbtReport.Name = "rbtReport"
        Me.rbtReport.Size = New System.Drawing.Size(83, 24)
        Me.rbtReport.TabIndex = 1
        Me.rbtReport.TabStop = True
        Me.rbtReport.Text = "Report"
        Me.rbtReport.UseVisualStyleBackColor = True
        '
        'rbtEdit
        '
        Me.rbtEdit.Location = New System.Drawing.Point(32, 6)
        Me.rbtEdit.Name = "rbtEdit"
        Me.rbtEdit.Size = New System.Drawing.Size(61, 24)
        Me.rbtEdit.TabIndex = 0
        Me.rbtEdit.TabStop = True
        Me.rbtEdit.Text = "Edit"
        Me.rbtEdit.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.GridtxtAcc)
        Me.Panel6.Controls.Add(Me.btnSearch)
        Me.Panel6.Controls.Add(Me.txtAmt)
        Me.Panel6.Controls.Add(Me.txtChq)
        Me.Panel6.Controls.Add(Me.rbtAmount)
        Me.Panel6.Controls.Add(Me.rbtCheque)
        Me.Panel6.Controls.Add(Me.rbtAccount)
        Me.Panel6.Location = New System.Drawing.Point(3, 78)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(296, 92)
        Me.Panel6.TabIndex = 5
        '
        'GridtxtAcc
        '
        Me.GridtxtAcc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtAcc.CheckValue = False
        Me.GridtxtAcc.DbQuery = Nothing
        Me.GridtxtAcc.Location = New System.Drawing.Point(92, 4)
        Me.GridtxtAcc.Name = "GridtxtAcc"
        Me.GridtxtAcc.Size = New System.Drawing.Size(196, 25)
        Me.GridtxtAcc.TabIndex = 10
        Me.GridtxtAcc.TabNm = Nothing
        Me.GridtxtAcc.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtAcc.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(223, 35)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(65, 25)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'txtAmt
        '
        Me.txtAmt.Location = New System.Drawing.Point(92, 64)
        Me.txtAmt.Name = "txtAmt"
        Me.txtAmt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtAmt.TabIndex = 9
        Me.txtAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtChq
        '
        Me.txtChq.Location = New System.Drawing.Point(92, 35)
        Me.txtChq.Name = "txtChq"
        Me.txtChq.Size = New System.Drawing.Size(100, 20)
        Me.txtChq.TabIndex = 8
        '
        'rbtAmount
        '
        Me.rbtAmount.Location = New System.Drawing.Point(10, 61)
        Me.rbtAmount.Name = "rbtAmount"
        Me.rbtAmount.Size = New System.Drawing.Size(72, 25)
        Me.rbtAmount.TabIndex = 6
        Me.rbtAmount.TabStop = True
        Me.rbtAmount.Text = "Amount"
        Me.rbtAmount.UseVisualStyleBackColor = True
        '
        'rbtCheque
        '
        Me.rbtCheque.Location = New System.Drawing.Point(10, 32)
        Me.rbtCheque.Name = "rbtCheque"
        Me.rbtCheque.Size = New System.Drawing.Size(75, 25)
        Me.rbtCheque.TabIndex = 5
        Me.rbtCheque.TabStop = True
        Me.rbtCheque.Text = "Cheque"
        Me.rbtCheque.UseVisualStyleBackColor = True
        '
        'rbtAccount
        '
        Me.rbtAccount.Location = New System.Drawing.Point(10, 3)
        Me.rbtAccount.Name = "rbtAccount"
        Me.rbtAccount.Size = New System.Drawing.Size(76, 25)
        Me.rbtAccount.TabIndex = 7
        Me.rbtAccount.TabStop = True
        Me.rbtAccount.Text = "Account"
        Me.rbtAccount.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbtPayment)
        Me.Panel4.Controls.Add(Me.rbtReceipt)
        Me.Panel4.Controls.Add(Me.rbtBoth)
        Me.Panel4.Controls.Add(Me.lblType)
        Me.Panel4.Location = New System.Drawing.Point(479, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(124, 138)
        Me.Panel4.TabIndex = 4
        '
        'rbtPayment
        '
        Me.rbtPayment.Location = New System.Drawing.Point(3, 106)
        Me.rbtPayment.Name = "rbtPayment"
        Me.rbtPayment.Size = New System.Drawing.Size(112, 24)
        Me.rbtPayment.TabIndex = 3
        Me.rbtPayment.TabStop = True
        Me.rbtPayment.Text = "Payment"
        Me.rbtPayment.UseVisualStyleBackColor = True
        '
        'rbtReceipt
        '
        Me.rbtReceipt.Location = New System.Drawing.Point(3, 76)
        Me.rbtReceipt.Name = "rbtReceipt"
        Me.rbtReceipt.Size = New System.Drawing.Size(112, 24)
        Me.rbtReceipt.TabIndex = 2
        Me.rbtReceipt.TabStop = True
        Me.rbtReceipt.Text = "Receipt"
        Me.rbtReceipt.UseVisualStyleBackColor = True
        '
        'rbtBoth
        '
        Me.rbtBoth.Location = New System.Drawing.Point(3, 46)
        Me.rbtBoth.Name = "rbtBoth"
        Me.rbtBoth.Size = New System.Drawing.Size(112, 24)
        Me.rbtBoth.TabIndex = 1
        Me.rbtBoth.TabStop = True
        Me.rbtBoth.Text = "Both"
        Me.rbtBoth.UseVisualStyleBackColor = True
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(3, 20)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(31, 13)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Type"
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(651, 450)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 8
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.rbtReconciled)
        Me.Panel2.Controls.Add(Me.rbtPending)
        Me.Panel2.Controls.Add(Me.rbtAll)
        Me.Panel2.Location = New System.Drawing.Point(609, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(120, 138)
        Me.Panel2.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(4, 20)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Status"
        '
        'rbtReconciled
        '
        Me.rbtReconciled.Location = New System.Drawing.Point(3, 105)
        Me.rbtReconciled.Name = "rbtReconciled"
        Me.rbtReconciled.Size = New System.Drawing.Size(112, 24)
        Me.rbtReconciled.TabIndex = 2
        Me.rbtReconciled.TabStop = True
        Me.rbtReconciled.Text = "Reconciled"
        Me.rbtReconciled.UseVisualStyleBackColor = True
        '
        'rbtPending
        '
        Me.rbtPending.Location = New System.Drawing.Point(4, 75)
        Me.rbtPending.Name = "rbtPending"
        Me.rbtPending.Size = New System.Drawing.Size(91, 24)
        Me.rbtPending.TabIndex = 1
        Me.rbtPending.TabStop = True
        Me.rbtPending.Text = "Pending"
        Me.rbtPending.UseVisualStyleBackColor = True
        '
        'rbtAll
        '
        Me.rbtAll.Location = New System.Drawing.Point(3, 45)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.Size = New System.Drawing.Size(55, 24)
        Me.rbtAll.TabIndex = 0
        Me.rbtAll.TabStop = True
        Me.rbtAll.Text = "All"
        Me.rbtAll.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Controls.Add(Me.ComboBox1)
        Me.Panel5.Location = New System.Drawing.Point(430, 441)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(215, 38)
        Me.Panel5.TabIndex = 8
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(130, 8)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.dtpickerfrom)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(216, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 38)
        Me.Panel3.TabIndex = 1
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(163, 8)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(46, 8)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(89, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(135, 11)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(3, 11)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpReco
        '
        Me.dtpReco.CustomFormat = "dd/MM/yyyy"
        Me.dtpReco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpReco.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpReco.Location = New System.Drawing.Point(345, 321)
        Me.dtpReco.Name = "dtpReco"
        Me.dtpReco.Size = New System.Drawing.Size(85, 22)
        Me.dtpReco.TabIndex = 13
        Me.dtpReco.Value = New Date(2011, 8, 24, 0, 0, 0, 0)
        '
        'dgvReco
        '
        Me.dgvReco.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReco.Location = New System.Drawing.Point(3, 176)
        Me.dgvReco.Name = "dgvReco"
        Me.dgvReco.Size = New System.Drawing.Size(724, 262)
        Me.dgvReco.TabIndex = 6
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.gridtxtAccountName)
        Me.Panel8.Controls.Add(Me.btnExit2)
        Me.Panel8.Controls.Add(Me.lblDescription)
        Me.Panel8.Controls.Add(Me.txtDescription)
        Me.Panel8.Controls.Add(Me.cmbType)
        Me.Panel8.Controls.Add(Me.btnSave2)
        Me.Panel8.Controls.Add(Me.lblAmount)
        Me.Panel8.Controls.Add(Me.lblChequeNo)
        Me.Panel8.Controls.Add(Me.txtAmount)
        Me.Panel8.Controls.Add(Me.txtChequeNo)
        Me.Panel8.Controls.Add(Me.lblAccountName)
        Me.Panel8.Controls.Add(Me.lblDate)
        Me.Panel8.Controls.Add(Me.dtpickerDate)
        Me.Panel8.Location = New System.Drawing.Point(728, 527)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(726, 252)
        Me.Panel8.TabIndex = 17
        '
        'gridtxtAccountName
        '
        Me.gridtxtAccountName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtAccountName.CheckValue = False
        Me.gridtxtAccountName.DbQuery = Nothing
        Me.gridtxtAccountName.Location = New System.Drawing.Point(134, 92)
        Me.gridtxtAccountName.Name = "gridtxtAccountName"
        Me.gridtxtAccountName.Size = New System.Drawing.Size(453, 21)
        Me.gridtxtAccountName.TabIndex = 7
        Me.gridtxtAccountName.TabNm = Nothing
        Me.gridtxtAccountName.TxtBkCo = System.Drawing.Color.Empty
        Me.gridtxtAccountName.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'btnExit2
        '
        Me.btnExit2.Location = New System.Drawing.Point(228, 224)
        Me.btnExit2.Name = "btnExit2"
        Me.btnExit2.Size = New System.Drawing.Size(75, 23)
        Me.btnExit2.TabIndex = 17
        Me.btnExit2.Text = "Exit"
        Me.btnExit2.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(20, 198)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(78, 13)
        Me.lblDescription.TabIndex = 16
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(134, 195)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtDescription.Size = New System.Drawing.Size(453, 20)
        Me.txtDescription.TabIndex = 15
        Me.txtDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbType
        '
        Me.cmbType.AllowDrop = True
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Items.AddRange(New Object() {"Opening Reconciliation Receipt Entry", "Opening Reconciliation Payment Entry ", "Wrongly Debited By Bank", "Wrongly Credited By Bank"})
        Me.cmbType.Location = New System.Drawing.Point(212, 12)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(323, 21)
        Me.cmbType.TabIndex = 14
        '
        'btnSave2
        '
        Me.btnSave2.Location = New System.Drawing.Point(134, 224)
        Me.btnSave2.Name = "btnSave2"
        Me.btnSave2.Size = New System.Drawing.Size(75, 23)
        Me.btnSave2.TabIndex = 13
        Me.btnSave2.Text = "Save"
        Me.btnSave2.UseVisualStyleBackColor = True
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(20, 164)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(43, 13)
        Me.lblAmount.TabIndex = 12
        Me.lblAmount.Text = "Amount"
        '
        'lblChequeNo
        '
        Me.lblChequeNo.Location = New System.Drawing.Point(20, 128)
        Me.lblChequeNo.Name = "lblChequeNo"
        Me.lblChequeNo.Size = New System.Drawing.Size(64, 17)
        Me.lblChequeNo.TabIndex = 11
        Me.lblChequeNo.Text = "Cheque No."
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(134, 161)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAmount.TabIndex = 10
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(134, 125)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(100, 20)
        Me.txtChequeNo.TabIndex = 9
        '
        'lblAccountName
        '
        Me.lblAccountName.Location = New System.Drawing.Point(20, 92)
        Me.lblAccountName.Name = "lblAccountName"
        Me.lblAccountName.Size = New System.Drawing.Size(78, 21)
        Me.lblAccountName.TabIndex = 6
        Me.lblAccountName.Text = "Account Name"
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(20, 60)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 5
        Me.lblDate.Text = "Date"
        '
        'dtpickerDate
        '
        Me.dtpickerDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerDate.Location = New System.Drawing.Point(134, 56)
        Me.dtpickerDate.Name = "dtpickerDate"
        Me.dtpickerDate.Size = New System.Drawing.Size(85, 22)
        Me.dtpickerDate.TabIndex = 3
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(583, 521)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(75, 23)
        Me.btnInsert.TabIndex = 16
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        Me.btnInsert.Visible = False
        '
        'txtBookBalance
        '
        Me.txtBookBalance.Enabled = False
        Me.txtBookBalance.Location = New System.Drawing.Point(446, 521)
        Me.txtBookBalance.Name = "txtBookBalance"
        Me.txtBookBalance.Size = New System.Drawing.Size(110, 20)
        Me.txtBookBalance.TabIndex = 15
        Me.txtBookBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBookBalance.Visible = False
        '
        'lblBookBalance
        '
        Me.lblBookBalance.Location = New System.Drawing.Point(284, 524)
        Me.lblBookBalance.Name = "lblBookBalance"
        Me.lblBookBalance.Size = New System.Drawing.Size(156, 14)
        Me.lblBookBalance.TabIndex = 14
        Me.lblBookBalance.Text = "Bank Book Balance"
        Me.lblBookBalance.Visible = False
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(756, 28)
        Me.lbltitle.TabIndex = 1605
        Me.lbltitle.Text = "B a n k   R e c o n c i l i a t i o n"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(28, 7)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 1606
        Me.LblRight.Text = "Rights"
        '
        'Frm_BankReconciliation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 524)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtBookBalance)
        Me.Controls.Add(Me.lblBookBalance)
        Me.Name = "Frm_BankReconciliation"
        Me.Text = "Bank Reconciliation"
        Me.Panel1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.dgvReco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbtReconciled As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPending As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAll As System.Windows.Forms.RadioButton
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbtAmount As System.Windows.Forms.RadioButton
    Friend WithEvents rbtCheque As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbtPayment As System.Windows.Forms.RadioButton
    Friend WithEvents rbtReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBoth As System.Windows.Forms.RadioButton
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents txtChq As System.Windows.Forms.TextBox
    Friend WithEvents txtAmt As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents rbtReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEdit As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents GridtxtBankName As Inventory.gridtxt1
    Friend WithEvents lblBank As System.Windows.Forms.Label
    Friend WithEvents GridtxtAcc As Inventory.gridtxt1
    Friend WithEvents rbtAccount As System.Windows.Forms.RadioButton
    Friend WithEvents dtpReco As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvReco As System.Windows.Forms.DataGridView
    Friend WithEvents txtBookBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblBookBalance As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txtChequeNo As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtAccountName As Inventory.gridtxt1
    Friend WithEvents lblAccountName As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents dtpickerDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblChequeNo As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents btnSave2 As System.Windows.Forms.Button
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnExit2 As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbtBankStatement As System.Windows.Forms.RadioButton
    Friend WithEvents rbtReconciliation As System.Windows.Forms.RadioButton
End Class
End Namespace
