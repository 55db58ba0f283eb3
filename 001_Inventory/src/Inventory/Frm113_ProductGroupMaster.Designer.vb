Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm113_ProductGroupMaster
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
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lboxgrp = New System.Windows.Forms.ListBox
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblnme = New System.Windows.Forms.Label
        Me.txtnme = New System.Windows.Forms.TextBox
        Me.lblunit = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.gridtxtunit = New Inventory.gridtxt1
        Me.lblcheckname = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.lblweight = New System.Windows.Forms.Label
        Me.txtweigt = New System.Windows.Forms.TextBox
        Me.LblRight = New System.Windows.Forms.Label
        Me.PanBtn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.DarkRed
        Me.lblmode.Location = New System.Drawing.Point(495, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(112, 16)
        Me.lblmode.TabIndex = 504
        Me.lblmode.Text = "INSERT MODE"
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
        Me.btnsave1.TabIndex = 4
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
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-8, 5)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(639, 20)
        Me.lbltitle.TabIndex = 506
        Me.lbltitle.Text = "PRODUCT GROUP MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.Navy
        Me.LBMessage.Location = New System.Drawing.Point(368, 211)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(227, 21)
        Me.LBMessage.TabIndex = 501
        Me.LBMessage.Text = "Message"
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
        'lblunit
        '
        Me.lblunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunit.ForeColor = System.Drawing.Color.Navy
        Me.lblunit.Location = New System.Drawing.Point(9, 93)
        Me.lblunit.Name = "lblunit"
        Me.lblunit.Size = New System.Drawing.Size(98, 21)
        Me.lblunit.TabIndex = 7
        Me.lblunit.Text = "Unit"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.gridtxtunit)
        Me.Panel2.Controls.Add(Me.lblcheckname)
        Me.Panel2.Controls.Add(Me.LBMessage)
        Me.Panel2.Controls.Add(Me.PanBtn)
        Me.Panel2.Controls.Add(Me.lblcode)
        Me.Panel2.Controls.Add(Me.lboxgrp)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.lblnme)
        Me.Panel2.Controls.Add(Me.txtnme)
        Me.Panel2.Controls.Add(Me.lblunit)
        Me.Panel2.Controls.Add(Me.lblweight)
        Me.Panel2.Controls.Add(Me.txtweigt)
        Me.Panel2.Location = New System.Drawing.Point(4, 37)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(609, 258)
        Me.Panel2.TabIndex = 505
        '
        'gridtxtunit
        '
        Me.gridtxtunit.DbQuery = Nothing
        Me.gridtxtunit.Location = New System.Drawing.Point(108, 93)
        Me.gridtxtunit.Name = "gridtxtunit"
        Me.gridtxtunit.Size = New System.Drawing.Size(223, 22)
        Me.gridtxtunit.TabIndex = 2
        Me.gridtxtunit.TabNm = Nothing
        Me.gridtxtunit.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtunit.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblcheckname
        '
        Me.lblcheckname.AutoSize = True
        Me.lblcheckname.Location = New System.Drawing.Point(20, 165)
        Me.lblcheckname.Name = "lblcheckname"
        Me.lblcheckname.Size = New System.Drawing.Size(39, 13)
        Me.lblcheckname.TabIndex = 558
        Me.lblcheckname.Text = "Label1"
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
        'lblweight
        '
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.Color.Navy
        Me.lblweight.Location = New System.Drawing.Point(9, 123)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(98, 21)
        Me.lblweight.TabIndex = 14
        Me.lblweight.Text = "Weight(Kg.)"
        '
        'txtweigt
        '
        Me.txtweigt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweigt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtweigt.Location = New System.Drawing.Point(108, 119)
        Me.txtweigt.MaxLength = 8
        Me.txtweigt.Name = "txtweigt"
        Me.txtweigt.Size = New System.Drawing.Size(223, 26)
        Me.txtweigt.TabIndex = 3
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(9, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 507
        Me.LblRight.Text = "Rights"
        '
        'Frm113_ProductGroupMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 300)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "Frm113_ProductGroupMaster"
        Me.Text = "Product Group "
        Me.PanBtn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lboxgrp As System.Windows.Forms.ListBox
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblnme As System.Windows.Forms.Label
    Friend WithEvents txtnme As System.Windows.Forms.TextBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents txtweigt As System.Windows.Forms.TextBox
    Friend WithEvents lblcheckname As System.Windows.Forms.Label
    Friend WithEvents gridtxtunit As Inventory.gridtxt1
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
