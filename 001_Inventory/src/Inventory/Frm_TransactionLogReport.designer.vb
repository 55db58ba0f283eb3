Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TransactionLogReport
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
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.lblModuleName = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblHost = New System.Windows.Forms.Label
        Me.cmbModuleName = New System.Windows.Forms.ComboBox
        Me.cmbAction = New System.Windows.Forms.ComboBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbtItemRate = New System.Windows.Forms.RadioButton
        Me.rbtMasterLog = New System.Windows.Forms.RadioButton
        Me.rbtTransactionLog = New System.Windows.Forms.RadioButton
        Me.gridtxtUser = New Inventory.gridtxt1
        Me.gridtxtHost = New Inventory.gridtxt1
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 4)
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
        Me.lbltitle.Location = New System.Drawing.Point(-4, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(657, 28)
        Me.lbltitle.TabIndex = 566
        Me.lbltitle.Text = "TRANSACTION LOG REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(9, 337)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(114, 21)
        Me.ComboBox1.TabIndex = 570
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(129, 330)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 568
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
        Me.Panel5.Location = New System.Drawing.Point(412, 330)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 569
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
        'lblModuleName
        '
        Me.lblModuleName.Location = New System.Drawing.Point(12, 143)
        Me.lblModuleName.Name = "lblModuleName"
        Me.lblModuleName.Size = New System.Drawing.Size(111, 22)
        Me.lblModuleName.TabIndex = 574
        Me.lblModuleName.Text = "Module Name"
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(12, 171)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(111, 22)
        Me.lblUser.TabIndex = 575
        Me.lblUser.Text = "User Name"
        '
        'lblHost
        '
        Me.lblHost.Location = New System.Drawing.Point(12, 200)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Size = New System.Drawing.Size(111, 22)
        Me.lblHost.TabIndex = 576
        Me.lblHost.Text = "Host Name"
        '
        'cmbModuleName
        '
        Me.cmbModuleName.FormattingEnabled = True
        Me.cmbModuleName.Location = New System.Drawing.Point(155, 144)
        Me.cmbModuleName.Name = "cmbModuleName"
        Me.cmbModuleName.Size = New System.Drawing.Size(176, 21)
        Me.cmbModuleName.TabIndex = 577
        '
        'cmbAction
        '
        Me.cmbAction.FormattingEnabled = True
        Me.cmbAction.Location = New System.Drawing.Point(155, 230)
        Me.cmbAction.Name = "cmbAction"
        Me.cmbAction.Size = New System.Drawing.Size(176, 21)
        Me.cmbAction.TabIndex = 579
        '
        'lblAction
        '
        Me.lblAction.Location = New System.Drawing.Point(12, 229)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(111, 22)
        Me.lblAction.TabIndex = 578
        Me.lblAction.Text = "Action"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbtItemRate)
        Me.Panel1.Controls.Add(Me.rbtMasterLog)
        Me.Panel1.Controls.Add(Me.rbtTransactionLog)
        Me.Panel1.Location = New System.Drawing.Point(155, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(176, 95)
        Me.Panel1.TabIndex = 580
        '
        'rbtItemRate
        '
        Me.rbtItemRate.Location = New System.Drawing.Point(24, 54)
        Me.rbtItemRate.Name = "rbtItemRate"
        Me.rbtItemRate.Size = New System.Drawing.Size(97, 17)
        Me.rbtItemRate.TabIndex = 2
        Me.rbtItemRate.TabStop = True
        Me.rbtItemRate.Text = "Item Rate"
        Me.rbtItemRate.UseVisualStyleBackColor = True
        '
        'rbtMasterLog
        '
        Me.rbtMasterLog.Location = New System.Drawing.Point(24, 31)
        Me.rbtMasterLog.Name = "rbtMasterLog"
        Me.rbtMasterLog.Size = New System.Drawing.Size(97, 17)
        Me.rbtMasterLog.TabIndex = 1
        Me.rbtMasterLog.TabStop = True
        Me.rbtMasterLog.Text = "Master "
        Me.rbtMasterLog.UseVisualStyleBackColor = True
        '
        'rbtTransactionLog
        '
        Me.rbtTransactionLog.Location = New System.Drawing.Point(24, 8)
        Me.rbtTransactionLog.Name = "rbtTransactionLog"
        Me.rbtTransactionLog.Size = New System.Drawing.Size(126, 17)
        Me.rbtTransactionLog.TabIndex = 0
        Me.rbtTransactionLog.TabStop = True
        Me.rbtTransactionLog.Text = "Transaction"
        Me.rbtTransactionLog.UseVisualStyleBackColor = True
        '
        'gridtxtUser
        '
        Me.gridtxtUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtUser.CheckValue = False
        Me.gridtxtUser.DbQuery = Nothing
        Me.gridtxtUser.Location = New System.Drawing.Point(155, 171)
        Me.gridtxtUser.Name = "gridtxtUser"
        Me.gridtxtUser.Size = New System.Drawing.Size(176, 22)
        Me.gridtxtUser.TabIndex = 572
        Me.gridtxtUser.TabNm = Nothing
        Me.gridtxtUser.TxtBkCo = System.Drawing.Color.Empty
        Me.gridtxtUser.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'gridtxtHost
        '
        Me.gridtxtHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtHost.CheckValue = False
        Me.gridtxtHost.DbQuery = Nothing
        Me.gridtxtHost.Location = New System.Drawing.Point(155, 200)
        Me.gridtxtHost.Name = "gridtxtHost"
        Me.gridtxtHost.Size = New System.Drawing.Size(176, 22)
        Me.gridtxtHost.TabIndex = 573
        Me.gridtxtHost.TabNm = Nothing
        Me.gridtxtHost.TxtBkCo = System.Drawing.Color.Empty
        Me.gridtxtHost.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Frm_TransactionLogReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 378)
        Me.Controls.Add(Me.cmbModuleName)
        Me.Controls.Add(Me.gridtxtUser)
        Me.Controls.Add(Me.gridtxtHost)
        Me.Controls.Add(Me.cmbAction)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblAction)
        Me.Controls.Add(Me.lblHost)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblModuleName)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_TransactionLogReport"
        Me.Text = "TransactionLogReport"
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtUser As Inventory.gridtxt1
    Friend WithEvents gridtxtHost As Inventory.gridtxt1
    Friend WithEvents lblModuleName As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblHost As System.Windows.Forms.Label
    Friend WithEvents cmbModuleName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbtMasterLog As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTransactionLog As System.Windows.Forms.RadioButton
    Friend WithEvents rbtItemRate As System.Windows.Forms.RadioButton
End Class
End Namespace
