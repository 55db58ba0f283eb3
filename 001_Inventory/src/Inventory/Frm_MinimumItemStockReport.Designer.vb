Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MinimumItemStockReport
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
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.LblRight = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GridtxtItemCategory = New Inventory.gridtxt1
        Me.GridtxtItemGroup = New Inventory.gridtxt1
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkItGroup = New System.Windows.Forms.CheckBox
        Me.ChkItCategory = New System.Windows.Forms.CheckBox
        Me.lblGroupBy = New System.Windows.Forms.Label
        Me.chkItemGroup = New System.Windows.Forms.CheckBox
        Me.chkItemCategory = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbtShort = New System.Windows.Forms.RadioButton
        Me.rbtStock = New System.Windows.Forms.RadioButton
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(179, 8)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(67, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(106, 8)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(67, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(11, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 578
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-2, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(557, 28)
        Me.lbltitle.TabIndex = 577
        Me.lbltitle.Text = "MINIMUM ITEM STOCK REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(4, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(88, 21)
        Me.ComboBox1.TabIndex = 582
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Controls.Add(Me.ComboBox1)
        Me.Panel5.Location = New System.Drawing.Point(208, 150)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(260, 41)
        Me.Panel5.TabIndex = 581
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GridtxtItemCategory)
        Me.Panel1.Controls.Add(Me.GridtxtItemGroup)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.chkItemGroup)
        Me.Panel1.Controls.Add(Me.chkItemCategory)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(477, 201)
        Me.Panel1.TabIndex = 579
        '
        'GridtxtItemCategory
        '
        Me.GridtxtItemCategory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtItemCategory.CheckValue = False
        Me.GridtxtItemCategory.DbQuery = Nothing
        Me.GridtxtItemCategory.Location = New System.Drawing.Point(147, 15)
        Me.GridtxtItemCategory.Name = "GridtxtItemCategory"
        Me.GridtxtItemCategory.Size = New System.Drawing.Size(321, 18)
        Me.GridtxtItemCategory.TabIndex = 5
        Me.GridtxtItemCategory.TabNm = Nothing
        Me.GridtxtItemCategory.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtItemCategory.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'GridtxtItemGroup
        '
        Me.GridtxtItemGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtItemGroup.CheckValue = False
        Me.GridtxtItemGroup.DbQuery = Nothing
        Me.GridtxtItemGroup.Location = New System.Drawing.Point(147, 48)
        Me.GridtxtItemGroup.Name = "GridtxtItemGroup"
        Me.GridtxtItemGroup.Size = New System.Drawing.Size(321, 18)
        Me.GridtxtItemGroup.TabIndex = 6
        Me.GridtxtItemGroup.TabNm = Nothing
        Me.GridtxtItemGroup.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtItemGroup.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkItGroup)
        Me.Panel3.Controls.Add(Me.ChkItCategory)
        Me.Panel3.Controls.Add(Me.lblGroupBy)
        Me.Panel3.Location = New System.Drawing.Point(7, 93)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(461, 41)
        Me.Panel3.TabIndex = 582
        '
        'chkItGroup
        '
        Me.chkItGroup.Location = New System.Drawing.Point(322, 4)
        Me.chkItGroup.Name = "chkItGroup"
        Me.chkItGroup.Size = New System.Drawing.Size(130, 31)
        Me.chkItGroup.TabIndex = 2
        Me.chkItGroup.Text = "Item Group"
        Me.chkItGroup.UseVisualStyleBackColor = True
        '
        'ChkItCategory
        '
        Me.ChkItCategory.Location = New System.Drawing.Point(139, 4)
        Me.ChkItCategory.Name = "ChkItCategory"
        Me.ChkItCategory.Size = New System.Drawing.Size(162, 31)
        Me.ChkItCategory.TabIndex = 1
        Me.ChkItCategory.Text = "Item Category"
        Me.ChkItCategory.UseVisualStyleBackColor = True
        '
        'lblGroupBy
        '
        Me.lblGroupBy.Location = New System.Drawing.Point(12, 4)
        Me.lblGroupBy.Name = "lblGroupBy"
        Me.lblGroupBy.Size = New System.Drawing.Size(100, 30)
        Me.lblGroupBy.TabIndex = 0
        Me.lblGroupBy.Text = "Group By"
        Me.lblGroupBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkItemGroup
        '
        Me.chkItemGroup.Location = New System.Drawing.Point(10, 48)
        Me.chkItemGroup.Name = "chkItemGroup"
        Me.chkItemGroup.Size = New System.Drawing.Size(131, 22)
        Me.chkItemGroup.TabIndex = 4
        Me.chkItemGroup.Text = "Item Group"
        Me.chkItemGroup.UseVisualStyleBackColor = True
        '
        'chkItemCategory
        '
        Me.chkItemCategory.Location = New System.Drawing.Point(10, 15)
        Me.chkItemCategory.Name = "chkItemCategory"
        Me.chkItemCategory.Size = New System.Drawing.Size(131, 22)
        Me.chkItemCategory.TabIndex = 3
        Me.chkItemCategory.Text = "Item Category"
        Me.chkItemCategory.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rbtShort)
        Me.Panel2.Controls.Add(Me.rbtStock)
        Me.Panel2.Location = New System.Drawing.Point(7, 150)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 41)
        Me.Panel2.TabIndex = 2
        '
        'rbtShort
        '
        Me.rbtShort.Location = New System.Drawing.Point(91, 7)
        Me.rbtShort.Name = "rbtShort"
        Me.rbtShort.Size = New System.Drawing.Size(83, 24)
        Me.rbtShort.TabIndex = 0
        Me.rbtShort.TabStop = True
        Me.rbtShort.Text = "Short"
        Me.rbtShort.UseVisualStyleBackColor = True
        '
        'rbtStock
        '
        Me.rbtStock.Location = New System.Drawing.Point(7, 7)
        Me.rbtStock.Name = "rbtStock"
        Me.rbtStock.Size = New System.Drawing.Size(70, 24)
        Me.rbtStock.TabIndex = 1
        Me.rbtStock.TabStop = True
        Me.rbtStock.Text = "Stock"
        Me.rbtStock.UseVisualStyleBackColor = True
        '
        'Frm_MinimumItemStockReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 236)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_MinimumItemStockReport"
        Me.Text = "Frm_FnishGoodsInwardEntry"
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbtStock As System.Windows.Forms.RadioButton
    Friend WithEvents rbtShort As System.Windows.Forms.RadioButton
    Friend WithEvents chkItemGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkItemCategory As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GridtxtItemGroup As Inventory.gridtxt1
    Friend WithEvents GridtxtItemCategory As Inventory.gridtxt1
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkItGroup As System.Windows.Forms.CheckBox
    Friend WithEvents ChkItCategory As System.Windows.Forms.CheckBox
    Friend WithEvents lblGroupBy As System.Windows.Forms.Label

End Class
End Namespace
