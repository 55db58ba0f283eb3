Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewWorkOrderRpt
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
        Me.ChkPartyNm = New System.Windows.Forms.CheckBox
        Me.ChkDepartment = New System.Windows.Forms.CheckBox
        Me.ChkAmount = New System.Windows.Forms.CheckBox
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GridtxtParty = New Inventory.gridtxt1
        Me.GridtxtDep = New Inventory.gridtxt1
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbpending = New System.Windows.Forms.RadioButton
        Me.rball = New System.Windows.Forms.RadioButton
        Me.rbclear = New System.Windows.Forms.RadioButton
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Location = New System.Drawing.Point(1, 4)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(367, 23)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Work Order Report"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkPartyNm
        '
        Me.ChkPartyNm.Location = New System.Drawing.Point(11, 2)
        Me.ChkPartyNm.Name = "ChkPartyNm"
        Me.ChkPartyNm.Size = New System.Drawing.Size(96, 24)
        Me.ChkPartyNm.TabIndex = 1
        Me.ChkPartyNm.Text = "Party Name"
        Me.ChkPartyNm.UseVisualStyleBackColor = True
        '
        'ChkDepartment
        '
        Me.ChkDepartment.Location = New System.Drawing.Point(11, 38)
        Me.ChkDepartment.Name = "ChkDepartment"
        Me.ChkDepartment.Size = New System.Drawing.Size(96, 23)
        Me.ChkDepartment.TabIndex = 3
        Me.ChkDepartment.Text = "Department"
        Me.ChkDepartment.UseVisualStyleBackColor = True
        '
        'ChkAmount
        '
        Me.ChkAmount.Location = New System.Drawing.Point(11, 73)
        Me.ChkAmount.Name = "ChkAmount"
        Me.ChkAmount.Size = New System.Drawing.Size(96, 24)
        Me.ChkAmount.TabIndex = 5
        Me.ChkAmount.Text = "Amount"
        Me.ChkAmount.UseVisualStyleBackColor = True
        '
        'TxtAmount
        '
        Me.TxtAmount.Location = New System.Drawing.Point(115, 75)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(100, 20)
        Me.TxtAmount.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(11, 159)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 39)
        Me.Panel4.TabIndex = 115
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(173, 8)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(44, 8)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(133, 9)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(39, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(4, 9)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(134, 215)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 116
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
        Me.ComboBox1.Location = New System.Drawing.Point(11, 221)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(116, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.ChkAmount)
        Me.Panel1.Controls.Add(Me.ChkDepartment)
        Me.Panel1.Controls.Add(Me.ChkPartyNm)
        Me.Panel1.Controls.Add(Me.GridtxtParty)
        Me.Panel1.Controls.Add(Me.GridtxtDep)
        Me.Panel1.Controls.Add(Me.TxtAmount)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Location = New System.Drawing.Point(4, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(364, 274)
        Me.Panel1.TabIndex = 118
        '
        'GridtxtParty
        '
        Me.GridtxtParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtParty.CheckValue = True
        Me.GridtxtParty.DbQuery = Nothing
        Me.GridtxtParty.Location = New System.Drawing.Point(115, 2)
        Me.GridtxtParty.Name = "GridtxtParty"
        Me.GridtxtParty.Size = New System.Drawing.Size(198, 24)
        Me.GridtxtParty.TabIndex = 2
        Me.GridtxtParty.TabNm = Nothing
        Me.GridtxtParty.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtParty.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'GridtxtDep
        '
        Me.GridtxtDep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtDep.CheckValue = True
        Me.GridtxtDep.DbQuery = Nothing
        Me.GridtxtDep.Location = New System.Drawing.Point(115, 38)
        Me.GridtxtDep.Name = "GridtxtDep"
        Me.GridtxtDep.Size = New System.Drawing.Size(198, 23)
        Me.GridtxtDep.TabIndex = 4
        Me.GridtxtDep.TabNm = Nothing
        Me.GridtxtDep.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtDep.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rbpending)
        Me.Panel2.Controls.Add(Me.rball)
        Me.Panel2.Controls.Add(Me.rbclear)
        Me.Panel2.Location = New System.Drawing.Point(11, 109)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(210, 38)
        Me.Panel2.TabIndex = 0
        '
        'rbpending
        '
        Me.rbpending.Location = New System.Drawing.Point(78, 10)
        Me.rbpending.Name = "rbpending"
        Me.rbpending.Size = New System.Drawing.Size(68, 18)
        Me.rbpending.TabIndex = 1
        Me.rbpending.TabStop = True
        Me.rbpending.Text = "Pending"
        Me.rbpending.UseVisualStyleBackColor = True
        '
        'rball
        '
        Me.rball.Location = New System.Drawing.Point(154, 10)
        Me.rball.Name = "rball"
        Me.rball.Size = New System.Drawing.Size(46, 18)
        Me.rball.TabIndex = 0
        Me.rball.TabStop = True
        Me.rball.Text = "All"
        Me.rball.UseVisualStyleBackColor = True
        '
        'rbclear
        '
        Me.rbclear.Location = New System.Drawing.Point(3, 10)
        Me.rbclear.Name = "rbclear"
        Me.rbclear.Size = New System.Drawing.Size(66, 18)
        Me.rbclear.TabIndex = 2
        Me.rbclear.TabStop = True
        Me.rbclear.Text = "Cleared"
        Me.rbclear.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(0, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 566
        Me.LblRight.Text = "Rights"
        '
        'NewWorkOrderRpt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 311)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "NewWorkOrderRpt"
        Me.Text = "NewWorkOrderRpt"
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents ChkPartyNm As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtParty As Inventory.gridtxt1
    Friend WithEvents ChkDepartment As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtDep As Inventory.gridtxt1
    Friend WithEvents ChkAmount As System.Windows.Forms.CheckBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbclear As System.Windows.Forms.RadioButton
    Friend WithEvents rbpending As System.Windows.Forms.RadioButton
    Friend WithEvents rball As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
