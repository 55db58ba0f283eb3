Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_PhysicalDispatchReport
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
        Me.LblRight = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkEQPName = New System.Windows.Forms.CheckBox
        Me.rbtDispatch = New System.Windows.Forms.RadioButton
        Me.GridtxtEQPNM = New Inventory.gridtxt1
        Me.rbtAll = New System.Windows.Forms.RadioButton
        Me.rbtPending = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.gridtxtSelective = New Inventory.gridtxt1
        Me.rbtItem = New System.Windows.Forms.RadioButton
        Me.rbtDate = New System.Windows.Forms.RadioButton
        Me.rbtEqp = New System.Windows.Forms.RadioButton
        Me.rbtParty = New System.Windows.Forms.RadioButton
        Me.chkDispatchRegiser = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.lblEqpNm = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Chkpendingphysicaldispatch = New System.Windows.Forms.CheckBox
        Me.rbpendingphysicaldispatch = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(7, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 567
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(638, 28)
        Me.lbltitle.TabIndex = 566
        Me.lbltitle.Text = "PHYSICAL DISPATCH REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.lblEqpNm)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Chkpendingphysicaldispatch)
        Me.Panel1.Controls.Add(Me.rbpendingphysicaldispatch)
        Me.Panel1.Location = New System.Drawing.Point(1, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(629, 305)
        Me.Panel1.TabIndex = 568
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkEQPName)
        Me.Panel3.Controls.Add(Me.rbtDispatch)
        Me.Panel3.Controls.Add(Me.GridtxtEQPNM)
        Me.Panel3.Controls.Add(Me.rbtAll)
        Me.Panel3.Controls.Add(Me.rbtPending)
        Me.Panel3.Location = New System.Drawing.Point(3, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(221, 227)
        Me.Panel3.TabIndex = 1
        '
        'chkEQPName
        '
        Me.chkEQPName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEQPName.Location = New System.Drawing.Point(16, 6)
        Me.chkEQPName.Name = "chkEQPName"
        Me.chkEQPName.Size = New System.Drawing.Size(110, 21)
        Me.chkEQPName.TabIndex = 0
        Me.chkEQPName.Text = "EQP Name "
        Me.chkEQPName.UseVisualStyleBackColor = True
        '
        'rbtDispatch
        '
        Me.rbtDispatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtDispatch.Location = New System.Drawing.Point(12, 158)
        Me.rbtDispatch.Name = "rbtDispatch"
        Me.rbtDispatch.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtDispatch.Size = New System.Drawing.Size(122, 28)
        Me.rbtDispatch.TabIndex = 4
        Me.rbtDispatch.TabStop = True
        Me.rbtDispatch.Text = "Dispatch"
        Me.rbtDispatch.UseVisualStyleBackColor = True
        '
        'GridtxtEQPNM
        '
        Me.GridtxtEQPNM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtEQPNM.CheckValue = False
        Me.GridtxtEQPNM.DbQuery = Nothing
        Me.GridtxtEQPNM.Location = New System.Drawing.Point(132, 6)
        Me.GridtxtEQPNM.Name = "GridtxtEQPNM"
        Me.GridtxtEQPNM.Size = New System.Drawing.Size(80, 21)
        Me.GridtxtEQPNM.TabIndex = 1
        Me.GridtxtEQPNM.TabNm = Nothing
        Me.GridtxtEQPNM.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEQPNM.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'rbtAll
        '
        Me.rbtAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAll.Location = New System.Drawing.Point(12, 55)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtAll.Size = New System.Drawing.Size(70, 28)
        Me.rbtAll.TabIndex = 2
        Me.rbtAll.TabStop = True
        Me.rbtAll.Text = "All"
        Me.rbtAll.UseVisualStyleBackColor = True
        '
        'rbtPending
        '
        Me.rbtPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtPending.Location = New System.Drawing.Point(12, 104)
        Me.rbtPending.Name = "rbtPending"
        Me.rbtPending.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtPending.Size = New System.Drawing.Size(103, 28)
        Me.rbtPending.TabIndex = 3
        Me.rbtPending.TabStop = True
        Me.rbtPending.Text = "Pending"
        Me.rbtPending.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.gridtxtSelective)
        Me.Panel2.Controls.Add(Me.rbtItem)
        Me.Panel2.Controls.Add(Me.rbtDate)
        Me.Panel2.Controls.Add(Me.rbtEqp)
        Me.Panel2.Controls.Add(Me.rbtParty)
        Me.Panel2.Controls.Add(Me.chkDispatchRegiser)
        Me.Panel2.Location = New System.Drawing.Point(227, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(396, 227)
        Me.Panel2.TabIndex = 2
        '
        'gridtxtSelective
        '
        Me.gridtxtSelective.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtSelective.CheckValue = False
        Me.gridtxtSelective.DbQuery = Nothing
        Me.gridtxtSelective.Location = New System.Drawing.Point(18, 70)
        Me.gridtxtSelective.Name = "gridtxtSelective"
        Me.gridtxtSelective.Size = New System.Drawing.Size(362, 21)
        Me.gridtxtSelective.TabIndex = 5
        Me.gridtxtSelective.TabNm = Nothing
        Me.gridtxtSelective.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtSelective.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'rbtItem
        '
        Me.rbtItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtItem.Location = New System.Drawing.Point(298, 36)
        Me.rbtItem.Name = "rbtItem"
        Me.rbtItem.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtItem.Size = New System.Drawing.Size(93, 28)
        Me.rbtItem.TabIndex = 4
        Me.rbtItem.TabStop = True
        Me.rbtItem.Text = "Item Name"
        Me.rbtItem.UseVisualStyleBackColor = True
        '
        'rbtDate
        '
        Me.rbtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtDate.Location = New System.Drawing.Point(13, 36)
        Me.rbtDate.Name = "rbtDate"
        Me.rbtDate.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtDate.Size = New System.Drawing.Size(70, 28)
        Me.rbtDate.TabIndex = 1
        Me.rbtDate.TabStop = True
        Me.rbtDate.Text = "Date"
        Me.rbtDate.UseVisualStyleBackColor = True
        '
        'rbtEqp
        '
        Me.rbtEqp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtEqp.Location = New System.Drawing.Point(83, 36)
        Me.rbtEqp.Name = "rbtEqp"
        Me.rbtEqp.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtEqp.Size = New System.Drawing.Size(95, 28)
        Me.rbtEqp.TabIndex = 2
        Me.rbtEqp.TabStop = True
        Me.rbtEqp.Text = "Eqp Name"
        Me.rbtEqp.UseVisualStyleBackColor = True
        '
        'rbtParty
        '
        Me.rbtParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtParty.Location = New System.Drawing.Point(184, 36)
        Me.rbtParty.Name = "rbtParty"
        Me.rbtParty.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbtParty.Size = New System.Drawing.Size(108, 28)
        Me.rbtParty.TabIndex = 3
        Me.rbtParty.TabStop = True
        Me.rbtParty.Text = "Party Name"
        Me.rbtParty.UseVisualStyleBackColor = True
        '
        'chkDispatchRegiser
        '
        Me.chkDispatchRegiser.Location = New System.Drawing.Point(16, 6)
        Me.chkDispatchRegiser.Name = "chkDispatchRegiser"
        Me.chkDispatchRegiser.Size = New System.Drawing.Size(183, 24)
        Me.chkDispatchRegiser.TabIndex = 0
        Me.chkDispatchRegiser.Text = "Physical Dispatch Register"
        Me.chkDispatchRegiser.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 267)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 124
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(137, 261)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 122
        Me.Panel4.Visible = False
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
        'lblEqpNm
        '
        Me.lblEqpNm.AutoSize = True
        Me.lblEqpNm.Location = New System.Drawing.Point(3, 8)
        Me.lblEqpNm.Name = "lblEqpNm"
        Me.lblEqpNm.Size = New System.Drawing.Size(56, 13)
        Me.lblEqpNm.TabIndex = 0
        Me.lblEqpNm.Text = "Eqp Detail"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(421, 261)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(202, 37)
        Me.Panel5.TabIndex = 3
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(104, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 1
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(19, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Chkpendingphysicaldispatch
        '
        Me.Chkpendingphysicaldispatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkpendingphysicaldispatch.Location = New System.Drawing.Point(565, 225)
        Me.Chkpendingphysicaldispatch.Name = "Chkpendingphysicaldispatch"
        Me.Chkpendingphysicaldispatch.Size = New System.Drawing.Size(235, 21)
        Me.Chkpendingphysicaldispatch.TabIndex = 570
        Me.Chkpendingphysicaldispatch.Text = "Pending Physical Dispatch"
        Me.Chkpendingphysicaldispatch.UseVisualStyleBackColor = True
        Me.Chkpendingphysicaldispatch.Visible = False
        '
        'rbpendingphysicaldispatch
        '
        Me.rbpendingphysicaldispatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbpendingphysicaldispatch.Location = New System.Drawing.Point(565, 201)
        Me.rbpendingphysicaldispatch.Name = "rbpendingphysicaldispatch"
        Me.rbpendingphysicaldispatch.Size = New System.Drawing.Size(235, 21)
        Me.rbpendingphysicaldispatch.TabIndex = 125
        Me.rbpendingphysicaldispatch.TabStop = True
        Me.rbpendingphysicaldispatch.Text = "Pending Physical Dispatch"
        Me.rbpendingphysicaldispatch.UseVisualStyleBackColor = True
        Me.rbpendingphysicaldispatch.Visible = False
        '
        'Frm_PhysicalDispatchReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 339)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_PhysicalDispatchReport"
        Me.Text = "Frm_PhysicalDispatchReport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkEQPName As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtEQPNM As Inventory.gridtxt1
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents rbpendingphysicaldispatch As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDispatch As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPending As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAll As System.Windows.Forms.RadioButton
    Friend WithEvents Chkpendingphysicaldispatch As System.Windows.Forms.CheckBox
    Friend WithEvents lblEqpNm As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbtItem As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEqp As System.Windows.Forms.RadioButton
    Friend WithEvents rbtParty As System.Windows.Forms.RadioButton
    Friend WithEvents chkDispatchRegiser As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents gridtxtSelective As Inventory.gridtxt1
End Class
End Namespace
