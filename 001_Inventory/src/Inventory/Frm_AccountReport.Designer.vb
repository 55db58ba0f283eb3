Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AccountReport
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
        Me.chkledger = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnledger = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.btnpanelexit = New System.Windows.Forms.Button()
        Me.rbtLSelectAll = New System.Windows.Forms.RadioButton()
        Me.rbtLUnselectAll = New System.Windows.Forms.RadioButton()
        Me.ChkSelectAll = New System.Windows.Forms.CheckedListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.rbtRUnselectAll = New System.Windows.Forms.RadioButton()
        Me.rbtRSelectAll = New System.Windows.Forms.RadioButton()
        Me.ChkUnSelectAll = New System.Windows.Forms.CheckedListBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gridledger = New Inventory.gridtxt1()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TxtDiscSz = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.rbdtnsummary = New System.Windows.Forms.RadioButton()
        Me.rbdtndetail = New System.Windows.Forms.RadioButton()
        Me.chkall = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkdedtype = New System.Windows.Forms.CheckBox()
        Me.chkpaytyp = New System.Windows.Forms.CheckBox()
        Me.chkrectyp = New System.Windows.Forms.CheckBox()
        Me.chksaletyp = New System.Windows.Forms.CheckBox()
        Me.chkpurtyp = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.rbdtndesc = New System.Windows.Forms.RadioButton()
        Me.rbdtnass = New System.Windows.Forms.RadioButton()
        Me.lblorderby = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rbdtndate = New System.Windows.Forms.RadioButton()
        Me.rbdtnvoucher = New System.Windows.Forms.RadioButton()
        Me.rdbtntype = New System.Windows.Forms.RadioButton()
        Me.rbdtnledme = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkzero = New System.Windows.Forms.CheckBox()
        Me.chksrno = New System.Windows.Forms.CheckBox()
        Me.chkdesc = New System.Windows.Forms.CheckBox()
        Me.chkclosingbal = New System.Windows.Forms.CheckBox()
        Me.chktype = New System.Windows.Forms.CheckBox()
        Me.chkvoucher = New System.Windows.Forms.CheckBox()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(690, 28)
        Me.lbltitle.TabIndex = 1605
        Me.lbltitle.Text = "A c c o u n t   L e d g e r   R e p o r t"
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
        'chkledger
        '
        Me.chkledger.Location = New System.Drawing.Point(4, 12)
        Me.chkledger.Name = "chkledger"
        Me.chkledger.Size = New System.Drawing.Size(90, 21)
        Me.chkledger.TabIndex = 50
        Me.chkledger.Text = "Ledger Name"
        Me.chkledger.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.dtpickerfrom)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(104, 304)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(272, 38)
        Me.Panel3.TabIndex = 52
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(174, 9)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(91, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(47, 9)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(95, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(145, 12)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(6, 12)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnledger)
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(383, 304)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(264, 38)
        Me.Panel5.TabIndex = 53
        '
        'btnledger
        '
        Me.btnledger.Location = New System.Drawing.Point(174, 6)
        Me.btnledger.Name = "btnledger"
        Me.btnledger.Size = New System.Drawing.Size(75, 25)
        Me.btnledger.TabIndex = 135
        Me.btnledger.Text = "Ledger"
        Me.btnledger.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(92, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(7, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.btnpanelexit)
        Me.Panel16.Controls.Add(Me.rbtLSelectAll)
        Me.Panel16.Controls.Add(Me.rbtLUnselectAll)
        Me.Panel16.Controls.Add(Me.ChkSelectAll)
        Me.Panel16.Location = New System.Drawing.Point(385, 17)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(276, 280)
        Me.Panel16.TabIndex = 82
        '
        'btnpanelexit
        '
        Me.btnpanelexit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnpanelexit.Location = New System.Drawing.Point(218, 250)
        Me.btnpanelexit.Name = "btnpanelexit"
        Me.btnpanelexit.Size = New System.Drawing.Size(29, 24)
        Me.btnpanelexit.TabIndex = 85
        Me.btnpanelexit.Text = "X"
        Me.btnpanelexit.UseVisualStyleBackColor = True
        '
        'rbtLSelectAll
        '
        Me.rbtLSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtLSelectAll.Location = New System.Drawing.Point(3, 252)
        Me.rbtLSelectAll.Name = "rbtLSelectAll"
        Me.rbtLSelectAll.Size = New System.Drawing.Size(88, 20)
        Me.rbtLSelectAll.TabIndex = 84
        Me.rbtLSelectAll.TabStop = True
        Me.rbtLSelectAll.Text = "Select All"
        Me.rbtLSelectAll.UseVisualStyleBackColor = True
        '
        'rbtLUnselectAll
        '
        Me.rbtLUnselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtLUnselectAll.Location = New System.Drawing.Point(99, 252)
        Me.rbtLUnselectAll.Name = "rbtLUnselectAll"
        Me.rbtLUnselectAll.Size = New System.Drawing.Size(97, 20)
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
        Me.ChkSelectAll.Size = New System.Drawing.Size(269, 244)
        Me.ChkSelectAll.TabIndex = 81
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(9, 10)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(75, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.rbtRUnselectAll)
        Me.Panel17.Controls.Add(Me.rbtRSelectAll)
        Me.Panel17.Controls.Add(Me.ChkUnSelectAll)
        Me.Panel17.Location = New System.Drawing.Point(555, 406)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(351, 280)
        Me.Panel17.TabIndex = 119
        '
        'rbtRUnselectAll
        '
        Me.rbtRUnselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtRUnselectAll.Location = New System.Drawing.Point(133, 251)
        Me.rbtRUnselectAll.Name = "rbtRUnselectAll"
        Me.rbtRUnselectAll.Size = New System.Drawing.Size(149, 20)
        Me.rbtRUnselectAll.TabIndex = 84
        Me.rbtRUnselectAll.TabStop = True
        Me.rbtRUnselectAll.Text = "Unselect All"
        Me.rbtRUnselectAll.UseVisualStyleBackColor = True
        '
        'rbtRSelectAll
        '
        Me.rbtRSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtRSelectAll.Location = New System.Drawing.Point(-1, 251)
        Me.rbtRSelectAll.Name = "rbtRSelectAll"
        Me.rbtRSelectAll.Size = New System.Drawing.Size(129, 20)
        Me.rbtRSelectAll.TabIndex = 82
        Me.rbtRSelectAll.TabStop = True
        Me.rbtRSelectAll.Text = "Select All"
        Me.rbtRSelectAll.UseVisualStyleBackColor = True
        '
        'ChkUnSelectAll
        '
        Me.ChkUnSelectAll.FormattingEnabled = True
        Me.ChkUnSelectAll.Location = New System.Drawing.Point(2, 3)
        Me.ChkUnSelectAll.Name = "ChkUnSelectAll"
        Me.ChkUnSelectAll.Size = New System.Drawing.Size(344, 244)
        Me.ChkUnSelectAll.TabIndex = 81
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(496, 406)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(32, 23)
        Me.btnAdd.TabIndex = 120
        Me.btnAdd.Text = "<="
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(438, 406)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(32, 23)
        Me.btnRemove.TabIndex = 121
        Me.btnRemove.Text = "=>"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridledger)
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Panel16)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.chkledger)
        Me.Panel1.Location = New System.Drawing.Point(6, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(666, 356)
        Me.Panel1.TabIndex = 0
        '
        'gridledger
        '
        Me.gridledger.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridledger.CheckValue = False
        Me.gridledger.DbQuery = Nothing
        Me.gridledger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridledger.Location = New System.Drawing.Point(104, 10)
        Me.gridledger.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridledger.Name = "gridledger"
        Me.gridledger.Size = New System.Drawing.Size(275, 25)
        Me.gridledger.TabIndex = 51
        Me.gridledger.TabNm = Nothing
        Me.gridledger.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridledger.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.ComboBox1)
        Me.Panel10.Location = New System.Drawing.Point(6, 304)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(91, 38)
        Me.Panel10.TabIndex = 133
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.TxtDiscSz)
        Me.Panel9.Controls.Add(Me.Panel8)
        Me.Panel9.Controls.Add(Me.chkall)
        Me.Panel9.Controls.Add(Me.Panel4)
        Me.Panel9.Controls.Add(Me.Panel7)
        Me.Panel9.Controls.Add(Me.lblorderby)
        Me.Panel9.Controls.Add(Me.Panel6)
        Me.Panel9.Controls.Add(Me.Panel2)
        Me.Panel9.Location = New System.Drawing.Point(5, 41)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(374, 235)
        Me.Panel9.TabIndex = 132
        '
        'TxtDiscSz
        '
        Me.TxtDiscSz.Location = New System.Drawing.Point(327, 134)
        Me.TxtDiscSz.Name = "TxtDiscSz"
        Me.TxtDiscSz.Size = New System.Drawing.Size(36, 20)
        Me.TxtDiscSz.TabIndex = 139
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.rbdtnsummary)
        Me.Panel8.Controls.Add(Me.rbdtndetail)
        Me.Panel8.Location = New System.Drawing.Point(4, 163)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(103, 65)
        Me.Panel8.TabIndex = 138
        '
        'rbdtnsummary
        '
        Me.rbdtnsummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnsummary.Location = New System.Drawing.Point(7, 32)
        Me.rbdtnsummary.Name = "rbdtnsummary"
        Me.rbdtnsummary.Size = New System.Drawing.Size(101, 21)
        Me.rbdtnsummary.TabIndex = 82
        Me.rbdtnsummary.TabStop = True
        Me.rbdtnsummary.Text = "Summary"
        Me.rbdtnsummary.UseVisualStyleBackColor = True
        '
        'rbdtndetail
        '
        Me.rbdtndetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndetail.Location = New System.Drawing.Point(7, 7)
        Me.rbdtndetail.Name = "rbdtndetail"
        Me.rbdtndetail.Size = New System.Drawing.Size(101, 21)
        Me.rbdtndetail.TabIndex = 81
        Me.rbdtndetail.TabStop = True
        Me.rbdtndetail.Text = "Detail"
        Me.rbdtndetail.UseVisualStyleBackColor = True
        '
        'chkall
        '
        Me.chkall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkall.Location = New System.Drawing.Point(4, 3)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(101, 21)
        Me.chkall.TabIndex = 135
        Me.chkall.Text = "Select All Type"
        Me.chkall.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.chkdedtype)
        Me.Panel4.Controls.Add(Me.chkpaytyp)
        Me.Panel4.Controls.Add(Me.chkrectyp)
        Me.Panel4.Controls.Add(Me.chksaletyp)
        Me.Panel4.Controls.Add(Me.chkpurtyp)
        Me.Panel4.Location = New System.Drawing.Point(4, 27)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(102, 132)
        Me.Panel4.TabIndex = 133
        '
        'chkdedtype
        '
        Me.chkdedtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdedtype.Location = New System.Drawing.Point(7, 103)
        Me.chkdedtype.Name = "chkdedtype"
        Me.chkdedtype.Size = New System.Drawing.Size(103, 20)
        Me.chkdedtype.TabIndex = 60
        Me.chkdedtype.Text = "Deduction"
        Me.chkdedtype.UseVisualStyleBackColor = True
        '
        'chkpaytyp
        '
        Me.chkpaytyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpaytyp.Location = New System.Drawing.Point(7, 78)
        Me.chkpaytyp.Name = "chkpaytyp"
        Me.chkpaytyp.Size = New System.Drawing.Size(103, 20)
        Me.chkpaytyp.TabIndex = 59
        Me.chkpaytyp.Text = "Payment"
        Me.chkpaytyp.UseVisualStyleBackColor = True
        '
        'chkrectyp
        '
        Me.chkrectyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrectyp.Location = New System.Drawing.Point(7, 53)
        Me.chkrectyp.Name = "chkrectyp"
        Me.chkrectyp.Size = New System.Drawing.Size(103, 20)
        Me.chkrectyp.TabIndex = 58
        Me.chkrectyp.Text = "Receipt"
        Me.chkrectyp.UseVisualStyleBackColor = True
        '
        'chksaletyp
        '
        Me.chksaletyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksaletyp.Location = New System.Drawing.Point(7, 3)
        Me.chksaletyp.Name = "chksaletyp"
        Me.chksaletyp.Size = New System.Drawing.Size(103, 20)
        Me.chksaletyp.TabIndex = 56
        Me.chksaletyp.Text = "Sale"
        Me.chksaletyp.UseVisualStyleBackColor = True
        '
        'chkpurtyp
        '
        Me.chkpurtyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpurtyp.Location = New System.Drawing.Point(7, 28)
        Me.chkpurtyp.Name = "chkpurtyp"
        Me.chkpurtyp.Size = New System.Drawing.Size(103, 20)
        Me.chkpurtyp.TabIndex = 57
        Me.chkpurtyp.Text = "Purchase"
        Me.chkpurtyp.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.rbdtndesc)
        Me.Panel7.Controls.Add(Me.rbdtnass)
        Me.Panel7.Location = New System.Drawing.Point(111, 163)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(107, 65)
        Me.Panel7.TabIndex = 137
        '
        'rbdtndesc
        '
        Me.rbdtndesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndesc.Location = New System.Drawing.Point(5, 32)
        Me.rbdtndesc.Name = "rbdtndesc"
        Me.rbdtndesc.Size = New System.Drawing.Size(111, 21)
        Me.rbdtndesc.TabIndex = 1
        Me.rbdtndesc.TabStop = True
        Me.rbdtndesc.Text = "Descending"
        Me.rbdtndesc.UseVisualStyleBackColor = True
        '
        'rbdtnass
        '
        Me.rbdtnass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnass.Location = New System.Drawing.Point(5, 7)
        Me.rbdtnass.Name = "rbdtnass"
        Me.rbdtnass.Size = New System.Drawing.Size(109, 21)
        Me.rbdtnass.TabIndex = 0
        Me.rbdtnass.TabStop = True
        Me.rbdtnass.Text = "Asscending"
        Me.rbdtnass.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(122, 3)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(73, 21)
        Me.lblorderby.TabIndex = 136
        Me.lblorderby.Text = "Order By"
        Me.lblorderby.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbdtndate)
        Me.Panel6.Controls.Add(Me.rbdtnvoucher)
        Me.Panel6.Controls.Add(Me.rdbtntype)
        Me.Panel6.Controls.Add(Me.rbdtnledme)
        Me.Panel6.Location = New System.Drawing.Point(111, 27)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(107, 132)
        Me.Panel6.TabIndex = 134
        '
        'rbdtndate
        '
        Me.rbdtndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndate.Location = New System.Drawing.Point(5, 12)
        Me.rbdtndate.Name = "rbdtndate"
        Me.rbdtndate.Size = New System.Drawing.Size(98, 20)
        Me.rbdtndate.TabIndex = 61
        Me.rbdtndate.TabStop = True
        Me.rbdtndate.Text = "Date"
        Me.rbdtndate.UseVisualStyleBackColor = True
        '
        'rbdtnvoucher
        '
        Me.rbdtnvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnvoucher.Location = New System.Drawing.Point(5, 99)
        Me.rbdtnvoucher.Name = "rbdtnvoucher"
        Me.rbdtnvoucher.Size = New System.Drawing.Size(98, 20)
        Me.rbdtnvoucher.TabIndex = 2
        Me.rbdtnvoucher.TabStop = True
        Me.rbdtnvoucher.Text = "Voucher"
        Me.rbdtnvoucher.UseVisualStyleBackColor = True
        '
        'rdbtntype
        '
        Me.rdbtntype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbtntype.Location = New System.Drawing.Point(5, 70)
        Me.rdbtntype.Name = "rdbtntype"
        Me.rdbtntype.Size = New System.Drawing.Size(98, 20)
        Me.rdbtntype.TabIndex = 1
        Me.rdbtntype.TabStop = True
        Me.rdbtntype.Text = "Type"
        Me.rdbtntype.UseVisualStyleBackColor = True
        '
        'rbdtnledme
        '
        Me.rbdtnledme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnledme.Location = New System.Drawing.Point(5, 41)
        Me.rbdtnledme.Name = "rbdtnledme"
        Me.rbdtnledme.Size = New System.Drawing.Size(98, 20)
        Me.rbdtnledme.TabIndex = 0
        Me.rbdtnledme.TabStop = True
        Me.rbdtnledme.Text = "LedNme"
        Me.rbdtnledme.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkzero)
        Me.Panel2.Controls.Add(Me.chksrno)
        Me.Panel2.Controls.Add(Me.chkdesc)
        Me.Panel2.Controls.Add(Me.chkclosingbal)
        Me.Panel2.Controls.Add(Me.chktype)
        Me.Panel2.Controls.Add(Me.chkvoucher)
        Me.Panel2.Location = New System.Drawing.Point(223, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(146, 203)
        Me.Panel2.TabIndex = 132
        '
        'chkzero
        '
        Me.chkzero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkzero.Location = New System.Drawing.Point(3, 170)
        Me.chkzero.Name = "chkzero"
        Me.chkzero.Size = New System.Drawing.Size(101, 21)
        Me.chkzero.TabIndex = 82
        Me.chkzero.Text = "Not Zero"
        Me.chkzero.UseVisualStyleBackColor = True
        '
        'chksrno
        '
        Me.chksrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrno.Location = New System.Drawing.Point(3, 138)
        Me.chksrno.Name = "chksrno"
        Me.chksrno.Size = New System.Drawing.Size(101, 21)
        Me.chksrno.TabIndex = 81
        Me.chksrno.Text = "Sr No."
        Me.chksrno.UseVisualStyleBackColor = True
        '
        'chkdesc
        '
        Me.chkdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdesc.Location = New System.Drawing.Point(3, 106)
        Me.chkdesc.Name = "chkdesc"
        Me.chkdesc.Size = New System.Drawing.Size(98, 21)
        Me.chkdesc.TabIndex = 80
        Me.chkdesc.Text = "Description"
        Me.chkdesc.UseVisualStyleBackColor = True
        '
        'chkclosingbal
        '
        Me.chkclosingbal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkclosingbal.Location = New System.Drawing.Point(3, 74)
        Me.chkclosingbal.Name = "chkclosingbal"
        Me.chkclosingbal.Size = New System.Drawing.Size(101, 21)
        Me.chkclosingbal.TabIndex = 58
        Me.chkclosingbal.Text = "Closing Bal."
        Me.chkclosingbal.UseVisualStyleBackColor = True
        '
        'chktype
        '
        Me.chktype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktype.Location = New System.Drawing.Point(3, 10)
        Me.chktype.Name = "chktype"
        Me.chktype.Size = New System.Drawing.Size(101, 21)
        Me.chktype.TabIndex = 56
        Me.chktype.Text = "Type"
        Me.chktype.UseVisualStyleBackColor = True
        '
        'chkvoucher
        '
        Me.chkvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkvoucher.Location = New System.Drawing.Point(3, 42)
        Me.chkvoucher.Name = "chkvoucher"
        Me.chkvoucher.Size = New System.Drawing.Size(101, 21)
        Me.chkvoucher.TabIndex = 57
        Me.chkvoucher.Text = "Voucher No."
        Me.chkvoucher.UseVisualStyleBackColor = True
        '
        'Frm_AccountReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 397)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRemove)
        Me.Name = "Frm_AccountReport"
        Me.Text = "Ledger_Report"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents chkledger As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents rbtLSelectAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtLUnselectAll As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSelectAll As System.Windows.Forms.CheckedListBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents gridledger As Inventory.gridtxt1
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents rbtRUnselectAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtRSelectAll As System.Windows.Forms.RadioButton
    Friend WithEvents ChkUnSelectAll As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnsummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtndetail As System.Windows.Forms.RadioButton
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkdedtype As System.Windows.Forms.CheckBox
    Friend WithEvents chkpaytyp As System.Windows.Forms.CheckBox
    Friend WithEvents chkrectyp As System.Windows.Forms.CheckBox
    Friend WithEvents chksaletyp As System.Windows.Forms.CheckBox
    Friend WithEvents chkpurtyp As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndesc As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnass As System.Windows.Forms.RadioButton
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndate As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnvoucher As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtntype As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnledme As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkzero As System.Windows.Forms.CheckBox
    Friend WithEvents chksrno As System.Windows.Forms.CheckBox
    Friend WithEvents chkdesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkclosingbal As System.Windows.Forms.CheckBox
    Friend WithEvents chktype As System.Windows.Forms.CheckBox
    Friend WithEvents chkvoucher As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnledger As System.Windows.Forms.Button
    Friend WithEvents btnpanelexit As System.Windows.Forms.Button
    Friend WithEvents TxtDiscSz As System.Windows.Forms.TextBox
End Class
End Namespace
