Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ItemPreferedPartyReport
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
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.chkItem = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.rbtLSelectAll = New System.Windows.Forms.RadioButton()
        Me.rbtLUnselectAll = New System.Windows.Forms.RadioButton()
        Me.ChkSelectAll = New System.Windows.Forms.CheckedListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gridtxtItem = New Inventory.gridtxt1()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.btnAllItem = New System.Windows.Forms.Button()
        Me.Panel5.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-8, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(444, 28)
        Me.lbltitle.TabIndex = 1605
        Me.lbltitle.Text = "Item-Prefered Party Report"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(28, 7)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 1606
        Me.LblRight.Text = "Rights"
        '
        'chkItem
        '
        Me.chkItem.Location = New System.Drawing.Point(6, 17)
        Me.chkItem.Name = "chkItem"
        Me.chkItem.Size = New System.Drawing.Size(99, 21)
        Me.chkItem.TabIndex = 50
        Me.chkItem.Text = "Item Name"
        Me.chkItem.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(153, 344)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(223, 38)
        Me.Panel5.TabIndex = 53
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(112, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(31, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.rbtLSelectAll)
        Me.Panel16.Controls.Add(Me.rbtLUnselectAll)
        Me.Panel16.Controls.Add(Me.ChkSelectAll)
        Me.Panel16.Location = New System.Drawing.Point(104, 49)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(311, 280)
        Me.Panel16.TabIndex = 82
        '
        'rbtLSelectAll
        '
        Me.rbtLSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtLSelectAll.Location = New System.Drawing.Point(3, 252)
        Me.rbtLSelectAll.Name = "rbtLSelectAll"
        Me.rbtLSelectAll.Size = New System.Drawing.Size(134, 20)
        Me.rbtLSelectAll.TabIndex = 84
        Me.rbtLSelectAll.TabStop = True
        Me.rbtLSelectAll.Text = "Select All"
        Me.rbtLSelectAll.UseVisualStyleBackColor = True
        '
        'rbtLUnselectAll
        '
        Me.rbtLUnselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtLUnselectAll.Location = New System.Drawing.Point(143, 252)
        Me.rbtLUnselectAll.Name = "rbtLUnselectAll"
        Me.rbtLUnselectAll.Size = New System.Drawing.Size(139, 20)
        Me.rbtLUnselectAll.TabIndex = 83
        Me.rbtLUnselectAll.TabStop = True
        Me.rbtLUnselectAll.Text = "Unselect All"
        Me.rbtLUnselectAll.UseVisualStyleBackColor = True
        '
        'ChkSelectAll
        '
        Me.ChkSelectAll.FormattingEnabled = True
        Me.ChkSelectAll.Location = New System.Drawing.Point(2, 1)
        Me.ChkSelectAll.Name = "ChkSelectAll"
        Me.ChkSelectAll.Size = New System.Drawing.Size(304, 244)
        Me.ChkSelectAll.TabIndex = 81
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(9, 10)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnAllItem)
        Me.Panel1.Controls.Add(Me.gridtxtItem)
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.Panel16)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.chkItem)
        Me.Panel1.Location = New System.Drawing.Point(6, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(421, 391)
        Me.Panel1.TabIndex = 0
        '
        'gridtxtItem
        '
        Me.gridtxtItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtItem.CheckValue = False
        Me.gridtxtItem.DbQuery = Nothing
        Me.gridtxtItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtItem.Location = New System.Drawing.Point(104, 17)
        Me.gridtxtItem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtItem.Name = "gridtxtItem"
        Me.gridtxtItem.Size = New System.Drawing.Size(311, 25)
        Me.gridtxtItem.TabIndex = 51
        Me.gridtxtItem.TabNm = Nothing
        Me.gridtxtItem.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtItem.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.ComboBox1)
        Me.Panel10.Location = New System.Drawing.Point(6, 344)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(141, 38)
        Me.Panel10.TabIndex = 133
        '
        'btnAllItem
        '
        Me.btnAllItem.Location = New System.Drawing.Point(6, 51)
        Me.btnAllItem.Name = "btnAllItem"
        Me.btnAllItem.Size = New System.Drawing.Size(75, 23)
        Me.btnAllItem.TabIndex = 134
        Me.btnAllItem.Text = "All Item"
        Me.btnAllItem.UseVisualStyleBackColor = True
        '
        'Frm_ItemPreferedPartyReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 430)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_ItemPreferedPartyReport"
        Me.Text = "Ledger_Report"
        Me.Panel5.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chkItem As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents rbtLSelectAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtLUnselectAll As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSelectAll As System.Windows.Forms.CheckedListBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents gridtxtItem As Inventory.gridtxt1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnAllItem As System.Windows.Forms.Button
End Class
End Namespace
