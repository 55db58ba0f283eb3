Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_StockProcedure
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
        Me.btnProceed = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Gridtxtitemno = New Inventory.gridtxt1
        Me.btnRegenerate = New System.Windows.Forms.Button
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.rdbItem = New System.Windows.Forms.RadioButton
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.LblRight = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnProceed
        '
        Me.btnProceed.Location = New System.Drawing.Point(134, 82)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(75, 23)
        Me.btnProceed.TabIndex = 0
        Me.btnProceed.Text = "Proceed"
        Me.btnProceed.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(3, 3)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(471, 28)
        Me.lbltitle.TabIndex = 55
        Me.lbltitle.Text = "Stock Calculation"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Gridtxtitemno)
        Me.Panel1.Controls.Add(Me.btnProceed)
        Me.Panel1.Controls.Add(Me.btnRegenerate)
        Me.Panel1.Controls.Add(Me.rdbAll)
        Me.Panel1.Controls.Add(Me.rdbItem)
        Me.Panel1.Location = New System.Drawing.Point(4, 45)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(470, 161)
        Me.Panel1.TabIndex = 57
        '
        'Gridtxtitemno
        '
        Me.Gridtxtitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtitemno.CheckValue = False
        Me.Gridtxtitemno.DbQuery = Nothing
        Me.Gridtxtitemno.Location = New System.Drawing.Point(134, 53)
        Me.Gridtxtitemno.Name = "Gridtxtitemno"
        Me.Gridtxtitemno.Size = New System.Drawing.Size(268, 22)
        Me.Gridtxtitemno.TabIndex = 1
        Me.Gridtxtitemno.TabNm = Nothing
        Me.Gridtxtitemno.TxtBkCo = System.Drawing.Color.Empty
        Me.Gridtxtitemno.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'btnRegenerate
        '
        Me.btnRegenerate.Location = New System.Drawing.Point(215, 82)
        Me.btnRegenerate.Name = "btnRegenerate"
        Me.btnRegenerate.Size = New System.Drawing.Size(187, 23)
        Me.btnRegenerate.TabIndex = 2
        Me.btnRegenerate.Text = "Re-Generate FIFO Entry"
        Me.btnRegenerate.UseVisualStyleBackColor = True
        '
        'rdbAll
        '
        Me.rdbAll.Location = New System.Drawing.Point(36, 82)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(76, 17)
        Me.rdbAll.TabIndex = 1
        Me.rdbAll.TabStop = True
        Me.rdbAll.Text = "All Items"
        Me.rdbAll.UseVisualStyleBackColor = True
        '
        'rdbItem
        '
        Me.rdbItem.Location = New System.Drawing.Point(36, 53)
        Me.rdbItem.Name = "rdbItem"
        Me.rdbItem.Size = New System.Drawing.Size(88, 17)
        Me.rdbItem.TabIndex = 0
        Me.rdbItem.TabStop = True
        Me.rdbItem.Text = "Item Name"
        Me.rdbItem.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(144, 112)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(190, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Update MIN Date"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Enabled = False
        Me.Panel2.Location = New System.Drawing.Point(4, 220)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(470, 168)
        Me.Panel2.TabIndex = 59
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(144, 38)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(190, 23)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "STOCK CALCULATION"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(144, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(190, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Update NewPRate NewURate"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(12, 36)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(221, 17)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Update Item Stock By FIFO Entry"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(12, 213)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(143, 17)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Stock Calculation"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Frm_StockProcedure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 393)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "Frm_StockProcedure"
        Me.Text = "Frm_StockProcedure"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProceed As System.Windows.Forms.Button
    Friend WithEvents Gridtxtitemno As Inventory.gridtxt1
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnRegenerate As System.Windows.Forms.Button
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdbItem As System.Windows.Forms.RadioButton
End Class
End Namespace
