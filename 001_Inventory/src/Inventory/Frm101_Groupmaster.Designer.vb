Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm101_Groupmaster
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
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblnme = New System.Windows.Forms.Label
        Me.lblaliase = New System.Windows.Forms.Label
        Me.lbltype = New System.Windows.Forms.Label
        Me.combotype = New System.Windows.Forms.ComboBox
        Me.order1 = New System.Windows.Forms.Label
        Me.txtorder1 = New System.Windows.Forms.TextBox
        Me.order2 = New System.Windows.Forms.Label
        Me.txtorder2 = New System.Windows.Forms.TextBox
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.lboxgrp = New System.Windows.Forms.ListBox
        Me.lblmode = New System.Windows.Forms.Label
        Me.txtnme = New System.Windows.Forms.TextBox
        Me.txtale = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.PanBtn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(108, 34)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(67, 26)
        Me.txtcode.TabIndex = 500
        '
        'lblnme
        '
        Me.lblnme.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnme.ForeColor = System.Drawing.Color.Navy
        Me.lblnme.Location = New System.Drawing.Point(9, 66)
        Me.lblnme.Name = "lblnme"
        Me.lblnme.Size = New System.Drawing.Size(98, 21)
        Me.lblnme.TabIndex = 3
        Me.lblnme.Text = "Name"
        '
        'lblaliase
        '
        Me.lblaliase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblaliase.ForeColor = System.Drawing.Color.Navy
        Me.lblaliase.Location = New System.Drawing.Point(9, 93)
        Me.lblaliase.Name = "lblaliase"
        Me.lblaliase.Size = New System.Drawing.Size(98, 21)
        Me.lblaliase.TabIndex = 7
        Me.lblaliase.Text = "Alias"
        '
        'lbltype
        '
        Me.lbltype.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.Color.MediumBlue
        Me.lbltype.Location = New System.Drawing.Point(9, 123)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.Size = New System.Drawing.Size(98, 21)
        Me.lbltype.TabIndex = 11
        Me.lbltype.Text = "Type"
        '
        'combotype
        '
        Me.combotype.AllowDrop = True
        Me.combotype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combotype.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combotype.FormattingEnabled = True
        Me.combotype.ItemHeight = 20
        Me.combotype.Items.AddRange(New Object() {"Trading A/c", "Profit & Loss A/c", "Balance Sheet"})
        Me.combotype.Location = New System.Drawing.Point(108, 118)
        Me.combotype.Name = "combotype"
        Me.combotype.Size = New System.Drawing.Size(223, 28)
        Me.combotype.TabIndex = 5
        '
        'order1
        '
        Me.order1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.order1.ForeColor = System.Drawing.Color.Navy
        Me.order1.Location = New System.Drawing.Point(9, 153)
        Me.order1.Name = "order1"
        Me.order1.Size = New System.Drawing.Size(98, 21)
        Me.order1.TabIndex = 14
        Me.order1.Text = "Bal. Order 1)"
        '
        'txtorder1
        '
        Me.txtorder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorder1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtorder1.Location = New System.Drawing.Point(108, 149)
        Me.txtorder1.MaxLength = 4
        Me.txtorder1.Name = "txtorder1"
        Me.txtorder1.Size = New System.Drawing.Size(223, 26)
        Me.txtorder1.TabIndex = 6
        '
        'order2
        '
        Me.order2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.order2.ForeColor = System.Drawing.Color.Navy
        Me.order2.Location = New System.Drawing.Point(9, 180)
        Me.order2.Name = "order2"
        Me.order2.Size = New System.Drawing.Size(98, 21)
        Me.order2.TabIndex = 16
        Me.order2.Text = "2)"
        '
        'txtorder2
        '
        Me.txtorder2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorder2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtorder2.Location = New System.Drawing.Point(108, 177)
        Me.txtorder2.MaxLength = 4
        Me.txtorder2.Name = "txtorder2"
        Me.txtorder2.Size = New System.Drawing.Size(223, 26)
        Me.txtorder2.TabIndex = 7
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(3, 211)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(364, 38)
        Me.PanBtn.TabIndex = 18
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.Image = My.Resources.Resources.Exit_ico
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnexit1.Location = New System.Drawing.Point(274, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 7
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btndelete1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndelete1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndelete1.Image = My.Resources.Resources.deletebtn
        Me.btndelete1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndelete1.Location = New System.Drawing.Point(186, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 6
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.Image = My.Resources.Resources.Save_Ico
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnsave1.Location = New System.Drawing.Point(98, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 5
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnnew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnnew1.Image = My.Resources.Resources.NewDoc_ico
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 4
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'lboxgrp
        '
        Me.lboxgrp.BackColor = System.Drawing.Color.White
        Me.lboxgrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lboxgrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxgrp.FormattingEnabled = True
        Me.lboxgrp.ItemHeight = 16
        Me.lboxgrp.Location = New System.Drawing.Point(334, 9)
        Me.lboxgrp.Name = "lboxgrp"
        Me.lboxgrp.Size = New System.Drawing.Size(266, 194)
        Me.lboxgrp.Sorted = True
        Me.lboxgrp.TabIndex = 21
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.DarkRed
        Me.lblmode.Location = New System.Drawing.Point(494, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(112, 16)
        Me.lblmode.TabIndex = 22
        Me.lblmode.Text = "INSERT MODE"
        '
        'txtnme
        '
        Me.txtnme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnme.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtnme.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnme.Location = New System.Drawing.Point(108, 63)
        Me.txtnme.Name = "txtnme"
        Me.txtnme.Size = New System.Drawing.Size(223, 26)
        Me.txtnme.TabIndex = 1
        '
        'txtale
        '
        Me.txtale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtale.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtale.Location = New System.Drawing.Point(108, 91)
        Me.txtale.Name = "txtale"
        Me.txtale.Size = New System.Drawing.Size(223, 26)
        Me.txtale.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.LBMessage)
        Me.Panel2.Controls.Add(Me.PanBtn)
        Me.Panel2.Controls.Add(Me.lblcode)
        Me.Panel2.Controls.Add(Me.lboxgrp)
        Me.Panel2.Controls.Add(Me.txtale)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.lblnme)
        Me.Panel2.Controls.Add(Me.txtnme)
        Me.Panel2.Controls.Add(Me.lblaliase)
        Me.Panel2.Controls.Add(Me.lbltype)
        Me.Panel2.Controls.Add(Me.combotype)
        Me.Panel2.Controls.Add(Me.txtorder2)
        Me.Panel2.Controls.Add(Me.order1)
        Me.Panel2.Controls.Add(Me.order2)
        Me.Panel2.Controls.Add(Me.txtorder1)
        Me.Panel2.Location = New System.Drawing.Point(3, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(609, 258)
        Me.Panel2.TabIndex = 502
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.Navy
        Me.LBMessage.Location = New System.Drawing.Point(368, 212)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(227, 21)
        Me.LBMessage.TabIndex = 501
        Me.LBMessage.Text = "Message"
        '
        'lblcode
        '
        Me.lblcode.BackColor = System.Drawing.Color.Transparent
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Image = My.Resources.Resources.lb
        Me.lblcode.Location = New System.Drawing.Point(9, 36)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(98, 21)
        Me.lblcode.TabIndex = 1
        Me.lblcode.Text = "Code"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(14, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 502
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, 4)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(631, 20)
        Me.lbltitle.TabIndex = 503
        Me.lbltitle.Text = "GROUP MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frm101_Groupmaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(618, 302)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm101_Groupmaster"
        Me.Tag = "101"
        Me.Text = "Group Master"
        Me.PanBtn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblnme As System.Windows.Forms.Label
    Friend WithEvents lblaliase As System.Windows.Forms.Label
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents combotype As System.Windows.Forms.ComboBox
    Friend WithEvents order1 As System.Windows.Forms.Label
    Friend WithEvents txtorder1 As System.Windows.Forms.TextBox
    Friend WithEvents order2 As System.Windows.Forms.Label
    Friend WithEvents txtorder2 As System.Windows.Forms.TextBox
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents lboxgrp As System.Windows.Forms.ListBox
    Friend WithEvents txtnme As System.Windows.Forms.TextBox
    Friend WithEvents txtale As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label

End Class
End Namespace
