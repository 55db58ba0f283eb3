Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AccItemStockReport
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkitemcate = New System.Windows.Forms.CheckBox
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
        Me.rbamount = New System.Windows.Forms.RadioButton
        Me.rbqty = New System.Windows.Forms.RadioButton
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rbopt1 = New System.Windows.Forms.RadioButton
        Me.rbopt2 = New System.Windows.Forms.RadioButton
        Me.rbopt3 = New System.Windows.Forms.RadioButton
        Me.rbopt4 = New System.Windows.Forms.RadioButton
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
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
        Me.lbltitle.Text = "EQUIPMENT ITEM STOCK REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkitemcate)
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
        Me.Panel1.Location = New System.Drawing.Point(4, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 249)
        Me.Panel1.TabIndex = 0
        '
        'chkitemcate
        '
        Me.chkitemcate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemcate.Location = New System.Drawing.Point(18, 53)
        Me.chkitemcate.Name = "chkitemcate"
        Me.chkitemcate.Size = New System.Drawing.Size(114, 21)
        Me.chkitemcate.TabIndex = 4
        Me.chkitemcate.Text = "Item Category :"
        Me.chkitemcate.UseVisualStyleBackColor = True
        '
        'chkitemgroup
        '
        Me.chkitemgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemgroup.Location = New System.Drawing.Point(18, 28)
        Me.chkitemgroup.Name = "chkitemgroup"
        Me.chkitemgroup.Size = New System.Drawing.Size(114, 21)
        Me.chkitemgroup.TabIndex = 2
        Me.chkitemgroup.Text = "Item Group :"
        Me.chkitemgroup.UseVisualStyleBackColor = True
        '
        'chkitemwise
        '
        Me.chkitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemwise.Location = New System.Drawing.Point(18, 4)
        Me.chkitemwise.Name = "chkitemwise"
        Me.chkitemwise.Size = New System.Drawing.Size(114, 21)
        Me.chkitemwise.TabIndex = 0
        Me.chkitemwise.Text = "Item Wise :"
        Me.chkitemwise.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(7, 214)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox1.TabIndex = 8
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(382, 211)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 37)
        Me.Panel5.TabIndex = 10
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
        Me.btnprint1.Location = New System.Drawing.Point(6, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 0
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
        Me.Panel6.Location = New System.Drawing.Point(107, 211)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(269, 37)
        Me.Panel6.TabIndex = 9
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(1, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(51, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 0
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(140, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(175, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 1
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Enabled = False
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(138, 3)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 1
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
        Me.GridtxtitemGroup.Location = New System.Drawing.Point(138, 28)
        Me.GridtxtitemGroup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemGroup.Name = "GridtxtitemGroup"
        Me.GridtxtitemGroup.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemGroup.TabIndex = 3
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
        Me.GridtxtitemCate.Location = New System.Drawing.Point(138, 53)
        Me.GridtxtitemCate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemCate.Name = "GridtxtitemCate"
        Me.GridtxtitemCate.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemCate.TabIndex = 5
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
        Me.Panel2.Location = New System.Drawing.Point(138, 84)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(290, 31)
        Me.Panel2.TabIndex = 6
        '
        'RbDailyTrj
        '
        Me.RbDailyTrj.Location = New System.Drawing.Point(1, 30)
        Me.RbDailyTrj.Name = "RbDailyTrj"
        Me.RbDailyTrj.Size = New System.Drawing.Size(133, 21)
        Me.RbDailyTrj.TabIndex = 3
        Me.RbDailyTrj.Text = "Daily Transaction"
        Me.RbDailyTrj.UseVisualStyleBackColor = True
        Me.RbDailyTrj.Visible = False
        '
        'rbstatement
        '
        Me.rbstatement.Checked = True
        Me.rbstatement.Location = New System.Drawing.Point(35, 5)
        Me.rbstatement.Name = "rbstatement"
        Me.rbstatement.Size = New System.Drawing.Size(99, 21)
        Me.rbstatement.TabIndex = 0
        Me.rbstatement.TabStop = True
        Me.rbstatement.Text = "Statement"
        Me.rbstatement.UseVisualStyleBackColor = True
        '
        'rbinwarditemsummary
        '
        Me.rbinwarditemsummary.Location = New System.Drawing.Point(137, 30)
        Me.rbinwarditemsummary.Name = "rbinwarditemsummary"
        Me.rbinwarditemsummary.Size = New System.Drawing.Size(160, 21)
        Me.rbinwarditemsummary.TabIndex = 1
        Me.rbinwarditemsummary.Text = "Inward Item Summary"
        Me.rbinwarditemsummary.UseVisualStyleBackColor = True
        Me.rbinwarditemsummary.Visible = False
        '
        'rbdetail
        '
        Me.rbdetail.Location = New System.Drawing.Point(162, 5)
        Me.rbdetail.Name = "rbdetail"
        Me.rbdetail.Size = New System.Drawing.Size(66, 21)
        Me.rbdetail.TabIndex = 1
        Me.rbdetail.Text = "Detail"
        Me.rbdetail.UseVisualStyleBackColor = True
        Me.rbdetail.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rbamount)
        Me.Panel3.Controls.Add(Me.rbqty)
        Me.Panel3.Controls.Add(Me.rbAll)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(138, 122)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(290, 80)
        Me.Panel3.TabIndex = 7
        '
        'rbamount
        '
        Me.rbamount.Location = New System.Drawing.Point(223, 51)
        Me.rbamount.Name = "rbamount"
        Me.rbamount.Size = New System.Drawing.Size(79, 21)
        Me.rbamount.TabIndex = 5
        Me.rbamount.Text = "Amount"
        Me.rbamount.UseVisualStyleBackColor = True
        Me.rbamount.Visible = False
        '
        'rbqty
        '
        Me.rbqty.Checked = True
        Me.rbqty.Location = New System.Drawing.Point(223, 32)
        Me.rbqty.Name = "rbqty"
        Me.rbqty.Size = New System.Drawing.Size(65, 21)
        Me.rbqty.TabIndex = 4
        Me.rbqty.TabStop = True
        Me.rbqty.Text = "Qty"
        Me.rbqty.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.Location = New System.Drawing.Point(224, 5)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(65, 21)
        Me.rbAll.TabIndex = 3
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        Me.rbAll.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rbopt1)
        Me.Panel4.Controls.Add(Me.rbopt2)
        Me.Panel4.Controls.Add(Me.rbopt3)
        Me.Panel4.Controls.Add(Me.rbopt4)
        Me.Panel4.Location = New System.Drawing.Point(17, 13)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 46)
        Me.Panel4.TabIndex = 0
        '
        'rbopt1
        '
        Me.rbopt1.Location = New System.Drawing.Point(3, 3)
        Me.rbopt1.Name = "rbopt1"
        Me.rbopt1.Size = New System.Drawing.Size(90, 21)
        Me.rbopt1.TabIndex = 4
        Me.rbopt1.Text = "All"
        Me.rbopt1.UseVisualStyleBackColor = True
        Me.rbopt1.Visible = False
        '
        'rbopt2
        '
        Me.rbopt2.Checked = True
        Me.rbopt2.Location = New System.Drawing.Point(3, 24)
        Me.rbopt2.Name = "rbopt2"
        Me.rbopt2.Size = New System.Drawing.Size(90, 21)
        Me.rbopt2.TabIndex = 5
        Me.rbopt2.TabStop = True
        Me.rbopt2.Text = "Stock"
        Me.rbopt2.UseVisualStyleBackColor = True
        '
        'rbopt3
        '
        Me.rbopt3.Location = New System.Drawing.Point(96, 3)
        Me.rbopt3.Name = "rbopt3"
        Me.rbopt3.Size = New System.Drawing.Size(88, 21)
        Me.rbopt3.TabIndex = 6
        Me.rbopt3.Text = "Zero"
        Me.rbopt3.UseVisualStyleBackColor = True
        Me.rbopt3.Visible = False
        '
        'rbopt4
        '
        Me.rbopt4.Location = New System.Drawing.Point(96, 24)
        Me.rbopt4.Name = "rbopt4"
        Me.rbopt4.Size = New System.Drawing.Size(90, 21)
        Me.rbopt4.TabIndex = 7
        Me.rbopt4.Text = "Zero (-)"
        Me.rbopt4.UseVisualStyleBackColor = True
        Me.rbopt4.Visible = False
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
        'Frm_AccItemStockReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 285)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_AccItemStockReport"
        Me.Text = "Equipment Item Stock Report"
        Me.Panel1.ResumeLayout(False)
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
    Friend WithEvents chkitemgroup As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents GridtxtitemGroup As Inventory.gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbinwarditemsummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbstatement As System.Windows.Forms.RadioButton
    Friend WithEvents rbdetail As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbamount As System.Windows.Forms.RadioButton
    Friend WithEvents rbqty As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbopt1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chkitemcate As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtitemCate As Inventory.gridtxt1
    Friend WithEvents RbDailyTrj As System.Windows.Forms.RadioButton
End Class
End Namespace
