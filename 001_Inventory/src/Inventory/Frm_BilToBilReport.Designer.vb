Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_BilToBilReport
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
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.RbOutDetail = New System.Windows.Forms.RadioButton
        Me.RbOutSammary = New System.Windows.Forms.RadioButton
        Me.RbReceiveDetail = New System.Windows.Forms.RadioButton
        Me.RbReceiveSummary = New System.Windows.Forms.RadioButton
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.RbdailyCollection = New System.Windows.Forms.RadioButton
        Me.CheckParty = New System.Windows.Forms.CheckBox
        Me.Lbltype = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.gridtxtmacnm = New gridtxt1
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(10, 4)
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
        Me.lbltitle.Location = New System.Drawing.Point(-3, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(579, 28)
        Me.lbltitle.TabIndex = 570
        Me.lbltitle.Text = "Bill To Bill REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"SALE", "PURCHASE"})
        Me.ComboBox1.Location = New System.Drawing.Point(138, 39)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(356, 353)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 587
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(104, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 4
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(19, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 3
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Location = New System.Drawing.Point(77, 353)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 11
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
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(180, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'RbOutDetail
        '
        Me.RbOutDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbOutDetail.Location = New System.Drawing.Point(9, 154)
        Me.RbOutDetail.Name = "RbOutDetail"
        Me.RbOutDetail.Size = New System.Drawing.Size(224, 20)
        Me.RbOutDetail.TabIndex = 6
        Me.RbOutDetail.Text = "Partywise Outstanding Detail"
        Me.RbOutDetail.UseVisualStyleBackColor = True
        '
        'RbOutSammary
        '
        Me.RbOutSammary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbOutSammary.Location = New System.Drawing.Point(9, 192)
        Me.RbOutSammary.Name = "RbOutSammary"
        Me.RbOutSammary.Size = New System.Drawing.Size(247, 20)
        Me.RbOutSammary.TabIndex = 7
        Me.RbOutSammary.Text = "Partywise Outstanding Summary"
        Me.RbOutSammary.UseVisualStyleBackColor = True
        '
        'RbReceiveDetail
        '
        Me.RbReceiveDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbReceiveDetail.Location = New System.Drawing.Point(269, 154)
        Me.RbReceiveDetail.Name = "RbReceiveDetail"
        Me.RbReceiveDetail.Size = New System.Drawing.Size(200, 20)
        Me.RbReceiveDetail.TabIndex = 8
        Me.RbReceiveDetail.Text = "Partywise Receive Detail"
        Me.RbReceiveDetail.UseVisualStyleBackColor = True
        '
        'RbReceiveSummary
        '
        Me.RbReceiveSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbReceiveSummary.Location = New System.Drawing.Point(269, 192)
        Me.RbReceiveSummary.Name = "RbReceiveSummary"
        Me.RbReceiveSummary.Size = New System.Drawing.Size(223, 20)
        Me.RbReceiveSummary.TabIndex = 9
        Me.RbReceiveSummary.Text = "Partywise Receive Summary"
        Me.RbReceiveSummary.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox2.Location = New System.Drawing.Point(1, 369)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(72, 21)
        Me.ComboBox2.TabIndex = 10
        '
        'RbdailyCollection
        '
        Me.RbdailyCollection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbdailyCollection.Location = New System.Drawing.Point(11, 121)
        Me.RbdailyCollection.Name = "RbdailyCollection"
        Me.RbdailyCollection.Size = New System.Drawing.Size(135, 20)
        Me.RbdailyCollection.TabIndex = 5
        Me.RbdailyCollection.Text = "Daily Collection"
        Me.RbdailyCollection.UseVisualStyleBackColor = True
        '
        'CheckParty
        '
        Me.CheckParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckParty.Location = New System.Drawing.Point(13, 82)
        Me.CheckParty.Name = "CheckParty"
        Me.CheckParty.Size = New System.Drawing.Size(120, 20)
        Me.CheckParty.TabIndex = 590
        Me.CheckParty.Text = "Party Name  :"
        Me.CheckParty.UseVisualStyleBackColor = True
        '
        'Lbltype
        '
        Me.Lbltype.AutoSize = True
        Me.Lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbltype.Location = New System.Drawing.Point(79, 42)
        Me.Lbltype.Name = "Lbltype"
        Me.Lbltype.Size = New System.Drawing.Size(56, 16)
        Me.Lbltype.TabIndex = 591
        Me.Lbltype.Text = "Type  :"
        '
        'gridtxtmacnm
        '
        Me.gridtxtmacnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtmacnm.CheckValue = False
        Me.gridtxtmacnm.DbQuery = Nothing
        Me.gridtxtmacnm.Location = New System.Drawing.Point(137, 82)
        Me.gridtxtmacnm.Name = "gridtxtmacnm"
        Me.gridtxtmacnm.Size = New System.Drawing.Size(218, 21)
        Me.gridtxtmacnm.TabIndex = 2
        Me.gridtxtmacnm.TabNm = Nothing
        Me.gridtxtmacnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmacnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_BilToBilReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 394)
        Me.Controls.Add(Me.Lbltype)
        Me.Controls.Add(Me.CheckParty)
        Me.Controls.Add(Me.RbdailyCollection)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.RbReceiveSummary)
        Me.Controls.Add(Me.RbReceiveDetail)
        Me.Controls.Add(Me.RbOutSammary)
        Me.Controls.Add(Me.RbOutDetail)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.gridtxtmacnm)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_BilToBilReport"
        Me.Text = "Frm_BilToBilReport"
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents gridtxtmacnm As gridtxt1
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents RbOutDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RbOutSammary As System.Windows.Forms.RadioButton
    Friend WithEvents RbReceiveDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RbReceiveSummary As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents RbdailyCollection As System.Windows.Forms.RadioButton
    Friend WithEvents CheckParty As System.Windows.Forms.CheckBox
    Friend WithEvents Lbltype As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
End Namespace
