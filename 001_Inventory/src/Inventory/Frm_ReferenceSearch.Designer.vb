Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ReferenceSearch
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
        Me.LblRight = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RbGrnNo = New System.Windows.Forms.RadioButton
        Me.RbInspNo = New System.Windows.Forms.RadioButton
        Me.RbIntiNo = New System.Windows.Forms.RadioButton
        Me.RbMinNo = New System.Windows.Forms.RadioButton
        Me.RbPONo = New System.Windows.Forms.RadioButton
        Me.ListBoxGrnNo = New System.Windows.Forms.ListBox
        Me.ListBoxMinNo = New System.Windows.Forms.ListBox
        Me.ListBoxIndNo = New System.Windows.Forms.ListBox
        Me.RbIndNo = New System.Windows.Forms.RadioButton
        Me.BtnGrnNo = New System.Windows.Forms.Button
        Me.BtnInspNo = New System.Windows.Forms.Button
        Me.BtnIntiNo = New System.Windows.Forms.Button
        Me.BtnMinNo = New System.Windows.Forms.Button
        Me.BtnPoNo = New System.Windows.Forms.Button
        Me.BtnIndNo = New System.Windows.Forms.Button
        Me.LblGrnNo = New System.Windows.Forms.Label
        Me.ChkListGrnNo = New System.Windows.Forms.CheckedListBox
        Me.LblMinNo = New System.Windows.Forms.Label
        Me.lblIndNo = New System.Windows.Forms.Label
        Me.ChkListInspNo = New System.Windows.Forms.CheckedListBox
        Me.ChkListIntiNo = New System.Windows.Forms.CheckedListBox
        Me.ChkListMinNo = New System.Windows.Forms.CheckedListBox
        Me.ChkListPoNo = New System.Windows.Forms.CheckedListBox
        Me.ChkListIndNo = New System.Windows.Forms.CheckedListBox
        Me.gridtxtIndNo = New Inventory.gridtxt1
        Me.GridtxtPoNo = New Inventory.gridtxt1
        Me.GridtxtMinNo = New Inventory.gridtxt1
        Me.LblPoNo = New System.Windows.Forms.Label
        Me.ListBoxPoNo = New System.Windows.Forms.ListBox
        Me.GridtxtIntiNo = New Inventory.gridtxt1
        Me.GridtxtInspNo = New Inventory.gridtxt1
        Me.GridtxtGrnNo = New Inventory.gridtxt1
        Me.LblIntiNo = New System.Windows.Forms.Label
        Me.ListBoxIntiNo = New System.Windows.Forms.ListBox
        Me.LblInspNo = New System.Windows.Forms.Label
        Me.ListBoxInsp = New System.Windows.Forms.ListBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.BtnClr = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.ListBoxGRNEncloser = New System.Windows.Forms.ListBox
        Me.lblGRNEncloser = New System.Windows.Forms.Label
        Me.ListBoxIssue = New System.Windows.Forms.ListBox
        Me.lblIssue = New System.Windows.Forms.Label
        Me.RbGRNEncloser = New System.Windows.Forms.RadioButton
        Me.GridtxtGRNEncloser = New Inventory.gridtxt1
        Me.RbIssue = New System.Windows.Forms.RadioButton
        Me.GridtxtIssue = New Inventory.gridtxt1
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(9, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 0
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-2, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(777, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "R E F E R E N C E  S E A R C H"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.RbIssue)
        Me.Panel1.Controls.Add(Me.GridtxtIssue)
        Me.Panel1.Controls.Add(Me.RbGRNEncloser)
        Me.Panel1.Controls.Add(Me.GridtxtGRNEncloser)
        Me.Panel1.Controls.Add(Me.ListBoxIssue)
        Me.Panel1.Controls.Add(Me.lblIssue)
        Me.Panel1.Controls.Add(Me.ListBoxGRNEncloser)
        Me.Panel1.Controls.Add(Me.lblGRNEncloser)
        Me.Panel1.Controls.Add(Me.RbGrnNo)
        Me.Panel1.Controls.Add(Me.RbInspNo)
        Me.Panel1.Controls.Add(Me.RbIntiNo)
        Me.Panel1.Controls.Add(Me.RbMinNo)
        Me.Panel1.Controls.Add(Me.RbPONo)
        Me.Panel1.Controls.Add(Me.ListBoxGrnNo)
        Me.Panel1.Controls.Add(Me.ListBoxMinNo)
        Me.Panel1.Controls.Add(Me.ListBoxIndNo)
        Me.Panel1.Controls.Add(Me.RbIndNo)
        Me.Panel1.Controls.Add(Me.BtnGrnNo)
        Me.Panel1.Controls.Add(Me.BtnInspNo)
        Me.Panel1.Controls.Add(Me.BtnIntiNo)
        Me.Panel1.Controls.Add(Me.BtnMinNo)
        Me.Panel1.Controls.Add(Me.BtnPoNo)
        Me.Panel1.Controls.Add(Me.BtnIndNo)
        Me.Panel1.Controls.Add(Me.LblGrnNo)
        Me.Panel1.Controls.Add(Me.ChkListGrnNo)
        Me.Panel1.Controls.Add(Me.LblMinNo)
        Me.Panel1.Controls.Add(Me.lblIndNo)
        Me.Panel1.Controls.Add(Me.ChkListInspNo)
        Me.Panel1.Controls.Add(Me.ChkListIntiNo)
        Me.Panel1.Controls.Add(Me.ChkListMinNo)
        Me.Panel1.Controls.Add(Me.ChkListPoNo)
        Me.Panel1.Controls.Add(Me.ChkListIndNo)
        Me.Panel1.Controls.Add(Me.gridtxtIndNo)
        Me.Panel1.Controls.Add(Me.GridtxtPoNo)
        Me.Panel1.Controls.Add(Me.GridtxtMinNo)
        Me.Panel1.Controls.Add(Me.LblPoNo)
        Me.Panel1.Controls.Add(Me.ListBoxPoNo)
        Me.Panel1.Controls.Add(Me.GridtxtIntiNo)
        Me.Panel1.Controls.Add(Me.GridtxtInspNo)
        Me.Panel1.Controls.Add(Me.GridtxtGrnNo)
        Me.Panel1.Controls.Add(Me.LblIntiNo)
        Me.Panel1.Controls.Add(Me.ListBoxIntiNo)
        Me.Panel1.Controls.Add(Me.LblInspNo)
        Me.Panel1.Controls.Add(Me.ListBoxInsp)
        Me.Panel1.Location = New System.Drawing.Point(3, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(759, 430)
        Me.Panel1.TabIndex = 0
        '
        'RbGrnNo
        '
        Me.RbGrnNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGrnNo.Location = New System.Drawing.Point(278, 61)
        Me.RbGrnNo.Name = "RbGrnNo"
        Me.RbGrnNo.Size = New System.Drawing.Size(98, 24)
        Me.RbGrnNo.TabIndex = 10
        Me.RbGrnNo.Text = "GRN No."
        Me.RbGrnNo.UseVisualStyleBackColor = True
        '
        'RbInspNo
        '
        Me.RbInspNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbInspNo.Location = New System.Drawing.Point(278, 31)
        Me.RbInspNo.Name = "RbInspNo"
        Me.RbInspNo.Size = New System.Drawing.Size(127, 24)
        Me.RbInspNo.TabIndex = 8
        Me.RbInspNo.Text = "Inspection No."
        Me.RbInspNo.UseVisualStyleBackColor = True
        '
        'RbIntiNo
        '
        Me.RbIntiNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbIntiNo.Location = New System.Drawing.Point(278, 3)
        Me.RbIntiNo.Name = "RbIntiNo"
        Me.RbIntiNo.Size = New System.Drawing.Size(127, 24)
        Me.RbIntiNo.TabIndex = 6
        Me.RbIntiNo.Text = "Intimation No."
        Me.RbIntiNo.UseVisualStyleBackColor = True
        '
        'RbMinNo
        '
        Me.RbMinNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbMinNo.Location = New System.Drawing.Point(9, 61)
        Me.RbMinNo.Name = "RbMinNo"
        Me.RbMinNo.Size = New System.Drawing.Size(98, 24)
        Me.RbMinNo.TabIndex = 4
        Me.RbMinNo.Text = "MIN No."
        Me.RbMinNo.UseVisualStyleBackColor = True
        '
        'RbPONo
        '
        Me.RbPONo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbPONo.Location = New System.Drawing.Point(9, 31)
        Me.RbPONo.Name = "RbPONo"
        Me.RbPONo.Size = New System.Drawing.Size(98, 24)
        Me.RbPONo.TabIndex = 2
        Me.RbPONo.Text = "P.O. No."
        Me.RbPONo.UseVisualStyleBackColor = True
        '
        'ListBoxGrnNo
        '
        Me.ListBoxGrnNo.FormattingEnabled = True
        Me.ListBoxGrnNo.Location = New System.Drawing.Point(633, 143)
        Me.ListBoxGrnNo.Name = "ListBoxGrnNo"
        Me.ListBoxGrnNo.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxGrnNo.TabIndex = 27
        Me.ListBoxGrnNo.TabStop = False
        '
        'ListBoxMinNo
        '
        Me.ListBoxMinNo.FormattingEnabled = True
        Me.ListBoxMinNo.Location = New System.Drawing.Point(256, 143)
        Me.ListBoxMinNo.Name = "ListBoxMinNo"
        Me.ListBoxMinNo.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxMinNo.TabIndex = 25
        Me.ListBoxMinNo.TabStop = False
        '
        'ListBoxIndNo
        '
        Me.ListBoxIndNo.FormattingEnabled = True
        Me.ListBoxIndNo.Location = New System.Drawing.Point(3, 143)
        Me.ListBoxIndNo.Name = "ListBoxIndNo"
        Me.ListBoxIndNo.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxIndNo.TabIndex = 22
        Me.ListBoxIndNo.TabStop = False
        '
        'RbIndNo
        '
        Me.RbIndNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbIndNo.Location = New System.Drawing.Point(9, 3)
        Me.RbIndNo.Name = "RbIndNo"
        Me.RbIndNo.Size = New System.Drawing.Size(98, 24)
        Me.RbIndNo.TabIndex = 0
        Me.RbIndNo.Text = "Indent No."
        Me.RbIndNo.UseVisualStyleBackColor = True
        '
        'BtnGrnNo
        '
        Me.BtnGrnNo.Location = New System.Drawing.Point(478, 384)
        Me.BtnGrnNo.Name = "BtnGrnNo"
        Me.BtnGrnNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnGrnNo.TabIndex = 17
        Me.BtnGrnNo.Text = "Show Inspection No."
        Me.BtnGrnNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnGrnNo.UseCompatibleTextRendering = True
        Me.BtnGrnNo.UseVisualStyleBackColor = True
        Me.BtnGrnNo.Visible = False
        '
        'BtnInspNo
        '
        Me.BtnInspNo.Location = New System.Drawing.Point(478, 368)
        Me.BtnInspNo.Name = "BtnInspNo"
        Me.BtnInspNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnInspNo.TabIndex = 16
        Me.BtnInspNo.Text = "Show Intimation and Inspection No."
        Me.BtnInspNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnInspNo.UseCompatibleTextRendering = True
        Me.BtnInspNo.UseVisualStyleBackColor = True
        Me.BtnInspNo.Visible = False
        '
        'BtnIntiNo
        '
        Me.BtnIntiNo.Location = New System.Drawing.Point(478, 352)
        Me.BtnIntiNo.Name = "BtnIntiNo"
        Me.BtnIntiNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnIntiNo.TabIndex = 15
        Me.BtnIntiNo.Text = "Show Min And Inspection No."
        Me.BtnIntiNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnIntiNo.UseCompatibleTextRendering = True
        Me.BtnIntiNo.UseVisualStyleBackColor = True
        Me.BtnIntiNo.Visible = False
        '
        'BtnMinNo
        '
        Me.BtnMinNo.Location = New System.Drawing.Point(478, 336)
        Me.BtnMinNo.Name = "BtnMinNo"
        Me.BtnMinNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnMinNo.TabIndex = 14
        Me.BtnMinNo.Text = "Show P.O. and Intimation No."
        Me.BtnMinNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnMinNo.UseCompatibleTextRendering = True
        Me.BtnMinNo.UseVisualStyleBackColor = True
        Me.BtnMinNo.Visible = False
        '
        'BtnPoNo
        '
        Me.BtnPoNo.Location = New System.Drawing.Point(478, 320)
        Me.BtnPoNo.Name = "BtnPoNo"
        Me.BtnPoNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnPoNo.TabIndex = 13
        Me.BtnPoNo.Text = "Show Indent and MIN No."
        Me.BtnPoNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPoNo.UseCompatibleTextRendering = True
        Me.BtnPoNo.UseVisualStyleBackColor = True
        Me.BtnPoNo.Visible = False
        '
        'BtnIndNo
        '
        Me.BtnIndNo.Location = New System.Drawing.Point(478, 305)
        Me.BtnIndNo.Name = "BtnIndNo"
        Me.BtnIndNo.Size = New System.Drawing.Size(120, 35)
        Me.BtnIndNo.TabIndex = 12
        Me.BtnIndNo.Text = "Show P.O. No."
        Me.BtnIndNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnIndNo.UseCompatibleTextRendering = True
        Me.BtnIndNo.UseVisualStyleBackColor = True
        Me.BtnIndNo.Visible = False
        '
        'LblGrnNo
        '
        Me.LblGrnNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGrnNo.ForeColor = System.Drawing.Color.Navy
        Me.LblGrnNo.Location = New System.Drawing.Point(633, 123)
        Me.LblGrnNo.Name = "LblGrnNo"
        Me.LblGrnNo.Size = New System.Drawing.Size(120, 17)
        Me.LblGrnNo.TabIndex = 0
        Me.LblGrnNo.Text = "GRN No"
        Me.LblGrnNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkListGrnNo
        '
        Me.ChkListGrnNo.FormattingEnabled = True
        Me.ChkListGrnNo.Location = New System.Drawing.Point(585, 309)
        Me.ChkListGrnNo.Name = "ChkListGrnNo"
        Me.ChkListGrnNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListGrnNo.TabIndex = 10
        Me.ChkListGrnNo.Visible = False
        '
        'LblMinNo
        '
        Me.LblMinNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMinNo.ForeColor = System.Drawing.Color.Navy
        Me.LblMinNo.Location = New System.Drawing.Point(256, 123)
        Me.LblMinNo.Name = "LblMinNo"
        Me.LblMinNo.Size = New System.Drawing.Size(120, 17)
        Me.LblMinNo.TabIndex = 0
        Me.LblMinNo.Text = "MIN No."
        Me.LblMinNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIndNo
        '
        Me.lblIndNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndNo.ForeColor = System.Drawing.Color.Navy
        Me.lblIndNo.Location = New System.Drawing.Point(3, 123)
        Me.lblIndNo.Name = "lblIndNo"
        Me.lblIndNo.Size = New System.Drawing.Size(120, 17)
        Me.lblIndNo.TabIndex = 0
        Me.lblIndNo.Text = "Indent No."
        Me.lblIndNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkListInspNo
        '
        Me.ChkListInspNo.FormattingEnabled = True
        Me.ChkListInspNo.Location = New System.Drawing.Point(585, 318)
        Me.ChkListInspNo.Name = "ChkListInspNo"
        Me.ChkListInspNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListInspNo.TabIndex = 4
        Me.ChkListInspNo.Visible = False
        '
        'ChkListIntiNo
        '
        Me.ChkListIntiNo.FormattingEnabled = True
        Me.ChkListIntiNo.Location = New System.Drawing.Point(585, 337)
        Me.ChkListIntiNo.Name = "ChkListIntiNo"
        Me.ChkListIntiNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListIntiNo.TabIndex = 3
        Me.ChkListIntiNo.Visible = False
        '
        'ChkListMinNo
        '
        Me.ChkListMinNo.FormattingEnabled = True
        Me.ChkListMinNo.Location = New System.Drawing.Point(588, 349)
        Me.ChkListMinNo.Name = "ChkListMinNo"
        Me.ChkListMinNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListMinNo.TabIndex = 2
        Me.ChkListMinNo.Visible = False
        '
        'ChkListPoNo
        '
        Me.ChkListPoNo.FormattingEnabled = True
        Me.ChkListPoNo.Location = New System.Drawing.Point(586, 377)
        Me.ChkListPoNo.Name = "ChkListPoNo"
        Me.ChkListPoNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListPoNo.TabIndex = 1
        Me.ChkListPoNo.Visible = False
        '
        'ChkListIndNo
        '
        Me.ChkListIndNo.FormattingEnabled = True
        Me.ChkListIndNo.Location = New System.Drawing.Point(588, 367)
        Me.ChkListIndNo.Name = "ChkListIndNo"
        Me.ChkListIndNo.Size = New System.Drawing.Size(120, 34)
        Me.ChkListIndNo.TabIndex = 0
        Me.ChkListIndNo.Visible = False
        '
        'gridtxtIndNo
        '
        Me.gridtxtIndNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtIndNo.CheckValue = False
        Me.gridtxtIndNo.DbQuery = Nothing
        Me.gridtxtIndNo.Enabled = False
        Me.gridtxtIndNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtIndNo.Location = New System.Drawing.Point(158, 3)
        Me.gridtxtIndNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtIndNo.Name = "gridtxtIndNo"
        Me.gridtxtIndNo.Size = New System.Drawing.Size(92, 24)
        Me.gridtxtIndNo.TabIndex = 1
        Me.gridtxtIndNo.TabNm = Nothing
        Me.gridtxtIndNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtIndNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtPoNo
        '
        Me.GridtxtPoNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPoNo.CheckValue = False
        Me.GridtxtPoNo.DbQuery = Nothing
        Me.GridtxtPoNo.Enabled = False
        Me.GridtxtPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtPoNo.Location = New System.Drawing.Point(158, 31)
        Me.GridtxtPoNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtPoNo.Name = "GridtxtPoNo"
        Me.GridtxtPoNo.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtPoNo.TabIndex = 3
        Me.GridtxtPoNo.TabNm = Nothing
        Me.GridtxtPoNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtPoNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtMinNo
        '
        Me.GridtxtMinNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtMinNo.CheckValue = False
        Me.GridtxtMinNo.DbQuery = Nothing
        Me.GridtxtMinNo.Enabled = False
        Me.GridtxtMinNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtMinNo.Location = New System.Drawing.Point(158, 61)
        Me.GridtxtMinNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtMinNo.Name = "GridtxtMinNo"
        Me.GridtxtMinNo.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtMinNo.TabIndex = 5
        Me.GridtxtMinNo.TabNm = Nothing
        Me.GridtxtMinNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtMinNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LblPoNo
        '
        Me.LblPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPoNo.ForeColor = System.Drawing.Color.Navy
        Me.LblPoNo.Location = New System.Drawing.Point(130, 123)
        Me.LblPoNo.Name = "LblPoNo"
        Me.LblPoNo.Size = New System.Drawing.Size(120, 17)
        Me.LblPoNo.TabIndex = 0
        Me.LblPoNo.Text = "P.O. No."
        Me.LblPoNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxPoNo
        '
        Me.ListBoxPoNo.FormattingEnabled = True
        Me.ListBoxPoNo.Location = New System.Drawing.Point(130, 143)
        Me.ListBoxPoNo.Name = "ListBoxPoNo"
        Me.ListBoxPoNo.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxPoNo.TabIndex = 23
        Me.ListBoxPoNo.TabStop = False
        '
        'GridtxtIntiNo
        '
        Me.GridtxtIntiNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtIntiNo.CheckValue = False
        Me.GridtxtIntiNo.DbQuery = Nothing
        Me.GridtxtIntiNo.Enabled = False
        Me.GridtxtIntiNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtIntiNo.Location = New System.Drawing.Point(427, 3)
        Me.GridtxtIntiNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtIntiNo.Name = "GridtxtIntiNo"
        Me.GridtxtIntiNo.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtIntiNo.TabIndex = 7
        Me.GridtxtIntiNo.TabNm = Nothing
        Me.GridtxtIntiNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtIntiNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtInspNo
        '
        Me.GridtxtInspNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtInspNo.CheckValue = False
        Me.GridtxtInspNo.DbQuery = Nothing
        Me.GridtxtInspNo.Enabled = False
        Me.GridtxtInspNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtInspNo.Location = New System.Drawing.Point(427, 31)
        Me.GridtxtInspNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtInspNo.Name = "GridtxtInspNo"
        Me.GridtxtInspNo.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtInspNo.TabIndex = 9
        Me.GridtxtInspNo.TabNm = Nothing
        Me.GridtxtInspNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtInspNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'GridtxtGrnNo
        '
        Me.GridtxtGrnNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtGrnNo.CheckValue = False
        Me.GridtxtGrnNo.DbQuery = Nothing
        Me.GridtxtGrnNo.Enabled = False
        Me.GridtxtGrnNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtGrnNo.Location = New System.Drawing.Point(427, 61)
        Me.GridtxtGrnNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtGrnNo.Name = "GridtxtGrnNo"
        Me.GridtxtGrnNo.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtGrnNo.TabIndex = 11
        Me.GridtxtGrnNo.TabNm = Nothing
        Me.GridtxtGrnNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtGrnNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'LblIntiNo
        '
        Me.LblIntiNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIntiNo.ForeColor = System.Drawing.Color.Navy
        Me.LblIntiNo.Location = New System.Drawing.Point(382, 123)
        Me.LblIntiNo.Name = "LblIntiNo"
        Me.LblIntiNo.Size = New System.Drawing.Size(120, 17)
        Me.LblIntiNo.TabIndex = 0
        Me.LblIntiNo.Text = "Intimation No."
        Me.LblIntiNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxIntiNo
        '
        Me.ListBoxIntiNo.FormattingEnabled = True
        Me.ListBoxIntiNo.Location = New System.Drawing.Point(382, 143)
        Me.ListBoxIntiNo.Name = "ListBoxIntiNo"
        Me.ListBoxIntiNo.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxIntiNo.TabIndex = 24
        Me.ListBoxIntiNo.TabStop = False
        '
        'LblInspNo
        '
        Me.LblInspNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInspNo.ForeColor = System.Drawing.Color.Navy
        Me.LblInspNo.Location = New System.Drawing.Point(508, 123)
        Me.LblInspNo.Name = "LblInspNo"
        Me.LblInspNo.Size = New System.Drawing.Size(120, 17)
        Me.LblInspNo.TabIndex = 0
        Me.LblInspNo.Text = "Inspection No"
        Me.LblInspNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxInsp
        '
        Me.ListBoxInsp.FormattingEnabled = True
        Me.ListBoxInsp.Location = New System.Drawing.Point(508, 143)
        Me.ListBoxInsp.Name = "ListBoxInsp"
        Me.ListBoxInsp.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxInsp.TabIndex = 26
        Me.ListBoxInsp.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.dtpickerto)
        Me.Panel4.Controls.Add(Me.dtpickerfrom)
        Me.Panel4.Controls.Add(Me.lblto)
        Me.Panel4.Controls.Add(Me.lblfrom)
        Me.Panel4.Location = New System.Drawing.Point(13, 467)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(283, 37)
        Me.Panel4.TabIndex = 2
        Me.Panel4.Visible = False
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(186, 5)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 1
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(53, 5)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 0
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(151, 7)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 0
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(3, 6)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(50, 21)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.BtnClr)
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(322, 467)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(238, 37)
        Me.Panel5.TabIndex = 1
        '
        'BtnClr
        '
        Me.BtnClr.Location = New System.Drawing.Point(78, 6)
        Me.BtnClr.Name = "BtnClr"
        Me.BtnClr.Size = New System.Drawing.Size(75, 25)
        Me.BtnClr.TabIndex = 1
        Me.BtnClr.Text = "C L E A R"
        Me.BtnClr.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(159, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 2
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(4, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "S H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        Me.btnprint1.Visible = False
        '
        'ListBoxGRNEncloser
        '
        Me.ListBoxGRNEncloser.FormattingEnabled = True
        Me.ListBoxGRNEncloser.Location = New System.Drawing.Point(4, 287)
        Me.ListBoxGRNEncloser.Name = "ListBoxGRNEncloser"
        Me.ListBoxGRNEncloser.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxGRNEncloser.TabIndex = 29
        Me.ListBoxGRNEncloser.TabStop = False
        '
        'lblGRNEncloser
        '
        Me.lblGRNEncloser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGRNEncloser.ForeColor = System.Drawing.Color.Navy
        Me.lblGRNEncloser.Location = New System.Drawing.Point(4, 267)
        Me.lblGRNEncloser.Name = "lblGRNEncloser"
        Me.lblGRNEncloser.Size = New System.Drawing.Size(120, 17)
        Me.lblGRNEncloser.TabIndex = 28
        Me.lblGRNEncloser.Text = "GRN Encloser"
        Me.lblGRNEncloser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxIssue
        '
        Me.ListBoxIssue.FormattingEnabled = True
        Me.ListBoxIssue.Location = New System.Drawing.Point(130, 287)
        Me.ListBoxIssue.Name = "ListBoxIssue"
        Me.ListBoxIssue.Size = New System.Drawing.Size(120, 121)
        Me.ListBoxIssue.TabIndex = 31
        Me.ListBoxIssue.TabStop = False
        '
        'lblIssue
        '
        Me.lblIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIssue.ForeColor = System.Drawing.Color.Navy
        Me.lblIssue.Location = New System.Drawing.Point(130, 267)
        Me.lblIssue.Name = "lblIssue"
        Me.lblIssue.Size = New System.Drawing.Size(120, 17)
        Me.lblIssue.TabIndex = 30
        Me.lblIssue.Text = "Issue"
        Me.lblIssue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RbGRNEncloser
        '
        Me.RbGRNEncloser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGRNEncloser.Location = New System.Drawing.Point(529, 3)
        Me.RbGRNEncloser.Name = "RbGRNEncloser"
        Me.RbGRNEncloser.Size = New System.Drawing.Size(118, 24)
        Me.RbGRNEncloser.TabIndex = 32
        Me.RbGRNEncloser.Text = "GRN Encloser"
        Me.RbGRNEncloser.UseVisualStyleBackColor = True
        '
        'GridtxtGRNEncloser
        '
        Me.GridtxtGRNEncloser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtGRNEncloser.CheckValue = False
        Me.GridtxtGRNEncloser.DbQuery = Nothing
        Me.GridtxtGRNEncloser.Enabled = False
        Me.GridtxtGRNEncloser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtGRNEncloser.Location = New System.Drawing.Point(654, 3)
        Me.GridtxtGRNEncloser.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtGRNEncloser.Name = "GridtxtGRNEncloser"
        Me.GridtxtGRNEncloser.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtGRNEncloser.TabIndex = 33
        Me.GridtxtGRNEncloser.TabNm = Nothing
        Me.GridtxtGRNEncloser.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtGRNEncloser.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'RbIssue
        '
        Me.RbIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbIssue.Location = New System.Drawing.Point(529, 31)
        Me.RbIssue.Name = "RbIssue"
        Me.RbIssue.Size = New System.Drawing.Size(98, 24)
        Me.RbIssue.TabIndex = 34
        Me.RbIssue.Text = "Issue"
        Me.RbIssue.UseVisualStyleBackColor = True
        '
        'GridtxtIssue
        '
        Me.GridtxtIssue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtIssue.CheckValue = False
        Me.GridtxtIssue.DbQuery = Nothing
        Me.GridtxtIssue.Enabled = False
        Me.GridtxtIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridtxtIssue.Location = New System.Drawing.Point(654, 31)
        Me.GridtxtIssue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridtxtIssue.Name = "GridtxtIssue"
        Me.GridtxtIssue.Size = New System.Drawing.Size(92, 24)
        Me.GridtxtIssue.TabIndex = 35
        Me.GridtxtIssue.TabNm = Nothing
        Me.GridtxtIssue.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridtxtIssue.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_ReferenceSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(765, 514)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_ReferenceSearch"
        Me.Text = "Reference Search"
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents ChkListInspNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkListIntiNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkListMinNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkListPoNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkListIndNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents LblInspNo As System.Windows.Forms.Label
    Friend WithEvents LblIntiNo As System.Windows.Forms.Label
    Friend WithEvents LblMinNo As System.Windows.Forms.Label
    Friend WithEvents LblPoNo As System.Windows.Forms.Label
    Friend WithEvents lblIndNo As System.Windows.Forms.Label
    Friend WithEvents BtnGrnNo As System.Windows.Forms.Button
    Friend WithEvents BtnInspNo As System.Windows.Forms.Button
    Friend WithEvents BtnIntiNo As System.Windows.Forms.Button
    Friend WithEvents BtnMinNo As System.Windows.Forms.Button
    Friend WithEvents BtnPoNo As System.Windows.Forms.Button
    Friend WithEvents BtnIndNo As System.Windows.Forms.Button
    Friend WithEvents LblGrnNo As System.Windows.Forms.Label
    Friend WithEvents ChkListGrnNo As System.Windows.Forms.CheckedListBox
    Friend WithEvents RbIndNo As System.Windows.Forms.RadioButton
    Friend WithEvents gridtxtIndNo As Inventory.gridtxt1
    Friend WithEvents BtnClr As System.Windows.Forms.Button
    Friend WithEvents ListBoxGrnNo As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxInsp As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxMinNo As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxIntiNo As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxPoNo As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxIndNo As System.Windows.Forms.ListBox
    Friend WithEvents RbMinNo As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtMinNo As Inventory.gridtxt1
    Friend WithEvents RbPONo As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtPoNo As Inventory.gridtxt1
    Friend WithEvents RbGrnNo As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtGrnNo As Inventory.gridtxt1
    Friend WithEvents RbInspNo As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtInspNo As Inventory.gridtxt1
    Friend WithEvents RbIntiNo As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtIntiNo As Inventory.gridtxt1
    Friend WithEvents ListBoxIssue As System.Windows.Forms.ListBox
    Friend WithEvents lblIssue As System.Windows.Forms.Label
    Friend WithEvents ListBoxGRNEncloser As System.Windows.Forms.ListBox
    Friend WithEvents lblGRNEncloser As System.Windows.Forms.Label
    Friend WithEvents RbIssue As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtIssue As Inventory.gridtxt1
    Friend WithEvents RbGRNEncloser As System.Windows.Forms.RadioButton
    Friend WithEvents GridtxtGRNEncloser As Inventory.gridtxt1
End Class
End Namespace
