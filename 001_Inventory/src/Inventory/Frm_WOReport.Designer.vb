Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_WOReport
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
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.rborderpaymt = New System.Windows.Forms.RadioButton
        Me.rbmonthlytarget = New System.Windows.Forms.RadioButton
        Me.ChkPndWOAllDt = New System.Windows.Forms.CheckBox
        Me.rbworegclr = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbclear = New System.Windows.Forms.RadioButton
        Me.rbpend = New System.Windows.Forms.RadioButton
        Me.rball = New System.Windows.Forms.RadioButton
        Me.rbworegitem = New System.Windows.Forms.RadioButton
        Me.rbworegparty = New System.Windows.Forms.RadioButton
        Me.rbpendworeg = New System.Windows.Forms.RadioButton
        Me.rbworeg = New System.Windows.Forms.RadioButton
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gridtxtPartnm = New Inventory.gridtxt1
        Me.gridtxtitemnm = New Inventory.gridtxt1
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdbtnitemwise = New System.Windows.Forms.RadioButton
        Me.chksummary = New System.Windows.Forms.CheckBox
        Me.rdbtnmonthdetail = New System.Windows.Forms.RadioButton
        Me.rdbtnmonthsumm = New System.Windows.Forms.RadioButton
        Me.rdbtndtwise = New System.Windows.Forms.RadioButton
        Me.rdbtnpartywise = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbPendingWORegister = New System.Windows.Forms.RadioButton
        Me.rbWORegister = New System.Windows.Forms.RadioButton
        Me.chkitemnm = New System.Windows.Forms.CheckBox
        Me.chkPartynm = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkWONo = New System.Windows.Forms.CheckBox
        Me.chkWOdate = New System.Windows.Forms.CheckBox
        Me.chkamount = New System.Windows.Forms.CheckBox
        Me.chkselectall = New System.Windows.Forms.CheckBox
        Me.chkqty = New System.Windows.Forms.CheckBox
        Me.chkrate = New System.Windows.Forms.CheckBox
        Me.chkpartyname = New System.Windows.Forms.CheckBox
        Me.chkitemname = New System.Windows.Forms.CheckBox
        Me.chkitemdesc = New System.Windows.Forms.CheckBox
        Me.chkappqty = New System.Windows.Forms.CheckBox
        Me.chkrecdqty = New System.Windows.Forms.CheckBox
        Me.chkpendqty = New System.Windows.Forms.CheckBox
        Me.chkreqdate = New System.Windows.Forms.CheckBox
        Me.Clb1 = New System.Windows.Forms.CheckedListBox
        Me.Clb = New System.Windows.Forms.CheckedListBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(707, 28)
        Me.lbltitle.TabIndex = 52
        Me.lbltitle.Text = "WORK ORDER REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(145, 350)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 114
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
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 34)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(630, 308)
        Me.TabControl1.TabIndex = 113
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.rborderpaymt)
        Me.TabPage1.Controls.Add(Me.rbmonthlytarget)
        Me.TabPage1.Controls.Add(Me.ChkPndWOAllDt)
        Me.TabPage1.Controls.Add(Me.rbworegclr)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.rbworegitem)
        Me.TabPage1.Controls.Add(Me.rbworegparty)
        Me.TabPage1.Controls.Add(Me.rbpendworeg)
        Me.TabPage1.Controls.Add(Me.rbworeg)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(681, 282)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Standard Report"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rborderpaymt
        '
        Me.rborderpaymt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rborderpaymt.Location = New System.Drawing.Point(17, 230)
        Me.rborderpaymt.Name = "rborderpaymt"
        Me.rborderpaymt.Size = New System.Drawing.Size(278, 32)
        Me.rborderpaymt.TabIndex = 53
        Me.rborderpaymt.Text = "Order Payment"
        Me.rborderpaymt.UseVisualStyleBackColor = True
        '
        'rbmonthlytarget
        '
        Me.rbmonthlytarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbmonthlytarget.Location = New System.Drawing.Point(17, 197)
        Me.rbmonthlytarget.Name = "rbmonthlytarget"
        Me.rbmonthlytarget.Size = New System.Drawing.Size(278, 32)
        Me.rbmonthlytarget.TabIndex = 52
        Me.rbmonthlytarget.Text = "Monthly Target"
        Me.rbmonthlytarget.UseVisualStyleBackColor = True
        '
        'ChkPndWOAllDt
        '
        Me.ChkPndWOAllDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPndWOAllDt.Location = New System.Drawing.Point(246, 62)
        Me.ChkPndWOAllDt.Name = "ChkPndWOAllDt"
        Me.ChkPndWOAllDt.Size = New System.Drawing.Size(107, 21)
        Me.ChkPndWOAllDt.TabIndex = 51
        Me.ChkPndWOAllDt.Text = "All Date"
        Me.ChkPndWOAllDt.UseVisualStyleBackColor = True
        '
        'rbworegclr
        '
        Me.rbworegclr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbworegclr.Location = New System.Drawing.Point(17, 91)
        Me.rbworegclr.Name = "rbworegclr"
        Me.rbworegclr.Size = New System.Drawing.Size(236, 32)
        Me.rbworegclr.TabIndex = 6
        Me.rbworegclr.Text = "Clear WO Register "
        Me.rbworegclr.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbclear)
        Me.Panel1.Controls.Add(Me.rbpend)
        Me.Panel1.Controls.Add(Me.rball)
        Me.Panel1.Location = New System.Drawing.Point(301, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(288, 36)
        Me.Panel1.TabIndex = 5
        Me.Panel1.Visible = False
        '
        'rbclear
        '
        Me.rbclear.Location = New System.Drawing.Point(200, 5)
        Me.rbclear.Name = "rbclear"
        Me.rbclear.Size = New System.Drawing.Size(79, 24)
        Me.rbclear.TabIndex = 2
        Me.rbclear.Text = "Clear"
        Me.rbclear.UseVisualStyleBackColor = True
        '
        'rbpend
        '
        Me.rbpend.Location = New System.Drawing.Point(100, 5)
        Me.rbpend.Name = "rbpend"
        Me.rbpend.Size = New System.Drawing.Size(93, 24)
        Me.rbpend.TabIndex = 1
        Me.rbpend.Text = "Pending"
        Me.rbpend.UseVisualStyleBackColor = True
        '
        'rball
        '
        Me.rball.Checked = True
        Me.rball.Location = New System.Drawing.Point(8, 5)
        Me.rball.Name = "rball"
        Me.rball.Size = New System.Drawing.Size(85, 24)
        Me.rball.TabIndex = 0
        Me.rball.TabStop = True
        Me.rball.Text = "All"
        Me.rball.UseVisualStyleBackColor = True
        '
        'rbworegitem
        '
        Me.rbworegitem.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbworegitem.Location = New System.Drawing.Point(17, 163)
        Me.rbworegitem.Name = "rbworegitem"
        Me.rbworegitem.Size = New System.Drawing.Size(278, 32)
        Me.rbworegitem.TabIndex = 3
        Me.rbworegitem.Text = "WO Register - Item Group"
        Me.rbworegitem.UseVisualStyleBackColor = True
        '
        'rbworegparty
        '
        Me.rbworegparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbworegparty.Location = New System.Drawing.Point(17, 127)
        Me.rbworegparty.Name = "rbworegparty"
        Me.rbworegparty.Size = New System.Drawing.Size(278, 32)
        Me.rbworegparty.TabIndex = 2
        Me.rbworegparty.Text = "WO Register - Partywise"
        Me.rbworegparty.UseVisualStyleBackColor = True
        '
        'rbpendworeg
        '
        Me.rbpendworeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbpendworeg.Location = New System.Drawing.Point(17, 55)
        Me.rbpendworeg.Name = "rbpendworeg"
        Me.rbpendworeg.Size = New System.Drawing.Size(214, 32)
        Me.rbpendworeg.TabIndex = 1
        Me.rbpendworeg.Text = "Pending WO Register "
        Me.rbpendworeg.UseVisualStyleBackColor = True
        '
        'rbworeg
        '
        Me.rbworeg.Checked = True
        Me.rbworeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbworeg.Location = New System.Drawing.Point(17, 19)
        Me.rbworeg.Name = "rbworeg"
        Me.rbworeg.Size = New System.Drawing.Size(170, 32)
        Me.rbworeg.TabIndex = 0
        Me.rbworeg.TabStop = True
        Me.rbworeg.Text = "WO Register"
        Me.rbworeg.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.CausesValidation = False
        Me.TabPage2.Controls.Add(Me.gridtxtPartnm)
        Me.TabPage2.Controls.Add(Me.gridtxtitemnm)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.chkitemnm)
        Me.TabPage2.Controls.Add(Me.chkPartynm)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(622, 282)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Multi Report"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gridtxtPartnm
        '
        Me.gridtxtPartnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtPartnm.CheckValue = False
        Me.gridtxtPartnm.DbQuery = Nothing
        Me.gridtxtPartnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtPartnm.Location = New System.Drawing.Point(113, 2)
        Me.gridtxtPartnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtPartnm.Name = "gridtxtPartnm"
        Me.gridtxtPartnm.Size = New System.Drawing.Size(290, 22)
        Me.gridtxtPartnm.TabIndex = 106
        Me.gridtxtPartnm.TabNm = Nothing
        Me.gridtxtPartnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtPartnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(114, 26)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 108
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rdbtnitemwise)
        Me.Panel3.Controls.Add(Me.chksummary)
        Me.Panel3.Controls.Add(Me.rdbtnmonthdetail)
        Me.Panel3.Controls.Add(Me.rdbtnmonthsumm)
        Me.Panel3.Controls.Add(Me.rdbtndtwise)
        Me.Panel3.Controls.Add(Me.rdbtnpartywise)
        Me.Panel3.Location = New System.Drawing.Point(457, 52)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(159, 229)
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
        'rdbtnpartywise
        '
        Me.rdbtnpartywise.Location = New System.Drawing.Point(19, 21)
        Me.rdbtnpartywise.Name = "rdbtnpartywise"
        Me.rdbtnpartywise.Size = New System.Drawing.Size(150, 21)
        Me.rdbtnpartywise.TabIndex = 0
        Me.rdbtnpartywise.TabStop = True
        Me.rdbtnpartywise.Text = "Party Wise"
        Me.rdbtnpartywise.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbPendingWORegister)
        Me.Panel6.Controls.Add(Me.rbWORegister)
        Me.Panel6.Location = New System.Drawing.Point(416, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 47)
        Me.Panel6.TabIndex = 114
        '
        'rbPendingWORegister
        '
        Me.rbPendingWORegister.Location = New System.Drawing.Point(3, 22)
        Me.rbPendingWORegister.Name = "rbPendingWORegister"
        Me.rbPendingWORegister.Size = New System.Drawing.Size(170, 21)
        Me.rbPendingWORegister.TabIndex = 1
        Me.rbPendingWORegister.Text = "Pending WO Register "
        Me.rbPendingWORegister.UseVisualStyleBackColor = True
        '
        'rbWORegister
        '
        Me.rbWORegister.Checked = True
        Me.rbWORegister.Location = New System.Drawing.Point(3, 3)
        Me.rbWORegister.Name = "rbWORegister"
        Me.rbWORegister.Size = New System.Drawing.Size(170, 21)
        Me.rbWORegister.TabIndex = 0
        Me.rbWORegister.TabStop = True
        Me.rbWORegister.Text = "WO Register"
        Me.rbWORegister.UseVisualStyleBackColor = True
        '
        'chkitemnm
        '
        Me.chkitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemnm.Location = New System.Drawing.Point(2, 27)
        Me.chkitemnm.Name = "chkitemnm"
        Me.chkitemnm.Size = New System.Drawing.Size(110, 21)
        Me.chkitemnm.TabIndex = 109
        Me.chkitemnm.Text = "Item Name"
        Me.chkitemnm.UseVisualStyleBackColor = True
        '
        'chkPartynm
        '
        Me.chkPartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPartynm.Location = New System.Drawing.Point(2, 2)
        Me.chkPartynm.Name = "chkPartynm"
        Me.chkPartynm.Size = New System.Drawing.Size(110, 21)
        Me.chkPartynm.TabIndex = 107
        Me.chkPartynm.Text = "Party Name"
        Me.chkPartynm.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkWONo)
        Me.Panel2.Controls.Add(Me.chkWOdate)
        Me.Panel2.Controls.Add(Me.chkamount)
        Me.Panel2.Controls.Add(Me.chkselectall)
        Me.Panel2.Controls.Add(Me.chkqty)
        Me.Panel2.Controls.Add(Me.chkrate)
        Me.Panel2.Controls.Add(Me.chkpartyname)
        Me.Panel2.Controls.Add(Me.chkitemname)
        Me.Panel2.Controls.Add(Me.chkitemdesc)
        Me.Panel2.Controls.Add(Me.chkappqty)
        Me.Panel2.Controls.Add(Me.chkrecdqty)
        Me.Panel2.Controls.Add(Me.chkpendqty)
        Me.Panel2.Controls.Add(Me.chkreqdate)
        Me.Panel2.Controls.Add(Me.Clb1)
        Me.Panel2.Controls.Add(Me.Clb)
        Me.Panel2.Location = New System.Drawing.Point(2, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(452, 229)
        Me.Panel2.TabIndex = 115
        '
        'chkWONo
        '
        Me.chkWONo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWONo.Location = New System.Drawing.Point(11, 24)
        Me.chkWONo.Name = "chkWONo"
        Me.chkWONo.Size = New System.Drawing.Size(121, 21)
        Me.chkWONo.TabIndex = 51
        Me.chkWONo.Text = "WO No."
        Me.chkWONo.UseVisualStyleBackColor = True
        '
        'chkWOdate
        '
        Me.chkWOdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWOdate.Location = New System.Drawing.Point(11, 42)
        Me.chkWOdate.Name = "chkWOdate"
        Me.chkWOdate.Size = New System.Drawing.Size(121, 21)
        Me.chkWOdate.TabIndex = 50
        Me.chkWOdate.Text = "WO Date"
        Me.chkWOdate.UseVisualStyleBackColor = True
        '
        'chkamount
        '
        Me.chkamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkamount.Location = New System.Drawing.Point(11, 153)
        Me.chkamount.Name = "chkamount"
        Me.chkamount.Size = New System.Drawing.Size(121, 21)
        Me.chkamount.TabIndex = 42
        Me.chkamount.Text = "Amount"
        Me.chkamount.UseVisualStyleBackColor = True
        '
        'chkselectall
        '
        Me.chkselectall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkselectall.Location = New System.Drawing.Point(2, 5)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(91, 21)
        Me.chkselectall.TabIndex = 27
        Me.chkselectall.Text = "Select All"
        Me.chkselectall.UseVisualStyleBackColor = True
        '
        'chkqty
        '
        Me.chkqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkqty.Location = New System.Drawing.Point(11, 116)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(121, 21)
        Me.chkqty.TabIndex = 30
        Me.chkqty.Text = "Qty."
        Me.chkqty.UseVisualStyleBackColor = True
        '
        'chkrate
        '
        Me.chkrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrate.Location = New System.Drawing.Point(11, 135)
        Me.chkrate.Name = "chkrate"
        Me.chkrate.Size = New System.Drawing.Size(121, 21)
        Me.chkrate.TabIndex = 29
        Me.chkrate.Text = "Rate"
        Me.chkrate.UseVisualStyleBackColor = True
        '
        'chkpartyname
        '
        Me.chkpartyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpartyname.Location = New System.Drawing.Point(11, 60)
        Me.chkpartyname.Name = "chkpartyname"
        Me.chkpartyname.Size = New System.Drawing.Size(121, 21)
        Me.chkpartyname.TabIndex = 33
        Me.chkpartyname.Text = "Party Name"
        Me.chkpartyname.UseVisualStyleBackColor = True
        '
        'chkitemname
        '
        Me.chkitemname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemname.Location = New System.Drawing.Point(11, 80)
        Me.chkitemname.Name = "chkitemname"
        Me.chkitemname.Size = New System.Drawing.Size(121, 21)
        Me.chkitemname.TabIndex = 32
        Me.chkitemname.Text = "Item Name"
        Me.chkitemname.UseVisualStyleBackColor = True
        '
        'chkitemdesc
        '
        Me.chkitemdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemdesc.Location = New System.Drawing.Point(11, 98)
        Me.chkitemdesc.Name = "chkitemdesc"
        Me.chkitemdesc.Size = New System.Drawing.Size(121, 21)
        Me.chkitemdesc.TabIndex = 35
        Me.chkitemdesc.Text = "Item Desc."
        Me.chkitemdesc.UseVisualStyleBackColor = True
        '
        'chkappqty
        '
        Me.chkappqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkappqty.Location = New System.Drawing.Point(140, 24)
        Me.chkappqty.Name = "chkappqty"
        Me.chkappqty.Size = New System.Drawing.Size(150, 21)
        Me.chkappqty.TabIndex = 41
        Me.chkappqty.Text = "Approve Qty."
        Me.chkappqty.UseVisualStyleBackColor = True
        '
        'chkrecdqty
        '
        Me.chkrecdqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrecdqty.Location = New System.Drawing.Point(140, 42)
        Me.chkrecdqty.Name = "chkrecdqty"
        Me.chkrecdqty.Size = New System.Drawing.Size(150, 21)
        Me.chkrecdqty.TabIndex = 40
        Me.chkrecdqty.Text = "Recd. Qty."
        Me.chkrecdqty.UseVisualStyleBackColor = True
        '
        'chkpendqty
        '
        Me.chkpendqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpendqty.Location = New System.Drawing.Point(140, 60)
        Me.chkpendqty.Name = "chkpendqty"
        Me.chkpendqty.Size = New System.Drawing.Size(150, 21)
        Me.chkpendqty.TabIndex = 39
        Me.chkpendqty.Text = "Pend. Qty."
        Me.chkpendqty.UseVisualStyleBackColor = True
        '
        'chkreqdate
        '
        Me.chkreqdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkreqdate.Location = New System.Drawing.Point(140, 79)
        Me.chkreqdate.Name = "chkreqdate"
        Me.chkreqdate.Size = New System.Drawing.Size(150, 21)
        Me.chkreqdate.TabIndex = 49
        Me.chkreqdate.Text = "Req. Date"
        Me.chkreqdate.UseVisualStyleBackColor = True
        '
        'Clb1
        '
        Me.Clb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb1.FormattingEnabled = True
        Me.Clb1.Location = New System.Drawing.Point(139, 100)
        Me.Clb1.Name = "Clb1"
        Me.Clb1.Size = New System.Drawing.Size(150, 116)
        Me.Clb1.TabIndex = 48
        '
        'Clb
        '
        Me.Clb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb.FormattingEnabled = True
        Me.Clb.Location = New System.Drawing.Point(295, 100)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(150, 116)
        Me.Clb.TabIndex = 47
        Me.Clb.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(428, 350)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 115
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
        Me.ComboBox1.Location = New System.Drawing.Point(10, 362)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 116
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'Frm_WOReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 403)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_WOReport"
        Me.Text = "Frm_WOReport"
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents rbworegitem As System.Windows.Forms.RadioButton
    Friend WithEvents rbworegparty As System.Windows.Forms.RadioButton
    Friend WithEvents rbpendworeg As System.Windows.Forms.RadioButton
    Friend WithEvents rbworeg As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdbtnitemwise As System.Windows.Forms.RadioButton
    Friend WithEvents chksummary As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtnmonthdetail As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnmonthsumm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtndtwise As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnpartywise As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkWONo As System.Windows.Forms.CheckBox
    Friend WithEvents chkWOdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkreqdate As System.Windows.Forms.CheckBox
    Friend WithEvents Clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkpendqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrecdqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkappqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemdesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkpartyname As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemname As System.Windows.Forms.CheckBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents chkrate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbPendingWORegister As System.Windows.Forms.RadioButton
    Friend WithEvents rbWORegister As System.Windows.Forms.RadioButton
    Friend WithEvents chkitemnm As System.Windows.Forms.CheckBox
    Friend WithEvents chkPartynm As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtPartnm As Inventory.gridtxt1
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbpend As System.Windows.Forms.RadioButton
    Friend WithEvents rball As System.Windows.Forms.RadioButton
    Friend WithEvents rbclear As System.Windows.Forms.RadioButton
    Friend WithEvents rbworegclr As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents ChkPndWOAllDt As System.Windows.Forms.CheckBox
    Friend WithEvents rbmonthlytarget As System.Windows.Forms.RadioButton
    Friend WithEvents rborderpaymt As System.Windows.Forms.RadioButton
End Class
End Namespace
