Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_EquipmentRawMaterialRequirementReport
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
        Me.lbleqpcd = New System.Windows.Forms.Label
        Me.lbleqpnm = New System.Windows.Forms.Label
        Me.gridtxtmacnm = New Inventory.gridtxt1
        Me.rbEqpcode = New System.Windows.Forms.RadioButton
        Me.rbAllEqp = New System.Windows.Forms.RadioButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(8, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 571
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(663, 28)
        Me.lbltitle.TabIndex = 570
        Me.lbltitle.Text = "EQUIPMENT RAW MATERIAL REQUIRMENT REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbleqpcd)
        Me.Panel1.Controls.Add(Me.lbleqpnm)
        Me.Panel1.Controls.Add(Me.gridtxtmacnm)
        Me.Panel1.Controls.Add(Me.rbEqpcode)
        Me.Panel1.Controls.Add(Me.rbAllEqp)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(593, 237)
        Me.Panel1.TabIndex = 579
        '
        'lbleqpcd
        '
        Me.lbleqpcd.Location = New System.Drawing.Point(337, 30)
        Me.lbleqpcd.Name = "lbleqpcd"
        Me.lbleqpcd.Size = New System.Drawing.Size(135, 21)
        Me.lbleqpcd.TabIndex = 594
        '
        'lbleqpnm
        '
        Me.lbleqpnm.Location = New System.Drawing.Point(334, 3)
        Me.lbleqpnm.Name = "lbleqpnm"
        Me.lbleqpnm.Size = New System.Drawing.Size(300, 21)
        Me.lbleqpnm.TabIndex = 593
        '
        'gridtxtmacnm
        '
        Me.gridtxtmacnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtmacnm.CheckValue = False
        Me.gridtxtmacnm.DbQuery = Nothing
        Me.gridtxtmacnm.Location = New System.Drawing.Point(110, 5)
        Me.gridtxtmacnm.Name = "gridtxtmacnm"
        Me.gridtxtmacnm.Size = New System.Drawing.Size(218, 20)
        Me.gridtxtmacnm.TabIndex = 591
        Me.gridtxtmacnm.TabNm = Nothing
        Me.gridtxtmacnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmacnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'rbEqpcode
        '
        Me.rbEqpcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbEqpcode.Location = New System.Drawing.Point(4, 5)
        Me.rbEqpcode.Name = "rbEqpcode"
        Me.rbEqpcode.Size = New System.Drawing.Size(104, 21)
        Me.rbEqpcode.TabIndex = 592
        Me.rbEqpcode.TabStop = True
        Me.rbEqpcode.Text = "EQP Name: "
        Me.rbEqpcode.UseVisualStyleBackColor = True
        '
        'rbAllEqp
        '
        Me.rbAllEqp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAllEqp.Location = New System.Drawing.Point(11, 140)
        Me.rbAllEqp.Name = "rbAllEqp"
        Me.rbAllEqp.Size = New System.Drawing.Size(104, 21)
        Me.rbAllEqp.TabIndex = 590
        Me.rbAllEqp.TabStop = True
        Me.rbAllEqp.Text = "ALL EQP"
        Me.rbAllEqp.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(11, 203)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(86, 21)
        Me.ComboBox1.TabIndex = 586
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(383, 195)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 585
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
        Me.Panel4.Location = New System.Drawing.Point(103, 195)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 584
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
        'Frm_EquipmentRawMaterialRequirementReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 273)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_EquipmentRawMaterialRequirementReport"
        Me.Text = "Frm_EquipmentRawMaterialRequirmentReport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbAllEqp As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents gridtxtmacnm As Inventory.gridtxt1
    Friend WithEvents rbEqpcode As System.Windows.Forms.RadioButton
    Friend WithEvents lbleqpnm As System.Windows.Forms.Label
    Friend WithEvents lbleqpcd As System.Windows.Forms.Label
End Class
End Namespace
