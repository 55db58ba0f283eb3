Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NEWRep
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
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Tc1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.txtf3 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.R10 = New System.Windows.Forms.RadioButton
        Me.R9 = New System.Windows.Forms.RadioButton
        Me.R8 = New System.Windows.Forms.RadioButton
        Me.R7 = New System.Windows.Forms.RadioButton
        Me.R6 = New System.Windows.Forms.RadioButton
        Me.R5 = New System.Windows.Forms.RadioButton
        Me.R4 = New System.Windows.Forms.RadioButton
        Me.R3 = New System.Windows.Forms.RadioButton
        Me.R2 = New System.Windows.Forms.RadioButton
        Me.R1 = New System.Windows.Forms.RadioButton
        Me.lbl3 = New System.Windows.Forms.Label
        Me.txtf2 = New System.Windows.Forms.TextBox
        Me.lbl2 = New System.Windows.Forms.Label
        Me.txtf1 = New System.Windows.Forms.TextBox
        Me.lbl1 = New System.Windows.Forms.Label
        Me.Tc1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(715, 8)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(715, 8)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Tc1
        '
        Me.Tc1.Controls.Add(Me.TabPage1)
        Me.Tc1.Controls.Add(Me.TabPage2)
        Me.Tc1.Controls.Add(Me.TabPage3)
        Me.Tc1.Location = New System.Drawing.Point(12, 12)
        Me.Tc1.Name = "Tc1"
        Me.Tc1.SelectedIndex = 0
        Me.Tc1.Size = New System.Drawing.Size(723, 34)
        Me.Tc1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(715, 8)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(180, 5)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(88, 22)
        Me.DateTimePicker3.TabIndex = 3
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker4.Location = New System.Drawing.Point(58, 5)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(88, 22)
        Me.DateTimePicker4.TabIndex = 2
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(104, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 25)
        Me.Button3.TabIndex = 47
        Me.Button3.Text = "E X I T"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(19, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 25)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "S H O W"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(15, 65)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton4.TabIndex = 2
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "RadioButton2"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(15, 42)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "RadioButton2"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(15, 19)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton6.TabIndex = 0
        Me.RadioButton6.Text = "RadioButton1"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(145, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 21)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "From"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.txtf3)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.lbl3)
        Me.Panel3.Controls.Add(Me.txtf2)
        Me.Panel3.Controls.Add(Me.lbl2)
        Me.Panel3.Controls.Add(Me.txtf1)
        Me.Panel3.Controls.Add(Me.lbl1)
        Me.Panel3.Location = New System.Drawing.Point(13, 49)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(709, 454)
        Me.Panel3.TabIndex = 122
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(18, 411)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 121
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(505, 402)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 37)
        Me.Panel5.TabIndex = 118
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
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(217, 402)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 37)
        Me.Panel4.TabIndex = 117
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
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(7, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'txtf3
        '
        Me.txtf3.Location = New System.Drawing.Point(101, 77)
        Me.txtf3.Name = "txtf3"
        Me.txtf3.Size = New System.Drawing.Size(165, 20)
        Me.txtf3.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.R10)
        Me.GroupBox1.Controls.Add(Me.R9)
        Me.GroupBox1.Controls.Add(Me.R8)
        Me.GroupBox1.Controls.Add(Me.R7)
        Me.GroupBox1.Controls.Add(Me.R6)
        Me.GroupBox1.Controls.Add(Me.R5)
        Me.GroupBox1.Controls.Add(Me.R4)
        Me.GroupBox1.Controls.Add(Me.R3)
        Me.GroupBox1.Controls.Add(Me.R2)
        Me.GroupBox1.Controls.Add(Me.R1)
        Me.GroupBox1.Location = New System.Drawing.Point(33, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(233, 260)
        Me.GroupBox1.TabIndex = 120
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reports"
        '
        'R10
        '
        Me.R10.Location = New System.Drawing.Point(15, 217)
        Me.R10.Name = "R10"
        Me.R10.Size = New System.Drawing.Size(184, 13)
        Me.R10.TabIndex = 9
        Me.R10.TabStop = True
        Me.R10.UseVisualStyleBackColor = True
        Me.R10.Visible = False
        '
        'R9
        '
        Me.R9.Location = New System.Drawing.Point(15, 195)
        Me.R9.Name = "R9"
        Me.R9.Size = New System.Drawing.Size(184, 13)
        Me.R9.TabIndex = 8
        Me.R9.TabStop = True
        Me.R9.UseVisualStyleBackColor = True
        Me.R9.Visible = False
        '
        'R8
        '
        Me.R8.Location = New System.Drawing.Point(15, 173)
        Me.R8.Name = "R8"
        Me.R8.Size = New System.Drawing.Size(184, 13)
        Me.R8.TabIndex = 7
        Me.R8.TabStop = True
        Me.R8.UseVisualStyleBackColor = True
        Me.R8.Visible = False
        '
        'R7
        '
        Me.R7.Location = New System.Drawing.Point(15, 151)
        Me.R7.Name = "R7"
        Me.R7.Size = New System.Drawing.Size(184, 13)
        Me.R7.TabIndex = 6
        Me.R7.TabStop = True
        Me.R7.UseVisualStyleBackColor = True
        Me.R7.Visible = False
        '
        'R6
        '
        Me.R6.Location = New System.Drawing.Point(15, 129)
        Me.R6.Name = "R6"
        Me.R6.Size = New System.Drawing.Size(184, 13)
        Me.R6.TabIndex = 5
        Me.R6.TabStop = True
        Me.R6.UseVisualStyleBackColor = True
        Me.R6.Visible = False
        '
        'R5
        '
        Me.R5.Location = New System.Drawing.Point(15, 107)
        Me.R5.Name = "R5"
        Me.R5.Size = New System.Drawing.Size(184, 13)
        Me.R5.TabIndex = 4
        Me.R5.TabStop = True
        Me.R5.UseVisualStyleBackColor = True
        Me.R5.Visible = False
        '
        'R4
        '
        Me.R4.Location = New System.Drawing.Point(15, 85)
        Me.R4.Name = "R4"
        Me.R4.Size = New System.Drawing.Size(184, 13)
        Me.R4.TabIndex = 3
        Me.R4.TabStop = True
        Me.R4.UseVisualStyleBackColor = True
        Me.R4.Visible = False
        '
        'R3
        '
        Me.R3.Location = New System.Drawing.Point(15, 63)
        Me.R3.Name = "R3"
        Me.R3.Size = New System.Drawing.Size(184, 13)
        Me.R3.TabIndex = 2
        Me.R3.TabStop = True
        Me.R3.UseVisualStyleBackColor = True
        Me.R3.Visible = False
        '
        'R2
        '
        Me.R2.Location = New System.Drawing.Point(15, 41)
        Me.R2.Name = "R2"
        Me.R2.Size = New System.Drawing.Size(184, 13)
        Me.R2.TabIndex = 1
        Me.R2.TabStop = True
        Me.R2.UseVisualStyleBackColor = True
        Me.R2.Visible = False
        '
        'R1
        '
        Me.R1.Location = New System.Drawing.Point(15, 19)
        Me.R1.Name = "R1"
        Me.R1.Size = New System.Drawing.Size(184, 13)
        Me.R1.TabIndex = 0
        Me.R1.UseVisualStyleBackColor = True
        Me.R1.Visible = False
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(30, 81)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(13, 13)
        Me.lbl3.TabIndex = 10
        Me.lbl3.Text = "3"
        '
        'txtf2
        '
        Me.txtf2.Location = New System.Drawing.Point(101, 45)
        Me.txtf2.Name = "txtf2"
        Me.txtf2.Size = New System.Drawing.Size(165, 20)
        Me.txtf2.TabIndex = 9
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(30, 49)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(13, 13)
        Me.lbl2.TabIndex = 8
        Me.lbl2.Text = "2"
        '
        'txtf1
        '
        Me.txtf1.Location = New System.Drawing.Point(101, 16)
        Me.txtf1.Name = "txtf1"
        Me.txtf1.Size = New System.Drawing.Size(165, 20)
        Me.txtf1.TabIndex = 7
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(30, 20)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(13, 13)
        Me.lbl1.TabIndex = 6
        Me.lbl1.Text = "1"
        '
        'NEWRep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 510)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Tc1)
        Me.Name = "NEWRep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NEWRep"
        Me.Tc1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Tc1 As System.Windows.Forms.TabControl
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents txtf3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents R10 As System.Windows.Forms.RadioButton
    Friend WithEvents R9 As System.Windows.Forms.RadioButton
    Friend WithEvents R8 As System.Windows.Forms.RadioButton
    Friend WithEvents R7 As System.Windows.Forms.RadioButton
    Friend WithEvents R6 As System.Windows.Forms.RadioButton
    Friend WithEvents R5 As System.Windows.Forms.RadioButton
    Friend WithEvents R4 As System.Windows.Forms.RadioButton
    Friend WithEvents R3 As System.Windows.Forms.RadioButton
    Friend WithEvents R2 As System.Windows.Forms.RadioButton
    Friend WithEvents R1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents txtf2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents txtf1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
End Class
End Namespace
