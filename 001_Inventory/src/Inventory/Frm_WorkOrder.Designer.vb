Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_WorkOrder
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblcode = New System.Windows.Forms.Label()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.lblorderno = New System.Windows.Forms.Label()
        Me.txtorderno = New System.Windows.Forms.TextBox()
        Me.lblorderdt = New System.Windows.Forms.Label()
        Me.dtporder = New System.Windows.Forms.DateTimePicker()
        Me.lblparty = New System.Windows.Forms.Label()
        Me.gridtxtparty = New Inventory.gridtxt1()
        Me.lbldept = New System.Windows.Forms.Label()
        Me.gridtxtdept = New Inventory.gridtxt1()
        Me.lblagreement = New System.Windows.Forms.Label()
        Me.txtagreementno = New System.Windows.Forms.TextBox()
        Me.lblagreementdt = New System.Windows.Forms.Label()
        Me.dtpagreement = New System.Windows.Forms.DateTimePicker()
        Me.lblstart = New System.Windows.Forms.Label()
        Me.dtpstart = New System.Windows.Forms.DateTimePicker()
        Me.lblcapacity = New System.Windows.Forms.Label()
        Me.txtcapacity = New System.Windows.Forms.TextBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.lbltotal = New System.Windows.Forms.Label()
        Me.txttotal = New System.Windows.Forms.TextBox()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.ColItem = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lbltitle.Location = New System.Drawing.Point(0, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(640, 28)
        Me.lbltitle.Text = "WORK ORDER"
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblcode.Location = New System.Drawing.Point(15, 43)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(90, 20)
        Me.lblcode.Text = "Entry No"
        Me.txtcode.Location = New System.Drawing.Point(110, 40)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(200, 23)
        Me.txtcode.TabIndex = 0
        Me.txtcode.ReadOnly = True
        Me.lblorderno.Location = New System.Drawing.Point(15, 73)
        Me.lblorderno.Name = "lblorderno"
        Me.lblorderno.Size = New System.Drawing.Size(90, 20)
        Me.lblorderno.Text = "Order No"
        Me.txtorderno.Location = New System.Drawing.Point(110, 70)
        Me.txtorderno.Name = "txtorderno"
        Me.txtorderno.Size = New System.Drawing.Size(200, 23)
        Me.txtorderno.TabIndex = 1
        Me.lblorderdt.Location = New System.Drawing.Point(15, 103)
        Me.lblorderdt.Name = "lblorderdt"
        Me.lblorderdt.Size = New System.Drawing.Size(90, 20)
        Me.lblorderdt.Text = "Order Date"
        Me.dtporder.Location = New System.Drawing.Point(110, 100)
        Me.dtporder.Name = "dtporder"
        Me.dtporder.Size = New System.Drawing.Size(200, 23)
        Me.dtporder.TabIndex = 2
        Me.dtporder.CustomFormat = "dd/MM/yyyy"
        Me.dtporder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.lblparty.Location = New System.Drawing.Point(15, 133)
        Me.lblparty.Name = "lblparty"
        Me.lblparty.Size = New System.Drawing.Size(90, 20)
        Me.lblparty.Text = "Party"
        Me.gridtxtparty.Location = New System.Drawing.Point(110, 130)
        Me.gridtxtparty.Name = "gridtxtparty"
        Me.gridtxtparty.Size = New System.Drawing.Size(200, 23)
        Me.gridtxtparty.TabIndex = 3
        Me.gridtxtparty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtparty.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtparty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldept.Location = New System.Drawing.Point(15, 163)
        Me.lbldept.Name = "lbldept"
        Me.lbldept.Size = New System.Drawing.Size(90, 20)
        Me.lbldept.Text = "Department"
        Me.gridtxtdept.Location = New System.Drawing.Point(110, 160)
        Me.gridtxtdept.Name = "gridtxtdept"
        Me.gridtxtdept.Size = New System.Drawing.Size(200, 23)
        Me.gridtxtdept.TabIndex = 4
        Me.gridtxtdept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtdept.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtdept.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblagreement.Location = New System.Drawing.Point(330, 43)
        Me.lblagreement.Name = "lblagreement"
        Me.lblagreement.Size = New System.Drawing.Size(95, 20)
        Me.lblagreement.Text = "Agreement No"
        Me.txtagreementno.Location = New System.Drawing.Point(430, 40)
        Me.txtagreementno.Name = "txtagreementno"
        Me.txtagreementno.Size = New System.Drawing.Size(195, 23)
        Me.txtagreementno.TabIndex = 5
        Me.lblagreementdt.Location = New System.Drawing.Point(330, 73)
        Me.lblagreementdt.Name = "lblagreementdt"
        Me.lblagreementdt.Size = New System.Drawing.Size(95, 20)
        Me.lblagreementdt.Text = "Agreement Dt"
        Me.dtpagreement.Location = New System.Drawing.Point(430, 70)
        Me.dtpagreement.Name = "dtpagreement"
        Me.dtpagreement.Size = New System.Drawing.Size(195, 23)
        Me.dtpagreement.TabIndex = 6
        Me.dtpagreement.CustomFormat = "dd/MM/yyyy"
        Me.dtpagreement.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.lblstart.Location = New System.Drawing.Point(330, 103)
        Me.lblstart.Name = "lblstart"
        Me.lblstart.Size = New System.Drawing.Size(95, 20)
        Me.lblstart.Text = "Start Date"
        Me.dtpstart.Location = New System.Drawing.Point(430, 100)
        Me.dtpstart.Name = "dtpstart"
        Me.dtpstart.Size = New System.Drawing.Size(195, 23)
        Me.dtpstart.TabIndex = 7
        Me.dtpstart.CustomFormat = "dd/MM/yyyy"
        Me.dtpstart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.lblcapacity.Location = New System.Drawing.Point(330, 133)
        Me.lblcapacity.Name = "lblcapacity"
        Me.lblcapacity.Size = New System.Drawing.Size(95, 20)
        Me.lblcapacity.Text = "Capacity"
        Me.txtcapacity.Location = New System.Drawing.Point(430, 130)
        Me.txtcapacity.Name = "txtcapacity"
        Me.txtcapacity.Size = New System.Drawing.Size(195, 23)
        Me.txtcapacity.TabIndex = 8
        Me.DGV.Location = New System.Drawing.Point(15, 195)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(610, 230)
        Me.DGV.TabIndex = 9
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColItem, Me.ColQty, Me.ColRate, Me.ColAmount})
        Me.DGV.RowHeadersWidth = 25
        Me.lbltotal.Location = New System.Drawing.Point(380, 433)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(100, 20)
        Me.lbltotal.Text = "Total Amount"
        Me.txttotal.Location = New System.Drawing.Point(485, 430)
        Me.txttotal.Name = "txttotal"
        Me.txttotal.Size = New System.Drawing.Size(140, 23)
        Me.txttotal.TabIndex = 10
        Me.txttotal.ReadOnly = True
        Me.txttotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LblRight.Location = New System.Drawing.Point(15, 433)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(100, 20)
        Me.btnnew1.Location = New System.Drawing.Point(305, 465)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(100, 30)
        Me.btnnew1.TabIndex = 11
        Me.btnnew1.Text = "&New"
        Me.btnsave1.Location = New System.Drawing.Point(415, 465)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(100, 30)
        Me.btnsave1.TabIndex = 12
        Me.btnsave1.Text = "&Save"
        Me.btnexit1.Location = New System.Drawing.Point(525, 465)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(100, 30)
        Me.btnexit1.TabIndex = 13
        Me.btnexit1.Text = "E&xit"
        Me.ColItem.HeaderText = "Item Name"
        Me.ColItem.Name = "ColItem"
        Me.ColQty.HeaderText = "Quantity"
        Me.ColQty.Name = "ColQty"
        Me.ColRate.HeaderText = "Rate"
        Me.ColRate.Name = "ColRate"
        Me.ColAmount.HeaderText = "Amount"
        Me.ColAmount.Name = "ColAmount"
        Me.ColAmount.ReadOnly = True
        Me.ColItem.Width = 300
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 505)
        Me.Controls.Add(Me.btnexit1)
        Me.Controls.Add(Me.btnsave1)
        Me.Controls.Add(Me.btnnew1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.txttotal)
        Me.Controls.Add(Me.lbltotal)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.txtcapacity)
        Me.Controls.Add(Me.lblcapacity)
        Me.Controls.Add(Me.dtpstart)
        Me.Controls.Add(Me.lblstart)
        Me.Controls.Add(Me.dtpagreement)
        Me.Controls.Add(Me.lblagreementdt)
        Me.Controls.Add(Me.txtagreementno)
        Me.Controls.Add(Me.lblagreement)
        Me.Controls.Add(Me.gridtxtdept)
        Me.Controls.Add(Me.lbldept)
        Me.Controls.Add(Me.gridtxtparty)
        Me.Controls.Add(Me.lblparty)
        Me.Controls.Add(Me.dtporder)
        Me.Controls.Add(Me.lblorderdt)
        Me.Controls.Add(Me.txtorderno)
        Me.Controls.Add(Me.lblorderno)
        Me.Controls.Add(Me.txtcode)
        Me.Controls.Add(Me.lblcode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_WorkOrder"
        Me.Text = "Work Order"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblorderno As System.Windows.Forms.Label
    Friend WithEvents txtorderno As System.Windows.Forms.TextBox
    Friend WithEvents lblorderdt As System.Windows.Forms.Label
    Friend WithEvents dtporder As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblparty As System.Windows.Forms.Label
    Friend WithEvents gridtxtparty As Inventory.gridtxt1
    Friend WithEvents lbldept As System.Windows.Forms.Label
    Friend WithEvents gridtxtdept As Inventory.gridtxt1
    Friend WithEvents lblagreement As System.Windows.Forms.Label
    Friend WithEvents txtagreementno As System.Windows.Forms.TextBox
    Friend WithEvents lblagreementdt As System.Windows.Forms.Label
    Friend WithEvents dtpagreement As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblstart As System.Windows.Forms.Label
    Friend WithEvents dtpstart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblcapacity As System.Windows.Forms.Label
    Friend WithEvents txtcapacity As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents lbltotal As System.Windows.Forms.Label
    Friend WithEvents txttotal As System.Windows.Forms.TextBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents ColItem As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColAmount As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
