Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm102_Subgroup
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
        Me.lboxsubgroup = New System.Windows.Forms.ListBox
        Me.txtorder2 = New System.Windows.Forms.TextBox
        Me.lblorder2 = New System.Windows.Forms.Label
        Me.txtorder1 = New System.Windows.Forms.TextBox
        Me.lblorder1 = New System.Windows.Forms.Label
        Me.lblgroupnm = New System.Windows.Forms.Label
        Me.txtale = New System.Windows.Forms.TextBox
        Me.lblaliase = New System.Windows.Forms.Label
        Me.txtsubgrpnm = New System.Windows.Forms.TextBox
        Me.lblnme = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblcode = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LBMessage = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.Gridtxt1 = New Inventory.gridtxt1
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lboxsubgroup
        '
        Me.lboxsubgroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lboxsubgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxsubgroup.FormattingEnabled = True
        Me.lboxsubgroup.ItemHeight = 16
        Me.lboxsubgroup.Location = New System.Drawing.Point(349, 3)
        Me.lboxsubgroup.Name = "lboxsubgroup"
        Me.lboxsubgroup.Size = New System.Drawing.Size(217, 178)
        Me.lboxsubgroup.TabIndex = 14
        '
        'txtorder2
        '
        Me.txtorder2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorder2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtorder2.Location = New System.Drawing.Point(103, 155)
        Me.txtorder2.MaxLength = 4
        Me.txtorder2.Name = "txtorder2"
        Me.txtorder2.Size = New System.Drawing.Size(241, 26)
        Me.txtorder2.TabIndex = 5
        '
        'lblorder2
        '
        Me.lblorder2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorder2.ForeColor = System.Drawing.Color.Navy
        Me.lblorder2.Location = New System.Drawing.Point(2, 155)
        Me.lblorder2.Name = "lblorder2"
        Me.lblorder2.Size = New System.Drawing.Size(100, 21)
        Me.lblorder2.TabIndex = 36
        Me.lblorder2.Text = "2)"
        '
        'txtorder1
        '
        Me.txtorder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtorder1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtorder1.Location = New System.Drawing.Point(103, 127)
        Me.txtorder1.MaxLength = 4
        Me.txtorder1.Name = "txtorder1"
        Me.txtorder1.Size = New System.Drawing.Size(241, 26)
        Me.txtorder1.TabIndex = 4
        '
        'lblorder1
        '
        Me.lblorder1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorder1.ForeColor = System.Drawing.Color.Navy
        Me.lblorder1.Location = New System.Drawing.Point(2, 127)
        Me.lblorder1.Name = "lblorder1"
        Me.lblorder1.Size = New System.Drawing.Size(100, 21)
        Me.lblorder1.TabIndex = 34
        Me.lblorder1.Text = "Bal. Order 1)"
        '
        'lblgroupnm
        '
        Me.lblgroupnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgroupnm.ForeColor = System.Drawing.Color.Blue
        Me.lblgroupnm.Location = New System.Drawing.Point(2, 103)
        Me.lblgroupnm.Name = "lblgroupnm"
        Me.lblgroupnm.Size = New System.Drawing.Size(100, 21)
        Me.lblgroupnm.TabIndex = 32
        Me.lblgroupnm.Text = "Group"
        '
        'txtale
        '
        Me.txtale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtale.Location = New System.Drawing.Point(103, 75)
        Me.txtale.MaxLength = 50
        Me.txtale.Name = "txtale"
        Me.txtale.Size = New System.Drawing.Size(242, 26)
        Me.txtale.TabIndex = 2
        '
        'lblaliase
        '
        Me.lblaliase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblaliase.ForeColor = System.Drawing.Color.Navy
        Me.lblaliase.Location = New System.Drawing.Point(2, 75)
        Me.lblaliase.Name = "lblaliase"
        Me.lblaliase.Size = New System.Drawing.Size(100, 21)
        Me.lblaliase.TabIndex = 28
        Me.lblaliase.Text = "Alias"
        '
        'txtsubgrpnm
        '
        Me.txtsubgrpnm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtsubgrpnm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtsubgrpnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsubgrpnm.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtsubgrpnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsubgrpnm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsubgrpnm.Location = New System.Drawing.Point(103, 47)
        Me.txtsubgrpnm.MaxLength = 50
        Me.txtsubgrpnm.Name = "txtsubgrpnm"
        Me.txtsubgrpnm.Size = New System.Drawing.Size(242, 26)
        Me.txtsubgrpnm.TabIndex = 1
        '
        'lblnme
        '
        Me.lblnme.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnme.ForeColor = System.Drawing.Color.Navy
        Me.lblnme.Location = New System.Drawing.Point(2, 47)
        Me.lblnme.Name = "lblnme"
        Me.lblnme.Size = New System.Drawing.Size(100, 21)
        Me.lblnme.TabIndex = 24
        Me.lblnme.Text = "Name"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(103, 19)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(106, 26)
        Me.txtcode.TabIndex = 1000
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.Color.Navy
        Me.lblcode.Location = New System.Drawing.Point(2, 19)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(100, 21)
        Me.lblcode.TabIndex = 22
        Me.lblcode.Text = "Code"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.LBMessage)
        Me.Panel2.Controls.Add(Me.Gridtxt1)
        Me.Panel2.Controls.Add(Me.lblcode)
        Me.Panel2.Controls.Add(Me.lboxsubgroup)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.lblnme)
        Me.Panel2.Controls.Add(Me.txtsubgrpnm)
        Me.Panel2.Controls.Add(Me.txtorder2)
        Me.Panel2.Controls.Add(Me.lblorder2)
        Me.Panel2.Controls.Add(Me.lblaliase)
        Me.Panel2.Controls.Add(Me.txtorder1)
        Me.Panel2.Controls.Add(Me.txtale)
        Me.Panel2.Controls.Add(Me.lblorder1)
        Me.Panel2.Controls.Add(Me.lblgroupnm)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel2.Location = New System.Drawing.Point(5, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(571, 232)
        Me.Panel2.TabIndex = 5656
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.Navy
        Me.LBMessage.Location = New System.Drawing.Point(349, 187)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(217, 21)
        Me.LBMessage.TabIndex = 1002
        Me.LBMessage.Text = "Message"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnexit1)
        Me.Panel1.Controls.Add(Me.btndelete1)
        Me.Panel1.Controls.Add(Me.btnsave1)
        Me.Panel1.Controls.Add(Me.btnnew1)
        Me.Panel1.Location = New System.Drawing.Point(4, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(343, 38)
        Me.Panel1.TabIndex = 6565
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.Location = New System.Drawing.Point(253, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 66
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndelete1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndelete1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.Location = New System.Drawing.Point(172, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 99
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.Location = New System.Drawing.Point(91, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 999
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnnew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnnew1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.Location = New System.Drawing.Point(10, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 77
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(581, 28)
        Me.lbltitle.TabIndex = 505
        Me.lbltitle.Text = "SUBGROUP   MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(436, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 506
        Me.lblmode.Text = "INSERT MODE"
        '
        'Gridtxt1
        '
        Me.Gridtxt1.BackColor = System.Drawing.SystemColors.Control
        Me.Gridtxt1.DbQuery = "select GrpNme,CdGrp from MstGrp"
        Me.Gridtxt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gridtxt1.Location = New System.Drawing.Point(103, 103)
        Me.Gridtxt1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Gridtxt1.Name = "Gridtxt1"
        Me.Gridtxt1.Size = New System.Drawing.Size(241, 23)
        Me.Gridtxt1.TabIndex = 3
        Me.Gridtxt1.TabNm = "MstGrp"
        Me.Gridtxt1.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxt1.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(8, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 6566
        Me.LblRight.Text = "Rights"
        '
        'Frm102_Subgroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(580, 274)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm102_Subgroup"
        Me.Text = "Subgroup"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lboxsubgroup As System.Windows.Forms.ListBox
    Friend WithEvents txtorder2 As System.Windows.Forms.TextBox
    Friend WithEvents lblorder2 As System.Windows.Forms.Label
    Friend WithEvents txtorder1 As System.Windows.Forms.TextBox
    Friend WithEvents lblorder1 As System.Windows.Forms.Label
    Friend WithEvents lblgroupnm As System.Windows.Forms.Label
    Friend WithEvents txtale As System.Windows.Forms.TextBox
    Friend WithEvents lblaliase As System.Windows.Forms.Label
    Friend WithEvents txtsubgrpnm As System.Windows.Forms.TextBox
    Friend WithEvents lblnme As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents Gridtxt1 As Inventory.gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
