Namespace Inventory
Partial Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkitemcate = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.rbPurUnitWise = New System.Windows.Forms.RadioButton
        Me.rbunitwise = New System.Windows.Forms.RadioButton
        Me.ItmSZ = New System.Windows.Forms.TextBox
        Me.chkitemgroup = New System.Windows.Forms.CheckBox
        Me.chkitemwise = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.gridtxtitemnm = New Inventory.gridtxt1
        Me.GridtxtitemGroup = New Inventory.gridtxt1
        Me.GridtxtitemCate = New Inventory.gridtxt1
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RbDailyTrj = New System.Windows.Forms.RadioButton
        Me.rbstatement = New System.Windows.Forms.RadioButton
        Me.rbinwarditemsummary = New System.Windows.Forms.RadioButton
        Me.rbdetail = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkActiveInactive = New System.Windows.Forms.CheckBox
        Me.ChkChipsDisc = New System.Windows.Forms.CheckBox
        Me.rbamount = New System.Windows.Forms.RadioButton
        Me.rbqty = New System.Windows.Forms.RadioButton
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.btnfiforate = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbopt1 = New System.Windows.Forms.RadioButton
        Me.rbopt2 = New System.Windows.Forms.RadioButton
        Me.rbopt3 = New System.Windows.Forms.RadioButton
        Me.rbopt4 = New System.Windows.Forms.RadioButton
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(598, 28)
        Me.lbltitle.TabIndex = 52
        Me.lbltitle.Text = "ITEM STOCK REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkitemcate)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.ItmSZ)
        Me.Panel1.Controls.Add(Me.chkitemgroup)
        Me.Panel1.Controls.Add(Me.chkitemwise)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.gridtxtitemnm)
        Me.Panel1.Controls.Add(Me.GridtxtitemGroup)
        Me.Panel1.Controls.Add(Me.GridtxtitemCate)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(4, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(526, 272)
        Me.Panel1.TabIndex = 53
        '
        'chkitemcate
        '
        Me.chkitemcate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemcate.Location = New System.Drawing.Point(3, 52)
        Me.chkitemcate.Name = "chkitemcate"
        Me.chkitemcate.Size = New System.Drawing.Size(112, 21)
        Me.chkitemcate.TabIndex = 133
        Me.chkitemcate.Text = "Item Category"
        Me.chkitemcate.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.rbPurUnitWise)
        Me.Panel7.Controls.Add(Me.rbunitwise)
        Me.Panel7.Location = New System.Drawing.Point(420, 28)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(100, 50)
        Me.Panel7.TabIndex = 132
        '
        'rbPurUnitWise
        '
        Me.rbPurUnitWise.Location = New System.Drawing.Point(3, 24)
        Me.rbPurUnitWise.Name = "rbPurUnitWise"
        Me.rbPurUnitWise.Size = New System.Drawing.Size(72, 24)
        Me.rbPurUnitWise.TabIndex = 1
        Me.rbPurUnitWise.Text = "Pur. Unit"
        Me.rbPurUnitWise.UseVisualStyleBackColor = True
        '
        'rbunitwise
        '
        Me.rbunitwise.Location = New System.Drawing.Point(2, 0)
        Me.rbunitwise.Name = "rbunitwise"
        Me.rbunitwise.Size = New System.Drawing.Size(72, 24)
        Me.rbunitwise.TabIndex = 0
        Me.rbunitwise.Text = "Unit"
        Me.rbunitwise.UseVisualStyleBackColor = True
        '
        'ItmSZ
        '
        Me.ItmSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItmSZ.Location = New System.Drawing.Point(420, 4)
        Me.ItmSZ.MaxLength = 2
        Me.ItmSZ.Name = "ItmSZ"
        Me.ItmSZ.Size = New System.Drawing.Size(35, 20)
        Me.ItmSZ.TabIndex = 131
        '
        'chkitemgroup
        '
        Me.chkitemgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemgroup.Location = New System.Drawing.Point(3, 27)
        Me.chkitemgroup.Name = "chkitemgroup"
        Me.chkitemgroup.Size = New System.Drawing.Size(112, 21)
        Me.chkitemgroup.TabIndex = 124
        Me.chkitemgroup.Text = "Item Group"
        Me.chkitemgroup.UseVisualStyleBackColor = True
        '
        'chkitemwise
        '
        Me.chkitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemwise.Location = New System.Drawing.Point(3, 3)
        Me.chkitemwise.Name = "chkitemwise"
        Me.chkitemwise.Size = New System.Drawing.Size(112, 21)
        Me.chkitemwise.TabIndex = 122
        Me.chkitemwise.Text = "Item Wise"
        Me.chkitemwise.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 234)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox1.TabIndex = 130
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(357, 228)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(162, 37)
        Me.Panel5.TabIndex = 129
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(81, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(5, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.lblfrom)
        Me.Panel6.Controls.Add(Me.dtpickerfrom)
        Me.Panel6.Controls.Add(Me.lblto)
        Me.Panel6.Controls.Add(Me.dtpickerto)
        Me.Panel6.Location = New System.Drawing.Point(101, 228)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(251, 37)
        Me.Panel6.TabIndex = 128
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(1, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(44, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(132, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(158, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Enabled = False
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(116, 3)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(294, 24)
        Me.gridtxtitemnm.TabIndex = 123
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtitemGroup
        '
        Me.GridtxtitemGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtitemGroup.CheckValue = False
        Me.GridtxtitemGroup.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtitemGroup.Enabled = False
        Me.GridtxtitemGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtitemGroup.Location = New System.Drawing.Point(116, 28)
        Me.GridtxtitemGroup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemGroup.Name = "GridtxtitemGroup"
        Me.GridtxtitemGroup.Size = New System.Drawing.Size(294, 24)
        Me.GridtxtitemGroup.TabIndex = 125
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
        Me.GridtxtitemCate.Location = New System.Drawing.Point(116, 53)
        Me.GridtxtitemCate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemCate.Name = "GridtxtitemCate"
        Me.GridtxtitemCate.Size = New System.Drawing.Size(294, 24)
        Me.GridtxtitemCate.TabIndex = 134
        Me.GridtxtitemCate.TabNm = "MstGen"
        Me.GridtxtitemCate.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtitemCate.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RbDailyTrj)
        Me.Panel2.Controls.Add(Me.rbstatement)
        Me.Panel2.Controls.Add(Me.rbinwarditemsummary)
        Me.Panel2.Controls.Add(Me.rbdetail)
        Me.Panel2.Location = New System.Drawing.Point(40, 88)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(479, 38)
        Me.Panel2.TabIndex = 126
        '
        'RbDailyTrj
        '
        Me.RbDailyTrj.Location = New System.Drawing.Point(109, 7)
        Me.RbDailyTrj.Name = "RbDailyTrj"
        Me.RbDailyTrj.Size = New System.Drawing.Size(108, 21)
        Me.RbDailyTrj.TabIndex = 3
        Me.RbDailyTrj.Text = "Daily Transaction"
        Me.RbDailyTrj.UseVisualStyleBackColor = True
        '
        'rbstatement
        '
        Me.rbstatement.Checked = True
        Me.rbstatement.Location = New System.Drawing.Point(1, 7)
        Me.rbstatement.Name = "rbstatement"
        Me.rbstatement.Size = New System.Drawing.Size(99, 21)
        Me.rbstatement.TabIndex = 0
        Me.rbstatement.TabStop = True
        Me.rbstatement.Text = "Statement"
        Me.rbstatement.UseVisualStyleBackColor = True
        '
        'rbinwarditemsummary
        '
        Me.rbinwarditemsummary.Location = New System.Drawing.Point(226, 7)
        Me.rbinwarditemsummary.Name = "rbinwarditemsummary"
        Me.rbinwarditemsummary.Size = New System.Drawing.Size(131, 21)
        Me.rbinwarditemsummary.TabIndex = 1
        Me.rbinwarditemsummary.Text = "Inward Item Summary"
        Me.rbinwarditemsummary.UseVisualStyleBackColor = True
        '
        'rbdetail
        '
        Me.rbdetail.Location = New System.Drawing.Point(366, 7)
        Me.rbdetail.Name = "rbdetail"
        Me.rbdetail.Size = New System.Drawing.Size(66, 21)
        Me.rbdetail.TabIndex = 2
        Me.rbdetail.Text = "Detail"
        Me.rbdetail.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkActiveInactive)
        Me.Panel3.Controls.Add(Me.ChkChipsDisc)
        Me.Panel3.Controls.Add(Me.rbamount)
        Me.Panel3.Controls.Add(Me.rbqty)
        Me.Panel3.Controls.Add(Me.rbAll)
        Me.Panel3.Controls.Add(Me.btnfiforate)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(38, 132)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(481, 89)
        Me.Panel3.TabIndex = 127
        '
        'chkActiveInactive
        '
        Me.chkActiveInactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveInactive.Location = New System.Drawing.Point(175, 63)
        Me.chkActiveInactive.Name = "chkActiveInactive"
        Me.chkActiveInactive.Size = New System.Drawing.Size(136, 21)
        Me.chkActiveInactive.TabIndex = 136
        Me.chkActiveInactive.Text = "With Inactive Items"
        Me.chkActiveInactive.UseVisualStyleBackColor = True
        '
        'ChkChipsDisc
        '
        Me.ChkChipsDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkChipsDisc.Location = New System.Drawing.Point(175, 39)
        Me.ChkChipsDisc.Name = "ChkChipsDisc"
        Me.ChkChipsDisc.Size = New System.Drawing.Size(112, 21)
        Me.ChkChipsDisc.TabIndex = 135
        Me.ChkChipsDisc.Text = "Apply Discount"
        Me.ChkChipsDisc.UseVisualStyleBackColor = True
        '
        'rbamount
        '
        Me.rbamount.Location = New System.Drawing.Point(330, 12)
        Me.rbamount.Name = "rbamount"
        Me.rbamount.Size = New System.Drawing.Size(65, 21)
        Me.rbamount.TabIndex = 5
        Me.rbamount.Text = "Amount"
        Me.rbamount.UseVisualStyleBackColor = True
        '
        'rbqty
        '
        Me.rbqty.Location = New System.Drawing.Point(253, 12)
        Me.rbqty.Name = "rbqty"
        Me.rbqty.Size = New System.Drawing.Size(65, 21)
        Me.rbqty.TabIndex = 4
        Me.rbqty.Text = "Qty"
        Me.rbqty.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.Checked = True
        Me.rbAll.Location = New System.Drawing.Point(170, 12)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(65, 21)
        Me.rbAll.TabIndex = 3
        Me.rbAll.TabStop = True
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'btnfiforate
        '
        Me.btnfiforate.Location = New System.Drawing.Point(316, 49)
        Me.btnfiforate.Name = "btnfiforate"
        Me.btnfiforate.Size = New System.Drawing.Size(75, 23)
        Me.btnfiforate.TabIndex = 1
        Me.btnfiforate.Text = "Fifo Rate"
        Me.btnfiforate.UseVisualStyleBackColor = True
        Me.btnfiforate.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbopt1)
        Me.Panel4.Controls.Add(Me.rbopt2)
        Me.Panel4.Controls.Add(Me.rbopt3)
        Me.Panel4.Controls.Add(Me.rbopt4)
        Me.Panel4.Location = New System.Drawing.Point(6, 9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(155, 65)
        Me.Panel4.TabIndex = 0
        '
        'rbopt1
        '
        Me.rbopt1.Checked = True
        Me.rbopt1.Location = New System.Drawing.Point(6, 10)
        Me.rbopt1.Name = "rbopt1"
        Me.rbopt1.Size = New System.Drawing.Size(73, 21)
        Me.rbopt1.TabIndex = 4
        Me.rbopt1.TabStop = True
        Me.rbopt1.Text = "All"
        Me.rbopt1.UseVisualStyleBackColor = True
        '
        'rbopt2
        '
        Me.rbopt2.Location = New System.Drawing.Point(6, 31)
        Me.rbopt2.Name = "rbopt2"
        Me.rbopt2.Size = New System.Drawing.Size(73, 21)
        Me.rbopt2.TabIndex = 5
        Me.rbopt2.Text = "Stock"
        Me.rbopt2.UseVisualStyleBackColor = True
        '
        'rbopt3
        '
        Me.rbopt3.Location = New System.Drawing.Point(82, 10)
        Me.rbopt3.Name = "rbopt3"
        Me.rbopt3.Size = New System.Drawing.Size(61, 21)
        Me.rbopt3.TabIndex = 6
        Me.rbopt3.Text = "Zero"
        Me.rbopt3.UseVisualStyleBackColor = True
        '
        'rbopt4
        '
        Me.rbopt4.Location = New System.Drawing.Point(82, 31)
        Me.rbopt4.Name = "rbopt4"
        Me.rbopt4.Size = New System.Drawing.Size(61, 21)
        Me.rbopt4.TabIndex = 7
        Me.rbopt4.Text = "Zero (-)"
        Me.rbopt4.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'Frm_StockWiseItemReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 306)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_StockWiseItemReport"
        Me.Text = "Frm_StockWiseItemReport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkitemwise As System.Windows.Forms.CheckBox
End Class
End Namespace
