Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_FinishedGoodsStockReport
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
        Me.chkDetail = New System.Windows.Forms.CheckBox
        Me.chkfinishinwstorestock = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.ItmSZ = New System.Windows.Forms.TextBox
        Me.chkFinishedGoodsItem = New System.Windows.Forms.CheckBox
        Me.gridtxtFGINm = New Inventory.gridtxt1
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(15, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 569
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-4, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(598, 28)
        Me.lbltitle.TabIndex = 568
        Me.lbltitle.Text = "GODOWN STOCK REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ItmSZ)
        Me.Panel1.Controls.Add(Me.chkDetail)
        Me.Panel1.Controls.Add(Me.chkfinishinwstorestock)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.gridtxtFGINm)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(553, 237)
        Me.Panel1.TabIndex = 570
        '
        'chkDetail
        '
        Me.chkDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDetail.Location = New System.Drawing.Point(6, 46)
        Me.chkDetail.Name = "chkDetail"
        Me.chkDetail.Size = New System.Drawing.Size(326, 21)
        Me.chkDetail.TabIndex = 138
        Me.chkDetail.Text = "Detail"
        Me.chkDetail.UseVisualStyleBackColor = True
        '
        'chkfinishinwstorestock
        '
        Me.chkfinishinwstorestock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfinishinwstorestock.Location = New System.Drawing.Point(6, 88)
        Me.chkfinishinwstorestock.Name = "chkfinishinwstorestock"
        Me.chkfinishinwstorestock.Size = New System.Drawing.Size(326, 21)
        Me.chkfinishinwstorestock.TabIndex = 137
        Me.chkfinishinwstorestock.Text = "( Finish Goods Inward + Store ) Stock"
        Me.chkfinishinwstorestock.UseVisualStyleBackColor = True
        Me.chkfinishinwstorestock.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(8, 204)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(86, 21)
        Me.ComboBox1.TabIndex = 136
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.lblfrom)
        Me.Panel6.Controls.Add(Me.dtpickerfrom)
        Me.Panel6.Controls.Add(Me.lblto)
        Me.Panel6.Controls.Add(Me.dtpickerto)
        Me.Panel6.Location = New System.Drawing.Point(102, 190)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(269, 37)
        Me.Panel6.TabIndex = 134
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
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Location = New System.Drawing.Point(374, 190)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 37)
        Me.Panel5.TabIndex = 135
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
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(87, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'ItmSZ
        '
        Me.ItmSZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItmSZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItmSZ.Location = New System.Drawing.Point(451, 3)
        Me.ItmSZ.MaxLength = 2
        Me.ItmSZ.Name = "ItmSZ"
        Me.ItmSZ.Size = New System.Drawing.Size(35, 22)
        Me.ItmSZ.TabIndex = 573
        '
        'chkFinishedGoodsItem
        '
        Me.chkFinishedGoodsItem.Checked = True
        Me.chkFinishedGoodsItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFinishedGoodsItem.Enabled = False
        Me.chkFinishedGoodsItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFinishedGoodsItem.Location = New System.Drawing.Point(10, 39)
        Me.chkFinishedGoodsItem.Name = "chkFinishedGoodsItem"
        Me.chkFinishedGoodsItem.Size = New System.Drawing.Size(188, 21)
        Me.chkFinishedGoodsItem.TabIndex = 571
        Me.chkFinishedGoodsItem.Text = "Finished Goods Item"
        Me.chkFinishedGoodsItem.UseVisualStyleBackColor = True
        '
        'gridtxtFGINm
        '
        Me.gridtxtFGINm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtFGINm.CheckValue = False
        Me.gridtxtFGINm.DbQuery = Nothing
        Me.gridtxtFGINm.Enabled = False
        Me.gridtxtFGINm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridtxtFGINm.Location = New System.Drawing.Point(154, 3)
        Me.gridtxtFGINm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gridtxtFGINm.Name = "gridtxtFGINm"
        Me.gridtxtFGINm.Size = New System.Drawing.Size(290, 24)
        Me.gridtxtFGINm.TabIndex = 572
        Me.gridtxtFGINm.TabNm = Nothing
        Me.gridtxtFGINm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtFGINm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_FinishedGoodsStockReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 273)
        Me.Controls.Add(Me.chkFinishedGoodsItem)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_FinishedGoodsStockReport"
        Me.Text = "Frm_FinishedGoodsStockReport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ItmSZ As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtFGINm As Inventory.gridtxt1
    Friend WithEvents chkFinishedGoodsItem As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents chkfinishinwstorestock As System.Windows.Forms.CheckBox
    Friend WithEvents chkDetail As System.Windows.Forms.CheckBox
End Class
End Namespace
