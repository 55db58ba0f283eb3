Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_StockWiseItemSummary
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.RbNetRate = New System.Windows.Forms.RadioButton()
        Me.RbRate = New System.Windows.Forms.RadioButton()
        Me.gridtxtitemnm = New Inventory.gridtxt1()
        Me.GridtxtitemGroup = New Inventory.gridtxt1()
        Me.GridtxtitemCate = New Inventory.gridtxt1()
        Me.GridtxtDept = New Inventory.gridtxt1()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Rbamt = New System.Windows.Forms.RadioButton()
        Me.Rbage = New System.Windows.Forms.RadioButton()
        Me.Rbitem = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Rbdesc = New System.Windows.Forms.RadioButton()
        Me.Rbasc = New System.Windows.Forms.RadioButton()
        Me.ChkDept = New System.Windows.Forms.CheckBox()
        Me.chkitemcate = New System.Windows.Forms.CheckBox()
        Me.chkitemgroup = New System.Windows.Forms.CheckBox()
        Me.chkitemwise = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblfrom = New System.Windows.Forms.Label()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.chkDepartmentWise = New System.Windows.Forms.CheckBox()
        Me.ChkNewAge = New System.Windows.Forms.CheckBox()
        Me.RbItemAge = New System.Windows.Forms.RadioButton()
        Me.RbCategory = New System.Windows.Forms.RadioButton()
        Me.RbGroup = New System.Windows.Forms.RadioButton()
        Me.RbAllS = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ChkChipsDisc = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtItmAgeTo = New System.Windows.Forms.TextBox()
        Me.TxtItmAgeFrom = New System.Windows.Forms.TextBox()
        Me.RbSummary = New System.Windows.Forms.RadioButton()
        Me.Rbdetail = New System.Windows.Forms.RadioButton()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(598, 28)
        Me.lbltitle.TabIndex = 52
        Me.lbltitle.Text = "ITEM STOCK SUMMARY REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.gridtxtitemnm)
        Me.Panel1.Controls.Add(Me.GridtxtitemGroup)
        Me.Panel1.Controls.Add(Me.GridtxtitemCate)
        Me.Panel1.Controls.Add(Me.GridtxtDept)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.ChkDept)
        Me.Panel1.Controls.Add(Me.chkitemcate)
        Me.Panel1.Controls.Add(Me.chkitemgroup)
        Me.Panel1.Controls.Add(Me.chkitemwise)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 380)
        Me.Panel1.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.RbNetRate)
        Me.Panel7.Controls.Add(Me.RbRate)
        Me.Panel7.Location = New System.Drawing.Point(223, 189)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(135, 54)
        Me.Panel7.TabIndex = 134
        '
        'RbNetRate
        '
        Me.RbNetRate.Location = New System.Drawing.Point(5, 28)
        Me.RbNetRate.Name = "RbNetRate"
        Me.RbNetRate.Size = New System.Drawing.Size(86, 21)
        Me.RbNetRate.TabIndex = 2
        Me.RbNetRate.Text = "New Rate"
        Me.RbNetRate.UseVisualStyleBackColor = True
        '
        'RbRate
        '
        Me.RbRate.Checked = True
        Me.RbRate.Location = New System.Drawing.Point(5, 3)
        Me.RbRate.Name = "RbRate"
        Me.RbRate.Size = New System.Drawing.Size(86, 21)
        Me.RbRate.TabIndex = 1
        Me.RbRate.TabStop = True
        Me.RbRate.Text = "Rate"
        Me.RbRate.UseVisualStyleBackColor = True
        '
        'gridtxtitemnm
        '
        Me.gridtxtitemnm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemnm.CheckValue = False
        Me.gridtxtitemnm.DbQuery = Nothing
        Me.gridtxtitemnm.Enabled = False
        Me.gridtxtitemnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtitemnm.Location = New System.Drawing.Point(224, 4)
        Me.gridtxtitemnm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtitemnm.Name = "gridtxtitemnm"
        Me.gridtxtitemnm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtitemnm.TabIndex = 0
        Me.gridtxtitemnm.TabNm = Nothing
        Me.gridtxtitemnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtitemGroup
        '
        Me.GridtxtitemGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtitemGroup.CheckValue = False
        Me.GridtxtitemGroup.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtitemGroup.Enabled = False
        Me.GridtxtitemGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtitemGroup.Location = New System.Drawing.Point(224, 29)
        Me.GridtxtitemGroup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemGroup.Name = "GridtxtitemGroup"
        Me.GridtxtitemGroup.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemGroup.TabIndex = 1
        Me.GridtxtitemGroup.TabNm = "MstGen"
        Me.GridtxtitemGroup.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtitemGroup.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtitemCate
        '
        Me.GridtxtitemCate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtitemCate.CheckValue = False
        Me.GridtxtitemCate.DbQuery = "select MstID,Name from MstGen"
        Me.GridtxtitemCate.Enabled = False
        Me.GridtxtitemCate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtitemCate.Location = New System.Drawing.Point(224, 54)
        Me.GridtxtitemCate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtitemCate.Name = "GridtxtitemCate"
        Me.GridtxtitemCate.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtitemCate.TabIndex = 2
        Me.GridtxtitemCate.TabNm = "MstGen"
        Me.GridtxtitemCate.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtitemCate.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtDept
        '
        Me.GridtxtDept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtDept.CheckValue = False
        Me.GridtxtDept.DbQuery = Nothing
        Me.GridtxtDept.Enabled = False
        Me.GridtxtDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtDept.Location = New System.Drawing.Point(224, 79)
        Me.GridtxtDept.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtDept.Name = "GridtxtDept"
        Me.GridtxtDept.Size = New System.Drawing.Size(290, 24)
        Me.GridtxtDept.TabIndex = 131
        Me.GridtxtDept.TabNm = Nothing
        Me.GridtxtDept.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtDept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtDept.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Rbamt)
        Me.Panel4.Controls.Add(Me.Rbage)
        Me.Panel4.Controls.Add(Me.Rbitem)
        Me.Panel4.Location = New System.Drawing.Point(362, 111)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(133, 74)
        Me.Panel4.TabIndex = 134
        '
        'Rbamt
        '
        Me.Rbamt.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Rbamt.Location = New System.Drawing.Point(5, 47)
        Me.Rbamt.Name = "Rbamt"
        Me.Rbamt.Size = New System.Drawing.Size(127, 21)
        Me.Rbamt.TabIndex = 3
        Me.Rbamt.Text = "Amount"
        Me.Rbamt.UseVisualStyleBackColor = True
        '
        'Rbage
        '
        Me.Rbage.Location = New System.Drawing.Point(5, 25)
        Me.Rbage.Name = "Rbage"
        Me.Rbage.Size = New System.Drawing.Size(123, 21)
        Me.Rbage.TabIndex = 2
        Me.Rbage.Text = "Age"
        Me.Rbage.UseVisualStyleBackColor = True
        '
        'Rbitem
        '
        Me.Rbitem.Checked = True
        Me.Rbitem.Location = New System.Drawing.Point(5, 3)
        Me.Rbitem.Name = "Rbitem"
        Me.Rbitem.Size = New System.Drawing.Size(127, 21)
        Me.Rbitem.TabIndex = 1
        Me.Rbitem.TabStop = True
        Me.Rbitem.Text = "Item"
        Me.Rbitem.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Rbdesc)
        Me.Panel3.Controls.Add(Me.Rbasc)
        Me.Panel3.Location = New System.Drawing.Point(362, 189)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(133, 54)
        Me.Panel3.TabIndex = 133
        '
        'Rbdesc
        '
        Me.Rbdesc.Location = New System.Drawing.Point(5, 28)
        Me.Rbdesc.Name = "Rbdesc"
        Me.Rbdesc.Size = New System.Drawing.Size(92, 21)
        Me.Rbdesc.TabIndex = 2
        Me.Rbdesc.Text = "Desending"
        Me.Rbdesc.UseVisualStyleBackColor = True
        '
        'Rbasc
        '
        Me.Rbasc.Checked = True
        Me.Rbasc.Location = New System.Drawing.Point(5, 3)
        Me.Rbasc.Name = "Rbasc"
        Me.Rbasc.Size = New System.Drawing.Size(92, 21)
        Me.Rbasc.TabIndex = 1
        Me.Rbasc.TabStop = True
        Me.Rbasc.Text = "Asending "
        Me.Rbasc.UseVisualStyleBackColor = True
        '
        'ChkDept
        '
        Me.ChkDept.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDept.Location = New System.Drawing.Point(63, 79)
        Me.ChkDept.Name = "ChkDept"
        Me.ChkDept.Size = New System.Drawing.Size(143, 21)
        Me.ChkDept.TabIndex = 132
        Me.ChkDept.Text = "Department"
        Me.ChkDept.UseVisualStyleBackColor = True
        Me.ChkDept.Visible = False
        '
        'chkitemcate
        '
        Me.chkitemcate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemcate.Location = New System.Drawing.Point(63, 53)
        Me.chkitemcate.Name = "chkitemcate"
        Me.chkitemcate.Size = New System.Drawing.Size(143, 21)
        Me.chkitemcate.TabIndex = 0
        Me.chkitemcate.Text = "Item Category"
        Me.chkitemcate.UseVisualStyleBackColor = True
        '
        'chkitemgroup
        '
        Me.chkitemgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemgroup.Location = New System.Drawing.Point(63, 28)
        Me.chkitemgroup.Name = "chkitemgroup"
        Me.chkitemgroup.Size = New System.Drawing.Size(143, 21)
        Me.chkitemgroup.TabIndex = 0
        Me.chkitemgroup.Text = "Item Group"
        Me.chkitemgroup.UseVisualStyleBackColor = True
        '
        'chkitemwise
        '
        Me.chkitemwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkitemwise.Location = New System.Drawing.Point(63, 4)
        Me.chkitemwise.Name = "chkitemwise"
        Me.chkitemwise.Size = New System.Drawing.Size(143, 21)
        Me.chkitemwise.TabIndex = 0
        Me.chkitemwise.Text = "Item Wise"
        Me.chkitemwise.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 341)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 130
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(400, 334)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 37)
        Me.Panel5.TabIndex = 129
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(87, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(6, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 22
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.lblfrom)
        Me.Panel6.Controls.Add(Me.dtpickerfrom)
        Me.Panel6.Controls.Add(Me.lblto)
        Me.Panel6.Controls.Add(Me.dtpickerto)
        Me.Panel6.Location = New System.Drawing.Point(128, 334)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(269, 37)
        Me.Panel6.TabIndex = 128
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(1, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(51, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(140, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(175, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.AccessibleDescription = ""
        Me.Panel8.AccessibleName = ""
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.chkDepartmentWise)
        Me.Panel8.Controls.Add(Me.ChkNewAge)
        Me.Panel8.Controls.Add(Me.RbItemAge)
        Me.Panel8.Controls.Add(Me.RbCategory)
        Me.Panel8.Controls.Add(Me.RbGroup)
        Me.Panel8.Controls.Add(Me.RbAllS)
        Me.Panel8.Location = New System.Drawing.Point(11, 111)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(206, 207)
        Me.Panel8.TabIndex = 0
        '
        'chkDepartmentWise
        '
        Me.chkDepartmentWise.Location = New System.Drawing.Point(12, 147)
        Me.chkDepartmentWise.Name = "chkDepartmentWise"
        Me.chkDepartmentWise.Size = New System.Drawing.Size(158, 17)
        Me.chkDepartmentWise.TabIndex = 5
        Me.chkDepartmentWise.Text = "DepartmentWise"
        Me.chkDepartmentWise.UseVisualStyleBackColor = True
        '
        'ChkNewAge
        '
        Me.ChkNewAge.Location = New System.Drawing.Point(12, 119)
        Me.ChkNewAge.Name = "ChkNewAge"
        Me.ChkNewAge.Size = New System.Drawing.Size(163, 17)
        Me.ChkNewAge.TabIndex = 4
        Me.ChkNewAge.Text = "New Age"
        Me.ChkNewAge.UseVisualStyleBackColor = True
        '
        'RbItemAge
        '
        Me.RbItemAge.Location = New System.Drawing.Point(12, 89)
        Me.RbItemAge.Name = "RbItemAge"
        Me.RbItemAge.Size = New System.Drawing.Size(170, 21)
        Me.RbItemAge.TabIndex = 3
        Me.RbItemAge.Text = "Item Age"
        Me.RbItemAge.UseVisualStyleBackColor = True
        '
        'RbCategory
        '
        Me.RbCategory.Location = New System.Drawing.Point(12, 60)
        Me.RbCategory.Name = "RbCategory"
        Me.RbCategory.Size = New System.Drawing.Size(129, 21)
        Me.RbCategory.TabIndex = 0
        Me.RbCategory.Text = "Category Wise"
        Me.RbCategory.UseVisualStyleBackColor = True
        '
        'RbGroup
        '
        Me.RbGroup.Location = New System.Drawing.Point(12, 31)
        Me.RbGroup.Name = "RbGroup"
        Me.RbGroup.Size = New System.Drawing.Size(109, 21)
        Me.RbGroup.TabIndex = 1
        Me.RbGroup.Text = "Group Wise"
        Me.RbGroup.UseVisualStyleBackColor = True
        '
        'RbAllS
        '
        Me.RbAllS.Checked = True
        Me.RbAllS.Location = New System.Drawing.Point(12, 2)
        Me.RbAllS.Name = "RbAllS"
        Me.RbAllS.Size = New System.Drawing.Size(170, 21)
        Me.RbAllS.TabIndex = 2
        Me.RbAllS.TabStop = True
        Me.RbAllS.Text = "Group And Category"
        Me.RbAllS.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ChkChipsDisc)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.TxtItmAgeTo)
        Me.Panel2.Controls.Add(Me.TxtItmAgeFrom)
        Me.Panel2.Controls.Add(Me.RbSummary)
        Me.Panel2.Controls.Add(Me.Rbdetail)
        Me.Panel2.Location = New System.Drawing.Point(223, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Panel2.Size = New System.Drawing.Size(135, 74)
        Me.Panel2.TabIndex = 0
        '
        'ChkChipsDisc
        '
        Me.ChkChipsDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkChipsDisc.Location = New System.Drawing.Point(3, 47)
        Me.ChkChipsDisc.Name = "ChkChipsDisc"
        Me.ChkChipsDisc.Size = New System.Drawing.Size(122, 21)
        Me.ChkChipsDisc.TabIndex = 133
        Me.ChkChipsDisc.Text = "Chips Discount"
        Me.ChkChipsDisc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(213, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "To"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(191, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Days Form"
        '
        'TxtItmAgeTo
        '
        Me.TxtItmAgeTo.Location = New System.Drawing.Point(241, 3)
        Me.TxtItmAgeTo.Name = "TxtItmAgeTo"
        Me.TxtItmAgeTo.Size = New System.Drawing.Size(38, 20)
        Me.TxtItmAgeTo.TabIndex = 2
        '
        'TxtItmAgeFrom
        '
        Me.TxtItmAgeFrom.Location = New System.Drawing.Point(171, 3)
        Me.TxtItmAgeFrom.Name = "TxtItmAgeFrom"
        Me.TxtItmAgeFrom.Size = New System.Drawing.Size(38, 20)
        Me.TxtItmAgeFrom.TabIndex = 1
        '
        'RbSummary
        '
        Me.RbSummary.Checked = True
        Me.RbSummary.Location = New System.Drawing.Point(3, 2)
        Me.RbSummary.Name = "RbSummary"
        Me.RbSummary.Size = New System.Drawing.Size(91, 21)
        Me.RbSummary.TabIndex = 0
        Me.RbSummary.TabStop = True
        Me.RbSummary.Text = "Summary"
        Me.RbSummary.UseVisualStyleBackColor = True
        '
        'Rbdetail
        '
        Me.Rbdetail.Location = New System.Drawing.Point(3, 25)
        Me.Rbdetail.Name = "Rbdetail"
        Me.Rbdetail.Size = New System.Drawing.Size(91, 21)
        Me.Rbdetail.TabIndex = 3
        Me.Rbdetail.Text = "Detail"
        Me.Rbdetail.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'Frm_StockWiseItemSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 416)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_StockWiseItemSummary"
        Me.Text = "Frm_StockWiseItemReport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents RbCategory As System.Windows.Forms.RadioButton
    Friend WithEvents RbGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RbAllS As System.Windows.Forms.RadioButton
    Friend WithEvents chkitemcate As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemgroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkitemwise As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtitemnm As Inventory.gridtxt1
    Friend WithEvents GridtxtitemGroup As Inventory.gridtxt1
    Friend WithEvents GridtxtitemCate As Inventory.gridtxt1
    Friend WithEvents Rbdetail As System.Windows.Forms.RadioButton
    Friend WithEvents RbSummary As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RbItemAge As System.Windows.Forms.RadioButton
    Friend WithEvents ChkDept As System.Windows.Forms.CheckBox
    Friend WithEvents GridtxtDept As Inventory.gridtxt1
    Friend WithEvents ChkChipsDisc As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtItmAgeTo As System.Windows.Forms.TextBox
    Friend WithEvents TxtItmAgeFrom As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Rbamt As System.Windows.Forms.RadioButton
    Friend WithEvents Rbage As System.Windows.Forms.RadioButton
    Friend WithEvents Rbitem As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Rbdesc As System.Windows.Forms.RadioButton
    Friend WithEvents Rbasc As System.Windows.Forms.RadioButton
    Friend WithEvents ChkNewAge As System.Windows.Forms.CheckBox
    Friend WithEvents chkDepartmentWise As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RbNetRate As System.Windows.Forms.RadioButton
    Friend WithEvents RbRate As System.Windows.Forms.RadioButton
End Class
End Namespace
