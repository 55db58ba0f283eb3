Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_FinishGoodsOpening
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FinishGoodsOpening))
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rbitemname = New System.Windows.Forms.RadioButton()
        Me.rbitemcode = New System.Windows.Forms.RadioButton()
        Me.lblunitqty = New System.Windows.Forms.Label()
        Me.txtitemcode = New System.Windows.Forms.TextBox()
        Me.lblitemcode = New System.Windows.Forms.Label()
        Me.lblcode = New System.Windows.Forms.Label()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.lblname = New System.Windows.Forms.Label()
        Me.lblitemno = New System.Windows.Forms.Label()
        Me.gridtxtitemno = New Inventory.gridtxt1()
        Me.gridtxtitemname = New Inventory.gridtxt1()
        Me.txtqty = New System.Windows.Forms.TextBox()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btnsearch1 = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.lblamt = New System.Windows.Forms.Label()
        Me.txtamt = New System.Windows.Forms.TextBox()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(601, 28)
        Me.lbltitle.TabIndex = 548
        Me.lbltitle.Text = "Finish Goods Opening Form"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(455, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 549
        Me.lblmode.Text = "INSERT MODE"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.lblunitqty)
        Me.Panel1.Controls.Add(Me.txtitemcode)
        Me.Panel1.Controls.Add(Me.lblitemcode)
        Me.Panel1.Controls.Add(Me.lblcode)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblname)
        Me.Panel1.Controls.Add(Me.lblitemno)
        Me.Panel1.Controls.Add(Me.gridtxtitemno)
        Me.Panel1.Controls.Add(Me.gridtxtitemname)
        Me.Panel1.Controls.Add(Me.txtqty)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.lblamt)
        Me.Panel1.Controls.Add(Me.txtamt)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(588, 367)
        Me.Panel1.TabIndex = 550
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rbitemname)
        Me.Panel6.Controls.Add(Me.rbitemcode)
        Me.Panel6.Location = New System.Drawing.Point(466, 105)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(115, 41)
        Me.Panel6.TabIndex = 16475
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
        'lblunitqty
        '
        Me.lblunitqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunitqty.Location = New System.Drawing.Point(3, 55)
        Me.lblunitqty.Name = "lblunitqty"
        Me.lblunitqty.Size = New System.Drawing.Size(115, 21)
        Me.lblunitqty.TabIndex = 16473
        Me.lblunitqty.Text = "Unit Qty"
        Me.lblunitqty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtitemcode
        '
        Me.txtitemcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitemcode.Location = New System.Drawing.Point(453, 28)
        Me.txtitemcode.Name = "txtitemcode"
        Me.txtitemcode.ReadOnly = True
        Me.txtitemcode.Size = New System.Drawing.Size(128, 22)
        Me.txtitemcode.TabIndex = 16469
        '
        'lblitemcode
        '
        Me.lblitemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemcode.Location = New System.Drawing.Point(335, 29)
        Me.lblitemcode.Name = "lblitemcode"
        Me.lblitemcode.Size = New System.Drawing.Size(115, 21)
        Me.lblitemcode.TabIndex = 16468
        Me.lblitemcode.Text = "Item Code"
        Me.lblitemcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcode
        '
        Me.lblcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcode.Location = New System.Drawing.Point(334, 6)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(115, 21)
        Me.lblcode.TabIndex = 16466
        Me.lblcode.Text = "Code"
        Me.lblcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(453, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(128, 22)
        Me.txtcode.TabIndex = 16467
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.Location = New System.Drawing.Point(3, 31)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(115, 21)
        Me.lblname.TabIndex = 16465
        Me.lblname.Text = "Item Name"
        Me.lblname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblitemno
        '
        Me.lblitemno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitemno.Location = New System.Drawing.Point(3, 6)
        Me.lblitemno.Name = "lblitemno"
        Me.lblitemno.Size = New System.Drawing.Size(115, 21)
        Me.lblitemno.TabIndex = 16462
        Me.lblitemno.Text = "Item No"
        Me.lblitemno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridtxtitemno
        '
        Me.gridtxtitemno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemno.CheckValue = False
        Me.gridtxtitemno.DbQuery = Nothing
        Me.gridtxtitemno.Location = New System.Drawing.Point(119, 3)
        Me.gridtxtitemno.Name = "gridtxtitemno"
        Me.gridtxtitemno.Size = New System.Drawing.Size(161, 22)
        Me.gridtxtitemno.TabIndex = 0
        Me.gridtxtitemno.TabNm = Nothing
        Me.gridtxtitemno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtitemname
        '
        Me.gridtxtitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtitemname.CheckValue = False
        Me.gridtxtitemname.DbQuery = Nothing
        Me.gridtxtitemname.Location = New System.Drawing.Point(119, 28)
        Me.gridtxtitemname.Name = "gridtxtitemname"
        Me.gridtxtitemname.Size = New System.Drawing.Size(212, 22)
        Me.gridtxtitemname.TabIndex = 1
        Me.gridtxtitemname.TabNm = Nothing
        Me.gridtxtitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'txtqty
        '
        Me.txtqty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqty.Location = New System.Drawing.Point(119, 54)
        Me.txtqty.Name = "txtqty"
        Me.txtqty.Size = New System.Drawing.Size(128, 22)
        Me.txtqty.TabIndex = 2
        Me.txtqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(7, 110)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(432, 36)
        Me.PanBtn.TabIndex = 16476
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(259, 6)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(75, 23)
        Me.btnsearch1.TabIndex = 16480
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(340, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(178, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(97, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(16, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 151)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(575, 208)
        Me.MSF.TabIndex = 16477
        '
        'lblamt
        '
        Me.lblamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblamt.Location = New System.Drawing.Point(3, 80)
        Me.lblamt.Name = "lblamt"
        Me.lblamt.Size = New System.Drawing.Size(115, 21)
        Me.lblamt.TabIndex = 16479
        Me.lblamt.Text = "Amount"
        Me.lblamt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblamt.Visible = False
        '
        'txtamt
        '
        Me.txtamt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtamt.Location = New System.Drawing.Point(119, 79)
        Me.txtamt.Name = "txtamt"
        Me.txtamt.Size = New System.Drawing.Size(128, 22)
        Me.txtamt.TabIndex = 16478
        Me.txtamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtamt.Visible = False
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(20, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_FinishGoodsOpening
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 403)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_FinishGoodsOpening"
        Me.Text = "Frm_FinishGoodsOpening"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtitemcode As System.Windows.Forms.TextBox
    Friend WithEvents lblitemcode As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents lblitemno As System.Windows.Forms.Label
    Friend WithEvents gridtxtitemno As Inventory.gridtxt1
    Friend WithEvents gridtxtitemname As Inventory.gridtxt1
    Friend WithEvents lblunitqty As System.Windows.Forms.Label
    Friend WithEvents txtqty As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rbitemname As System.Windows.Forms.RadioButton
    Friend WithEvents rbitemcode As System.Windows.Forms.RadioButton
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblamt As System.Windows.Forms.Label
    Friend WithEvents txtamt As System.Windows.Forms.TextBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
End Class
End Namespace
