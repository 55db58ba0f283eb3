Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_StockItemClass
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
        Me.rbgrn = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbstock = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnprint = New System.Windows.Forms.Button
        Me.btnexit = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbissue = New System.Windows.Forms.RadioButton
        Me.RbFSN = New System.Windows.Forms.RadioButton
        Me.Txtval = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LBMessage = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbgrn
        '
        Me.rbgrn.Location = New System.Drawing.Point(23, 15)
        Me.rbgrn.Name = "rbgrn"
        Me.rbgrn.Size = New System.Drawing.Size(158, 29)
        Me.rbgrn.TabIndex = 0
        Me.rbgrn.TabStop = True
        Me.rbgrn.Text = " GRN"
        Me.rbgrn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(189, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'rbstock
        '
        Me.rbstock.Location = New System.Drawing.Point(23, 47)
        Me.rbstock.Name = "rbstock"
        Me.rbstock.Size = New System.Drawing.Size(122, 31)
        Me.rbstock.TabIndex = 2
        Me.rbstock.TabStop = True
        Me.rbstock.Text = " STOCK"
        Me.rbstock.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Location = New System.Drawing.Point(3, 203)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(366, 43)
        Me.Panel4.TabIndex = 585
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(75, 10)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(172, 12)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(40, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        Me.lblto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(32, 11)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(40, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        Me.lblfrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(236, 10)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(90, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(7, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox1.TabIndex = 586
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnprint)
        Me.Panel1.Controls.Add(Me.btnexit)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Location = New System.Drawing.Point(4, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(366, 37)
        Me.Panel1.TabIndex = 587
        '
        'btnprint
        '
        Me.btnprint.Location = New System.Drawing.Point(121, 6)
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(75, 25)
        Me.btnprint.TabIndex = 22
        Me.btnprint.Text = "S H O W"
        Me.btnprint.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(206, 5)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(75, 25)
        Me.btnexit.TabIndex = 47
        Me.btnexit.Text = "E X I T"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(389, 28)
        Me.lbltitle.TabIndex = 588
        Me.lbltitle.Text = "ABC/FSN - Analysis"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(-1, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 589
        Me.LblRight.Text = "Rights"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Location = New System.Drawing.Point(1, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(387, 299)
        Me.Panel2.TabIndex = 590
        '
        'rbissue
        '
        Me.rbissue.Location = New System.Drawing.Point(23, 80)
        Me.rbissue.Name = "rbissue"
        Me.rbissue.Size = New System.Drawing.Size(158, 31)
        Me.rbissue.TabIndex = 591
        Me.rbissue.TabStop = True
        Me.rbissue.Text = " ISSUE"
        Me.rbissue.UseVisualStyleBackColor = True
        '
        'RbFSN
        '
        Me.RbFSN.Location = New System.Drawing.Point(23, 114)
        Me.RbFSN.Name = "RbFSN"
        Me.RbFSN.Size = New System.Drawing.Size(104, 24)
        Me.RbFSN.TabIndex = 592
        Me.RbFSN.TabStop = True
        Me.RbFSN.Text = "FSN Report"
        Me.RbFSN.UseVisualStyleBackColor = True
        '
        'Txtval
        '
        Me.Txtval.Location = New System.Drawing.Point(138, 117)
        Me.Txtval.Name = "Txtval"
        Me.Txtval.Size = New System.Drawing.Size(42, 20)
        Me.Txtval.TabIndex = 593
        Me.Txtval.Text = "15"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LBMessage)
        Me.Panel3.Controls.Add(Me.rbissue)
        Me.Panel3.Controls.Add(Me.RbFSN)
        Me.Panel3.Controls.Add(Me.rbstock)
        Me.Panel3.Controls.Add(Me.rbgrn)
        Me.Panel3.Controls.Add(Me.Txtval)
        Me.Panel3.Location = New System.Drawing.Point(50, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(260, 194)
        Me.Panel3.TabIndex = 594
        '
        'LBMessage
        '
        Me.LBMessage.AutoSize = True
        Me.LBMessage.Location = New System.Drawing.Point(14, 160)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(39, 13)
        Me.LBMessage.TabIndex = 594
        Me.LBMessage.Text = "Label2"
        '
        'Frm_StockItemClass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 336)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "Frm_StockItemClass"
        Me.Text = "Frm_StockItemClass"
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbgrn As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbstock As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnprint As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbissue As System.Windows.Forms.RadioButton
    Friend WithEvents RbFSN As System.Windows.Forms.RadioButton
    Friend WithEvents Txtval As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LBMessage As System.Windows.Forms.Label
End Class
End Namespace
