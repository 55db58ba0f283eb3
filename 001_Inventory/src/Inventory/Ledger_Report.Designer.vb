Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ledger_Report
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ItmSZ = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.btnledger = New System.Windows.Forms.Button
        Me.panelledger = New System.Windows.Forms.Panel
        Me.btnpanelexit = New System.Windows.Forms.Button
        Me.rbdtnunselect = New System.Windows.Forms.RadioButton
        Me.rbdtnselectall = New System.Windows.Forms.RadioButton
        Me.chklistboxfill = New System.Windows.Forms.CheckedListBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.rbdtnsummary = New System.Windows.Forms.RadioButton
        Me.rbdtndetail = New System.Windows.Forms.RadioButton
        Me.gridledger = New Inventory.gridtxt1
        Me.chkall = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.chkdedtype = New System.Windows.Forms.CheckBox
        Me.chkpaytyp = New System.Windows.Forms.CheckBox
        Me.chkrectyp = New System.Windows.Forms.CheckBox
        Me.chksaletyp = New System.Windows.Forms.CheckBox
        Me.chkpurtyp = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.rbdtndesc = New System.Windows.Forms.RadioButton
        Me.rbdtnass = New System.Windows.Forms.RadioButton
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbdtndate = New System.Windows.Forms.RadioButton
        Me.rbdtnvoucher = New System.Windows.Forms.RadioButton
        Me.rdbtntype = New System.Windows.Forms.RadioButton
        Me.rbdtnledme = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkzero = New System.Windows.Forms.CheckBox
        Me.chksrno = New System.Windows.Forms.CheckBox
        Me.chkdesc = New System.Windows.Forms.CheckBox
        Me.chkclosingbal = New System.Windows.Forms.CheckBox
        Me.chktype = New System.Windows.Forms.CheckBox
        Me.chkvoucher = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.chkledger = New System.Windows.Forms.CheckBox
        Me.txtDescSZ = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbdtnprintguj = New System.Windows.Forms.RadioButton
        Me.rbdtnprinteng = New System.Windows.Forms.RadioButton
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.panelledger.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ItmSZ)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.btnledger)
        Me.Panel1.Controls.Add(Me.panelledger)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.gridledger)
        Me.Panel1.Controls.Add(Me.chkall)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.lblorderby)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.chkledger)
        Me.Panel1.Controls.Add(Me.txtDescSZ)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Location = New System.Drawing.Point(6, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(746, 346)
        Me.Panel1.TabIndex = 0
        '
        'ItmSZ
        '
        Me.ItmSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItmSZ.Location = New System.Drawing.Point(370, 20)
        Me.ItmSZ.MaxLength = 2
        Me.ItmSZ.Name = "ItmSZ"
        Me.ItmSZ.Size = New System.Drawing.Size(35, 20)
        Me.ItmSZ.TabIndex = 132
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(10, 315)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(101, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'btnledger
        '
        Me.btnledger.Location = New System.Drawing.Point(124, 193)
        Me.btnledger.Name = "btnledger"
        Me.btnledger.Size = New System.Drawing.Size(75, 25)
        Me.btnledger.TabIndex = 83
        Me.btnledger.Text = "Ledger"
        Me.btnledger.UseVisualStyleBackColor = True
        '
        'panelledger
        '
        Me.panelledger.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelledger.Controls.Add(Me.btnpanelexit)
        Me.panelledger.Controls.Add(Me.rbdtnunselect)
        Me.panelledger.Controls.Add(Me.rbdtnselectall)
        Me.panelledger.Controls.Add(Me.chklistboxfill)
        Me.panelledger.Location = New System.Drawing.Point(460, 3)
        Me.panelledger.Name = "panelledger"
        Me.panelledger.Size = New System.Drawing.Size(278, 280)
        Me.panelledger.TabIndex = 82
        '
        'btnpanelexit
        '
        Me.btnpanelexit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnpanelexit.Location = New System.Drawing.Point(244, 251)
        Me.btnpanelexit.Name = "btnpanelexit"
        Me.btnpanelexit.Size = New System.Drawing.Size(29, 24)
        Me.btnpanelexit.TabIndex = 84
        Me.btnpanelexit.Text = "X"
        Me.btnpanelexit.UseVisualStyleBackColor = True
        '
        'rbdtnunselect
        '
        Me.rbdtnunselect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnunselect.Location = New System.Drawing.Point(4, 255)
        Me.rbdtnunselect.Name = "rbdtnunselect"
        Me.rbdtnunselect.Size = New System.Drawing.Size(149, 20)
        Me.rbdtnunselect.TabIndex = 83
        Me.rbdtnunselect.TabStop = True
        Me.rbdtnunselect.Text = "Unselect All"
        Me.rbdtnunselect.UseVisualStyleBackColor = True
        '
        'rbdtnselectall
        '
        Me.rbdtnselectall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnselectall.Location = New System.Drawing.Point(4, 232)
        Me.rbdtnselectall.Name = "rbdtnselectall"
        Me.rbdtnselectall.Size = New System.Drawing.Size(129, 20)
        Me.rbdtnselectall.TabIndex = 82
        Me.rbdtnselectall.TabStop = True
        Me.rbdtnselectall.Text = "Select All"
        Me.rbdtnselectall.UseVisualStyleBackColor = True
        '
        'chklistboxfill
        '
        Me.chklistboxfill.FormattingEnabled = True
        Me.chklistboxfill.Location = New System.Drawing.Point(2, 1)
        Me.chklistboxfill.Name = "chklistboxfill"
        Me.chklistboxfill.Size = New System.Drawing.Size(272, 229)
        Me.chklistboxfill.TabIndex = 81
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.rbdtnsummary)
        Me.Panel8.Controls.Add(Me.rbdtndetail)
        Me.Panel8.Location = New System.Drawing.Point(4, 193)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(107, 49)
        Me.Panel8.TabIndex = 80
        '
        'rbdtnsummary
        '
        Me.rbdtnsummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtnsummary.Location = New System.Drawing.Point(7, 22)
        Me.rbdtnsummary.Name = "rbdtnsummary"
        Me.rbdtnsummary.Size = New System.Drawing.Size(91, 21)
        Me.rbdtnsummary.TabIndex = 82
        Me.rbdtnsummary.TabStop = True
        Me.rbdtnsummary.Text = "Summary"
        Me.rbdtnsummary.UseVisualStyleBackColor = True
        '
        'rbdtndetail
        '
        Me.rbdtndetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndetail.Location = New System.Drawing.Point(7, 3)
        Me.rbdtndetail.Name = "rbdtndetail"
        Me.rbdtndetail.Size = New System.Drawing.Size(91, 21)
        Me.rbdtndetail.TabIndex = 81
        Me.rbdtndetail.TabStop = True
        Me.rbdtndetail.Text = "Detail"
        Me.rbdtndetail.UseVisualStyleBackColor = True
        '
        'gridledger
        '
        Me.gridledger.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridledger.CheckValue = False
        Me.gridledger.DbQuery = Nothing
        Me.gridledger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridledger.Location = New System.Drawing.Point(104, 17)
        Me.gridledger.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridledger.Name = "gridledger"
        Me.gridledger.Size = New System.Drawing.Size(259, 25)
        Me.gridledger.TabIndex = 51
        Me.gridledger.TabNm = Nothing
        Me.gridledger.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridledger.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkall
        '
        Me.chkall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkall.Location = New System.Drawing.Point(4, 56)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(96, 21)
        Me.chkall.TabIndex = 60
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
        Me.Panel4.Location = New System.Drawing.Point(4, 78)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(107, 112)
        Me.Panel4.TabIndex = 59
        '
        'chkdedtype
        '
        Me.chkdedtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdedtype.Location = New System.Drawing.Point(5, 89)
        Me.chkdedtype.Name = "chkdedtype"
        Me.chkdedtype.Size = New System.Drawing.Size(92, 20)
        Me.chkdedtype.TabIndex = 60
        Me.chkdedtype.Text = "Deduction"
        Me.chkdedtype.UseVisualStyleBackColor = True
        '
        'chkpaytyp
        '
        Me.chkpaytyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpaytyp.Location = New System.Drawing.Point(5, 67)
        Me.chkpaytyp.Name = "chkpaytyp"
        Me.chkpaytyp.Size = New System.Drawing.Size(92, 20)
        Me.chkpaytyp.TabIndex = 59
        Me.chkpaytyp.Text = "Payment"
        Me.chkpaytyp.UseVisualStyleBackColor = True
        '
        'chkrectyp
        '
        Me.chkrectyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrectyp.Location = New System.Drawing.Point(5, 45)
        Me.chkrectyp.Name = "chkrectyp"
        Me.chkrectyp.Size = New System.Drawing.Size(92, 20)
        Me.chkrectyp.TabIndex = 58
        Me.chkrectyp.Text = "Receipt"
        Me.chkrectyp.UseVisualStyleBackColor = True
        '
        'chksaletyp
        '
        Me.chksaletyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksaletyp.Location = New System.Drawing.Point(5, 1)
        Me.chksaletyp.Name = "chksaletyp"
        Me.chksaletyp.Size = New System.Drawing.Size(92, 20)
        Me.chksaletyp.TabIndex = 56
        Me.chksaletyp.Text = "Sale"
        Me.chksaletyp.UseVisualStyleBackColor = True
        '
        'chkpurtyp
        '
        Me.chkpurtyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpurtyp.Location = New System.Drawing.Point(5, 23)
        Me.chkpurtyp.Name = "chkpurtyp"
        Me.chkpurtyp.Size = New System.Drawing.Size(92, 20)
        Me.chkpurtyp.TabIndex = 57
        Me.chkpurtyp.Text = "Purchase"
        Me.chkpurtyp.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.rbdtndesc)
        Me.Panel7.Controls.Add(Me.rbdtnass)
        Me.Panel7.Location = New System.Drawing.Point(229, 140)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(117, 48)
        Me.Panel7.TabIndex = 79
        '
        'rbdtndesc
        '
        Me.rbdtndesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndesc.Location = New System.Drawing.Point(5, 24)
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
        Me.rbdtnass.Location = New System.Drawing.Point(5, 5)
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
        Me.lblorderby.Location = New System.Drawing.Point(121, 68)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(73, 21)
        Me.lblorderby.TabIndex = 78
        Me.lblorderby.Text = "Order By"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbdtndate)
        Me.Panel6.Controls.Add(Me.rbdtnvoucher)
        Me.Panel6.Controls.Add(Me.rdbtntype)
        Me.Panel6.Controls.Add(Me.rbdtnledme)
        Me.Panel6.Location = New System.Drawing.Point(119, 90)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(106, 100)
        Me.Panel6.TabIndex = 60
        '
        'rbdtndate
        '
        Me.rbdtndate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdtndate.Location = New System.Drawing.Point(3, 9)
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
        Me.rbdtnvoucher.Location = New System.Drawing.Point(3, 74)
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
        Me.rdbtntype.Location = New System.Drawing.Point(3, 53)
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
        Me.rbdtnledme.Location = New System.Drawing.Point(3, 30)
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
        Me.Panel2.Location = New System.Drawing.Point(348, 64)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(106, 126)
        Me.Panel2.TabIndex = 58
        '
        'chkzero
        '
        Me.chkzero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkzero.Location = New System.Drawing.Point(3, 103)
        Me.chkzero.Name = "chkzero"
        Me.chkzero.Size = New System.Drawing.Size(101, 21)
        Me.chkzero.TabIndex = 82
        Me.chkzero.Text = "Not Zero"
        Me.chkzero.UseVisualStyleBackColor = True
        '
        'chksrno
        '
        Me.chksrno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksrno.Location = New System.Drawing.Point(3, 83)
        Me.chksrno.Name = "chksrno"
        Me.chksrno.Size = New System.Drawing.Size(101, 21)
        Me.chksrno.TabIndex = 81
        Me.chksrno.Text = "Sr No."
        Me.chksrno.UseVisualStyleBackColor = True
        '
        'chkdesc
        '
        Me.chkdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdesc.Location = New System.Drawing.Point(3, 63)
        Me.chkdesc.Name = "chkdesc"
        Me.chkdesc.Size = New System.Drawing.Size(101, 21)
        Me.chkdesc.TabIndex = 80
        Me.chkdesc.Text = "Description"
        Me.chkdesc.UseVisualStyleBackColor = True
        '
        'chkclosingbal
        '
        Me.chkclosingbal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkclosingbal.Location = New System.Drawing.Point(3, 43)
        Me.chkclosingbal.Name = "chkclosingbal"
        Me.chkclosingbal.Size = New System.Drawing.Size(101, 21)
        Me.chkclosingbal.TabIndex = 58
        Me.chkclosingbal.Text = "Closing Bal."
        Me.chkclosingbal.UseVisualStyleBackColor = True
        '
        'chktype
        '
        Me.chktype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktype.Location = New System.Drawing.Point(3, 3)
        Me.chktype.Name = "chktype"
        Me.chktype.Size = New System.Drawing.Size(101, 21)
        Me.chktype.TabIndex = 56
        Me.chktype.Text = "Type"
        Me.chktype.UseVisualStyleBackColor = True
        '
        'chkvoucher
        '
        Me.chkvoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkvoucher.Location = New System.Drawing.Point(3, 23)
        Me.chkvoucher.Name = "chkvoucher"
        Me.chkvoucher.Size = New System.Drawing.Size(101, 21)
        Me.chkvoucher.TabIndex = 57
        Me.chkvoucher.Text = "Voucher No."
        Me.chkvoucher.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(405, 299)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(178, 38)
        Me.Panel5.TabIndex = 53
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
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.dtpickerfrom)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(120, 299)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(277, 38)
        Me.Panel3.TabIndex = 52
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(176, 7)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(54, 7)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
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
        Me.lblfrom.Location = New System.Drawing.Point(13, 11)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'chkledger
        '
        Me.chkledger.Location = New System.Drawing.Point(4, 19)
        Me.chkledger.Name = "chkledger"
        Me.chkledger.Size = New System.Drawing.Size(96, 21)
        Me.chkledger.TabIndex = 50
        Me.chkledger.Text = "Ledger Name"
        Me.chkledger.UseVisualStyleBackColor = True
        '
        'txtDescSZ
        '
        Me.txtDescSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescSZ.Location = New System.Drawing.Point(460, 129)
        Me.txtDescSZ.MaxLength = 3
        Me.txtDescSZ.Name = "txtDescSZ"
        Me.txtDescSZ.Size = New System.Drawing.Size(35, 20)
        Me.txtDescSZ.TabIndex = 133
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbdtnprintguj)
        Me.Panel9.Controls.Add(Me.rbdtnprinteng)
        Me.Panel9.Location = New System.Drawing.Point(229, 90)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(117, 47)
        Me.Panel9.TabIndex = 134
        '
        'rbdtnprintguj
        '
        Me.rbdtnprintguj.Location = New System.Drawing.Point(5, 22)
        Me.rbdtnprintguj.Name = "rbdtnprintguj"
        Me.rbdtnprintguj.Size = New System.Drawing.Size(87, 21)
        Me.rbdtnprintguj.TabIndex = 55
        Me.rbdtnprintguj.TabStop = True
        Me.rbdtnprintguj.Text = "Print (Guj)"
        Me.rbdtnprintguj.UseVisualStyleBackColor = True
        Me.rbdtnprintguj.Visible = False
        '
        'rbdtnprinteng
        '
        Me.rbdtnprinteng.Location = New System.Drawing.Point(5, 3)
        Me.rbdtnprinteng.Name = "rbdtnprinteng"
        Me.rbdtnprinteng.Size = New System.Drawing.Size(87, 21)
        Me.rbdtnprinteng.TabIndex = 54
        Me.rbdtnprinteng.TabStop = True
        Me.rbdtnprinteng.Text = "Print (Eng)"
        Me.rbdtnprinteng.UseVisualStyleBackColor = True
        Me.rbdtnprinteng.Visible = False
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-23, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(859, 28)
        Me.lbltitle.TabIndex = 1605
        Me.lbltitle.Text = "L e d g e r R e p o r t"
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
        'Ledger_Report
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 383)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Ledger_Report"
        Me.Text = "Ledger_Report"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.panelledger.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gridledger As Inventory.gridtxt1
    Friend WithEvents chkledger As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents rbdtnprintguj As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnprinteng As System.Windows.Forms.RadioButton
    Friend WithEvents chkvoucher As System.Windows.Forms.CheckBox
    Friend WithEvents chktype As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnledme As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkdedtype As System.Windows.Forms.CheckBox
    Friend WithEvents chkpaytyp As System.Windows.Forms.CheckBox
    Friend WithEvents chkrectyp As System.Windows.Forms.CheckBox
    Friend WithEvents chksaletyp As System.Windows.Forms.CheckBox
    Friend WithEvents chkpurtyp As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents rbdtndate As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnvoucher As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtntype As System.Windows.Forms.RadioButton
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents rbdtndesc As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnass As System.Windows.Forms.RadioButton
    Friend WithEvents chkclosingbal As System.Windows.Forms.CheckBox
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents chkdesc As System.Windows.Forms.CheckBox
    Friend WithEvents chksrno As System.Windows.Forms.CheckBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents rbdtnsummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtndetail As System.Windows.Forms.RadioButton
    Friend WithEvents chkzero As System.Windows.Forms.CheckBox
    Friend WithEvents chklistboxfill As System.Windows.Forms.CheckedListBox
    Friend WithEvents panelledger As System.Windows.Forms.Panel
    Friend WithEvents rbdtnunselect As System.Windows.Forms.RadioButton
    Friend WithEvents rbdtnselectall As System.Windows.Forms.RadioButton
    Friend WithEvents btnledger As System.Windows.Forms.Button
    Friend WithEvents btnpanelexit As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ItmSZ As System.Windows.Forms.TextBox
    Friend WithEvents txtDescSZ As System.Windows.Forms.TextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
End Class
End Namespace
