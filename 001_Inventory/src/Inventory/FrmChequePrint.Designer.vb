Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChequePrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmChequePrint))
        Me.lbl10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.combosize = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnUP = New System.Windows.Forms.Button
        Me.btnDWN = New System.Windows.Forms.Button
        Me.btnRGT = New System.Windows.Forms.Button
        Me.btnLFT = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.lblntover = New System.Windows.Forms.Label
        Me.lblstmp2 = New System.Windows.Forms.Label
        Me.lblstmp1 = New System.Windows.Forms.Label
        Me.lblremark = New System.Windows.Forms.Label
        Me.lbldate = New System.Windows.Forms.Label
        Me.lblamtword = New System.Windows.Forms.Label
        Me.lblamtnum = New System.Windows.Forms.Label
        Me.lblprtynm = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblacpay = New System.Windows.Forms.Label
        Me.btnPrintPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.txtX = New System.Windows.Forms.TextBox
        Me.txtY = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btnfont = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl10
        '
        Me.lbl10.AutoSize = True
        Me.lbl10.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbl10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl10.Location = New System.Drawing.Point(310, 227)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(32, 17)
        Me.lbl10.TabIndex = 60
        Me.lbl10.Text = "      "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Font Size :"
        '
        'combosize
        '
        Me.combosize.Enabled = False
        Me.combosize.FormattingEnabled = True
        Me.combosize.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.combosize.Location = New System.Drawing.Point(57, 22)
        Me.combosize.Name = "combosize"
        Me.combosize.Size = New System.Drawing.Size(76, 21)
        Me.combosize.TabIndex = 58
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnUP)
        Me.GroupBox2.Controls.Add(Me.btnDWN)
        Me.GroupBox2.Controls.Add(Me.btnRGT)
        Me.GroupBox2.Controls.Add(Me.btnLFT)
        Me.GroupBox2.Location = New System.Drawing.Point(296, 392)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 98)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Move"
        '
        'btnUP
        '
        Me.btnUP.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUP.Location = New System.Drawing.Point(47, 16)
        Me.btnUP.Name = "btnUP"
        Me.btnUP.Size = New System.Drawing.Size(38, 29)
        Me.btnUP.TabIndex = 10
        Me.btnUP.Text = "^"
        Me.btnUP.UseVisualStyleBackColor = True
        '
        'btnDWN
        '
        Me.btnDWN.Location = New System.Drawing.Point(47, 51)
        Me.btnDWN.Name = "btnDWN"
        Me.btnDWN.Size = New System.Drawing.Size(38, 29)
        Me.btnDWN.TabIndex = 9
        Me.btnDWN.Text = "V"
        Me.btnDWN.UseVisualStyleBackColor = True
        '
        'btnRGT
        '
        Me.btnRGT.Location = New System.Drawing.Point(87, 51)
        Me.btnRGT.Name = "btnRGT"
        Me.btnRGT.Size = New System.Drawing.Size(38, 29)
        Me.btnRGT.TabIndex = 8
        Me.btnRGT.Text = ">"
        Me.btnRGT.UseVisualStyleBackColor = True
        '
        'btnLFT
        '
        Me.btnLFT.Location = New System.Drawing.Point(7, 51)
        Me.btnLFT.Name = "btnLFT"
        Me.btnLFT.Size = New System.Drawing.Size(38, 29)
        Me.btnLFT.TabIndex = 7
        Me.btnLFT.Text = "<"
        Me.btnLFT.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox6)
        Me.GroupBox1.Controls.Add(Me.CheckBox7)
        Me.GroupBox1.Controls.Add(Me.CheckBox8)
        Me.GroupBox1.Controls.Add(Me.CheckBox9)
        Me.GroupBox1.Controls.Add(Me.CheckBox5)
        Me.GroupBox1.Controls.Add(Me.CheckBox4)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 317)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(129, 173)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cheque Label :"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Location = New System.Drawing.Point(19, 115)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(67, 17)
        Me.CheckBox6.TabIndex = 31
        Me.CheckBox6.Text = "Not over"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Location = New System.Drawing.Point(19, 84)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(65, 17)
        Me.CheckBox7.TabIndex = 30
        Me.CheckBox7.Text = "Stemp-2"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Location = New System.Drawing.Point(19, 100)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(65, 17)
        Me.CheckBox8.TabIndex = 29
        Me.CheckBox8.Text = "Stemp-1"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Location = New System.Drawing.Point(19, 132)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox9.TabIndex = 28
        Me.CheckBox9.Text = "Remark"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Location = New System.Drawing.Point(19, 50)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(49, 17)
        Me.CheckBox5.TabIndex = 27
        Me.CheckBox5.Text = "Date"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(19, 34)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox4.TabIndex = 26
        Me.CheckBox4.Text = "Amount Word"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(19, 17)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(87, 17)
        Me.CheckBox3.TabIndex = 25
        Me.CheckBox3.Text = "Amount Num"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(19, 151)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox2.TabIndex = 24
        Me.CheckBox2.Text = "Party Name"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(19, 67)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox1.TabIndex = 23
        Me.CheckBox1.Text = "AC Pay"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'lblntover
        '
        Me.lblntover.AutoSize = True
        Me.lblntover.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblntover.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblntover.Location = New System.Drawing.Point(293, 210)
        Me.lblntover.Name = "lblntover"
        Me.lblntover.Size = New System.Drawing.Size(65, 17)
        Me.lblntover.TabIndex = 55
        Me.lblntover.Text = "Not Over"
        '
        'lblstmp2
        '
        Me.lblstmp2.AutoSize = True
        Me.lblstmp2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblstmp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstmp2.Location = New System.Drawing.Point(208, 555)
        Me.lblstmp2.Name = "lblstmp2"
        Me.lblstmp2.Size = New System.Drawing.Size(61, 17)
        Me.lblstmp2.TabIndex = 54
        Me.lblstmp2.Text = "Stemp-2"
        '
        'lblstmp1
        '
        Me.lblstmp1.AutoSize = True
        Me.lblstmp1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblstmp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstmp1.Location = New System.Drawing.Point(218, 34)
        Me.lblstmp1.Name = "lblstmp1"
        Me.lblstmp1.Size = New System.Drawing.Size(61, 17)
        Me.lblstmp1.TabIndex = 53
        Me.lblstmp1.Text = "Stemp-1"
        '
        'lblremark
        '
        Me.lblremark.AutoSize = True
        Me.lblremark.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblremark.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremark.Location = New System.Drawing.Point(591, 198)
        Me.lblremark.Name = "lblremark"
        Me.lblremark.Size = New System.Drawing.Size(82, 20)
        Me.lblremark.TabIndex = 52
        Me.lblremark.Text = "    Remark    "
        Me.lblremark.UseCompatibleTextRendering = True
        '
        'lbldate
        '
        Me.lbldate.AutoSize = True
        Me.lbldate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldate.Location = New System.Drawing.Point(601, 48)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(38, 17)
        Me.lbldate.TabIndex = 51
        Me.lbldate.Text = "Date"
        '
        'lblamtword
        '
        Me.lblamtword.AutoSize = True
        Me.lblamtword.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblamtword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamtword.Location = New System.Drawing.Point(106, 134)
        Me.lblamtword.Name = "lblamtword"
        Me.lblamtword.Size = New System.Drawing.Size(94, 17)
        Me.lblamtword.TabIndex = 50
        Me.lblamtword.Text = "Amount Word"
        '
        'lblamtnum
        '
        Me.lblamtnum.AutoSize = True
        Me.lblamtnum.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblamtnum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamtnum.Location = New System.Drawing.Point(506, 157)
        Me.lblamtnum.Name = "lblamtnum"
        Me.lblamtnum.Size = New System.Drawing.Size(112, 17)
        Me.lblamtnum.TabIndex = 49
        Me.lblamtnum.Text = "Amount Numeric"
        '
        'lblprtynm
        '
        Me.lblprtynm.AutoSize = True
        Me.lblprtynm.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblprtynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprtynm.Location = New System.Drawing.Point(208, 83)
        Me.lblprtynm.Name = "lblprtynm"
        Me.lblprtynm.Size = New System.Drawing.Size(82, 17)
        Me.lblprtynm.TabIndex = 48
        Me.lblprtynm.Text = "Party Name"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(221, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 20)
        Me.Button2.TabIndex = 47
        Me.Button2.Text = "Add"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Enter label :"
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(86, 17)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(129, 20)
        Me.TextBox1.TabIndex = 45
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(178, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(83, 36)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "E&xit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblacpay
        '
        Me.lblacpay.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.lblacpay.AutoSize = True
        Me.lblacpay.BackColor = System.Drawing.Color.Transparent
        Me.lblacpay.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblacpay.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblacpay.Location = New System.Drawing.Point(22, 21)
        Me.lblacpay.Margin = New System.Windows.Forms.Padding(0)
        Me.lblacpay.Name = "lblacpay"
        Me.lblacpay.Size = New System.Drawing.Size(117, 20)
        Me.lblacpay.TabIndex = 43
        Me.lblacpay.Text = " A\C Payee    Only"
        Me.lblacpay.UseCompatibleTextRendering = True
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(91, 19)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(84, 36)
        Me.btnPrintPreview.TabIndex = 42
        Me.btnPrintPreview.Text = "&print"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(6, 19)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(84, 36)
        Me.btnPrint.TabIndex = 41
        Me.btnPrint.Text = "Print Pre&view"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDocument1
        '
        '
        'PageSetupDialog1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'txtX
        '
        Me.txtX.Enabled = False
        Me.txtX.Location = New System.Drawing.Point(22, 33)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(46, 20)
        Me.txtX.TabIndex = 61
        '
        'txtY
        '
        Me.txtY.Enabled = False
        Me.txtY.Location = New System.Drawing.Point(74, 33)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(46, 20)
        Me.txtY.TabIndex = 62
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "X"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 13)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Y"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 59)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(126, 31)
        Me.Button3.TabIndex = 65
        Me.Button3.Text = "Save location and Size"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtY)
        Me.GroupBox3.Controls.Add(Me.txtX)
        Me.GroupBox3.Location = New System.Drawing.Point(147, 392)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(143, 98)
        Me.GroupBox3.TabIndex = 66
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Location :"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(147, 333)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(281, 53)
        Me.GroupBox4.TabIndex = 67
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Label Name :"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnfont)
        Me.GroupBox5.Controls.Add(Me.combosize)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Location = New System.Drawing.Point(443, 351)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(267, 67)
        Me.GroupBox5.TabIndex = 68
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Font :"
        '
        'btnfont
        '
        Me.btnfont.Location = New System.Drawing.Point(138, 20)
        Me.btnfont.Name = "btnfont"
        Me.btnfont.Size = New System.Drawing.Size(122, 23)
        Me.btnfont.TabIndex = 73
        Me.btnfont.Text = "Change Font and Size" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnfont.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(-9, 306)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(760, 10)
        Me.GroupBox6.TabIndex = 69
        Me.GroupBox6.TabStop = False
        '
        'Label6
        '
        Me.Label6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 31)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 20)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "________________    "
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 1)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(141, 20)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "________________    "
        Me.Label7.UseCompatibleTextRendering = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnPrint)
        Me.GroupBox7.Controls.Add(Me.btnPrintPreview)
        Me.GroupBox7.Controls.Add(Me.Button1)
        Me.GroupBox7.Location = New System.Drawing.Point(443, 423)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(267, 67)
        Me.GroupBox7.TabIndex = 74
        Me.GroupBox7.TabStop = False
        '
        'FrmChequePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 502)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblacpay)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblntover)
        Me.Controls.Add(Me.lblstmp2)
        Me.Controls.Add(Me.lblstmp1)
        Me.Controls.Add(Me.lblremark)
        Me.Controls.Add(Me.lbldate)
        Me.Controls.Add(Me.lblamtword)
        Me.Controls.Add(Me.lblamtnum)
        Me.Controls.Add(Me.lblprtynm)
        Me.Controls.Add(Me.lbl10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmChequePrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents combosize As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUP As System.Windows.Forms.Button
    Friend WithEvents btnDWN As System.Windows.Forms.Button
    Friend WithEvents btnRGT As System.Windows.Forms.Button
    Friend WithEvents btnLFT As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblntover As System.Windows.Forms.Label
    Friend WithEvents lblstmp2 As System.Windows.Forms.Label
    Friend WithEvents lblstmp1 As System.Windows.Forms.Label
    Friend WithEvents lblremark As System.Windows.Forms.Label
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents lblamtword As System.Windows.Forms.Label
    Friend WithEvents lblamtnum As System.Windows.Forms.Label
    Friend WithEvents lblprtynm As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblacpay As System.Windows.Forms.Label
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents btnfont As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
End Class
End Namespace
