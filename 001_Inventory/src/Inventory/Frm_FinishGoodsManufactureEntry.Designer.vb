Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_FinishGoodsManufactureEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FinishGoodsManufactureEntry))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MSFSrch = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Gridtxtsrchfgmno = New Inventory.gridtxt1
        Me.chkfgmdt = New System.Windows.Forms.CheckBox
        Me.chkfgmno = New System.Windows.Forms.CheckBox
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbfgmdt = New System.Windows.Forms.RadioButton
        Me.rbfgmno = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.txtset = New System.Windows.Forms.TextBox
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.lblqty = New System.Windows.Forms.Label
        Me.lblfgino = New System.Windows.Forms.Label
        Me.lblfginame = New System.Windows.Forms.Label
        Me.dtp1 = New System.Windows.Forms.DateTimePicker
        Me.lblfgmdate = New System.Windows.Forms.Label
        Me.lblfgmno = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblEntNo = New System.Windows.Forms.Label
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.txtfgmno = New System.Windows.Forms.TextBox
        Me.mtbfgmdate = New System.Windows.Forms.MaskedTextBox
        Me.gridtxtfgino = New Inventory.gridtxt1
        Me.gridtxtfginame = New Inventory.gridtxt1
        Me.txtqty = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CmbInProcessComplete = New System.Windows.Forms.ComboBox
        Me.lblsearch = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSFSrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(13, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 567
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(640, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 566
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(813, 28)
        Me.lbltitle.TabIndex = 565
        Me.lbltitle.Text = "Finish Goods Manufacture Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.txtset)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.lblqty)
        Me.Panel1.Controls.Add(Me.lblfgino)
        Me.Panel1.Controls.Add(Me.lblfginame)
        Me.Panel1.Controls.Add(Me.dtp1)
        Me.Panel1.Controls.Add(Me.lblfgmdate)
        Me.Panel1.Controls.Add(Me.lblfgmno)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblEntNo)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.txtfgmno)
        Me.Panel1.Controls.Add(Me.mtbfgmdate)
        Me.Panel1.Controls.Add(Me.gridtxtfgino)
        Me.Panel1.Controls.Add(Me.gridtxtfginame)
        Me.Panel1.Controls.Add(Me.txtqty)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.CmbInProcessComplete)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(798, 430)
        Me.Panel1.TabIndex = 568
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MSFSrch)
        Me.Panel2.Controls.Add(Me.Gridtxtsrchfgmno)
        Me.Panel2.Controls.Add(Me.chkfgmdt)
        Me.Panel2.Controls.Add(Me.chkfgmno)
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Location = New System.Drawing.Point(763, 392)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(798, 430)
        Me.Panel2.TabIndex = 564
        '
        'MSFSrch
        '
        Me.MSFSrch.Location = New System.Drawing.Point(4, 98)
        Me.MSFSrch.Name = "MSFSrch"
        Me.MSFSrch.OcxState = CType(resources.GetObject("MSFSrch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFSrch.Size = New System.Drawing.Size(786, 324)
        Me.MSFSrch.TabIndex = 568
        '
        'Gridtxtsrchfgmno
        '
        Me.Gridtxtsrchfgmno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtsrchfgmno.CheckValue = False
        Me.Gridtxtsrchfgmno.DbQuery = Nothing
        Me.Gridtxtsrchfgmno.Location = New System.Drawing.Point(278, 11)
        Me.Gridtxtsrchfgmno.Name = "Gridtxtsrchfgmno"
        Me.Gridtxtsrchfgmno.Size = New System.Drawing.Size(265, 20)
        Me.Gridtxtsrchfgmno.TabIndex = 567
        Me.Gridtxtsrchfgmno.TabNm = Nothing
        Me.Gridtxtsrchfgmno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtsrchfgmno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkfgmdt
        '
        Me.chkfgmdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfgmdt.ForeColor = System.Drawing.Color.Navy
        Me.chkfgmdt.Location = New System.Drawing.Point(168, 31)
        Me.chkfgmdt.Name = "chkfgmdt"
        Me.chkfgmdt.Size = New System.Drawing.Size(90, 21)
        Me.chkfgmdt.TabIndex = 561
        Me.chkfgmdt.Text = "FGM Date"
        Me.chkfgmdt.UseVisualStyleBackColor = True
        '
        'chkfgmno
        '
        Me.chkfgmno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfgmno.ForeColor = System.Drawing.Color.Navy
        Me.chkfgmno.Location = New System.Drawing.Point(168, 10)
        Me.chkfgmno.Name = "chkfgmno"
        Me.chkfgmno.Size = New System.Drawing.Size(90, 21)
        Me.chkfgmno.TabIndex = 559
        Me.chkfgmno.Text = "FGM No."
        Me.chkfgmno.UseVisualStyleBackColor = True
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(28, 22)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 565
        Me.lblorderby.Text = "Order By"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbfgmdt)
        Me.Panel9.Controls.Add(Me.rbfgmno)
        Me.Panel9.Location = New System.Drawing.Point(3, 44)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(152, 52)
        Me.Panel9.TabIndex = 563
        '
        'rbfgmdt
        '
        Me.rbfgmdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbfgmdt.ForeColor = System.Drawing.Color.Navy
        Me.rbfgmdt.Location = New System.Drawing.Point(8, 25)
        Me.rbfgmdt.Name = "rbfgmdt"
        Me.rbfgmdt.Size = New System.Drawing.Size(120, 21)
        Me.rbfgmdt.TabIndex = 2
        Me.rbfgmdt.Text = "FGM Date"
        Me.rbfgmdt.UseVisualStyleBackColor = True
        '
        'rbfgmno
        '
        Me.rbfgmno.Checked = True
        Me.rbfgmno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbfgmno.ForeColor = System.Drawing.Color.Navy
        Me.rbfgmno.Location = New System.Drawing.Point(8, 1)
        Me.rbfgmno.Name = "rbfgmno"
        Me.rbfgmno.Size = New System.Drawing.Size(120, 21)
        Me.rbfgmno.TabIndex = 0
        Me.rbfgmno.TabStop = True
        Me.rbfgmno.Text = "FGM No"
        Me.rbfgmno.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(158, 54)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(284, 42)
        Me.Panel4.TabIndex = 562
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(188, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(90, 22)
        Me.dtpto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(153, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(57, 11)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(90, 22)
        Me.dtpfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(5, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(46, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(445, 54)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(154, 42)
        Me.Panel10.TabIndex = 564
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(110, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Descending"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(2, 0)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(110, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Ascending"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(602, 54)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 42)
        Me.Panel5.TabIndex = 566
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(88, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(75, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E &X I T"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(4, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(75, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&SEARCH"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(353, 242)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 22)
        Me.txtset.TabIndex = 563
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(4, 389)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(477, 36)
        Me.PanBtn.TabIndex = 562
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(395, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(317, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(239, 6)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(75, 23)
        Me.btnsearch1.TabIndex = 3
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(161, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(83, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(5, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'lblqty
        '
        Me.lblqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblqty.ForeColor = System.Drawing.Color.Navy
        Me.lblqty.Location = New System.Drawing.Point(1, 133)
        Me.lblqty.Name = "lblqty"
        Me.lblqty.Size = New System.Drawing.Size(129, 21)
        Me.lblqty.TabIndex = 560
        Me.lblqty.Text = "Qty"
        '
        'lblfgino
        '
        Me.lblfgino.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfgino.ForeColor = System.Drawing.Color.Navy
        Me.lblfgino.Location = New System.Drawing.Point(1, 81)
        Me.lblfgino.Name = "lblfgino"
        Me.lblfgino.Size = New System.Drawing.Size(129, 21)
        Me.lblfgino.TabIndex = 558
        Me.lblfgino.Text = "FGItem No"
        '
        'lblfginame
        '
        Me.lblfginame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfginame.ForeColor = System.Drawing.Color.Navy
        Me.lblfginame.Location = New System.Drawing.Point(1, 107)
        Me.lblfginame.Name = "lblfginame"
        Me.lblfginame.Size = New System.Drawing.Size(129, 21)
        Me.lblfginame.TabIndex = 557
        Me.lblfginame.Text = "FGItem Name "
        '
        'dtp1
        '
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp1.Location = New System.Drawing.Point(239, 53)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(18, 22)
        Me.dtp1.TabIndex = 544
        '
        'lblfgmdate
        '
        Me.lblfgmdate.ForeColor = System.Drawing.Color.Navy
        Me.lblfgmdate.Location = New System.Drawing.Point(1, 56)
        Me.lblfgmdate.Name = "lblfgmdate"
        Me.lblfgmdate.Size = New System.Drawing.Size(129, 21)
        Me.lblfgmdate.TabIndex = 543
        Me.lblfgmdate.Text = "FGM Date"
        '
        'lblfgmno
        '
        Me.lblfgmno.ForeColor = System.Drawing.Color.Navy
        Me.lblfgmno.Location = New System.Drawing.Point(1, 31)
        Me.lblfgmno.Name = "lblfgmno"
        Me.lblfgmno.Size = New System.Drawing.Size(130, 21)
        Me.lblfgmno.TabIndex = 541
        Me.lblfgmno.Text = "FGM No."
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Location = New System.Drawing.Point(132, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(126, 22)
        Me.txtcode.TabIndex = 102
        '
        'lblEntNo
        '
        Me.lblEntNo.ForeColor = System.Drawing.Color.Navy
        Me.lblEntNo.Location = New System.Drawing.Point(1, 6)
        Me.lblEntNo.Name = "lblEntNo"
        Me.lblEntNo.Size = New System.Drawing.Size(130, 21)
        Me.lblEntNo.TabIndex = 101
        Me.lblEntNo.Text = "FGM Code"
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtseries.Location = New System.Drawing.Point(132, 28)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(60, 23)
        Me.gridtxtseries.TabIndex = 0
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtfgmno
        '
        Me.txtfgmno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfgmno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfgmno.Location = New System.Drawing.Point(194, 28)
        Me.txtfgmno.MaxLength = 5
        Me.txtfgmno.Name = "txtfgmno"
        Me.txtfgmno.Size = New System.Drawing.Size(64, 22)
        Me.txtfgmno.TabIndex = 1
        '
        'mtbfgmdate
        '
        Me.mtbfgmdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbfgmdate.Location = New System.Drawing.Point(131, 53)
        Me.mtbfgmdate.Mask = "00/00/0000"
        Me.mtbfgmdate.Name = "mtbfgmdate"
        Me.mtbfgmdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbfgmdate.TabIndex = 2
        Me.mtbfgmdate.ValidatingType = GetType(Date)
        '
        'gridtxtfgino
        '
        Me.gridtxtfgino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtfgino.CheckValue = False
        Me.gridtxtfgino.DbQuery = Nothing
        Me.gridtxtfgino.Location = New System.Drawing.Point(131, 78)
        Me.gridtxtfgino.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtfgino.Name = "gridtxtfgino"
        Me.gridtxtfgino.Size = New System.Drawing.Size(127, 24)
        Me.gridtxtfgino.TabIndex = 3
        Me.gridtxtfgino.TabNm = Nothing
        Me.gridtxtfgino.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtfgino.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtfginame
        '
        Me.gridtxtfginame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtfginame.CheckValue = False
        Me.gridtxtfginame.DbQuery = Nothing
        Me.gridtxtfginame.Location = New System.Drawing.Point(131, 105)
        Me.gridtxtfginame.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtfginame.Name = "gridtxtfginame"
        Me.gridtxtfginame.Size = New System.Drawing.Size(353, 24)
        Me.gridtxtfginame.TabIndex = 4
        Me.gridtxtfginame.TabNm = Nothing
        Me.gridtxtfginame.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtfginame.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtqty
        '
        Me.txtqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqty.Location = New System.Drawing.Point(132, 132)
        Me.txtqty.MaxLength = 5
        Me.txtqty.Name = "txtqty"
        Me.txtqty.Size = New System.Drawing.Size(126, 22)
        Me.txtqty.TabIndex = 5
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(4, 155)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(786, 231)
        Me.MSF.TabIndex = 6
        '
        'CmbInProcessComplete
        '
        Me.CmbInProcessComplete.FormattingEnabled = True
        Me.CmbInProcessComplete.Items.AddRange(New Object() {"In Process", "Complete"})
        Me.CmbInProcessComplete.Location = New System.Drawing.Point(513, 395)
        Me.CmbInProcessComplete.Name = "CmbInProcessComplete"
        Me.CmbInProcessComplete.Size = New System.Drawing.Size(121, 24)
        Me.CmbInProcessComplete.TabIndex = 565
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-4, 1)
        Me.lblsearch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(813, 28)
        Me.lblsearch.TabIndex = 569
        Me.lblsearch.Text = "Finish Goods Manufacture Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frm_FinishGoodsManufactureEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 465)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.lblsearch)
        Me.Name = "Frm_FinishGoodsManufactureEntry"
        Me.Text = "Frm_FinishGoodsManufactureEntry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.MSFSrch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblEntNo As System.Windows.Forms.Label
    Friend WithEvents lblfgmno As System.Windows.Forms.Label
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents txtfgmno As System.Windows.Forms.TextBox
    Friend WithEvents mtbfgmdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfgmdate As System.Windows.Forms.Label
    Friend WithEvents lblfgino As System.Windows.Forms.Label
    Friend WithEvents lblfginame As System.Windows.Forms.Label
    Friend WithEvents gridtxtfgino As Inventory.gridtxt1
    Friend WithEvents gridtxtfginame As Inventory.gridtxt1
    Friend WithEvents lblqty As System.Windows.Forms.Label
    Friend WithEvents txtqty As System.Windows.Forms.TextBox
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkfgmdt As System.Windows.Forms.CheckBox
    Friend WithEvents chkfgmno As System.Windows.Forms.CheckBox
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbfgmdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbfgmno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents Gridtxtsrchfgmno As Inventory.gridtxt1
    Friend WithEvents MSFSrch As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents CmbInProcessComplete As System.Windows.Forms.ComboBox
End Class
End Namespace
