Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm112_Opening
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm112_Opening))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblItemUnit = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.rbitemname = New System.Windows.Forms.RadioButton
        Me.rbitemcode = New System.Windows.Forms.RadioButton
        Me.gridtxtitemno = New Inventory.gridtxt1
        Me.txtitemcode = New System.Windows.Forms.TextBox
        Me.lblitemcode = New System.Windows.Forms.Label
        Me.lblcode = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblpuramt = New System.Windows.Forms.Label
        Me.lblpurrate = New System.Windows.Forms.Label
        Me.lblPurqty = New System.Windows.Forms.Label
        Me.lblloc = New System.Windows.Forms.Label
        Me.lblname = New System.Windows.Forms.Label
        Me.lblitemno = New System.Windows.Forms.Label
        Me.gridtxtname = New Inventory.gridtxt1
        Me.gridtxtloc = New Inventory.gridtxt1
        Me.txtpurqty = New System.Windows.Forms.TextBox
        Me.txtpurrate = New System.Windows.Forms.TextBox
        Me.txtpuramt = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.lblunit = New System.Windows.Forms.Label
        Me.lblunitqty = New System.Windows.Forms.Label
        Me.lblunitrate = New System.Windows.Forms.Label
        Me.lblunitAmt = New System.Windows.Forms.Label
        Me.lblPurunit = New System.Windows.Forms.Label
        Me.txtunitqty = New System.Windows.Forms.TextBox
        Me.txtunitrate = New System.Windows.Forms.TextBox
        Me.txtunitamt = New System.Windows.Forms.TextBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblItemUnit)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.gridtxtitemno)
        Me.Panel1.Controls.Add(Me.txtitemcode)
        Me.Panel1.Controls.Add(Me.lblitemcode)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblpuramt)
        Me.Panel1.Controls.Add(Me.lblpurrate)
        Me.Panel1.Controls.Add(Me.lblPurqty)
        Me.Panel1.Controls.Add(Me.lblloc)
        Me.Panel1.Controls.Add(Me.lblname)
        Me.Panel1.Controls.Add(Me.lblitemno)
        Me.Panel1.Controls.Add(Me.gridtxtname)
        Me.Panel1.Controls.Add(Me.gridtxtloc)
        Me.Panel1.Controls.Add(Me.txtpurqty)
        Me.Panel1.Controls.Add(Me.txtpurrate)
        Me.Panel1.Controls.Add(Me.txtpuramt)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.lblunit)
        Me.Panel1.Controls.Add(Me.lblunitqty)
        Me.Panel1.Controls.Add(Me.lblunitrate)
        Me.Panel1.Controls.Add(Me.lblunitAmt)
        Me.Panel1.Controls.Add(Me.lblPurunit)
        Me.Panel1.Controls.Add(Me.txtunitqty)
        Me.Panel1.Controls.Add(Me.txtunitrate)
        Me.Panel1.Controls.Add(Me.txtunitamt)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(1, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(599, 449)
        Me.Panel1.TabIndex = 0
        '
        'lblItemUnit
        '
        Me.lblItemUnit.AutoSize = True
        Me.lblItemUnit.Location = New System.Drawing.Point(412, 218)
        Me.lblItemUnit.Name = "lblItemUnit"
        Me.lblItemUnit.Size = New System.Drawing.Size(31, 16)
        Me.lblItemUnit.TabIndex = 16470
        Me.lblItemUnit.Text = "Unit"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbitemname)
        Me.Panel6.Controls.Add(Me.rbitemcode)
        Me.Panel6.Location = New System.Drawing.Point(479, 198)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(115, 41)
        Me.Panel6.TabIndex = 544
        '
        'rbitemname
        '
        Me.rbitemname.ForeColor = System.Drawing.Color.Navy
        Me.rbitemname.Location = New System.Drawing.Point(7, 19)
        Me.rbitemname.Name = "rbitemname"
        Me.rbitemname.Size = New System.Drawing.Size(100, 21)
        Me.rbitemname.TabIndex = 1
        Me.rbitemname.Text = "Item Name"
        Me.rbitemname.UseVisualStyleBackColor = True
        '
        'rbitemcode
        '
        Me.rbitemcode.Checked = True
        Me.rbitemcode.ForeColor = System.Drawing.Color.Navy
        Me.rbitemcode.Location = New System.Drawing.Point(7, 1)
        Me.rbitemcode.Name = "rbitemcode"
        Me.rbitemcode.Size = New System.Drawing.Size(100, 21)
        Me.rbitemcode.TabIndex = 0
        Me.rbitemcode.TabStop = True
        Me.rbitemcode.Text = "Item Code"
        Me.rbitemcode.UseVisualStyleBackColor = True
        '
        'gridtxtitemno
        '
        Me.gridtxtitemno.DbQuery = Nothing
        Me.gridtxtitemno.Location = New System.Drawing.Point(120, 2)
        Me.gridtxtitemno.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtitemno.Name = "gridtxtitemno"
        Me.gridtxtitemno.Size = New System.Drawing.Size(128, 25)
        Me.gridtxtitemno.TabIndex = 0
        Me.gridtxtitemno.TabNm = Nothing
        Me.gridtxtitemno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtitemcode
        '
        Me.txtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitemcode.Location = New System.Drawing.Point(464, 28)
        Me.txtitemcode.Name = "txtitemcode"
        Me.txtitemcode.ReadOnly = True
        Me.txtitemcode.Size = New System.Drawing.Size(128, 22)
        Me.txtitemcode.TabIndex = 16461
        '
        'lblitemcode
        '
        Me.lblitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemcode.Location = New System.Drawing.Point(346, 29)
        Me.lblitemcode.Name = "lblitemcode"
        Me.lblitemcode.Size = New System.Drawing.Size(115, 21)
        Me.lblitemcode.TabIndex = 16460
        Me.lblitemcode.Text = "Item Code"
        Me.lblitemcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.Location = New System.Drawing.Point(345, 6)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(115, 21)
        Me.lblcode.TabIndex = 16458
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(464, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(128, 22)
        Me.txtcode.TabIndex = 16459
        '
        'lblpuramt
        '
        Me.lblpuramt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpuramt.Location = New System.Drawing.Point(1, 164)
        Me.lblpuramt.Name = "lblpuramt"
        Me.lblpuramt.Size = New System.Drawing.Size(115, 21)
        Me.lblpuramt.TabIndex = 11
        Me.lblpuramt.Text = "Pur Amount"
        Me.lblpuramt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblpurrate
        '
        Me.lblpurrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpurrate.Location = New System.Drawing.Point(1, 139)
        Me.lblpurrate.Name = "lblpurrate"
        Me.lblpurrate.Size = New System.Drawing.Size(115, 21)
        Me.lblpurrate.TabIndex = 9
        Me.lblpurrate.Text = "Pur Rate"
        Me.lblpurrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPurqty
        '
        Me.lblPurqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurqty.Location = New System.Drawing.Point(1, 114)
        Me.lblPurqty.Name = "lblPurqty"
        Me.lblPurqty.Size = New System.Drawing.Size(115, 21)
        Me.lblPurqty.TabIndex = 7
        Me.lblPurqty.Text = "Pur Qty"
        Me.lblPurqty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblloc
        '
        Me.lblloc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblloc.Location = New System.Drawing.Point(1, 56)
        Me.lblloc.Name = "lblloc"
        Me.lblloc.Size = New System.Drawing.Size(115, 21)
        Me.lblloc.TabIndex = 4
        Me.lblloc.Text = "Location"
        Me.lblloc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.Location = New System.Drawing.Point(1, 31)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(115, 21)
        Me.lblname.TabIndex = 2
        Me.lblname.Text = "Item Name"
        Me.lblname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblitemno
        '
        Me.lblitemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemno.Location = New System.Drawing.Point(1, 6)
        Me.lblitemno.Name = "lblitemno"
        Me.lblitemno.Size = New System.Drawing.Size(115, 21)
        Me.lblitemno.TabIndex = 0
        Me.lblitemno.Text = "Item No"
        Me.lblitemno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridtxtname
        '
        Me.gridtxtname.DbQuery = Nothing
        Me.gridtxtname.Location = New System.Drawing.Point(120, 28)
        Me.gridtxtname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridtxtname.Name = "gridtxtname"
        Me.gridtxtname.Size = New System.Drawing.Size(219, 25)
        Me.gridtxtname.TabIndex = 1
        Me.gridtxtname.TabNm = Nothing
        Me.gridtxtname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtloc
        '
        Me.gridtxtloc.DbQuery = Nothing
        Me.gridtxtloc.Location = New System.Drawing.Point(120, 54)
        Me.gridtxtloc.Margin = New System.Windows.Forms.Padding(5, 7, 5, 7)
        Me.gridtxtloc.Name = "gridtxtloc"
        Me.gridtxtloc.Size = New System.Drawing.Size(219, 25)
        Me.gridtxtloc.TabIndex = 2
        Me.gridtxtloc.TabNm = Nothing
        Me.gridtxtloc.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtloc.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtpurqty
        '
        Me.txtpurqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpurqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpurqty.Location = New System.Drawing.Point(120, 111)
        Me.txtpurqty.Name = "txtpurqty"
        Me.txtpurqty.Size = New System.Drawing.Size(128, 22)
        Me.txtpurqty.TabIndex = 3
        Me.txtpurqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtpurrate
        '
        Me.txtpurrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpurrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpurrate.Location = New System.Drawing.Point(120, 136)
        Me.txtpurrate.Name = "txtpurrate"
        Me.txtpurrate.Size = New System.Drawing.Size(128, 22)
        Me.txtpurrate.TabIndex = 4
        Me.txtpurrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtpuramt
        '
        Me.txtpuramt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpuramt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpuramt.Location = New System.Drawing.Point(120, 161)
        Me.txtpuramt.Name = "txtpuramt"
        Me.txtpuramt.Size = New System.Drawing.Size(128, 22)
        Me.txtpuramt.TabIndex = 5
        Me.txtpuramt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 241)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(589, 205)
        Me.MSF.TabIndex = 6
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(5, 205)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(401, 36)
        Me.PanBtn.TabIndex = 16457
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(239, 5)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 569
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(319, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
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
        'lblunit
        '
        Me.lblunit.Location = New System.Drawing.Point(90, 87)
        Me.lblunit.Name = "lblunit"
        Me.lblunit.Size = New System.Drawing.Size(155, 21)
        Me.lblunit.TabIndex = 16463
        Me.lblunit.Text = "Pur Unit : - "
        '
        'lblunitqty
        '
        Me.lblunitqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunitqty.Location = New System.Drawing.Point(256, 114)
        Me.lblunitqty.Name = "lblunitqty"
        Me.lblunitqty.Size = New System.Drawing.Size(115, 21)
        Me.lblunitqty.TabIndex = 16467
        Me.lblunitqty.Text = "Unit Qty"
        Me.lblunitqty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblunitrate
        '
        Me.lblunitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunitrate.Location = New System.Drawing.Point(256, 139)
        Me.lblunitrate.Name = "lblunitrate"
        Me.lblunitrate.Size = New System.Drawing.Size(115, 21)
        Me.lblunitrate.TabIndex = 16468
        Me.lblunitrate.Text = "Unit Rate"
        Me.lblunitrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblunitAmt
        '
        Me.lblunitAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunitAmt.Location = New System.Drawing.Point(256, 164)
        Me.lblunitAmt.Name = "lblunitAmt"
        Me.lblunitAmt.Size = New System.Drawing.Size(115, 21)
        Me.lblunitAmt.TabIndex = 16469
        Me.lblunitAmt.Text = "Unit Amount"
        Me.lblunitAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPurunit
        '
        Me.lblPurunit.Location = New System.Drawing.Point(346, 87)
        Me.lblPurunit.Name = "lblPurunit"
        Me.lblPurunit.Size = New System.Drawing.Size(155, 21)
        Me.lblPurunit.TabIndex = 16462
        Me.lblPurunit.Text = "Unit  : -  "
        '
        'txtunitqty
        '
        Me.txtunitqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtunitqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtunitqty.Location = New System.Drawing.Point(377, 111)
        Me.txtunitqty.Name = "txtunitqty"
        Me.txtunitqty.ReadOnly = True
        Me.txtunitqty.Size = New System.Drawing.Size(128, 22)
        Me.txtunitqty.TabIndex = 16464
        Me.txtunitqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtunitrate
        '
        Me.txtunitrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtunitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtunitrate.Location = New System.Drawing.Point(377, 136)
        Me.txtunitrate.Name = "txtunitrate"
        Me.txtunitrate.ReadOnly = True
        Me.txtunitrate.Size = New System.Drawing.Size(128, 22)
        Me.txtunitrate.TabIndex = 16465
        Me.txtunitrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtunitamt
        '
        Me.txtunitamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtunitamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtunitamt.Location = New System.Drawing.Point(377, 161)
        Me.txtunitamt.Name = "txtunitamt"
        Me.txtunitamt.ReadOnly = True
        Me.txtunitamt.Size = New System.Drawing.Size(128, 22)
        Me.txtunitamt.TabIndex = 16466
        Me.txtunitamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(616, 23)
        Me.lbltitle.TabIndex = 1
        Me.lbltitle.Text = "OPENING ITEM ENTRY"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(458, 2)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 507
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(19, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 508
        Me.LblRight.Text = "Rights"
        '
        'Frm112_Opening
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 491)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm112_Opening"
        Me.Text = "Opening Item Entry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lblitemno As System.Windows.Forms.Label
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents gridtxtname As Inventory.gridtxt1
    Friend WithEvents lblloc As System.Windows.Forms.Label
    Friend WithEvents gridtxtloc As Inventory.gridtxt1
    Friend WithEvents txtpurrate As System.Windows.Forms.TextBox
    Friend WithEvents lblpurrate As System.Windows.Forms.Label
    Friend WithEvents txtpurqty As System.Windows.Forms.TextBox
    Friend WithEvents lblPurqty As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtpuramt As System.Windows.Forms.TextBox
    Friend WithEvents lblpuramt As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblitemcode As System.Windows.Forms.Label
    Friend WithEvents txtitemcode As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtitemno As Inventory.gridtxt1
    Friend WithEvents lblPurunit As System.Windows.Forms.Label
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lblunitAmt As System.Windows.Forms.Label
    Friend WithEvents lblunitrate As System.Windows.Forms.Label
    Friend WithEvents lblunitqty As System.Windows.Forms.Label
    Friend WithEvents txtunitqty As System.Windows.Forms.TextBox
    Friend WithEvents txtunitrate As System.Windows.Forms.TextBox
    Friend WithEvents txtunitamt As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbitemname As System.Windows.Forms.RadioButton
    Friend WithEvents rbitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents lblItemUnit As System.Windows.Forms.Label
End Class
End Namespace
