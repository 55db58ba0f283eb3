Namespace Inventory
Partial Class Frm_IssueReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlMoving = New System.Windows.Forms.Panel()
        Me.txtFast1 = New System.Windows.Forms.TextBox()
        Me.txtSlow1 = New System.Windows.Forms.TextBox()
        Me.txtSlow2 = New System.Windows.Forms.TextBox()
        Me.txtNon1 = New System.Windows.Forms.TextBox()
        Me.lblSlow2 = New System.Windows.Forms.Label()
        Me.lblFast = New System.Windows.Forms.Label()
        Me.lblSlow = New System.Windows.Forms.Label()
        Me.lblNon = New System.Windows.Forms.Label()
        Me.rbtMovingIssue = New System.Windows.Forms.RadioButton()
        Me.RbIssQtyMisMatch = New System.Windows.Forms.RadioButton()
        Me.RbDeptWisCat = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.rbcostheadwisecon = New System.Windows.Forms.RadioButton()
        Me.rbissheader = New System.Windows.Forms.RadioButton()
        Me.rbdeptwisecon = New System.Windows.Forms.RadioButton()
        Me.rbcostheaddeptwisecon = New System.Windows.Forms.RadioButton()
        Me.rbissitmsummary = New System.Windows.Forms.RadioButton()
        Me.rbissitemwise = New System.Windows.Forms.RadioButton()
        Me.RbZero = New System.Windows.Forms.RadioButton()
        Me.RbDeptDtItmWiseAllTran = New System.Windows.Forms.RadioButton()
        Me.rbissitemmachinewise = New System.Windows.Forms.RadioButton()
        Me.RbDeptCHWiseAllTran = New System.Windows.Forms.RadioButton()
        Me.RbGrpWiseAllTran = New System.Windows.Forms.RadioButton()
        Me.RbDeptWiseAllTran = New System.Windows.Forms.RadioButton()
        Me.RbDeptDtWiseAllTran = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkIssueTyp = New System.Windows.Forms.CheckBox()
        Me.ChkIssRtn = New System.Windows.Forms.CheckBox()
        Me.RbDepartment = New System.Windows.Forms.RadioButton()
        Me.RbIssueHead = New System.Windows.Forms.RadioButton()
        Me.RbCostHead = New System.Windows.Forms.RadioButton()
        Me.RbItemCategory = New System.Windows.Forms.RadioButton()
        Me.RbItemGroup = New System.Windows.Forms.RadioButton()
        Me.ChkDept = New System.Windows.Forms.CheckBox()
        Me.ChkIssHd = New System.Windows.Forms.CheckBox()
        Me.ChkCostHd = New System.Windows.Forms.CheckBox()
        Me.chkitemcate = New System.Windows.Forms.CheckBox()
        Me.chkitemNm = New System.Windows.Forms.CheckBox()
        Me.chkitemgroup = New System.Windows.Forms.CheckBox()
        Me.ChkQty = New System.Windows.Forms.CheckBox()
        Me.ChkRate = New System.Windows.Forms.CheckBox()
        Me.ChkAmt = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbAsc = New System.Windows.Forms.ComboBox()
        Me.cmbItems = New System.Windows.Forms.ComboBox()
        Me.lblOrderBy = New System.Windows.Forms.Label()
        Me.Rbdetail = New System.Windows.Forms.RadioButton()
        Me.RbSummary = New System.Windows.Forms.RadioButton()
        Me.ChkDisc = New System.Windows.Forms.CheckBox()
        Me.ChkAplDisc = New System.Windows.Forms.CheckBox()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.chkBasicRate = New System.Windows.Forms.CheckBox()
        Me.GridtxtcostHead = New Inventory.gridtxt1()
        Me.gridtxtitemnm = New Inventory.gridtxt1()
        Me.GridtxtDept = New Inventory.gridtxt1()
        Me.GridtxtitemGroup = New Inventory.gridtxt1()
        Me.GridtxtitemCate = New Inventory.gridtxt1()
        Me.GridtxtCostHd = New Inventory.gridtxt1()
        Me.GridtxtIssHd = New Inventory.gridtxt1()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlMoving.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(1, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(728, 431)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.chkBasicRate)
        Me.TabPage1.Controls.Add(Me.pnlMoving)
        Me.TabPage1.Controls.Add(Me.rbtMovingIssue)
        Me.TabPage1.Controls.Add(Me.RbIssQtyMisMatch)
        Me.TabPage1.Controls.Add(Me.RbDeptWisCat)
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.Controls.Add(Me.rbcostheadwisecon)
        Me.TabPage1.Controls.Add(Me.rbissheader)
        Me.TabPage1.Controls.Add(Me.rbdeptwisecon)
        Me.TabPage1.Controls.Add(Me.rbcostheaddeptwisecon)
        Me.TabPage1.Controls.Add(Me.rbissitmsummary)
        Me.TabPage1.Controls.Add(Me.rbissitemwise)
        Me.TabPage1.Controls.Add(Me.RbZero)
        Me.TabPage1.Controls.Add(Me.GridtxtcostHead)
        Me.TabPage1.Controls.Add(Me.RbDeptDtItmWiseAllTran)
        Me.TabPage1.Controls.Add(Me.rbissitemmachinewise)
        Me.TabPage1.Controls.Add(Me.RbDeptCHWiseAllTran)
        Me.TabPage1.Controls.Add(Me.RbGrpWiseAllTran)
        Me.TabPage1.Controls.Add(Me.RbDeptWiseAllTran)
        Me.TabPage1.Controls.Add(Me.RbDeptDtWiseAllTran)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(720, 405)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Standard Report"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlMoving
        '
        Me.pnlMoving.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMoving.Controls.Add(Me.txtFast1)
        Me.pnlMoving.Controls.Add(Me.txtSlow1)
        Me.pnlMoving.Controls.Add(Me.txtSlow2)
        Me.pnlMoving.Controls.Add(Me.txtNon1)
        Me.pnlMoving.Controls.Add(Me.lblSlow2)
        Me.pnlMoving.Controls.Add(Me.lblFast)
        Me.pnlMoving.Controls.Add(Me.lblSlow)
        Me.pnlMoving.Controls.Add(Me.lblNon)
        Me.pnlMoving.Location = New System.Drawing.Point(171, 341)
        Me.pnlMoving.Name = "pnlMoving"
        Me.pnlMoving.Size = New System.Drawing.Size(541, 32)
        Me.pnlMoving.TabIndex = 18
        '
        'txtFast1
        '
        Me.txtFast1.Location = New System.Drawing.Point(489, 6)
        Me.txtFast1.Name = "txtFast1"
        Me.txtFast1.ReadOnly = True
        Me.txtFast1.Size = New System.Drawing.Size(28, 20)
        Me.txtFast1.TabIndex = 7
        '
        'txtSlow1
        '
        Me.txtSlow1.Location = New System.Drawing.Point(261, 6)
        Me.txtSlow1.Name = "txtSlow1"
        Me.txtSlow1.ReadOnly = True
        Me.txtSlow1.Size = New System.Drawing.Size(28, 20)
        Me.txtSlow1.TabIndex = 6
        '
        'txtSlow2
        '
        Me.txtSlow2.Location = New System.Drawing.Point(341, 6)
        Me.txtSlow2.Name = "txtSlow2"
        Me.txtSlow2.Size = New System.Drawing.Size(28, 20)
        Me.txtSlow2.TabIndex = 5
        '
        'txtNon1
        '
        Me.txtNon1.Location = New System.Drawing.Point(123, 6)
        Me.txtNon1.Name = "txtNon1"
        Me.txtNon1.Size = New System.Drawing.Size(28, 20)
        Me.txtNon1.TabIndex = 4
        '
        'lblSlow2
        '
        Me.lblSlow2.Location = New System.Drawing.Point(295, 6)
        Me.lblSlow2.Name = "lblSlow2"
        Me.lblSlow2.Size = New System.Drawing.Size(48, 20)
        Me.lblSlow2.TabIndex = 3
        Me.lblSlow2.Text = "and  <="
        '
        'lblFast
        '
        Me.lblFast.Location = New System.Drawing.Point(393, 6)
        Me.lblFast.Name = "lblFast"
        Me.lblFast.Size = New System.Drawing.Size(85, 20)
        Me.lblFast.TabIndex = 2
        Me.lblFast.Text = "Fast Moving  >"
        '
        'lblSlow
        '
        Me.lblSlow.Location = New System.Drawing.Point(168, 6)
        Me.lblSlow.Name = "lblSlow"
        Me.lblSlow.Size = New System.Drawing.Size(88, 20)
        Me.lblSlow.TabIndex = 1
        Me.lblSlow.Text = "Slow Moving  >"
        '
        'lblNon
        '
        Me.lblNon.Location = New System.Drawing.Point(21, 6)
        Me.lblNon.Name = "lblNon"
        Me.lblNon.Size = New System.Drawing.Size(102, 20)
        Me.lblNon.TabIndex = 0
        Me.lblNon.Text = "Non Moving  <="
        '
        'rbtMovingIssue
        '
        Me.rbtMovingIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtMovingIssue.Location = New System.Drawing.Point(6, 337)
        Me.rbtMovingIssue.Name = "rbtMovingIssue"
        Me.rbtMovingIssue.Size = New System.Drawing.Size(159, 32)
        Me.rbtMovingIssue.TabIndex = 17
        Me.rbtMovingIssue.Text = "Moving Report"
        Me.rbtMovingIssue.UseVisualStyleBackColor = True
        '
        'RbIssQtyMisMatch
        '
        Me.RbIssQtyMisMatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbIssQtyMisMatch.Location = New System.Drawing.Point(6, 300)
        Me.RbIssQtyMisMatch.Name = "RbIssQtyMisMatch"
        Me.RbIssQtyMisMatch.Size = New System.Drawing.Size(303, 32)
        Me.RbIssQtyMisMatch.TabIndex = 9
        Me.RbIssQtyMisMatch.Text = "Issue Qty MisMatch"
        Me.RbIssQtyMisMatch.UseVisualStyleBackColor = True
        '
        'RbDeptWisCat
        '
        Me.RbDeptWisCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDeptWisCat.Location = New System.Drawing.Point(6, 226)
        Me.RbDeptWisCat.Name = "RbDeptWisCat"
        Me.RbDeptWisCat.Size = New System.Drawing.Size(319, 32)
        Me.RbDeptWisCat.TabIndex = 7
        Me.RbDeptWisCat.Text = "Department Wise - Category"
        Me.RbDeptWisCat.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(334, 3)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(194, 32)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.Text = "CostHead - Issue"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'rbcostheadwisecon
        '
        Me.rbcostheadwisecon.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbcostheadwisecon.Location = New System.Drawing.Point(6, 189)
        Me.rbcostheadwisecon.Name = "rbcostheadwisecon"
        Me.rbcostheadwisecon.Size = New System.Drawing.Size(324, 32)
        Me.rbcostheadwisecon.TabIndex = 6
        Me.rbcostheadwisecon.Text = "CostHead  Wise Consumption"
        Me.rbcostheadwisecon.UseVisualStyleBackColor = True
        '
        'rbissheader
        '
        Me.rbissheader.Checked = True
        Me.rbissheader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbissheader.Location = New System.Drawing.Point(6, 3)
        Me.rbissheader.Name = "rbissheader"
        Me.rbissheader.Size = New System.Drawing.Size(170, 33)
        Me.rbissheader.TabIndex = 1
        Me.rbissheader.TabStop = True
        Me.rbissheader.Text = "Issue Header"
        Me.rbissheader.UseVisualStyleBackColor = True
        '
        'rbdeptwisecon
        '
        Me.rbdeptwisecon.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdeptwisecon.Location = New System.Drawing.Point(6, 152)
        Me.rbdeptwisecon.Name = "rbdeptwisecon"
        Me.rbdeptwisecon.Size = New System.Drawing.Size(326, 32)
        Me.rbdeptwisecon.TabIndex = 5
        Me.rbdeptwisecon.Text = "Department Wise Consumption"
        Me.rbdeptwisecon.UseVisualStyleBackColor = True
        '
        'rbcostheaddeptwisecon
        '
        Me.rbcostheaddeptwisecon.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbcostheaddeptwisecon.Location = New System.Drawing.Point(6, 115)
        Me.rbcostheaddeptwisecon.Name = "rbcostheaddeptwisecon"
        Me.rbcostheaddeptwisecon.Size = New System.Drawing.Size(327, 32)
        Me.rbcostheaddeptwisecon.TabIndex = 4
        Me.rbcostheaddeptwisecon.Text = "CostHead  Dept. Wise Consumption"
        Me.rbcostheaddeptwisecon.UseVisualStyleBackColor = True
        '
        'rbissitmsummary
        '
        Me.rbissitmsummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbissitmsummary.Location = New System.Drawing.Point(6, 78)
        Me.rbissitmsummary.Name = "rbissitmsummary"
        Me.rbissitmsummary.Size = New System.Drawing.Size(324, 32)
        Me.rbissitmsummary.TabIndex = 3
        Me.rbissitmsummary.Text = "Issue Item Summary (Dept-CostHead)"
        Me.rbissitmsummary.UseVisualStyleBackColor = True
        '
        'rbissitemwise
        '
        Me.rbissitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbissitemwise.Location = New System.Drawing.Point(6, 41)
        Me.rbissitemwise.Name = "rbissitemwise"
        Me.rbissitemwise.Size = New System.Drawing.Size(170, 32)
        Me.rbissitemwise.TabIndex = 2
        Me.rbissitemwise.Text = "Issue Item Wise"
        Me.rbissitemwise.UseVisualStyleBackColor = True
        '
        'RbZero
        '
        Me.RbZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbZero.Location = New System.Drawing.Point(6, 263)
        Me.RbZero.Name = "RbZero"
        Me.RbZero.Size = New System.Drawing.Size(69, 32)
        Me.RbZero.TabIndex = 8
        Me.RbZero.Text = "Zero"
        Me.RbZero.UseVisualStyleBackColor = True
        '
        'RbDeptDtItmWiseAllTran
        '
        Me.RbDeptDtItmWiseAllTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDeptDtItmWiseAllTran.Location = New System.Drawing.Point(334, 226)
        Me.RbDeptDtItmWiseAllTran.Name = "RbDeptDtItmWiseAllTran"
        Me.RbDeptDtItmWiseAllTran.Size = New System.Drawing.Size(378, 32)
        Me.RbDeptDtItmWiseAllTran.TabIndex = 15
        Me.RbDeptDtItmWiseAllTran.Text = "Department-Date-Item Wise All Transation"
        Me.RbDeptDtItmWiseAllTran.UseVisualStyleBackColor = True
        '
        'rbissitemmachinewise
        '
        Me.rbissitemmachinewise.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbissitemmachinewise.Location = New System.Drawing.Point(334, 78)
        Me.rbissitemmachinewise.Name = "rbissitemmachinewise"
        Me.rbissitemmachinewise.Size = New System.Drawing.Size(291, 32)
        Me.rbissitemmachinewise.TabIndex = 11
        Me.rbissitemmachinewise.Text = "Issue Item Machine  Wise"
        Me.rbissitemmachinewise.UseVisualStyleBackColor = True
        '
        'RbDeptCHWiseAllTran
        '
        Me.RbDeptCHWiseAllTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDeptCHWiseAllTran.Location = New System.Drawing.Point(334, 263)
        Me.RbDeptCHWiseAllTran.Name = "RbDeptCHWiseAllTran"
        Me.RbDeptCHWiseAllTran.Size = New System.Drawing.Size(328, 32)
        Me.RbDeptCHWiseAllTran.TabIndex = 16
        Me.RbDeptCHWiseAllTran.Text = "Department-Cost Head Wise All Transation"
        Me.RbDeptCHWiseAllTran.UseVisualStyleBackColor = True
        '
        'RbGrpWiseAllTran
        '
        Me.RbGrpWiseAllTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGrpWiseAllTran.Location = New System.Drawing.Point(334, 152)
        Me.RbGrpWiseAllTran.Name = "RbGrpWiseAllTran"
        Me.RbGrpWiseAllTran.Size = New System.Drawing.Size(291, 32)
        Me.RbGrpWiseAllTran.TabIndex = 13
        Me.RbGrpWiseAllTran.Text = "Group Wise All Transation"
        Me.RbGrpWiseAllTran.UseVisualStyleBackColor = True
        '
        'RbDeptWiseAllTran
        '
        Me.RbDeptWiseAllTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDeptWiseAllTran.Location = New System.Drawing.Point(334, 115)
        Me.RbDeptWiseAllTran.Name = "RbDeptWiseAllTran"
        Me.RbDeptWiseAllTran.Size = New System.Drawing.Size(291, 32)
        Me.RbDeptWiseAllTran.TabIndex = 12
        Me.RbDeptWiseAllTran.Text = "Department Wise All Transation"
        Me.RbDeptWiseAllTran.UseVisualStyleBackColor = True
        '
        'RbDeptDtWiseAllTran
        '
        Me.RbDeptDtWiseAllTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDeptDtWiseAllTran.Location = New System.Drawing.Point(334, 189)
        Me.RbDeptDtWiseAllTran.Name = "RbDeptDtWiseAllTran"
        Me.RbDeptDtWiseAllTran.Size = New System.Drawing.Size(336, 32)
        Me.RbDeptDtWiseAllTran.TabIndex = 14
        Me.RbDeptDtWiseAllTran.Text = "Department-Date Wise All Transation"
        Me.RbDeptDtWiseAllTran.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.chkIssueTyp)
        Me.TabPage2.Controls.Add(Me.ChkIssRtn)
        Me.TabPage2.Controls.Add(Me.RbDepartment)
        Me.TabPage2.Controls.Add(Me.RbIssueHead)
        Me.TabPage2.Controls.Add(Me.RbCostHead)
        Me.TabPage2.Controls.Add(Me.RbItemCategory)
        Me.TabPage2.Controls.Add(Me.RbItemGroup)
        Me.TabPage2.Controls.Add(Me.ChkDept)
        Me.TabPage2.Controls.Add(Me.ChkIssHd)
        Me.TabPage2.Controls.Add(Me.ChkCostHd)
        Me.TabPage2.Controls.Add(Me.chkitemcate)
        Me.TabPage2.Controls.Add(Me.chkitemNm)
        Me.TabPage2.Controls.Add(Me.chkitemgroup)
        Me.TabPage2.Controls.Add(Me.ChkQty)
        Me.TabPage2.Controls.Add(Me.ChkRate)
        Me.TabPage2.Controls.Add(Me.ChkAmt)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.ChkDisc)
        Me.TabPage2.Controls.Add(Me.gridtxtitemnm)
        Me.TabPage2.Controls.Add(Me.GridtxtDept)
        Me.TabPage2.Controls.Add(Me.GridtxtitemGroup)
        Me.TabPage2.Controls.Add(Me.GridtxtitemCate)
        Me.TabPage2.Controls.Add(Me.GridtxtCostHd)
        Me.TabPage2.Controls.Add(Me.GridtxtIssHd)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(720, 405)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Multi Report"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkIssueTyp
        '
        Me.chkIssueTyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIssueTyp.Location = New System.Drawing.Point(133, 219)
        Me.chkIssueTyp.Name = "chkIssueTyp"
        Me.chkIssueTyp.Size = New System.Drawing.Size(122, 21)
        Me.chkIssueTyp.TabIndex = 22
        Me.chkIssueTyp.Text = "Issue Type"
        Me.chkIssueTyp.UseVisualStyleBackColor = True
        '
        'ChkIssRtn
        '
        Me.ChkIssRtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIssRtn.Location = New System.Drawing.Point(133, 191)
        Me.ChkIssRtn.Name = "ChkIssRtn"
        Me.ChkIssRtn.Size = New System.Drawing.Size(122, 21)
        Me.ChkIssRtn.TabIndex = 21
        Me.ChkIssRtn.Text = "Issue Return"
        Me.ChkIssRtn.UseVisualStyleBackColor = True
        '
        'RbDepartment
        '
        Me.RbDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbDepartment.Location = New System.Drawing.Point(134, 244)
        Me.RbDepartment.Name = "RbDepartment"
        Me.RbDepartment.Size = New System.Drawing.Size(142, 24)
        Me.RbDepartment.TabIndex = 19
        Me.RbDepartment.Text = "Department"
        Me.RbDepartment.UseVisualStyleBackColor = True
        Me.RbDepartment.Visible = False
        '
        'RbIssueHead
        '
        Me.RbIssueHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbIssueHead.Location = New System.Drawing.Point(134, 344)
        Me.RbIssueHead.Name = "RbIssueHead"
        Me.RbIssueHead.Size = New System.Drawing.Size(142, 24)
        Me.RbIssueHead.TabIndex = 18
        Me.RbIssueHead.Text = "Issue Head"
        Me.RbIssueHead.UseVisualStyleBackColor = True
        Me.RbIssueHead.Visible = False
        '
        'RbCostHead
        '
        Me.RbCostHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbCostHead.Location = New System.Drawing.Point(134, 319)
        Me.RbCostHead.Name = "RbCostHead"
        Me.RbCostHead.Size = New System.Drawing.Size(142, 24)
        Me.RbCostHead.TabIndex = 17
        Me.RbCostHead.Text = "Cost Head"
        Me.RbCostHead.UseVisualStyleBackColor = True
        Me.RbCostHead.Visible = False
        '
        'RbItemCategory
        '
        Me.RbItemCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbItemCategory.Location = New System.Drawing.Point(134, 294)
        Me.RbItemCategory.Name = "RbItemCategory"
        Me.RbItemCategory.Size = New System.Drawing.Size(142, 24)
        Me.RbItemCategory.TabIndex = 16
        Me.RbItemCategory.Text = "Item Category"
        Me.RbItemCategory.UseVisualStyleBackColor = True
        Me.RbItemCategory.Visible = False
        '
        'RbItemGroup
        '
        Me.RbItemGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbItemGroup.Location = New System.Drawing.Point(134, 269)
        Me.RbItemGroup.Name = "RbItemGroup"
        Me.RbItemGroup.Size = New System.Drawing.Size(142, 24)
        Me.RbItemGroup.TabIndex = 15
        Me.RbItemGroup.Text = "Item Group"
        Me.RbItemGroup.UseVisualStyleBackColor = True
        Me.RbItemGroup.Visible = False
        '
        'ChkDept
        '
        Me.ChkDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDept.Location = New System.Drawing.Point(133, 34)
        Me.ChkDept.Name = "ChkDept"
        Me.ChkDept.Size = New System.Drawing.Size(131, 21)
        Me.ChkDept.TabIndex = 2
        Me.ChkDept.Text = "Department"
        Me.ChkDept.UseVisualStyleBackColor = True
        '
        'ChkIssHd
        '
        Me.ChkIssHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIssHd.Location = New System.Drawing.Point(133, 110)
        Me.ChkIssHd.Name = "ChkIssHd"
        Me.ChkIssHd.Size = New System.Drawing.Size(131, 21)
        Me.ChkIssHd.TabIndex = 10
        Me.ChkIssHd.Text = "Issue Head"
        Me.ChkIssHd.UseVisualStyleBackColor = True
        '
        'ChkCostHd
        '
        Me.ChkCostHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCostHd.Location = New System.Drawing.Point(133, 136)
        Me.ChkCostHd.Name = "ChkCostHd"
        Me.ChkCostHd.Size = New System.Drawing.Size(131, 21)
        Me.ChkCostHd.TabIndex = 8
        Me.ChkCostHd.Text = "Cost Head"
        Me.ChkCostHd.UseVisualStyleBackColor = True
        '
        'chkitemcate
        '
        Me.chkitemcate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemcate.Location = New System.Drawing.Point(133, 84)
        Me.chkitemcate.Name = "chkitemcate"
        Me.chkitemcate.Size = New System.Drawing.Size(131, 21)
        Me.chkitemcate.TabIndex = 6
        Me.chkitemcate.Text = "Item Category"
        Me.chkitemcate.UseVisualStyleBackColor = False
        '
        'chkitemNm
        '
        Me.chkitemNm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemNm.Location = New System.Drawing.Point(133, 9)
        Me.chkitemNm.Name = "chkitemNm"
        Me.chkitemNm.Size = New System.Drawing.Size(133, 21)
        Me.chkitemNm.TabIndex = 0
        Me.chkitemNm.Text = "Item Name"
        Me.chkitemNm.UseVisualStyleBackColor = True
        '
        'chkitemgroup
        '
        Me.chkitemgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemgroup.Location = New System.Drawing.Point(133, 59)
        Me.chkitemgroup.Name = "chkitemgroup"
        Me.chkitemgroup.Size = New System.Drawing.Size(131, 21)
        Me.chkitemgroup.TabIndex = 4
        Me.chkitemgroup.Text = "Item Group"
        Me.chkitemgroup.UseVisualStyleBackColor = True
        '
        'ChkQty
        '
        Me.ChkQty.Checked = True
        Me.ChkQty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkQty.Location = New System.Drawing.Point(133, 160)
        Me.ChkQty.Name = "ChkQty"
        Me.ChkQty.Size = New System.Drawing.Size(113, 21)
        Me.ChkQty.TabIndex = 12
        Me.ChkQty.Text = "Quantity"
        Me.ChkQty.UseVisualStyleBackColor = True
        '
        'ChkRate
        '
        Me.ChkRate.Checked = True
        Me.ChkRate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRate.Location = New System.Drawing.Point(249, 160)
        Me.ChkRate.Name = "ChkRate"
        Me.ChkRate.Size = New System.Drawing.Size(74, 21)
        Me.ChkRate.TabIndex = 13
        Me.ChkRate.Text = "Rate"
        Me.ChkRate.UseVisualStyleBackColor = True
        '
        'ChkAmt
        '
        Me.ChkAmt.Checked = True
        Me.ChkAmt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAmt.Location = New System.Drawing.Point(493, 160)
        Me.ChkAmt.Name = "ChkAmt"
        Me.ChkAmt.Size = New System.Drawing.Size(92, 21)
        Me.ChkAmt.TabIndex = 14
        Me.ChkAmt.Text = "Amount"
        Me.ChkAmt.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbAsc)
        Me.Panel2.Controls.Add(Me.cmbItems)
        Me.Panel2.Controls.Add(Me.lblOrderBy)
        Me.Panel2.Controls.Add(Me.Rbdetail)
        Me.Panel2.Controls.Add(Me.RbSummary)
        Me.Panel2.Location = New System.Drawing.Point(295, 187)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(290, 58)
        Me.Panel2.TabIndex = 0
        '
        'cmbAsc
        '
        Me.cmbAsc.FormattingEnabled = True
        Me.cmbAsc.Items.AddRange(New Object() {"Asc", "Desc"})
        Me.cmbAsc.Location = New System.Drawing.Point(234, 30)
        Me.cmbAsc.Name = "cmbAsc"
        Me.cmbAsc.Size = New System.Drawing.Size(52, 21)
        Me.cmbAsc.TabIndex = 4
        '
        'cmbItems
        '
        Me.cmbItems.FormattingEnabled = True
        Me.cmbItems.Items.AddRange(New Object() {"Item No", "Item Name", "Quantity", "Rate", "Amount"})
        Me.cmbItems.Location = New System.Drawing.Point(141, 30)
        Me.cmbItems.Name = "cmbItems"
        Me.cmbItems.Size = New System.Drawing.Size(89, 21)
        Me.cmbItems.TabIndex = 3
        '
        'lblOrderBy
        '
        Me.lblOrderBy.AutoSize = True
        Me.lblOrderBy.Location = New System.Drawing.Point(84, 34)
        Me.lblOrderBy.Name = "lblOrderBy"
        Me.lblOrderBy.Size = New System.Drawing.Size(48, 13)
        Me.lblOrderBy.TabIndex = 2
        Me.lblOrderBy.Text = "Order By"
        '
        'Rbdetail
        '
        Me.Rbdetail.Checked = True
        Me.Rbdetail.Location = New System.Drawing.Point(3, 3)
        Me.Rbdetail.Name = "Rbdetail"
        Me.Rbdetail.Size = New System.Drawing.Size(109, 21)
        Me.Rbdetail.TabIndex = 1
        Me.Rbdetail.TabStop = True
        Me.Rbdetail.Text = "Detail"
        Me.Rbdetail.UseVisualStyleBackColor = True
        '
        'RbSummary
        '
        Me.RbSummary.Location = New System.Drawing.Point(3, 30)
        Me.RbSummary.Name = "RbSummary"
        Me.RbSummary.Size = New System.Drawing.Size(89, 21)
        Me.RbSummary.TabIndex = 0
        Me.RbSummary.Text = "Summary"
        Me.RbSummary.UseVisualStyleBackColor = True
        '
        'ChkDisc
        '
        Me.ChkDisc.Enabled = False
        Me.ChkDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDisc.Location = New System.Drawing.Point(351, 160)
        Me.ChkDisc.Name = "ChkDisc"
        Me.ChkDisc.Size = New System.Drawing.Size(106, 21)
        Me.ChkDisc.TabIndex = 20
        Me.ChkDisc.Text = "Discount"
        Me.ChkDisc.UseVisualStyleBackColor = True
        '
        'ChkAplDisc
        '
        Me.ChkAplDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAplDisc.Location = New System.Drawing.Point(587, 32)
        Me.ChkAplDisc.Name = "ChkAplDisc"
        Me.ChkAplDisc.Size = New System.Drawing.Size(131, 21)
        Me.ChkAplDisc.TabIndex = 17
        Me.ChkAplDisc.Text = "Apply Discount"
        Me.ChkAplDisc.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-14, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(746, 28)
        Me.lbltitle.TabIndex = 52
        Me.lbltitle.Text = "ISSUE REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(131, 465)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 113
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(180, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(58, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(145, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(7, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(414, 465)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 114
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(104, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(19, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 473)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(99, 21)
        Me.ComboBox1.TabIndex = 115
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(8, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'chkBasicRate
        '
        Me.chkBasicRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBasicRate.Location = New System.Drawing.Point(581, 9)
        Me.chkBasicRate.Name = "chkBasicRate"
        Me.chkBasicRate.Size = New System.Drawing.Size(131, 21)
        Me.chkBasicRate.TabIndex = 19
        Me.chkBasicRate.Text = "Basic Rate"
        Me.chkBasicRate.UseVisualStyleBackColor = True
        Me.chkBasicRate.Visible = False
        '
        'GridtxtcostHead
        '
        Me.GridtxtcostHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtcostHead.CheckValue = False
        Me.GridtxtcostHead.DbQuery = Nothing
        Me.GridtxtcostHead.Location = New System.Drawing.Point(374, 41)
        Me.GridtxtcostHead.Name = "GridtxtcostHead"
        Me.GridtxtcostHead.Size = New System.Drawing.Size(198, 20)
        Me.GridtxtcostHead.TabIndex = 9
        Me.GridtxtcostHead.TabNm = Nothing
        Me.GridtxtcostHead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtcostHead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Enabled = False
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(295, 9)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 1
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtDept
        '
        Me.GridtxtDept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtDept.CheckValue = False
        Me.GridtxtDept.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtDept.Enabled = False
        Me.GridtxtDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtDept.Location = New System.Drawing.Point(295, 34)
        Me.GridtxtDept.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtDept.Name = "GridtxtDept"
        Me.GridtxtDept.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtDept.TabIndex = 3
        Me.GridtxtDept.TabNm = "MstGen"
        Me.GridtxtDept.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtDept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtitemGroup
        '
        Me.GridtxtitemGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtitemGroup.CheckValue = False
        Me.GridtxtitemGroup.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtitemGroup.Enabled = False
        Me.GridtxtitemGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtitemGroup.Location = New System.Drawing.Point(295, 59)
        Me.GridtxtitemGroup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemGroup.Name = "GridtxtitemGroup"
        Me.GridtxtitemGroup.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemGroup.TabIndex = 5
        Me.GridtxtitemGroup.TabNm = "MstGen"
        Me.GridtxtitemGroup.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtitemGroup.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtitemCate
        '
        Me.GridtxtitemCate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtitemCate.CheckValue = False
        Me.GridtxtitemCate.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtitemCate.Enabled = False
        Me.GridtxtitemCate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtitemCate.Location = New System.Drawing.Point(295, 84)
        Me.GridtxtitemCate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemCate.Name = "GridtxtitemCate"
        Me.GridtxtitemCate.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemCate.TabIndex = 7
        Me.GridtxtitemCate.TabNm = "MstGen"
        Me.GridtxtitemCate.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtitemCate.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtCostHd
        '
        Me.GridtxtCostHd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtCostHd.CheckValue = False
        Me.GridtxtCostHd.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtCostHd.Enabled = False
        Me.GridtxtCostHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtCostHd.Location = New System.Drawing.Point(295, 136)
        Me.GridtxtCostHd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtCostHd.Name = "GridtxtCostHd"
        Me.GridtxtCostHd.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtCostHd.TabIndex = 9
        Me.GridtxtCostHd.TabNm = "MstGen"
        Me.GridtxtCostHd.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtCostHd.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtIssHd
        '
        Me.GridtxtIssHd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtIssHd.CheckValue = False
        Me.GridtxtIssHd.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtIssHd.Enabled = False
        Me.GridtxtIssHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtIssHd.Location = New System.Drawing.Point(295, 110)
        Me.GridtxtIssHd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtIssHd.Name = "GridtxtIssHd"
        Me.GridtxtIssHd.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtIssHd.TabIndex = 11
        Me.GridtxtIssHd.TabNm = "MstGen"
        Me.GridtxtIssHd.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtIssHd.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_IssueReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 504)
        Me.Controls.Add(Me.ChkAplDisc)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_IssueReport"
        Me.Text = "Frm_IssueReport"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlMoving.ResumeLayout(False)
        Me.pnlMoving.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
