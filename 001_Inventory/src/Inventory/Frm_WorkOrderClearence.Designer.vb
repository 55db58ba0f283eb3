Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_WorkOrderClearence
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
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TxtLednm = New System.Windows.Forms.TextBox
        Me.TxtEntno = New System.Windows.Forms.TextBox
        Me.TxtProgress = New System.Windows.Forms.TextBox
        Me.TxtRemark = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.BtnExit = New System.Windows.Forms.Button
        Me.Btnsave = New System.Windows.Forms.Button
        Me.AActualEdt = New System.Windows.Forms.DateTimePicker
        Me.AActualSDt = New System.Windows.Forms.DateTimePicker
        Me.AproxEdt = New System.Windows.Forms.DateTimePicker
        Me.AproxSdt = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtOrderNoPnl2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtOrderNo = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChkLedNm = New System.Windows.Forms.CheckBox
        Me.ChkOrderNo = New System.Windows.Forms.CheckBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.GridtxtLed = New Inventory.gridtxt1
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.GridtxtLed)
        Me.Panel1.Controls.Add(Me.TxtOrderNo)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.DGV)
        Me.Panel1.Controls.Add(Me.ChkLedNm)
        Me.Panel1.Controls.Add(Me.ChkOrderNo)
        Me.Panel1.Location = New System.Drawing.Point(1, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 380)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TxtLednm)
        Me.Panel2.Controls.Add(Me.TxtEntno)
        Me.Panel2.Controls.Add(Me.TxtProgress)
        Me.Panel2.Controls.Add(Me.TxtRemark)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.AActualEdt)
        Me.Panel2.Controls.Add(Me.AActualSDt)
        Me.Panel2.Controls.Add(Me.AproxEdt)
        Me.Panel2.Controls.Add(Me.AproxSdt)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.TxtOrderNoPnl2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(555, 297)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 380)
        Me.Panel2.TabIndex = 7
        '
        'TxtLednm
        '
        Me.TxtLednm.Enabled = False
        Me.TxtLednm.Location = New System.Drawing.Point(101, 65)
        Me.TxtLednm.Name = "TxtLednm"
        Me.TxtLednm.Size = New System.Drawing.Size(209, 20)
        Me.TxtLednm.TabIndex = 2
        '
        'TxtEntno
        '
        Me.TxtEntno.Enabled = False
        Me.TxtEntno.Location = New System.Drawing.Point(10, 3)
        Me.TxtEntno.Name = "TxtEntno"
        Me.TxtEntno.Size = New System.Drawing.Size(100, 20)
        Me.TxtEntno.TabIndex = 0
        '
        'TxtProgress
        '
        Me.TxtProgress.Location = New System.Drawing.Point(100, 172)
        Me.TxtProgress.Name = "TxtProgress"
        Me.TxtProgress.Size = New System.Drawing.Size(296, 20)
        Me.TxtProgress.TabIndex = 7
        '
        'TxtRemark
        '
        Me.TxtRemark.Location = New System.Drawing.Point(100, 209)
        Me.TxtRemark.Name = "TxtRemark"
        Me.TxtRemark.Size = New System.Drawing.Size(295, 20)
        Me.TxtRemark.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Remarks"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Work Progress"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.BtnExit)
        Me.Panel3.Controls.Add(Me.Btnsave)
        Me.Panel3.Location = New System.Drawing.Point(98, 271)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(172, 39)
        Me.Panel3.TabIndex = 12
        '
        'BtnExit
        '
        Me.BtnExit.Location = New System.Drawing.Point(88, 5)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit.TabIndex = 1
        Me.BtnExit.Text = "Exit"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'Btnsave
        '
        Me.Btnsave.Location = New System.Drawing.Point(6, 6)
        Me.Btnsave.Name = "Btnsave"
        Me.Btnsave.Size = New System.Drawing.Size(75, 23)
        Me.Btnsave.TabIndex = 9
        Me.Btnsave.Text = "Save"
        Me.Btnsave.UseVisualStyleBackColor = True
        '
        'AActualEdt
        '
        Me.AActualEdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.AActualEdt.Location = New System.Drawing.Point(302, 139)
        Me.AActualEdt.Name = "AActualEdt"
        Me.AActualEdt.Size = New System.Drawing.Size(84, 20)
        Me.AActualEdt.TabIndex = 6
        '
        'AActualSDt
        '
        Me.AActualSDt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.AActualSDt.Location = New System.Drawing.Point(302, 101)
        Me.AActualSDt.Name = "AActualSDt"
        Me.AActualSDt.Size = New System.Drawing.Size(84, 20)
        Me.AActualSDt.TabIndex = 5
        '
        'AproxEdt
        '
        Me.AproxEdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.AproxEdt.Location = New System.Drawing.Point(101, 139)
        Me.AproxEdt.Name = "AproxEdt"
        Me.AproxEdt.Size = New System.Drawing.Size(84, 20)
        Me.AproxEdt.TabIndex = 4
        '
        'AproxSdt
        '
        Me.AproxSdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.AproxSdt.Location = New System.Drawing.Point(101, 101)
        Me.AproxSdt.Name = "AproxSdt"
        Me.AproxSdt.Size = New System.Drawing.Size(84, 20)
        Me.AproxSdt.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(203, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Actual End Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(199, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Actual Start Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Aprox End Date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Aprox Start Date"
        '
        'TxtOrderNoPnl2
        '
        Me.TxtOrderNoPnl2.Location = New System.Drawing.Point(101, 35)
        Me.TxtOrderNoPnl2.Name = "TxtOrderNoPnl2"
        Me.TxtOrderNoPnl2.Size = New System.Drawing.Size(100, 20)
        Me.TxtOrderNoPnl2.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "WO No"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Party Name"
        '
        'TxtOrderNo
        '
        Me.TxtOrderNo.Location = New System.Drawing.Point(135, 53)
        Me.TxtOrderNo.Name = "TxtOrderNo"
        Me.TxtOrderNo.Size = New System.Drawing.Size(113, 20)
        Me.TxtOrderNo.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(18, 98)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(176, 39)
        Me.Panel5.TabIndex = 6
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(86, 7)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 2
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(3, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 0
        Me.btnprint1.Text = "S &H O W"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column5, Me.Column3, Me.Column4})
        Me.DGV.Location = New System.Drawing.Point(16, 142)
        Me.DGV.Name = "DGV"
        Me.DGV.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DGV.Size = New System.Drawing.Size(533, 225)
        Me.DGV.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Entno"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = "WO No."
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 70
        '
        'Column5
        '
        Me.Column5.HeaderText = "WO Date"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 75
        '
        'Column3
        '
        Me.Column3.HeaderText = "Party Name"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 200
        '
        'Column4
        '
        Me.Column4.HeaderText = "Amount"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 80
        '
        'ChkLedNm
        '
        Me.ChkLedNm.Location = New System.Drawing.Point(18, 18)
        Me.ChkLedNm.Name = "ChkLedNm"
        Me.ChkLedNm.Size = New System.Drawing.Size(111, 17)
        Me.ChkLedNm.TabIndex = 1
        Me.ChkLedNm.Text = "Party Name"
        Me.ChkLedNm.UseVisualStyleBackColor = True
        '
        'ChkOrderNo
        '
        Me.ChkOrderNo.Location = New System.Drawing.Point(18, 55)
        Me.ChkOrderNo.Name = "ChkOrderNo"
        Me.ChkOrderNo.Size = New System.Drawing.Size(111, 17)
        Me.ChkOrderNo.TabIndex = 2
        Me.ChkOrderNo.Text = "Order No."
        Me.ChkOrderNo.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(4, 2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(564, 28)
        Me.lbltitle.TabIndex = 56
        Me.lbltitle.Text = "Work Order Clearence"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(1, 6)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 560
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(437, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 559
        Me.lblmode.Text = "INSERT MODE"
        '
        'GridtxtLed
        '
        Me.GridtxtLed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtLed.CheckValue = False
        Me.GridtxtLed.DbQuery = Nothing
        Me.GridtxtLed.Location = New System.Drawing.Point(135, 15)
        Me.GridtxtLed.Name = "GridtxtLed"
        Me.GridtxtLed.Size = New System.Drawing.Size(229, 22)
        Me.GridtxtLed.TabIndex = 3
        Me.GridtxtLed.TabNm = Nothing
        Me.GridtxtLed.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtLed.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Frm_WorkOrderClearence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 416)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_WorkOrderClearence"
        Me.Text = "Frm_WorkOrderClearence"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GridtxtLed As Inventory.gridtxt1
    Friend WithEvents ChkOrderNo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLedNm As System.Windows.Forms.CheckBox
    Friend WithEvents TxtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtOrderNoPnl2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AActualEdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents AActualSDt As System.Windows.Forms.DateTimePicker
    Friend WithEvents AproxEdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents AproxSdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Btnsave As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtProgress As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtLednm As System.Windows.Forms.TextBox
    Friend WithEvents TxtEntno As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
