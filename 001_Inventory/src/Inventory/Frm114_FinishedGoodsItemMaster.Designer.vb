Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm114_FinishedGoodsItemMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm114_FinishedGoodsItemMaster))
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblweight = New System.Windows.Forms.Label
        Me.dgvitem = New System.Windows.Forms.DataGridView
        Me.lblfgino = New System.Windows.Forms.Label
        Me.lblfginame = New System.Windows.Forms.Label
        Me.lblcdequipment = New System.Windows.Forms.Label
        Me.txtset = New System.Windows.Forms.TextBox
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.txtweight = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.AtxtsetitemNo = New Inventory.gridtxt1
        Me.Atxtsetitemname = New Inventory.gridtxt1
        Me.gridtxtfgino = New Inventory.gridtxt1
        Me.gridtxtfginame = New Inventory.gridtxt1
        Me.Panel1.SuspendLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(6, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 506
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(542, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 505
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-6, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(760, 28)
        Me.lbltitle.TabIndex = 504
        Me.lbltitle.Text = "Finished Goods Item Master"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblweight)
        Me.Panel1.Controls.Add(Me.dgvitem)
        Me.Panel1.Controls.Add(Me.lblfgino)
        Me.Panel1.Controls.Add(Me.lblfginame)
        Me.Panel1.Controls.Add(Me.lblcdequipment)
        Me.Panel1.Controls.Add(Me.AtxtsetitemNo)
        Me.Panel1.Controls.Add(Me.Atxtsetitemname)
        Me.Panel1.Controls.Add(Me.txtset)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.gridtxtfgino)
        Me.Panel1.Controls.Add(Me.gridtxtfginame)
        Me.Panel1.Controls.Add(Me.txtweight)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Location = New System.Drawing.Point(3, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(743, 379)
        Me.Panel1.TabIndex = 507
        '
        'lblweight
        '
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.Color.Navy
        Me.lblweight.Location = New System.Drawing.Point(5, 77)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(110, 21)
        Me.lblweight.TabIndex = 577
        Me.lblweight.Text = "Weight"
        '
        'dgvitem
        '
        Me.dgvitem.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvitem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvitem.Location = New System.Drawing.Point(385, 3)
        Me.dgvitem.MultiSelect = False
        Me.dgvitem.Name = "dgvitem"
        Me.dgvitem.ReadOnly = True
        Me.dgvitem.RowHeadersVisible = False
        Me.dgvitem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvitem.Size = New System.Drawing.Size(348, 116)
        Me.dgvitem.TabIndex = 3
        '
        'lblfgino
        '
        Me.lblfgino.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfgino.ForeColor = System.Drawing.Color.Navy
        Me.lblfgino.Location = New System.Drawing.Point(5, 29)
        Me.lblfgino.Name = "lblfgino"
        Me.lblfgino.Size = New System.Drawing.Size(110, 21)
        Me.lblfgino.TabIndex = 554
        Me.lblfgino.Text = "Item No"
        '
        'lblfginame
        '
        Me.lblfginame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfginame.ForeColor = System.Drawing.Color.Navy
        Me.lblfginame.Location = New System.Drawing.Point(5, 54)
        Me.lblfginame.Name = "lblfginame"
        Me.lblfginame.Size = New System.Drawing.Size(110, 21)
        Me.lblfginame.TabIndex = 552
        Me.lblfginame.Text = "Item Name "
        '
        'lblcdequipment
        '
        Me.lblcdequipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdequipment.ForeColor = System.Drawing.Color.Navy
        Me.lblcdequipment.Location = New System.Drawing.Point(5, 6)
        Me.lblcdequipment.Name = "lblcdequipment"
        Me.lblcdequipment.Size = New System.Drawing.Size(110, 21)
        Me.lblcdequipment.TabIndex = 551
        Me.lblcdequipment.Text = "Code "
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(530, 206)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 20)
        Me.txtset.TabIndex = 6
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Location = New System.Drawing.Point(6, 335)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(423, 36)
        Me.PanBtn.TabIndex = 576
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(11, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(92, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(173, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(254, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(335, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Enabled = False
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(117, 3)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(107, 22)
        Me.txtcode.TabIndex = 553
        '
        'txtweight
        '
        Me.txtweight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtweight.Location = New System.Drawing.Point(117, 76)
        Me.txtweight.Name = "txtweight"
        Me.txtweight.ReadOnly = True
        Me.txtweight.Size = New System.Drawing.Size(100, 20)
        Me.txtweight.TabIndex = 578
        Me.txtweight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(6, 122)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(734, 210)
        Me.MSF.TabIndex = 556
        '
        'AtxtsetitemNo
        '
        Me.AtxtsetitemNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AtxtsetitemNo.CheckValue = False
        Me.AtxtsetitemNo.DbQuery = Nothing
        Me.AtxtsetitemNo.Location = New System.Drawing.Point(217, 206)
        Me.AtxtsetitemNo.Margin = New System.Windows.Forms.Padding(4)
        Me.AtxtsetitemNo.Name = "AtxtsetitemNo"
        Me.AtxtsetitemNo.Size = New System.Drawing.Size(84, 20)
        Me.AtxtsetitemNo.TabIndex = 4
        Me.AtxtsetitemNo.TabNm = "MstItm"
        Me.AtxtsetitemNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtsetitemNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Atxtsetitemname
        '
        Me.Atxtsetitemname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Atxtsetitemname.CheckValue = False
        Me.Atxtsetitemname.DbQuery = Nothing
        Me.Atxtsetitemname.Location = New System.Drawing.Point(316, 206)
        Me.Atxtsetitemname.Margin = New System.Windows.Forms.Padding(4)
        Me.Atxtsetitemname.Name = "Atxtsetitemname"
        Me.Atxtsetitemname.Size = New System.Drawing.Size(207, 20)
        Me.Atxtsetitemname.TabIndex = 5
        Me.Atxtsetitemname.TabNm = "MstItm"
        Me.Atxtsetitemname.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Atxtsetitemname.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtfgino
        '
        Me.gridtxtfgino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtfgino.CheckValue = False
        Me.gridtxtfgino.DbQuery = Nothing
        Me.gridtxtfgino.Location = New System.Drawing.Point(117, 28)
        Me.gridtxtfgino.Name = "gridtxtfgino"
        Me.gridtxtfgino.Size = New System.Drawing.Size(122, 20)
        Me.gridtxtfgino.TabIndex = 1
        Me.gridtxtfgino.TabNm = Nothing
        Me.gridtxtfgino.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtfgino.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtfginame
        '
        Me.gridtxtfginame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtfginame.CheckValue = False
        Me.gridtxtfginame.DbQuery = Nothing
        Me.gridtxtfginame.Location = New System.Drawing.Point(117, 53)
        Me.gridtxtfginame.Name = "gridtxtfginame"
        Me.gridtxtfginame.Size = New System.Drawing.Size(265, 20)
        Me.gridtxtfginame.TabIndex = 2
        Me.gridtxtfginame.TabNm = Nothing
        Me.gridtxtfginame.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtfginame.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm114_FinishedGoodsItemMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 414)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm114_FinishedGoodsItemMaster"
        Me.Tag = "113"
        Me.Text = "Frm114_FinishedGoodsItemMaster"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgvitem As System.Windows.Forms.DataGridView
    Friend WithEvents lblfgino As System.Windows.Forms.Label
    Friend WithEvents lblfginame As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblcdequipment As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtfginame As Inventory.gridtxt1
    Friend WithEvents gridtxtfgino As Inventory.gridtxt1
    Friend WithEvents Atxtsetitemname As Inventory.gridtxt1
    Friend WithEvents AtxtsetitemNo As Inventory.gridtxt1
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents txtweight As System.Windows.Forms.TextBox
End Class
End Namespace
