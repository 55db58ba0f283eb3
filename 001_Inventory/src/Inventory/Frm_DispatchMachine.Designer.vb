Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_DispatchMachine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_DispatchMachine))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblMachineName = New System.Windows.Forms.Label
        Me.lblremarks = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.lbldispatchmachineno = New System.Windows.Forms.Label
        Me.lbldispatchparty = New System.Windows.Forms.Label
        Me.lbldispatchno = New System.Windows.Forms.Label
        Me.lbldispatchdate = New System.Windows.Forms.Label
        Me.txtcodeno = New System.Windows.Forms.TextBox
        Me.mtbdispatchdate = New System.Windows.Forms.MaskedTextBox
        Me.DTP1 = New System.Windows.Forms.DateTimePicker
        Me.Gridtxtdispatchseries = New Inventory.gridtxt1
        Me.txtdispatchno = New System.Windows.Forms.TextBox
        Me.GridtxtdispatchPartyNm = New Inventory.gridtxt1
        Me.GridtxtMachineNo = New Inventory.gridtxt1
        Me.LBLEFT = New System.Windows.Forms.Label
        Me.GridtxtMachineName = New Inventory.gridtxt1
        Me.txtremarks = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblorderby = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.rbdescending = New System.Windows.Forms.RadioButton
        Me.rbascending = New System.Windows.Forms.RadioButton
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.rbdspdt = New System.Windows.Forms.RadioButton
        Me.rbparty = New System.Windows.Forms.RadioButton
        Me.rbdspno = New System.Windows.Forms.RadioButton
        Me.chkdspno = New System.Windows.Forms.CheckBox
        Me.Gridtxtdspnosearch = New Inventory.gridtxt1
        Me.cmbdspnosearch = New System.Windows.Forms.ComboBox
        Me.chkparty = New System.Windows.Forms.CheckBox
        Me.Gridtxtpartysearch = New Inventory.gridtxt1
        Me.chkdspdate = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpto = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpfrom = New System.Windows.Forms.DateTimePicker
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.btnfind1 = New System.Windows.Forms.Button
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblsearch = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(15, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 558
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(472, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 557
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-3, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(625, 28)
        Me.lbltitle.TabIndex = 556
        Me.lbltitle.Text = "Dispatch Machine Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblMachineName)
        Me.Panel1.Controls.Add(Me.lblremarks)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.lbldispatchmachineno)
        Me.Panel1.Controls.Add(Me.lbldispatchparty)
        Me.Panel1.Controls.Add(Me.lbldispatchno)
        Me.Panel1.Controls.Add(Me.lbldispatchdate)
        Me.Panel1.Controls.Add(Me.txtcodeno)
        Me.Panel1.Controls.Add(Me.mtbdispatchdate)
        Me.Panel1.Controls.Add(Me.DTP1)
        Me.Panel1.Controls.Add(Me.Gridtxtdispatchseries)
        Me.Panel1.Controls.Add(Me.txtdispatchno)
        Me.Panel1.Controls.Add(Me.GridtxtdispatchPartyNm)
        Me.Panel1.Controls.Add(Me.GridtxtMachineNo)
        Me.Panel1.Controls.Add(Me.LBLEFT)
        Me.Panel1.Controls.Add(Me.GridtxtMachineName)
        Me.Panel1.Controls.Add(Me.txtremarks)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 291)
        Me.Panel1.TabIndex = 559
        '
        'lblMachineName
        '
        Me.lblMachineName.Location = New System.Drawing.Point(8, 133)
        Me.lblMachineName.Name = "lblMachineName"
        Me.lblMachineName.Size = New System.Drawing.Size(125, 21)
        Me.lblMachineName.TabIndex = 588
        Me.lblMachineName.Text = "Machine Name"
        Me.lblMachineName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblremarks
        '
        Me.lblremarks.Location = New System.Drawing.Point(8, 155)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(125, 21)
        Me.lblremarks.TabIndex = 586
        Me.lblremarks.Text = "Remarks"
        Me.lblremarks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcode.Location = New System.Drawing.Point(8, 4)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(125, 21)
        Me.lblcode.TabIndex = 584
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldispatchmachineno
        '
        Me.lbldispatchmachineno.Location = New System.Drawing.Point(8, 105)
        Me.lbldispatchmachineno.Name = "lbldispatchmachineno"
        Me.lbldispatchmachineno.Size = New System.Drawing.Size(125, 21)
        Me.lbldispatchmachineno.TabIndex = 3
        Me.lbldispatchmachineno.Text = "Machine No"
        Me.lbldispatchmachineno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldispatchparty
        '
        Me.lbldispatchparty.Location = New System.Drawing.Point(8, 80)
        Me.lbldispatchparty.Name = "lbldispatchparty"
        Me.lbldispatchparty.Size = New System.Drawing.Size(125, 21)
        Me.lbldispatchparty.TabIndex = 2
        Me.lbldispatchparty.Text = "Dispatch Party"
        Me.lbldispatchparty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldispatchno
        '
        Me.lbldispatchno.Location = New System.Drawing.Point(8, 55)
        Me.lbldispatchno.Name = "lbldispatchno"
        Me.lbldispatchno.Size = New System.Drawing.Size(125, 21)
        Me.lbldispatchno.TabIndex = 1
        Me.lbldispatchno.Text = "Dispatch No"
        Me.lbldispatchno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldispatchdate
        '
        Me.lbldispatchdate.Location = New System.Drawing.Point(8, 30)
        Me.lbldispatchdate.Name = "lbldispatchdate"
        Me.lbldispatchdate.Size = New System.Drawing.Size(125, 21)
        Me.lbldispatchdate.TabIndex = 0
        Me.lbldispatchdate.Text = "Dispatch Date"
        Me.lbldispatchdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcodeno
        '
        Me.txtcodeno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcodeno.Location = New System.Drawing.Point(133, 3)
        Me.txtcodeno.Name = "txtcodeno"
        Me.txtcodeno.ReadOnly = True
        Me.txtcodeno.Size = New System.Drawing.Size(103, 22)
        Me.txtcodeno.TabIndex = 583
        '
        'mtbdispatchdate
        '
        Me.mtbdispatchdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbdispatchdate.Location = New System.Drawing.Point(133, 28)
        Me.mtbdispatchdate.Mask = "00/00/0000"
        Me.mtbdispatchdate.Name = "mtbdispatchdate"
        Me.mtbdispatchdate.Size = New System.Drawing.Size(87, 22)
        Me.mtbdispatchdate.TabIndex = 4
        Me.mtbdispatchdate.ValidatingType = GetType(Date)
        '
        'DTP1
        '
        Me.DTP1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP1.Location = New System.Drawing.Point(219, 28)
        Me.DTP1.Name = "DTP1"
        Me.DTP1.Size = New System.Drawing.Size(17, 22)
        Me.DTP1.TabIndex = 5
        '
        'Gridtxtdispatchseries
        '
        Me.Gridtxtdispatchseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdispatchseries.CheckValue = False
        Me.Gridtxtdispatchseries.DbQuery = Nothing
        Me.Gridtxtdispatchseries.Location = New System.Drawing.Point(133, 53)
        Me.Gridtxtdispatchseries.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtdispatchseries.Name = "Gridtxtdispatchseries"
        Me.Gridtxtdispatchseries.Size = New System.Drawing.Size(67, 22)
        Me.Gridtxtdispatchseries.TabIndex = 7
        Me.Gridtxtdispatchseries.TabNm = Nothing
        Me.Gridtxtdispatchseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdispatchseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtdispatchno
        '
        Me.txtdispatchno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdispatchno.Location = New System.Drawing.Point(202, 53)
        Me.txtdispatchno.MaxLength = 8
        Me.txtdispatchno.Name = "txtdispatchno"
        Me.txtdispatchno.Size = New System.Drawing.Size(62, 22)
        Me.txtdispatchno.TabIndex = 6
        '
        'GridtxtdispatchPartyNm
        '
        Me.GridtxtdispatchPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtdispatchPartyNm.CheckValue = False
        Me.GridtxtdispatchPartyNm.DbQuery = Nothing
        Me.GridtxtdispatchPartyNm.Location = New System.Drawing.Point(133, 78)
        Me.GridtxtdispatchPartyNm.Margin = New System.Windows.Forms.Padding(4)
        Me.GridtxtdispatchPartyNm.Name = "GridtxtdispatchPartyNm"
        Me.GridtxtdispatchPartyNm.Size = New System.Drawing.Size(269, 22)
        Me.GridtxtdispatchPartyNm.TabIndex = 8
        Me.GridtxtdispatchPartyNm.TabNm = Nothing
        Me.GridtxtdispatchPartyNm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtdispatchPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtMachineNo
        '
        Me.GridtxtMachineNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtMachineNo.CheckValue = False
        Me.GridtxtMachineNo.DbQuery = Nothing
        Me.GridtxtMachineNo.Location = New System.Drawing.Point(133, 103)
        Me.GridtxtMachineNo.Margin = New System.Windows.Forms.Padding(5)
        Me.GridtxtMachineNo.Name = "GridtxtMachineNo"
        Me.GridtxtMachineNo.Size = New System.Drawing.Size(101, 24)
        Me.GridtxtMachineNo.TabIndex = 9
        Me.GridtxtMachineNo.TabNm = Nothing
        Me.GridtxtMachineNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtMachineNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LBLEFT
        '
        Me.LBLEFT.Location = New System.Drawing.Point(242, 106)
        Me.LBLEFT.Name = "LBLEFT"
        Me.LBLEFT.Size = New System.Drawing.Size(275, 21)
        Me.LBLEFT.TabIndex = 585
        Me.LBLEFT.Text = "Machine Code"
        '
        'GridtxtMachineName
        '
        Me.GridtxtMachineName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtMachineName.CheckValue = False
        Me.GridtxtMachineName.DbQuery = Nothing
        Me.GridtxtMachineName.Location = New System.Drawing.Point(133, 130)
        Me.GridtxtMachineName.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GridtxtMachineName.Name = "GridtxtMachineName"
        Me.GridtxtMachineName.Size = New System.Drawing.Size(269, 23)
        Me.GridtxtMachineName.TabIndex = 589
        Me.GridtxtMachineName.TabNm = Nothing
        Me.GridtxtMachineName.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtMachineName.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtremarks
        '
        Me.txtremarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremarks.Location = New System.Drawing.Point(133, 156)
        Me.txtremarks.MaxLength = 50
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(268, 22)
        Me.txtremarks.TabIndex = 587
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(99, 225)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(408, 36)
        Me.Panel8.TabIndex = 537
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(319, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(7, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 565
        Me.btnnew1.Text = "&NEW"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(85, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 568
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(163, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 567
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblorderby)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.chkdspno)
        Me.Panel2.Controls.Add(Me.Gridtxtdspnosearch)
        Me.Panel2.Controls.Add(Me.cmbdspnosearch)
        Me.Panel2.Controls.Add(Me.chkparty)
        Me.Panel2.Controls.Add(Me.Gridtxtpartysearch)
        Me.Panel2.Controls.Add(Me.chkdspdate)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.MSF)
        Me.Panel2.Location = New System.Drawing.Point(189, 328)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(608, 291)
        Me.Panel2.TabIndex = 590
        '
        'lblorderby
        '
        Me.lblorderby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblorderby.ForeColor = System.Drawing.Color.Navy
        Me.lblorderby.Location = New System.Drawing.Point(3, 26)
        Me.lblorderby.Name = "lblorderby"
        Me.lblorderby.Size = New System.Drawing.Size(70, 21)
        Me.lblorderby.TabIndex = 558
        Me.lblorderby.Text = "Order By"
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rbdescending)
        Me.Panel10.Controls.Add(Me.rbascending)
        Me.Panel10.Location = New System.Drawing.Point(376, 75)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(87, 42)
        Me.Panel10.TabIndex = 557
        '
        'rbdescending
        '
        Me.rbdescending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdescending.ForeColor = System.Drawing.Color.Navy
        Me.rbdescending.Location = New System.Drawing.Point(2, 18)
        Me.rbdescending.Name = "rbdescending"
        Me.rbdescending.Size = New System.Drawing.Size(78, 21)
        Me.rbdescending.TabIndex = 1
        Me.rbdescending.Text = "Desc"
        Me.rbdescending.UseVisualStyleBackColor = True
        '
        'rbascending
        '
        Me.rbascending.Checked = True
        Me.rbascending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbascending.ForeColor = System.Drawing.Color.Navy
        Me.rbascending.Location = New System.Drawing.Point(2, 0)
        Me.rbascending.Name = "rbascending"
        Me.rbascending.Size = New System.Drawing.Size(78, 21)
        Me.rbascending.TabIndex = 0
        Me.rbascending.TabStop = True
        Me.rbascending.Text = "Asc"
        Me.rbascending.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rbdspdt)
        Me.Panel9.Controls.Add(Me.rbparty)
        Me.Panel9.Controls.Add(Me.rbdspno)
        Me.Panel9.Location = New System.Drawing.Point(3, 48)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(101, 69)
        Me.Panel9.TabIndex = 556
        '
        'rbdspdt
        '
        Me.rbdspdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdspdt.ForeColor = System.Drawing.Color.Navy
        Me.rbdspdt.Location = New System.Drawing.Point(8, 45)
        Me.rbdspdt.Name = "rbdspdt"
        Me.rbdspdt.Size = New System.Drawing.Size(85, 21)
        Me.rbdspdt.TabIndex = 2
        Me.rbdspdt.Text = "Date"
        Me.rbdspdt.UseVisualStyleBackColor = True
        '
        'rbparty
        '
        Me.rbparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbparty.ForeColor = System.Drawing.Color.Navy
        Me.rbparty.Location = New System.Drawing.Point(8, 24)
        Me.rbparty.Name = "rbparty"
        Me.rbparty.Size = New System.Drawing.Size(85, 21)
        Me.rbparty.TabIndex = 1
        Me.rbparty.Text = "Party"
        Me.rbparty.UseVisualStyleBackColor = True
        '
        'rbdspno
        '
        Me.rbdspno.Checked = True
        Me.rbdspno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbdspno.ForeColor = System.Drawing.Color.Navy
        Me.rbdspno.Location = New System.Drawing.Point(8, 3)
        Me.rbdspno.Name = "rbdspno"
        Me.rbdspno.Size = New System.Drawing.Size(85, 21)
        Me.rbdspno.TabIndex = 0
        Me.rbdspno.TabStop = True
        Me.rbdspno.Text = "DSP No"
        Me.rbdspno.UseVisualStyleBackColor = True
        '
        'chkdspno
        '
        Me.chkdspno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdspno.ForeColor = System.Drawing.Color.Navy
        Me.chkdspno.Location = New System.Drawing.Point(101, 3)
        Me.chkdspno.Name = "chkdspno"
        Me.chkdspno.Size = New System.Drawing.Size(90, 21)
        Me.chkdspno.TabIndex = 560
        Me.chkdspno.Text = "DSP No."
        Me.chkdspno.UseVisualStyleBackColor = True
        '
        'Gridtxtdspnosearch
        '
        Me.Gridtxtdspnosearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdspnosearch.CheckValue = False
        Me.Gridtxtdspnosearch.DbQuery = Nothing
        Me.Gridtxtdspnosearch.Location = New System.Drawing.Point(193, 3)
        Me.Gridtxtdspnosearch.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtdspnosearch.Name = "Gridtxtdspnosearch"
        Me.Gridtxtdspnosearch.Size = New System.Drawing.Size(34, 23)
        Me.Gridtxtdspnosearch.TabIndex = 563
        Me.Gridtxtdspnosearch.TabNm = Nothing
        Me.Gridtxtdspnosearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdspnosearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'cmbdspnosearch
        '
        Me.cmbdspnosearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdspnosearch.Enabled = False
        Me.cmbdspnosearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbdspnosearch.FormattingEnabled = True
        Me.cmbdspnosearch.Location = New System.Drawing.Point(226, 3)
        Me.cmbdspnosearch.Name = "cmbdspnosearch"
        Me.cmbdspnosearch.Size = New System.Drawing.Size(118, 23)
        Me.cmbdspnosearch.TabIndex = 562
        '
        'chkparty
        '
        Me.chkparty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkparty.ForeColor = System.Drawing.Color.Blue
        Me.chkparty.Location = New System.Drawing.Point(101, 24)
        Me.chkparty.Name = "chkparty"
        Me.chkparty.Size = New System.Drawing.Size(90, 21)
        Me.chkparty.TabIndex = 561
        Me.chkparty.Text = "Party"
        Me.chkparty.UseVisualStyleBackColor = True
        '
        'Gridtxtpartysearch
        '
        Me.Gridtxtpartysearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtpartysearch.CheckValue = False
        Me.Gridtxtpartysearch.DbQuery = Nothing
        Me.Gridtxtpartysearch.Location = New System.Drawing.Point(193, 28)
        Me.Gridtxtpartysearch.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtpartysearch.Name = "Gridtxtpartysearch"
        Me.Gridtxtpartysearch.Size = New System.Drawing.Size(206, 23)
        Me.Gridtxtpartysearch.TabIndex = 564
        Me.Gridtxtpartysearch.TabNm = Nothing
        Me.Gridtxtpartysearch.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtpartysearch.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'chkdspdate
        '
        Me.chkdspdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkdspdate.ForeColor = System.Drawing.Color.Navy
        Me.chkdspdate.Location = New System.Drawing.Point(110, 53)
        Me.chkdspdate.Name = "chkdspdate"
        Me.chkdspdate.Size = New System.Drawing.Size(90, 21)
        Me.chkdspdate.TabIndex = 554
        Me.chkdspdate.Text = "DSP Date"
        Me.chkdspdate.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpto)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.dtpfrom)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(107, 75)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(266, 42)
        Me.Panel4.TabIndex = 555
        '
        'dtpto
        '
        Me.dtpto.Enabled = False
        Me.dtpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpto.Location = New System.Drawing.Point(176, 11)
        Me.dtpto.Name = "dtpto"
        Me.dtpto.Size = New System.Drawing.Size(84, 20)
        Me.dtpto.TabIndex = 3
        '
        'lblto
        '
        Me.lblto.Enabled = False
        Me.lblto.ForeColor = System.Drawing.Color.Navy
        Me.lblto.Location = New System.Drawing.Point(140, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 2
        Me.lblto.Text = "To"
        '
        'dtpfrom
        '
        Me.dtpfrom.Enabled = False
        Me.dtpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom.Location = New System.Drawing.Point(50, 11)
        Me.dtpfrom.Name = "dtpfrom"
        Me.dtpfrom.Size = New System.Drawing.Size(86, 20)
        Me.dtpfrom.TabIndex = 1
        '
        'lblfrom
        '
        Me.lblfrom.Enabled = False
        Me.lblfrom.ForeColor = System.Drawing.Color.Navy
        Me.lblfrom.Location = New System.Drawing.Point(1, 14)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnclose1)
        Me.Panel5.Controls.Add(Me.btnfind1)
        Me.Panel5.Location = New System.Drawing.Point(466, 75)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(137, 42)
        Me.Panel5.TabIndex = 559
        '
        'btnclose1
        '
        Me.btnclose1.Location = New System.Drawing.Point(69, 9)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(60, 23)
        Me.btnclose1.TabIndex = 6
        Me.btnclose1.Text = "E&XIT"
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'btnfind1
        '
        Me.btnfind1.Location = New System.Drawing.Point(4, 9)
        Me.btnfind1.Name = "btnfind1"
        Me.btnfind1.Size = New System.Drawing.Size(60, 23)
        Me.btnfind1.TabIndex = 4
        Me.btnfind1.Text = "&FIND"
        Me.btnfind1.UseVisualStyleBackColor = True
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 120)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(600, 166)
        Me.MSF.TabIndex = 565
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-4, 1)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(625, 28)
        Me.lblsearch.TabIndex = 548
        Me.lblsearch.Text = "Dispatch Machine Search"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblsearch.Visible = False
        '
        'Frm_DispatchMachine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 330)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lblsearch)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_DispatchMachine"
        Me.Text = "Frm_DispatchMachine"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbldispatchdate As System.Windows.Forms.Label
    Friend WithEvents lbldispatchno As System.Windows.Forms.Label
    Friend WithEvents lbldispatchparty As System.Windows.Forms.Label
    Friend WithEvents lbldispatchmachineno As System.Windows.Forms.Label
    Friend WithEvents mtbdispatchdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DTP1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtdispatchno As System.Windows.Forms.TextBox
    Friend WithEvents Gridtxtdispatchseries As Inventory.gridtxt1
    Friend WithEvents GridtxtdispatchPartyNm As Inventory.gridtxt1
    Friend WithEvents GridtxtMachineNo As Inventory.gridtxt1
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcodeno As System.Windows.Forms.TextBox
    Friend WithEvents LBLEFT As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents lblMachineName As System.Windows.Forms.Label
    Friend WithEvents GridtxtMachineName As Inventory.gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents btnfind1 As System.Windows.Forms.Button
    Friend WithEvents lblorderby As System.Windows.Forms.Label
    Friend WithEvents chkdspdate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents rbdescending As System.Windows.Forms.RadioButton
    Friend WithEvents rbascending As System.Windows.Forms.RadioButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rbdspdt As System.Windows.Forms.RadioButton
    Friend WithEvents rbparty As System.Windows.Forms.RadioButton
    Friend WithEvents rbdspno As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents cmbdspnosearch As System.Windows.Forms.ComboBox
    Friend WithEvents chkparty As System.Windows.Forms.CheckBox
    Friend WithEvents chkdspno As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxtdspnosearch As Inventory.gridtxt1
    Friend WithEvents Gridtxtpartysearch As Inventory.gridtxt1
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
End Class
End Namespace
