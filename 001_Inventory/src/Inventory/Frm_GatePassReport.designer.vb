Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GatePassReport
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
        Me.LblParty = New System.Windows.Forms.Label
        Me.GridtxtPartyName = New Inventory.gridtxt1
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbtAll = New System.Windows.Forms.RadioButton
        Me.rbtPending = New System.Windows.Forms.RadioButton
        Me.rbtClear = New System.Windows.Forms.RadioButton
        Me.rbtReturnWithReceive = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RbPending = New System.Windows.Forms.RadioButton
        Me.RbClearance = New System.Windows.Forms.RadioButton
        Me.ChkInspctinon = New System.Windows.Forms.CheckBox
        Me.ChkIssue = New System.Windows.Forms.CheckBox
        Me.ChkDirect = New System.Windows.Forms.CheckBox
        Me.RbGatePassNonRetRpt = New System.Windows.Forms.RadioButton
        Me.RbGatePassRetRpt = New System.Windows.Forms.RadioButton
        Me.RbGatePassRpt = New System.Windows.Forms.RadioButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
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
        Me.LblRight.Location = New System.Drawing.Point(9, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 0
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(3, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(529, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "GATE PASS REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.LblParty)
        Me.Panel1.Controls.Add(Me.GridtxtPartyName)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.rbtReturnWithReceive)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ChkInspctinon)
        Me.Panel1.Controls.Add(Me.ChkIssue)
        Me.Panel1.Controls.Add(Me.ChkDirect)
        Me.Panel1.Controls.Add(Me.RbGatePassNonRetRpt)
        Me.Panel1.Controls.Add(Me.RbGatePassRetRpt)
        Me.Panel1.Controls.Add(Me.RbGatePassRpt)
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(529, 208)
        Me.Panel1.TabIndex = 0
        '
        'LblParty
        '
        Me.LblParty.AutoSize = True
        Me.LblParty.Location = New System.Drawing.Point(210, 19)
        Me.LblParty.Name = "LblParty"
        Me.LblParty.Size = New System.Drawing.Size(68, 13)
        Me.LblParty.TabIndex = 569
        Me.LblParty.Text = "Party Name :"
        '
        'GridtxtPartyName
        '
        Me.GridtxtPartyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPartyName.CheckValue = False
        Me.GridtxtPartyName.DbQuery = Nothing
        Me.GridtxtPartyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtPartyName.Location = New System.Drawing.Point(291, 13)
        Me.GridtxtPartyName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtPartyName.Name = "GridtxtPartyName"
        Me.GridtxtPartyName.Size = New System.Drawing.Size(229, 24)
        Me.GridtxtPartyName.TabIndex = 568
        Me.GridtxtPartyName.TabNm = Nothing
        Me.GridtxtPartyName.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPartyName.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbtAll)
        Me.Panel3.Controls.Add(Me.rbtPending)
        Me.Panel3.Controls.Add(Me.rbtClear)
        Me.Panel3.Location = New System.Drawing.Point(281, 88)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(239, 37)
        Me.Panel3.TabIndex = 7
        '
        'rbtAll
        '
        Me.rbtAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAll.Location = New System.Drawing.Point(3, 1)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.Size = New System.Drawing.Size(49, 32)
        Me.rbtAll.TabIndex = 10
        Me.rbtAll.Text = "All"
        Me.rbtAll.UseVisualStyleBackColor = True
        '
        'rbtPending
        '
        Me.rbtPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtPending.Location = New System.Drawing.Point(60, 1)
        Me.rbtPending.Name = "rbtPending"
        Me.rbtPending.Size = New System.Drawing.Size(99, 32)
        Me.rbtPending.TabIndex = 8
        Me.rbtPending.Text = "Pending"
        Me.rbtPending.UseVisualStyleBackColor = True
        '
        'rbtClear
        '
        Me.rbtClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtClear.Location = New System.Drawing.Point(165, 1)
        Me.rbtClear.Name = "rbtClear"
        Me.rbtClear.Size = New System.Drawing.Size(72, 32)
        Me.rbtClear.TabIndex = 9
        Me.rbtClear.Text = "Clear"
        Me.rbtClear.UseVisualStyleBackColor = True
        '
        'rbtReturnWithReceive
        '
        Me.rbtReturnWithReceive.Checked = True
        Me.rbtReturnWithReceive.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtReturnWithReceive.Location = New System.Drawing.Point(10, 91)
        Me.rbtReturnWithReceive.Name = "rbtReturnWithReceive"
        Me.rbtReturnWithReceive.Size = New System.Drawing.Size(251, 32)
        Me.rbtReturnWithReceive.TabIndex = 8
        Me.rbtReturnWithReceive.TabStop = True
        Me.rbtReturnWithReceive.Text = "Gate Pass With Receive Detail"
        Me.rbtReturnWithReceive.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RbPending)
        Me.Panel2.Controls.Add(Me.RbClearance)
        Me.Panel2.Location = New System.Drawing.Point(281, 49)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(239, 37)
        Me.Panel2.TabIndex = 1
        '
        'RbPending
        '
        Me.RbPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbPending.Location = New System.Drawing.Point(3, 2)
        Me.RbPending.Name = "RbPending"
        Me.RbPending.Size = New System.Drawing.Size(99, 32)
        Me.RbPending.TabIndex = 8
        Me.RbPending.Text = "Pending"
        Me.RbPending.UseVisualStyleBackColor = True
        '
        'RbClearance
        '
        Me.RbClearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbClearance.Location = New System.Drawing.Point(108, 2)
        Me.RbClearance.Name = "RbClearance"
        Me.RbClearance.Size = New System.Drawing.Size(115, 32)
        Me.RbClearance.TabIndex = 9
        Me.RbClearance.Text = "Clearance"
        Me.RbClearance.UseVisualStyleBackColor = True
        '
        'ChkInspctinon
        '
        Me.ChkInspctinon.Checked = True
        Me.ChkInspctinon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkInspctinon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkInspctinon.Location = New System.Drawing.Point(226, 173)
        Me.ChkInspctinon.Name = "ChkInspctinon"
        Me.ChkInspctinon.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ChkInspctinon.Size = New System.Drawing.Size(113, 20)
        Me.ChkInspctinon.TabIndex = 6
        Me.ChkInspctinon.Text = "Inspection"
        Me.ChkInspctinon.UseVisualStyleBackColor = True
        '
        'ChkIssue
        '
        Me.ChkIssue.Checked = True
        Me.ChkIssue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIssue.Location = New System.Drawing.Point(115, 173)
        Me.ChkIssue.Name = "ChkIssue"
        Me.ChkIssue.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ChkIssue.Size = New System.Drawing.Size(99, 20)
        Me.ChkIssue.TabIndex = 5
        Me.ChkIssue.Text = "Issue"
        Me.ChkIssue.UseVisualStyleBackColor = True
        '
        'ChkDirect
        '
        Me.ChkDirect.Checked = True
        Me.ChkDirect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDirect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDirect.Location = New System.Drawing.Point(10, 173)
        Me.ChkDirect.Name = "ChkDirect"
        Me.ChkDirect.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ChkDirect.Size = New System.Drawing.Size(95, 20)
        Me.ChkDirect.TabIndex = 4
        Me.ChkDirect.Text = "Direct"
        Me.ChkDirect.UseVisualStyleBackColor = True
        '
        'RbGatePassNonRetRpt
        '
        Me.RbGatePassNonRetRpt.Checked = True
        Me.RbGatePassNonRetRpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGatePassNonRetRpt.Location = New System.Drawing.Point(10, 130)
        Me.RbGatePassNonRetRpt.Name = "RbGatePassNonRetRpt"
        Me.RbGatePassNonRetRpt.Size = New System.Drawing.Size(355, 32)
        Me.RbGatePassNonRetRpt.TabIndex = 3
        Me.RbGatePassNonRetRpt.TabStop = True
        Me.RbGatePassNonRetRpt.Text = "Gate Pass Non Returnable Report"
        Me.RbGatePassNonRetRpt.UseVisualStyleBackColor = True
        '
        'RbGatePassRetRpt
        '
        Me.RbGatePassRetRpt.Checked = True
        Me.RbGatePassRetRpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGatePassRetRpt.Location = New System.Drawing.Point(10, 52)
        Me.RbGatePassRetRpt.Name = "RbGatePassRetRpt"
        Me.RbGatePassRetRpt.Size = New System.Drawing.Size(270, 32)
        Me.RbGatePassRetRpt.TabIndex = 2
        Me.RbGatePassRetRpt.TabStop = True
        Me.RbGatePassRetRpt.Text = "Gate Pass Returnable Report"
        Me.RbGatePassRetRpt.UseVisualStyleBackColor = True
        '
        'RbGatePassRpt
        '
        Me.RbGatePassRpt.Checked = True
        Me.RbGatePassRpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGatePassRpt.Location = New System.Drawing.Point(10, 13)
        Me.RbGatePassRpt.Name = "RbGatePassRpt"
        Me.RbGatePassRpt.Size = New System.Drawing.Size(181, 32)
        Me.RbGatePassRpt.TabIndex = 1
        Me.RbGatePassRpt.TabStop = True
        Me.RbGatePassRpt.Text = "Gate Pass Report"
        Me.RbGatePassRpt.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 253)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(74, 21)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(79, 245)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(281, 37)
        Me.Panel4.TabIndex = 2
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(173, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 1
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(53, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(91, 22)
        Me.dtpickerfrom.TabIndex = 0
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(138, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 0
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(3, 6)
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
        Me.Panel5.Location = New System.Drawing.Point(363, 245)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(169, 37)
        Me.Panel5.TabIndex = 3
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(87, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 1
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(7, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Frm_GatePassReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 285)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_GatePassReport"
        Me.Text = "Frm_GetPassReport"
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
    Friend WithEvents RbGatePassRpt As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents RbGatePassNonRetRpt As System.Windows.Forms.RadioButton
    Friend WithEvents RbGatePassRetRpt As System.Windows.Forms.RadioButton
    Friend WithEvents ChkDirect As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInspctinon As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIssue As System.Windows.Forms.CheckBox
    Friend WithEvents RbPending As System.Windows.Forms.RadioButton
    Friend WithEvents RbClearance As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbtPending As System.Windows.Forms.RadioButton
    Friend WithEvents rbtClear As System.Windows.Forms.RadioButton
    Friend WithEvents rbtReturnWithReceive As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAll As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtPartyName As Inventory.gridtxt1
    Friend WithEvents LblParty As System.Windows.Forms.Label
End Class
End Namespace
