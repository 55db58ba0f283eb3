Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_target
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
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblval = New System.Windows.Forms.Label
        Me.lblnetval = New System.Windows.Forms.Label
        Me.txttotal = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblstartdate = New System.Windows.Forms.Label
        Me.Gridwo = New Inventory.gridtxt1()
        Me.txt12 = New System.Windows.Forms.TextBox
        Me.txteleventh = New System.Windows.Forms.TextBox
        Me.txttenth = New System.Windows.Forms.TextBox
        Me.txtnineth = New System.Windows.Forms.TextBox
        Me.txteight = New System.Windows.Forms.TextBox
        Me.txtseventh = New System.Windows.Forms.TextBox
        Me.txtsixth = New System.Windows.Forms.TextBox
        Me.txtfifth = New System.Windows.Forms.TextBox
        Me.txtfourth = New System.Windows.Forms.TextBox
        Me.txtthird = New System.Windows.Forms.TextBox
        Me.txtsecond = New System.Windows.Forms.TextBox
        Me.txtfirst = New System.Windows.Forms.TextBox
        Me.lblwono = New System.Windows.Forms.Label
        Me.lbl7 = New System.Windows.Forms.Label
        Me.lbl5 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lbl11 = New System.Windows.Forms.Label
        Me.lbl10 = New System.Windows.Forms.Label
        Me.lbl9 = New System.Windows.Forms.Label
        Me.lbl8 = New System.Windows.Forms.Label
        Me.lbl6 = New System.Windows.Forms.Label
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lbl12 = New System.Windows.Forms.Label
        Me.PanBtn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, -1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(421, 28)
        Me.lbltitle.TabIndex = 75
        Me.lbltitle.Text = "Monthly Target"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(2, 424)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(416, 33)
        Me.PanBtn.TabIndex = 557
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(232, 3)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 21)
        Me.btnexit1.TabIndex = 16
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(151, 3)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 21)
        Me.btnsave1.TabIndex = 14
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(70, 3)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 21)
        Me.btnnew1.TabIndex = 15
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 558
        Me.LblRight.Text = "Rights"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblval)
        Me.Panel1.Controls.Add(Me.lblnetval)
        Me.Panel1.Controls.Add(Me.txttotal)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblstartdate)
        Me.Panel1.Controls.Add(Me.Gridwo)
        Me.Panel1.Controls.Add(Me.txt12)
        Me.Panel1.Controls.Add(Me.txteleventh)
        Me.Panel1.Controls.Add(Me.txttenth)
        Me.Panel1.Controls.Add(Me.txtnineth)
        Me.Panel1.Controls.Add(Me.txteight)
        Me.Panel1.Controls.Add(Me.txtseventh)
        Me.Panel1.Controls.Add(Me.txtsixth)
        Me.Panel1.Controls.Add(Me.txtfifth)
        Me.Panel1.Controls.Add(Me.txtfourth)
        Me.Panel1.Controls.Add(Me.txtthird)
        Me.Panel1.Controls.Add(Me.txtsecond)
        Me.Panel1.Controls.Add(Me.txtfirst)
        Me.Panel1.Controls.Add(Me.lblwono)
        Me.Panel1.Controls.Add(Me.lbl7)
        Me.Panel1.Controls.Add(Me.lbl5)
        Me.Panel1.Controls.Add(Me.lbl3)
        Me.Panel1.Controls.Add(Me.lbl11)
        Me.Panel1.Controls.Add(Me.lbl10)
        Me.Panel1.Controls.Add(Me.lbl9)
        Me.Panel1.Controls.Add(Me.lbl8)
        Me.Panel1.Controls.Add(Me.lbl6)
        Me.Panel1.Controls.Add(Me.lbl4)
        Me.Panel1.Controls.Add(Me.lbl2)
        Me.Panel1.Controls.Add(Me.lbl1)
        Me.Panel1.Controls.Add(Me.lbl12)
        Me.Panel1.Location = New System.Drawing.Point(2, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 392)
        Me.Panel1.TabIndex = 559
        '
        'lblval
        '
        Me.lblval.AutoSize = True
        Me.lblval.Location = New System.Drawing.Point(304, 54)
        Me.lblval.Name = "lblval"
        Me.lblval.Size = New System.Drawing.Size(39, 13)
        Me.lblval.TabIndex = 108
        Me.lblval.Text = "Label4"
        '
        'lblnetval
        '
        Me.lblnetval.AutoSize = True
        Me.lblnetval.Location = New System.Drawing.Point(243, 55)
        Me.lblnetval.Name = "lblnetval"
        Me.lblnetval.Size = New System.Drawing.Size(54, 13)
        Me.lblnetval.TabIndex = 107
        Me.lblnetval.Text = "Net Value"
        '
        'txttotal
        '
        Me.txttotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttotal.Location = New System.Drawing.Point(152, 356)
        Me.txttotal.Name = "txttotal"
        Me.txttotal.Size = New System.Drawing.Size(100, 20)
        Me.txttotal.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(58, 360)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "Total target"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(243, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "Start Date"
        '
        'lblstartdate
        '
        Me.lblstartdate.AutoSize = True
        Me.lblstartdate.Location = New System.Drawing.Point(304, 24)
        Me.lblstartdate.Name = "lblstartdate"
        Me.lblstartdate.Size = New System.Drawing.Size(39, 13)
        Me.lblstartdate.TabIndex = 103
        Me.lblstartdate.Text = "Label1"
        '
        'Gridwo
        '
        Me.Gridwo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridwo.CheckValue = False
        Me.Gridwo.DbQuery = Nothing
        Me.Gridwo.Location = New System.Drawing.Point(131, 21)
        Me.Gridwo.Name = "Gridwo"
        Me.Gridwo.Size = New System.Drawing.Size(92, 23)
        Me.Gridwo.TabIndex = 0
        Me.Gridwo.TabNm = Nothing
        Me.Gridwo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridwo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txt12
        '
        Me.txt12.Location = New System.Drawing.Point(152, 324)
        Me.txt12.Name = "txt12"
        Me.txt12.Size = New System.Drawing.Size(100, 20)
        Me.txt12.TabIndex = 12
        '
        'txteleventh
        '
        Me.txteleventh.Location = New System.Drawing.Point(152, 302)
        Me.txteleventh.Name = "txteleventh"
        Me.txteleventh.Size = New System.Drawing.Size(100, 20)
        Me.txteleventh.TabIndex = 11
        '
        'txttenth
        '
        Me.txttenth.Location = New System.Drawing.Point(152, 280)
        Me.txttenth.Name = "txttenth"
        Me.txttenth.Size = New System.Drawing.Size(100, 20)
        Me.txttenth.TabIndex = 10
        '
        'txtnineth
        '
        Me.txtnineth.Location = New System.Drawing.Point(152, 258)
        Me.txtnineth.Name = "txtnineth"
        Me.txtnineth.Size = New System.Drawing.Size(100, 20)
        Me.txtnineth.TabIndex = 9
        '
        'txteight
        '
        Me.txteight.Location = New System.Drawing.Point(152, 236)
        Me.txteight.Name = "txteight"
        Me.txteight.Size = New System.Drawing.Size(100, 20)
        Me.txteight.TabIndex = 8
        '
        'txtseventh
        '
        Me.txtseventh.Location = New System.Drawing.Point(152, 214)
        Me.txtseventh.Name = "txtseventh"
        Me.txtseventh.Size = New System.Drawing.Size(100, 20)
        Me.txtseventh.TabIndex = 7
        '
        'txtsixth
        '
        Me.txtsixth.Location = New System.Drawing.Point(152, 192)
        Me.txtsixth.Name = "txtsixth"
        Me.txtsixth.Size = New System.Drawing.Size(100, 20)
        Me.txtsixth.TabIndex = 6
        '
        'txtfifth
        '
        Me.txtfifth.Location = New System.Drawing.Point(152, 170)
        Me.txtfifth.Name = "txtfifth"
        Me.txtfifth.Size = New System.Drawing.Size(100, 20)
        Me.txtfifth.TabIndex = 5
        '
        'txtfourth
        '
        Me.txtfourth.Location = New System.Drawing.Point(152, 148)
        Me.txtfourth.Name = "txtfourth"
        Me.txtfourth.Size = New System.Drawing.Size(100, 20)
        Me.txtfourth.TabIndex = 4
        '
        'txtthird
        '
        Me.txtthird.Location = New System.Drawing.Point(152, 126)
        Me.txtthird.Name = "txtthird"
        Me.txtthird.Size = New System.Drawing.Size(100, 20)
        Me.txtthird.TabIndex = 3
        '
        'txtsecond
        '
        Me.txtsecond.Location = New System.Drawing.Point(152, 104)
        Me.txtsecond.Name = "txtsecond"
        Me.txtsecond.Size = New System.Drawing.Size(100, 20)
        Me.txtsecond.TabIndex = 2
        '
        'txtfirst
        '
        Me.txtfirst.Location = New System.Drawing.Point(152, 83)
        Me.txtfirst.Name = "txtfirst"
        Me.txtfirst.Size = New System.Drawing.Size(100, 20)
        Me.txtfirst.TabIndex = 1
        '
        'lblwono
        '
        Me.lblwono.AutoSize = True
        Me.lblwono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwono.ForeColor = System.Drawing.Color.Navy
        Me.lblwono.Location = New System.Drawing.Point(24, 21)
        Me.lblwono.Name = "lblwono"
        Me.lblwono.Size = New System.Drawing.Size(101, 16)
        Me.lblwono.TabIndex = 102
        Me.lblwono.Text = "Work Order No."
        '
        'lbl7
        '
        Me.lbl7.AutoSize = True
        Me.lbl7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl7.ForeColor = System.Drawing.Color.Navy
        Me.lbl7.Location = New System.Drawing.Point(74, 219)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(32, 16)
        Me.lbl7.TabIndex = 99
        Me.lbl7.Text = "July"
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.ForeColor = System.Drawing.Color.Navy
        Me.lbl5.Location = New System.Drawing.Point(74, 175)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(34, 16)
        Me.lbl5.TabIndex = 96
        Me.lbl5.Text = "May"
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.ForeColor = System.Drawing.Color.Navy
        Me.lbl3.Location = New System.Drawing.Point(74, 131)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(45, 16)
        Me.lbl3.TabIndex = 95
        Me.lbl3.Text = "March"
        '
        'lbl11
        '
        Me.lbl11.AutoSize = True
        Me.lbl11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl11.ForeColor = System.Drawing.Color.Navy
        Me.lbl11.Location = New System.Drawing.Point(74, 307)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(72, 16)
        Me.lbl11.TabIndex = 91
        Me.lbl11.Text = "November"
        '
        'lbl10
        '
        Me.lbl10.AutoSize = True
        Me.lbl10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl10.ForeColor = System.Drawing.Color.Navy
        Me.lbl10.Location = New System.Drawing.Point(74, 285)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(56, 16)
        Me.lbl10.TabIndex = 89
        Me.lbl10.Text = "October"
        '
        'lbl9
        '
        Me.lbl9.AutoSize = True
        Me.lbl9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl9.ForeColor = System.Drawing.Color.Navy
        Me.lbl9.Location = New System.Drawing.Point(74, 263)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(75, 16)
        Me.lbl9.TabIndex = 86
        Me.lbl9.Text = "September"
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.ForeColor = System.Drawing.Color.Navy
        Me.lbl8.Location = New System.Drawing.Point(74, 241)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(50, 16)
        Me.lbl8.TabIndex = 85
        Me.lbl8.Text = "Augest"
        '
        'lbl6
        '
        Me.lbl6.AutoSize = True
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.ForeColor = System.Drawing.Color.Navy
        Me.lbl6.Location = New System.Drawing.Point(74, 197)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(37, 16)
        Me.lbl6.TabIndex = 83
        Me.lbl6.Text = "June"
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.ForeColor = System.Drawing.Color.Navy
        Me.lbl4.Location = New System.Drawing.Point(74, 153)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(35, 16)
        Me.lbl4.TabIndex = 81
        Me.lbl4.Text = "April"
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.ForeColor = System.Drawing.Color.Navy
        Me.lbl2.Location = New System.Drawing.Point(74, 109)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(62, 16)
        Me.lbl2.TabIndex = 78
        Me.lbl2.Text = "February"
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.Navy
        Me.lbl1.Location = New System.Drawing.Point(74, 87)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(56, 16)
        Me.lbl1.TabIndex = 77
        Me.lbl1.Text = "January"
        '
        'lbl12
        '
        Me.lbl12.AutoSize = True
        Me.lbl12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl12.ForeColor = System.Drawing.Color.Navy
        Me.lbl12.Location = New System.Drawing.Point(74, 328)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(72, 16)
        Me.lbl12.TabIndex = 92
        Me.lbl12.Text = "Desember"
        '
        'Frm_target
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 458)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.PanBtn)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_target"
        Me.Text = "Frm_Target"
        Me.PanBtn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Gridwo As Inventory.gridtxt1
    Friend WithEvents txt12 As System.Windows.Forms.TextBox
    Friend WithEvents txteleventh As System.Windows.Forms.TextBox
    Friend WithEvents txttenth As System.Windows.Forms.TextBox
    Friend WithEvents txtnineth As System.Windows.Forms.TextBox
    Friend WithEvents txteight As System.Windows.Forms.TextBox
    Friend WithEvents txtseventh As System.Windows.Forms.TextBox
    Friend WithEvents txtsixth As System.Windows.Forms.TextBox
    Friend WithEvents txtfifth As System.Windows.Forms.TextBox
    Friend WithEvents txtfourth As System.Windows.Forms.TextBox
    Friend WithEvents txtthird As System.Windows.Forms.TextBox
    Friend WithEvents txtsecond As System.Windows.Forms.TextBox
    Friend WithEvents txtfirst As System.Windows.Forms.TextBox
    Friend WithEvents lblwono As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lblstartdate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblval As System.Windows.Forms.Label
    Friend WithEvents lblnetval As System.Windows.Forms.Label
    Friend WithEvents txttotal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
