Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_IndentReport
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
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.rbIndRegItemGroup = New System.Windows.Forms.RadioButton
        Me.rbindpo = New System.Windows.Forms.RadioButton
        Me.ChkPndReg = New System.Windows.Forms.CheckBox
        Me.rbindregreqdate = New System.Windows.Forms.RadioButton
        Me.rbindregitem = New System.Windows.Forms.RadioButton
        Me.rbindregdept = New System.Windows.Forms.RadioButton
        Me.rbpendindreg = New System.Windows.Forms.RadioButton
        Me.rbindreg = New System.Windows.Forms.RadioButton
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gridtxtdepartment = New gridtxt1
        Me.gridtxtitemnm = New gridtxt1
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdbtnitemwise = New System.Windows.Forms.RadioButton
        Me.chksummary = New System.Windows.Forms.CheckBox
        Me.rdbtnmonthdetail = New System.Windows.Forms.RadioButton
        Me.rdbtnmonthsumm = New System.Windows.Forms.RadioButton
        Me.rdbtndtwise = New System.Windows.Forms.RadioButton
        Me.rdbtndepartment = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbPendingIndentRegister = New System.Windows.Forms.RadioButton
        Me.rbIndentRegister = New System.Windows.Forms.RadioButton
        Me.chkitemnm = New System.Windows.Forms.CheckBox
        Me.chkDepartment = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkApproveDate = New System.Windows.Forms.CheckBox
        Me.ChkRemarks = New System.Windows.Forms.CheckBox
        Me.ChkIndntHd = New System.Windows.Forms.CheckBox
        Me.ChkUnit = New System.Windows.Forms.CheckBox
        Me.ChkItemNo = New System.Windows.Forms.CheckBox
        Me.chkindBy = New System.Windows.Forms.CheckBox
        Me.chkIndno = New System.Windows.Forms.CheckBox
        Me.chkinddate = New System.Windows.Forms.CheckBox
        Me.chkamount = New System.Windows.Forms.CheckBox
        Me.chkselectall = New System.Windows.Forms.CheckBox
        Me.chkitemdesc = New System.Windows.Forms.CheckBox
        Me.chkitemname = New System.Windows.Forms.CheckBox
        Me.chkqty = New System.Windows.Forms.CheckBox
        Me.chkrate = New System.Windows.Forms.CheckBox
        Me.chkappqty = New System.Windows.Forms.CheckBox
        Me.chkrecdqty = New System.Windows.Forms.CheckBox
        Me.chkpendqty = New System.Windows.Forms.CheckBox
        Me.chkreqdate = New System.Windows.Forms.CheckBox
        Me.Clb1 = New System.Windows.Forms.CheckedListBox
        Me.Clb = New System.Windows.Forms.CheckedListBox
        Me.chkdepartmentname = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LblRight = New System.Windows.Forms.Label
        Me.ChkIndentHead = New System.Windows.Forms.CheckBox
        Me.ChkItmName = New System.Windows.Forms.CheckBox
        Me.ChkDept = New System.Windows.Forms.CheckBox
        Me.GridtxtItmName = New gridtxt1
        Me.GridtxtDept = New gridtxt1
        Me.GridtxtIndentHead = New gridtxt1
        Me.chkAppUserName = New System.Windows.Forms.CheckBox
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(492, 432)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(196, 37)
        Me.Panel5.TabIndex = 112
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
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(209, 432)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 111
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
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(744, 28)
        Me.lbltitle.TabIndex = 51
        Me.lbltitle.Text = "INDENT REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 111)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(689, 317)
        Me.TabControl1.TabIndex = 52
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.rbIndRegItemGroup)
        Me.TabPage1.Controls.Add(Me.rbindpo)
        Me.TabPage1.Controls.Add(Me.ChkPndReg)
        Me.TabPage1.Controls.Add(Me.rbindregreqdate)
        Me.TabPage1.Controls.Add(Me.rbindregitem)
        Me.TabPage1.Controls.Add(Me.rbindregdept)
        Me.TabPage1.Controls.Add(Me.rbpendindreg)
        Me.TabPage1.Controls.Add(Me.rbindreg)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(681, 291)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Standard Report"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rbIndRegItemGroup
        '
        Me.rbIndRegItemGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIndRegItemGroup.Location = New System.Drawing.Point(8, 186)
        Me.rbIndRegItemGroup.Name = "rbIndRegItemGroup"
        Me.rbIndRegItemGroup.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbIndRegItemGroup.Size = New System.Drawing.Size(278, 32)
        Me.rbIndRegItemGroup.TabIndex = 54
        Me.rbIndRegItemGroup.Text = "Indent Register - Item Group"
        Me.rbIndRegItemGroup.UseVisualStyleBackColor = True
        '
        'rbindpo
        '
        Me.rbindpo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindpo.Location = New System.Drawing.Point(8, 221)
        Me.rbindpo.Name = "rbindpo"
        Me.rbindpo.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbindpo.Size = New System.Drawing.Size(278, 32)
        Me.rbindpo.TabIndex = 53
        Me.rbindpo.Text = "Indent Po"
        Me.rbindpo.UseVisualStyleBackColor = True
        '
        'ChkPndReg
        '
        Me.ChkPndReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPndReg.Location = New System.Drawing.Point(260, 46)
        Me.ChkPndReg.Name = "ChkPndReg"
        Me.ChkPndReg.Size = New System.Drawing.Size(150, 32)
        Me.ChkPndReg.TabIndex = 52
        Me.ChkPndReg.Text = "All Date"
        Me.ChkPndReg.UseVisualStyleBackColor = True
        '
        'rbindregreqdate
        '
        Me.rbindregreqdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindregreqdate.Location = New System.Drawing.Point(8, 81)
        Me.rbindregreqdate.Name = "rbindregreqdate"
        Me.rbindregreqdate.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbindregreqdate.Size = New System.Drawing.Size(336, 32)
        Me.rbindregreqdate.TabIndex = 4
        Me.rbindregreqdate.Text = "Pending Indent Register - Req. Date"
        Me.rbindregreqdate.UseVisualStyleBackColor = True
        '
        'rbindregitem
        '
        Me.rbindregitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindregitem.Location = New System.Drawing.Point(8, 151)
        Me.rbindregitem.Name = "rbindregitem"
        Me.rbindregitem.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbindregitem.Size = New System.Drawing.Size(278, 32)
        Me.rbindregitem.TabIndex = 3
        Me.rbindregitem.Text = "Indent Register - Item Name"
        Me.rbindregitem.UseVisualStyleBackColor = True
        '
        'rbindregdept
        '
        Me.rbindregdept.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindregdept.Location = New System.Drawing.Point(8, 116)
        Me.rbindregdept.Name = "rbindregdept"
        Me.rbindregdept.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbindregdept.Size = New System.Drawing.Size(278, 32)
        Me.rbindregdept.TabIndex = 2
        Me.rbindregdept.Text = "Indent Register - Department"
        Me.rbindregdept.UseVisualStyleBackColor = True
        '
        'rbpendindreg
        '
        Me.rbpendindreg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbpendindreg.Location = New System.Drawing.Point(8, 46)
        Me.rbpendindreg.Name = "rbpendindreg"
        Me.rbpendindreg.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbpendindreg.Size = New System.Drawing.Size(236, 32)
        Me.rbpendindreg.TabIndex = 1
        Me.rbpendindreg.Text = "Pending Indent Register "
        Me.rbpendindreg.UseVisualStyleBackColor = True
        '
        'rbindreg
        '
        Me.rbindreg.Checked = True
        Me.rbindreg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbindreg.Location = New System.Drawing.Point(8, 11)
        Me.rbindreg.Name = "rbindreg"
        Me.rbindreg.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbindreg.Size = New System.Drawing.Size(170, 32)
        Me.rbindreg.TabIndex = 0
        Me.rbindreg.TabStop = True
        Me.rbindreg.Text = "Indent Register"
        Me.rbindreg.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.gridtxtdepartment)
        Me.TabPage2.Controls.Add(Me.gridtxtitemnm)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.chkitemnm)
        Me.TabPage2.Controls.Add(Me.chkDepartment)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(681, 291)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Multi Report"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gridtxtdepartment
        '
        Me.gridtxtdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtdepartment.CheckValue = False
        Me.gridtxtdepartment.DbQuery = Nothing
        Me.gridtxtdepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtdepartment.Location = New System.Drawing.Point(386, 2)
        Me.gridtxtdepartment.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtdepartment.Name = "gridtxtdepartment"
        Me.gridtxtdepartment.Size = New System.Drawing.Size(290, 22)
        Me.gridtxtdepartment.TabIndex = 106
        Me.gridtxtdepartment.TabNm = Nothing
        Me.gridtxtdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtdepartment.Visible = False
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(386, 27)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 108
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rdbtnitemwise)
        Me.Panel3.Controls.Add(Me.chksummary)
        Me.Panel3.Controls.Add(Me.rdbtnmonthdetail)
        Me.Panel3.Controls.Add(Me.rdbtnmonthsumm)
        Me.Panel3.Controls.Add(Me.rdbtndtwise)
        Me.Panel3.Controls.Add(Me.rdbtndepartment)
        Me.Panel3.Location = New System.Drawing.Point(495, 52)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(177, 234)
        Me.Panel3.TabIndex = 116
        Me.Panel3.Visible = False
        '
        'rdbtnitemwise
        '
        Me.rdbtnitemwise.Location = New System.Drawing.Point(19, 105)
        Me.rdbtnitemwise.Name = "rdbtnitemwise"
        Me.rdbtnitemwise.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnitemwise.TabIndex = 30
        Me.rdbtnitemwise.TabStop = True
        Me.rdbtnitemwise.Text = "Item Name Wise"
        Me.rdbtnitemwise.UseVisualStyleBackColor = True
        '
        'chksummary
        '
        Me.chksummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksummary.Location = New System.Drawing.Point(4, 3)
        Me.chksummary.Name = "chksummary"
        Me.chksummary.Size = New System.Drawing.Size(100, 21)
        Me.chksummary.TabIndex = 28
        Me.chksummary.Text = "Summary"
        Me.chksummary.UseVisualStyleBackColor = True
        '
        'rdbtnmonthdetail
        '
        Me.rdbtnmonthdetail.Location = New System.Drawing.Point(19, 84)
        Me.rdbtnmonthdetail.Name = "rdbtnmonthdetail"
        Me.rdbtnmonthdetail.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnmonthdetail.TabIndex = 3
        Me.rdbtnmonthdetail.TabStop = True
        Me.rdbtnmonthdetail.Text = "Monthwise Detail"
        Me.rdbtnmonthdetail.UseVisualStyleBackColor = True
        '
        'rdbtnmonthsumm
        '
        Me.rdbtnmonthsumm.Location = New System.Drawing.Point(19, 63)
        Me.rdbtnmonthsumm.Name = "rdbtnmonthsumm"
        Me.rdbtnmonthsumm.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnmonthsumm.TabIndex = 2
        Me.rdbtnmonthsumm.TabStop = True
        Me.rdbtnmonthsumm.Text = "MonthWise Summary"
        Me.rdbtnmonthsumm.UseVisualStyleBackColor = True
        '
        'rdbtndtwise
        '
        Me.rdbtndtwise.Location = New System.Drawing.Point(19, 42)
        Me.rdbtndtwise.Name = "rdbtndtwise"
        Me.rdbtndtwise.Size = New System.Drawing.Size(150, 21)
        Me.rdbtndtwise.TabIndex = 1
        Me.rdbtndtwise.TabStop = True
        Me.rdbtndtwise.Text = "Date Wise"
        Me.rdbtndtwise.UseVisualStyleBackColor = True
        '
        'rdbtndepartment
        '
        Me.rdbtndepartment.Location = New System.Drawing.Point(19, 21)
        Me.rdbtndepartment.Name = "rdbtndepartment"
        Me.rdbtndepartment.Size = New System.Drawing.Size(150, 21)
        Me.rdbtndepartment.TabIndex = 0
        Me.rdbtndepartment.TabStop = True
        Me.rdbtndepartment.Text = "Department Wise"
        Me.rdbtndepartment.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbPendingIndentRegister)
        Me.Panel6.Controls.Add(Me.rbIndentRegister)
        Me.Panel6.Location = New System.Drawing.Point(8, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 47)
        Me.Panel6.TabIndex = 114
        '
        'rbPendingIndentRegister
        '
        Me.rbPendingIndentRegister.Location = New System.Drawing.Point(3, 22)
        Me.rbPendingIndentRegister.Name = "rbPendingIndentRegister"
        Me.rbPendingIndentRegister.Size = New System.Drawing.Size(170, 21)
        Me.rbPendingIndentRegister.TabIndex = 1
        Me.rbPendingIndentRegister.Text = "Pending Indent Register "
        Me.rbPendingIndentRegister.UseVisualStyleBackColor = True
        '
        'rbIndentRegister
        '
        Me.rbIndentRegister.Checked = True
        Me.rbIndentRegister.Location = New System.Drawing.Point(3, 3)
        Me.rbIndentRegister.Name = "rbIndentRegister"
        Me.rbIndentRegister.Size = New System.Drawing.Size(170, 21)
        Me.rbIndentRegister.TabIndex = 0
        Me.rbIndentRegister.TabStop = True
        Me.rbIndentRegister.Text = "Indent Register"
        Me.rbIndentRegister.UseVisualStyleBackColor = True
        '
        'chkitemnm
        '
        Me.chkitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemnm.Location = New System.Drawing.Point(275, 27)
        Me.chkitemnm.Name = "chkitemnm"
        Me.chkitemnm.Size = New System.Drawing.Size(110, 21)
        Me.chkitemnm.TabIndex = 109
        Me.chkitemnm.Text = "Item Name"
        Me.chkitemnm.UseVisualStyleBackColor = True
        Me.chkitemnm.Visible = False
        '
        'chkDepartment
        '
        Me.chkDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDepartment.Location = New System.Drawing.Point(275, 2)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.Size = New System.Drawing.Size(110, 21)
        Me.chkDepartment.TabIndex = 107
        Me.chkDepartment.Text = "Department"
        Me.chkDepartment.UseVisualStyleBackColor = True
        Me.chkDepartment.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkAppUserName)
        Me.Panel2.Controls.Add(Me.chkApproveDate)
        Me.Panel2.Controls.Add(Me.ChkRemarks)
        Me.Panel2.Controls.Add(Me.ChkIndntHd)
        Me.Panel2.Controls.Add(Me.ChkUnit)
        Me.Panel2.Controls.Add(Me.ChkItemNo)
        Me.Panel2.Controls.Add(Me.chkindBy)
        Me.Panel2.Controls.Add(Me.chkIndno)
        Me.Panel2.Controls.Add(Me.chkinddate)
        Me.Panel2.Controls.Add(Me.chkamount)
        Me.Panel2.Controls.Add(Me.chkselectall)
        Me.Panel2.Controls.Add(Me.chkitemdesc)
        Me.Panel2.Controls.Add(Me.chkitemname)
        Me.Panel2.Controls.Add(Me.chkqty)
        Me.Panel2.Controls.Add(Me.chkrate)
        Me.Panel2.Controls.Add(Me.chkappqty)
        Me.Panel2.Controls.Add(Me.chkrecdqty)
        Me.Panel2.Controls.Add(Me.chkpendqty)
        Me.Panel2.Controls.Add(Me.chkreqdate)
        Me.Panel2.Controls.Add(Me.Clb1)
        Me.Panel2.Controls.Add(Me.Clb)
        Me.Panel2.Controls.Add(Me.chkdepartmentname)
        Me.Panel2.Location = New System.Drawing.Point(2, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(490, 234)
        Me.Panel2.TabIndex = 115
        '
        'chkApproveDate
        '
        Me.chkApproveDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApproveDate.Location = New System.Drawing.Point(167, 175)
        Me.chkApproveDate.Name = "chkApproveDate"
        Me.chkApproveDate.Size = New System.Drawing.Size(137, 21)
        Me.chkApproveDate.TabIndex = 59
        Me.chkApproveDate.Text = "Approve Date"
        Me.chkApproveDate.UseVisualStyleBackColor = True
        '
        'ChkRemarks
        '
        Me.ChkRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRemarks.Location = New System.Drawing.Point(167, 155)
        Me.ChkRemarks.Name = "ChkRemarks"
        Me.ChkRemarks.Size = New System.Drawing.Size(137, 21)
        Me.ChkRemarks.TabIndex = 58
        Me.ChkRemarks.Text = "Remarks"
        Me.ChkRemarks.UseVisualStyleBackColor = True
        '
        'ChkIndntHd
        '
        Me.ChkIndntHd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIndntHd.Location = New System.Drawing.Point(11, 89)
        Me.ChkIndntHd.Name = "ChkIndntHd"
        Me.ChkIndntHd.Size = New System.Drawing.Size(136, 21)
        Me.ChkIndntHd.TabIndex = 57
        Me.ChkIndntHd.Text = "Indent Head"
        Me.ChkIndntHd.UseVisualStyleBackColor = True
        '
        'ChkUnit
        '
        Me.ChkUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUnit.Location = New System.Drawing.Point(167, 134)
        Me.ChkUnit.Name = "ChkUnit"
        Me.ChkUnit.Size = New System.Drawing.Size(137, 21)
        Me.ChkUnit.TabIndex = 56
        Me.ChkUnit.Text = " Unit"
        Me.ChkUnit.UseVisualStyleBackColor = True
        '
        'ChkItemNo
        '
        Me.ChkItemNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkItemNo.Location = New System.Drawing.Point(11, 110)
        Me.ChkItemNo.Name = "ChkItemNo"
        Me.ChkItemNo.Size = New System.Drawing.Size(150, 21)
        Me.ChkItemNo.TabIndex = 55
        Me.ChkItemNo.Text = "Item No."
        Me.ChkItemNo.UseVisualStyleBackColor = True
        '
        'chkindBy
        '
        Me.chkindBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkindBy.Location = New System.Drawing.Point(167, 27)
        Me.chkindBy.Name = "chkindBy"
        Me.chkindBy.Size = New System.Drawing.Size(137, 21)
        Me.chkindBy.TabIndex = 54
        Me.chkindBy.Text = "Indent By"
        Me.chkindBy.UseVisualStyleBackColor = True
        '
        'chkIndno
        '
        Me.chkIndno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndno.Location = New System.Drawing.Point(11, 24)
        Me.chkIndno.Name = "chkIndno"
        Me.chkIndno.Size = New System.Drawing.Size(150, 21)
        Me.chkIndno.TabIndex = 51
        Me.chkIndno.Text = "Indent No."
        Me.chkIndno.UseVisualStyleBackColor = True
        '
        'chkinddate
        '
        Me.chkinddate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinddate.Location = New System.Drawing.Point(11, 45)
        Me.chkinddate.Name = "chkinddate"
        Me.chkinddate.Size = New System.Drawing.Size(150, 21)
        Me.chkinddate.TabIndex = 50
        Me.chkinddate.Text = "Indent Date"
        Me.chkinddate.UseVisualStyleBackColor = True
        '
        'chkamount
        '
        Me.chkamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamount.Location = New System.Drawing.Point(167, 6)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(137, 21)
        Me.chkamount.TabIndex = 42
        Me.chkamount.Text = "Amount"
        Me.chkamount.UseVisualStyleBackColor = True
        '
        'chkselectall
        '
        Me.chkselectall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkselectall.Location = New System.Drawing.Point(2, 5)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(100, 21)
        Me.chkselectall.TabIndex = 27
        Me.chkselectall.Text = "Select All"
        Me.chkselectall.UseVisualStyleBackColor = True
        '
        'chkitemdesc
        '
        Me.chkitemdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemdesc.Location = New System.Drawing.Point(11, 152)
        Me.chkitemdesc.Name = "chkitemdesc"
        Me.chkitemdesc.Size = New System.Drawing.Size(150, 21)
        Me.chkitemdesc.TabIndex = 35
        Me.chkitemdesc.Text = "Item Desc."
        Me.chkitemdesc.UseVisualStyleBackColor = True
        '
        'chkitemname
        '
        Me.chkitemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemname.Location = New System.Drawing.Point(11, 131)
        Me.chkitemname.Name = "chkitemname"
        Me.chkitemname.Size = New System.Drawing.Size(150, 21)
        Me.chkitemname.TabIndex = 32
        Me.chkitemname.Text = "Item Name"
        Me.chkitemname.UseVisualStyleBackColor = True
        '
        'chkqty
        '
        Me.chkqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkqty.Location = New System.Drawing.Point(11, 173)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(150, 21)
        Me.chkqty.TabIndex = 30
        Me.chkqty.Text = "Qty."
        Me.chkqty.UseVisualStyleBackColor = True
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(11, 193)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(150, 21)
        Me.chkrate.TabIndex = 29
        Me.chkrate.Text = "Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'chkappqty
        '
        Me.chkappqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkappqty.Location = New System.Drawing.Point(167, 50)
        Me.chkappqty.Name = "chkappqty"
        Me.chkappqty.Size = New System.Drawing.Size(137, 21)
        Me.chkappqty.TabIndex = 41
        Me.chkappqty.Text = "Approve Qty."
        Me.chkappqty.UseVisualStyleBackColor = True
        '
        'chkrecdqty
        '
        Me.chkrecdqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrecdqty.Location = New System.Drawing.Point(167, 71)
        Me.chkrecdqty.Name = "chkrecdqty"
        Me.chkrecdqty.Size = New System.Drawing.Size(137, 21)
        Me.chkrecdqty.TabIndex = 40
        Me.chkrecdqty.Text = "Recd. Qty."
        Me.chkrecdqty.UseVisualStyleBackColor = True
        '
        'chkpendqty
        '
        Me.chkpendqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpendqty.Location = New System.Drawing.Point(167, 92)
        Me.chkpendqty.Name = "chkpendqty"
        Me.chkpendqty.Size = New System.Drawing.Size(137, 21)
        Me.chkpendqty.TabIndex = 39
        Me.chkpendqty.Text = "Pend. Qty."
        Me.chkpendqty.UseVisualStyleBackColor = True
        '
        'chkreqdate
        '
        Me.chkreqdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkreqdate.Location = New System.Drawing.Point(167, 113)
        Me.chkreqdate.Name = "chkreqdate"
        Me.chkreqdate.Size = New System.Drawing.Size(137, 21)
        Me.chkreqdate.TabIndex = 49
        Me.chkreqdate.Text = "Req. Date"
        Me.chkreqdate.UseVisualStyleBackColor = True
        '
        'Clb1
        '
        Me.Clb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb1.FormattingEnabled = True
        Me.Clb1.Location = New System.Drawing.Point(319, 108)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(150, 116)
        Me.Clb1.TabIndex = 48
        Me.Clb1.Visible = False
        '
        'Clb
        '
        Me.Clb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb.FormattingEnabled = True
        Me.Clb.Location = New System.Drawing.Point(319, 3)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(150, 97)
        Me.Clb.TabIndex = 47
        Me.Clb.Visible = False
        '
        'chkdepartmentname
        '
        Me.chkdepartmentname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdepartmentname.Location = New System.Drawing.Point(11, 66)
        Me.chkdepartmentname.Name = "chkdepartmentname"
        Me.chkdepartmentname.Size = New System.Drawing.Size(150, 21)
        Me.chkdepartmentname.TabIndex = 33
        Me.chkdepartmentname.Text = "Department Name"
        Me.chkdepartmentname.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(51, 440)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 116
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'ChkIndentHead
        '
        Me.ChkIndentHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIndentHead.Location = New System.Drawing.Point(142, 82)
        Me.ChkIndentHead.Name = "ChkIndentHead"
        Me.ChkIndentHead.Size = New System.Drawing.Size(118, 21)
        Me.ChkIndentHead.TabIndex = 570
        Me.ChkIndentHead.Text = "Indent Head"
        Me.ChkIndentHead.UseVisualStyleBackColor = True
        '
        'ChkItmName
        '
        Me.ChkItmName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkItmName.Location = New System.Drawing.Point(142, 34)
        Me.ChkItmName.Name = "ChkItmName"
        Me.ChkItmName.Size = New System.Drawing.Size(118, 21)
        Me.ChkItmName.TabIndex = 568
        Me.ChkItmName.Text = "Item Name"
        Me.ChkItmName.UseVisualStyleBackColor = True
        '
        'ChkDept
        '
        Me.ChkDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDept.Location = New System.Drawing.Point(142, 58)
        Me.ChkDept.Name = "ChkDept"
        Me.ChkDept.Size = New System.Drawing.Size(118, 21)
        Me.ChkDept.TabIndex = 566
        Me.ChkDept.Text = "Department"
        Me.ChkDept.UseVisualStyleBackColor = True
        '
        'GridtxtItmName
        '
        Me.GridtxtItmName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtItmName.CheckValue = False
        Me.GridtxtItmName.DbQuery = Nothing
        Me.GridtxtItmName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtItmName.Location = New System.Drawing.Point(262, 34)
        Me.GridtxtItmName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtItmName.Name = "GridtxtItmName"
        Me.GridtxtItmName.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtItmName.TabIndex = 567
        Me.GridtxtItmName.TabNm = Nothing
        Me.GridtxtItmName.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtItmName.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtDept
        '
        Me.GridtxtDept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtDept.CheckValue = False
        Me.GridtxtDept.DbQuery = Nothing
        Me.GridtxtDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtDept.Location = New System.Drawing.Point(262, 58)
        Me.GridtxtDept.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtDept.Name = "GridtxtDept"
        Me.GridtxtDept.Size = New System.Drawing.Size(290, 22)
        Me.GridtxtDept.TabIndex = 565
        Me.GridtxtDept.TabNm = Nothing
        Me.GridtxtDept.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtDept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtIndentHead
        '
        Me.GridtxtIndentHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtIndentHead.CheckValue = False
        Me.GridtxtIndentHead.DbQuery = Nothing
        Me.GridtxtIndentHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtIndentHead.Location = New System.Drawing.Point(262, 82)
        Me.GridtxtIndentHead.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtIndentHead.Name = "GridtxtIndentHead"
        Me.GridtxtIndentHead.Size = New System.Drawing.Size(290, 22)
        Me.GridtxtIndentHead.TabIndex = 569
        Me.GridtxtIndentHead.TabNm = Nothing
        Me.GridtxtIndentHead.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtIndentHead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkAppUserName
        '
        Me.chkAppUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAppUserName.Location = New System.Drawing.Point(167, 195)
        Me.chkAppUserName.Name = "chkAppUserName"
        Me.chkAppUserName.Size = New System.Drawing.Size(146, 21)
        Me.chkAppUserName.TabIndex = 60
        Me.chkAppUserName.Text = "App. User Name"
        Me.chkAppUserName.UseVisualStyleBackColor = True
        '
        'Frm_IndentReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 474)
        Me.Controls.Add(Me.GridtxtItmName)
        Me.Controls.Add(Me.GridtxtDept)
        Me.Controls.Add(Me.GridtxtIndentHead)
        Me.Controls.Add(Me.ChkIndentHead)
        Me.Controls.Add(Me.ChkItmName)
        Me.Controls.Add(Me.ChkDept)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Frm_IndentReport"
        Me.Text = "Frm_IndentReport"
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbpendindreg As System.Windows.Forms.RadioButton
    Friend WithEvents rbindreg As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdbtnitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents chksummary As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtnmonthdetail As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnmonthsumm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndtwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndepartment As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkindBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkIndno As System.Windows.Forms.CheckBox
    Friend WithEvents chkinddate As System.Windows.Forms.CheckBox
    Friend WithEvents chkreqdate As System.Windows.Forms.CheckBox
    Friend WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkpendqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrecdqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkappqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemdesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkdepartmentname As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemname As System.Windows.Forms.CheckBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbPendingIndentRegister As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndentRegister As System.Windows.Forms.RadioButton
    Friend WithEvents chkitemnm As System.Windows.Forms.CheckBox
    Friend WithEvents chkDepartment As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtdepartment As gridtxt1
    Friend WithEvents gridtxtitemnm As gridtxt1
    Friend WithEvents rbindregitem As System.Windows.Forms.RadioButton
    Friend WithEvents rbindregdept As System.Windows.Forms.RadioButton
    Friend WithEvents rbindregreqdate As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents ChkPndReg As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIndentHead As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtIndentHead As gridtxt1
    Friend WithEvents ChkItmName As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDept As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtDept As gridtxt1
    Friend WithEvents GridtxtItmName As gridtxt1
    Friend WithEvents ChkItemNo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUnit As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIndntHd As System.Windows.Forms.CheckBox
    Friend WithEvents rbindpo As System.Windows.Forms.RadioButton
    Friend WithEvents ChkRemarks As System.Windows.Forms.CheckBox
    Friend WithEvents chkApproveDate As System.Windows.Forms.CheckBox
    Friend WithEvents rbIndRegItemGroup As System.Windows.Forms.RadioButton
    Friend WithEvents chkAppUserName As System.Windows.Forms.CheckBox
End Class
End Namespace
