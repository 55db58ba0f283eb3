Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ItemDetail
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
        Me.LblRight = New System.Windows.Forms.Label()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lbleqpcd = New System.Windows.Forms.Label()
        Me.GridtxtEqpName = New Inventory.gridtxt1()
        Me.lbleqpname = New System.Windows.Forms.Label()
        Me.lbleqpnm = New System.Windows.Forms.Label()
        Me.lblqty = New System.Windows.Forms.Label()
        Me.gridtxtmacnm = New Inventory.gridtxt1()
        Me.lblmacnm = New System.Windows.Forms.Label()
        Me.rbmeissrpt = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.lblitemName = New System.Windows.Forms.Label()
        Me.lblitemNo = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GridtxtItemNo = New Inventory.gridtxt1()
        Me.Gridtxtitemname = New Inventory.gridtxt1()
        Me.chkdate = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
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
        Me.LblRight.Location = New System.Drawing.Point(8, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 569
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(658, 28)
        Me.lbltitle.TabIndex = 568
        Me.lbltitle.Text = "ITEM DETAIL REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbleqpcd
        '
        Me.lbleqpcd.Location = New System.Drawing.Point(335, 26)
        Me.lbleqpcd.Name = "lbleqpcd"
        Me.lbleqpcd.Size = New System.Drawing.Size(135, 21)
        Me.lbleqpcd.TabIndex = 123
        Me.lbleqpcd.Text = "Label1"
        '
        'GridtxtEqpName
        '
        Me.GridtxtEqpName.DbQuery = Nothing
        Me.GridtxtEqpName.Location = New System.Drawing.Point(111, 26)
        Me.GridtxtEqpName.Name = "GridtxtEqpName"
        Me.GridtxtEqpName.Size = New System.Drawing.Size(218, 20)
        Me.GridtxtEqpName.TabIndex = 122
        Me.GridtxtEqpName.TabNm = Nothing
        Me.GridtxtEqpName.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtEqpName.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbleqpname
        '
        Me.lbleqpname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleqpname.Location = New System.Drawing.Point(5, 25)
        Me.lbleqpname.Name = "lbleqpname"
        Me.lbleqpname.Size = New System.Drawing.Size(100, 21)
        Me.lbleqpname.TabIndex = 121
        Me.lbleqpname.Text = "EQP Name"
        '
        'lbleqpnm
        '
        Me.lbleqpnm.Location = New System.Drawing.Point(335, 5)
        Me.lbleqpnm.Name = "lbleqpnm"
        Me.lbleqpnm.Size = New System.Drawing.Size(135, 21)
        Me.lbleqpnm.TabIndex = 120
        Me.lbleqpnm.Text = "Label1"
        Me.lbleqpnm.Visible = False
        '
        'lblqty
        '
        Me.lblqty.Location = New System.Drawing.Point(568, 14)
        Me.lblqty.Name = "lblqty"
        Me.lblqty.Size = New System.Drawing.Size(29, 21)
        Me.lblqty.TabIndex = 119
        Me.lblqty.Text = "QTY"
        Me.lblqty.Visible = False
        '
        'gridtxtmacnm
        '
        Me.gridtxtmacnm.DbQuery = Nothing
        Me.gridtxtmacnm.Location = New System.Drawing.Point(111, 3)
        Me.gridtxtmacnm.Name = "gridtxtmacnm"
        Me.gridtxtmacnm.Size = New System.Drawing.Size(218, 20)
        Me.gridtxtmacnm.TabIndex = 0
        Me.gridtxtmacnm.TabNm = Nothing
        Me.gridtxtmacnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmacnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmacnm.Visible = False
        '
        'lblmacnm
        '
        Me.lblmacnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmacnm.Location = New System.Drawing.Point(5, 5)
        Me.lblmacnm.Name = "lblmacnm"
        Me.lblmacnm.Size = New System.Drawing.Size(100, 21)
        Me.lblmacnm.TabIndex = 118
        Me.lblmacnm.Text = "EQP Code"
        Me.lblmacnm.Visible = False
        '
        'rbmeissrpt
        '
        Me.rbmeissrpt.Checked = True
        Me.rbmeissrpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbmeissrpt.Location = New System.Drawing.Point(13, 48)
        Me.rbmeissrpt.Name = "rbmeissrpt"
        Me.rbmeissrpt.Size = New System.Drawing.Size(170, 32)
        Me.rbmeissrpt.TabIndex = 117
        Me.rbmeissrpt.TabStop = True
        Me.rbmeissrpt.Text = "ME Issue Report"
        Me.rbmeissrpt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.lblitemName)
        Me.Panel1.Controls.Add(Me.lblitemNo)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.GridtxtItemNo)
        Me.Panel1.Controls.Add(Me.Gridtxtitemname)
        Me.Panel1.Controls.Add(Me.chkdate)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(641, 238)
        Me.Panel1.TabIndex = 570
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(429, 194)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 573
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
        'lblitemName
        '
        Me.lblitemName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemName.Location = New System.Drawing.Point(18, 35)
        Me.lblitemName.Name = "lblitemName"
        Me.lblitemName.Size = New System.Drawing.Size(100, 21)
        Me.lblitemName.TabIndex = 125
        Me.lblitemName.Text = "Item Name"
        '
        'lblitemNo
        '
        Me.lblitemNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemNo.Location = New System.Drawing.Point(18, 12)
        Me.lblitemNo.Name = "lblitemNo"
        Me.lblitemNo.Size = New System.Drawing.Size(100, 21)
        Me.lblitemNo.TabIndex = 123
        Me.lblitemNo.Text = "Item No"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(9, 202)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 574
        '
        'GridtxtItemNo
        '
        Me.GridtxtItemNo.DbQuery = Nothing
        Me.GridtxtItemNo.Location = New System.Drawing.Point(124, 13)
        Me.GridtxtItemNo.Name = "GridtxtItemNo"
        Me.GridtxtItemNo.Size = New System.Drawing.Size(218, 20)
        Me.GridtxtItemNo.TabIndex = 124
        Me.GridtxtItemNo.TabNm = Nothing
        Me.GridtxtItemNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtItemNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Gridtxtitemname
        '
        Me.Gridtxtitemname.DbQuery = Nothing
        Me.Gridtxtitemname.Location = New System.Drawing.Point(124, 36)
        Me.Gridtxtitemname.Name = "Gridtxtitemname"
        Me.Gridtxtitemname.Size = New System.Drawing.Size(218, 20)
        Me.Gridtxtitemname.TabIndex = 126
        Me.Gridtxtitemname.TabNm = Nothing
        Me.Gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkdate
        '
        Me.chkdate.Location = New System.Drawing.Point(149, 170)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(104, 24)
        Me.chkdate.TabIndex = 575
        Me.chkdate.Text = "Date"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Enabled = False
        Me.Panel4.Location = New System.Drawing.Point(149, 194)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 572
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
        'Frm_ItemDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 272)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_ItemDetail"
        Me.Text = "Frm_ItemDetail"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lbleqpcd As System.Windows.Forms.Label
    Friend WithEvents GridtxtEqpName As Inventory.gridtxt1
    Friend WithEvents lbleqpname As System.Windows.Forms.Label
    Friend WithEvents lbleqpnm As System.Windows.Forms.Label
    Friend WithEvents lblqty As System.Windows.Forms.Label
    Friend WithEvents gridtxtmacnm As Inventory.gridtxt1
    Friend WithEvents lblmacnm As System.Windows.Forms.Label
    Friend WithEvents rbmeissrpt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Gridtxtitemname As Inventory.gridtxt1
    Friend WithEvents lblitemName As System.Windows.Forms.Label
    Friend WithEvents GridtxtItemNo As Inventory.gridtxt1
    Friend WithEvents lblitemNo As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
End Class
End Namespace
