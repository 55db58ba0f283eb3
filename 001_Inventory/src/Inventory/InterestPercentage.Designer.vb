Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterestPercentage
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
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtpercentage4 = New System.Windows.Forms.TextBox
        Me.lblpercentage4 = New System.Windows.Forms.Label
        Me.txtdays4 = New System.Windows.Forms.TextBox
        Me.lbldays4 = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.txtpercentage3 = New System.Windows.Forms.TextBox
        Me.lblpercentage3 = New System.Windows.Forms.Label
        Me.txtpercentage2 = New System.Windows.Forms.TextBox
        Me.lblpercentage2 = New System.Windows.Forms.Label
        Me.txtpercentage1 = New System.Windows.Forms.TextBox
        Me.lblpercentage1 = New System.Windows.Forms.Label
        Me.txtdays3 = New System.Windows.Forms.TextBox
        Me.lbldays3 = New System.Windows.Forms.Label
        Me.txtdays2 = New System.Windows.Forms.TextBox
        Me.lbldays2 = New System.Windows.Forms.Label
        Me.txtdays1 = New System.Windows.Forms.TextBox
        Me.lbldays1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(397, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 1608
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(546, 28)
        Me.lbltitle.TabIndex = 1607
        Me.lbltitle.Text = "Interest Percentage Master"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtpercentage4)
        Me.Panel1.Controls.Add(Me.lblpercentage4)
        Me.Panel1.Controls.Add(Me.txtdays4)
        Me.Panel1.Controls.Add(Me.lbldays4)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.txtpercentage3)
        Me.Panel1.Controls.Add(Me.lblpercentage3)
        Me.Panel1.Controls.Add(Me.txtpercentage2)
        Me.Panel1.Controls.Add(Me.lblpercentage2)
        Me.Panel1.Controls.Add(Me.txtpercentage1)
        Me.Panel1.Controls.Add(Me.lblpercentage1)
        Me.Panel1.Controls.Add(Me.txtdays3)
        Me.Panel1.Controls.Add(Me.lbldays3)
        Me.Panel1.Controls.Add(Me.txtdays2)
        Me.Panel1.Controls.Add(Me.lbldays2)
        Me.Panel1.Controls.Add(Me.txtdays1)
        Me.Panel1.Controls.Add(Me.lbldays1)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(4, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(525, 173)
        Me.Panel1.TabIndex = 1609
        '
        'txtpercentage4
        '
        Me.txtpercentage4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpercentage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpercentage4.Location = New System.Drawing.Point(396, 103)
        Me.txtpercentage4.Name = "txtpercentage4"
        Me.txtpercentage4.Size = New System.Drawing.Size(123, 22)
        Me.txtpercentage4.TabIndex = 8
        '
        'lblpercentage4
        '
        Me.lblpercentage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpercentage4.Location = New System.Drawing.Point(295, 106)
        Me.lblpercentage4.Name = "lblpercentage4"
        Me.lblpercentage4.Size = New System.Drawing.Size(100, 21)
        Me.lblpercentage4.TabIndex = 1613
        Me.lblpercentage4.Text = "Percentage4"
        '
        'txtdays4
        '
        Me.txtdays4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdays4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdays4.Location = New System.Drawing.Point(64, 103)
        Me.txtdays4.Name = "txtdays4"
        Me.txtdays4.Size = New System.Drawing.Size(123, 22)
        Me.txtdays4.TabIndex = 7
        '
        'lbldays4
        '
        Me.lbldays4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldays4.Location = New System.Drawing.Point(3, 106)
        Me.lbldays4.Name = "lbldays4"
        Me.lbldays4.Size = New System.Drawing.Size(60, 21)
        Me.lbldays4.TabIndex = 1611
        Me.lbldays4.Text = "Days4"
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcode.Location = New System.Drawing.Point(3, 4)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(60, 21)
        Me.lblcode.TabIndex = 1609
        Me.lblcode.Text = "Code"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(64, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(123, 22)
        Me.txtcode.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.btnexit1)
        Me.Panel9.Controls.Add(Me.btnsave1)
        Me.Panel9.Location = New System.Drawing.Point(171, 131)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(180, 36)
        Me.Panel9.TabIndex = 1608
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(95, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "&Exit"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(6, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&Save"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'txtpercentage3
        '
        Me.txtpercentage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpercentage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpercentage3.Location = New System.Drawing.Point(396, 78)
        Me.txtpercentage3.Name = "txtpercentage3"
        Me.txtpercentage3.Size = New System.Drawing.Size(123, 22)
        Me.txtpercentage3.TabIndex = 6
        '
        'lblpercentage3
        '
        Me.lblpercentage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpercentage3.Location = New System.Drawing.Point(295, 80)
        Me.lblpercentage3.Name = "lblpercentage3"
        Me.lblpercentage3.Size = New System.Drawing.Size(100, 21)
        Me.lblpercentage3.TabIndex = 10
        Me.lblpercentage3.Text = "Percentage3"
        '
        'txtpercentage2
        '
        Me.txtpercentage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpercentage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpercentage2.Location = New System.Drawing.Point(396, 53)
        Me.txtpercentage2.Name = "txtpercentage2"
        Me.txtpercentage2.Size = New System.Drawing.Size(123, 22)
        Me.txtpercentage2.TabIndex = 4
        '
        'lblpercentage2
        '
        Me.lblpercentage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpercentage2.Location = New System.Drawing.Point(295, 56)
        Me.lblpercentage2.Name = "lblpercentage2"
        Me.lblpercentage2.Size = New System.Drawing.Size(100, 21)
        Me.lblpercentage2.TabIndex = 8
        Me.lblpercentage2.Text = "Percentage2"
        '
        'txtpercentage1
        '
        Me.txtpercentage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpercentage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpercentage1.Location = New System.Drawing.Point(396, 28)
        Me.txtpercentage1.Name = "txtpercentage1"
        Me.txtpercentage1.Size = New System.Drawing.Size(123, 22)
        Me.txtpercentage1.TabIndex = 2
        '
        'lblpercentage1
        '
        Me.lblpercentage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpercentage1.Location = New System.Drawing.Point(295, 30)
        Me.lblpercentage1.Name = "lblpercentage1"
        Me.lblpercentage1.Size = New System.Drawing.Size(100, 21)
        Me.lblpercentage1.TabIndex = 6
        Me.lblpercentage1.Text = "Percentage1"
        '
        'txtdays3
        '
        Me.txtdays3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdays3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdays3.Location = New System.Drawing.Point(64, 78)
        Me.txtdays3.Name = "txtdays3"
        Me.txtdays3.Size = New System.Drawing.Size(123, 22)
        Me.txtdays3.TabIndex = 5
        '
        'lbldays3
        '
        Me.lbldays3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldays3.Location = New System.Drawing.Point(3, 81)
        Me.lbldays3.Name = "lbldays3"
        Me.lbldays3.Size = New System.Drawing.Size(60, 21)
        Me.lbldays3.TabIndex = 4
        Me.lbldays3.Text = "Days3"
        '
        'txtdays2
        '
        Me.txtdays2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdays2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdays2.Location = New System.Drawing.Point(64, 53)
        Me.txtdays2.Name = "txtdays2"
        Me.txtdays2.Size = New System.Drawing.Size(123, 22)
        Me.txtdays2.TabIndex = 3
        '
        'lbldays2
        '
        Me.lbldays2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldays2.Location = New System.Drawing.Point(3, 56)
        Me.lbldays2.Name = "lbldays2"
        Me.lbldays2.Size = New System.Drawing.Size(60, 21)
        Me.lbldays2.TabIndex = 2
        Me.lbldays2.Text = "Days2"
        '
        'txtdays1
        '
        Me.txtdays1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdays1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdays1.Location = New System.Drawing.Point(64, 28)
        Me.txtdays1.Name = "txtdays1"
        Me.txtdays1.Size = New System.Drawing.Size(123, 22)
        Me.txtdays1.TabIndex = 1
        '
        'lbldays1
        '
        Me.lbldays1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldays1.Location = New System.Drawing.Point(3, 30)
        Me.lbldays1.Name = "lbldays1"
        Me.lbldays1.Size = New System.Drawing.Size(60, 21)
        Me.lbldays1.TabIndex = 0
        Me.lbldays1.Text = "Days1"
        '
        'InterestPercentage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 210)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "InterestPercentage"
        Me.Text = "InterestPercentage"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbldays1 As System.Windows.Forms.Label
    Friend WithEvents txtdays1 As System.Windows.Forms.TextBox
    Friend WithEvents txtdays3 As System.Windows.Forms.TextBox
    Friend WithEvents lbldays3 As System.Windows.Forms.Label
    Friend WithEvents txtdays2 As System.Windows.Forms.TextBox
    Friend WithEvents lbldays2 As System.Windows.Forms.Label
    Friend WithEvents txtpercentage1 As System.Windows.Forms.TextBox
    Friend WithEvents lblpercentage1 As System.Windows.Forms.Label
    Friend WithEvents txtpercentage2 As System.Windows.Forms.TextBox
    Friend WithEvents lblpercentage2 As System.Windows.Forms.Label
    Friend WithEvents txtpercentage3 As System.Windows.Forms.TextBox
    Friend WithEvents lblpercentage3 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents txtpercentage4 As System.Windows.Forms.TextBox
    Friend WithEvents lblpercentage4 As System.Windows.Forms.Label
    Friend WithEvents txtdays4 As System.Windows.Forms.TextBox
    Friend WithEvents lbldays4 As System.Windows.Forms.Label
End Class
End Namespace
