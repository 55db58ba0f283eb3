Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_POReport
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
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.chkparty = New System.Windows.Forms.CheckBox
        Me.gridtxtpartynm = New Inventory.gridtxt1
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LblRight = New System.Windows.Forms.Label
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(0, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(430, 28)
        Me.lbltitle.Text = "PO REPORT"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblfrom.Location = New System.Drawing.Point(15, 45)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(45, 20)
        Me.lblfrom.Text = "From"
        Me.dtpickerfrom.CustomFormat = "dd/MM/yyyy"
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerfrom.Location = New System.Drawing.Point(65, 42)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(110, 22)
        Me.dtpickerfrom.TabIndex = 0
        Me.lblto.Location = New System.Drawing.Point(195, 45)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(30, 20)
        Me.lblto.Text = "To"
        Me.dtpickerto.CustomFormat = "dd/MM/yyyy"
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerto.Location = New System.Drawing.Point(230, 42)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(110, 22)
        Me.dtpickerto.TabIndex = 1
        Me.chkparty.Location = New System.Drawing.Point(15, 80)
        Me.chkparty.Name = "chkparty"
        Me.chkparty.Size = New System.Drawing.Size(90, 22)
        Me.chkparty.TabIndex = 2
        Me.chkparty.Text = "Party"
        Me.gridtxtpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtpartynm.Location = New System.Drawing.Point(110, 80)
        Me.gridtxtpartynm.Name = "gridtxtpartynm"
        Me.gridtxtpartynm.Size = New System.Drawing.Size(300, 23)
        Me.gridtxtpartynm.TabIndex = 3
        Me.gridtxtpartynm.TxtBkCo = System.Drawing.Color.White
        Me.gridtxtpartynm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(15, 130)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(90, 22)
        Me.ComboBox1.TabIndex = 4
        Me.LblRight.Location = New System.Drawing.Point(110, 133)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(80, 20)
        Me.btnprint1.Location = New System.Drawing.Point(210, 125)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(95, 30)
        Me.btnprint1.TabIndex = 5
        Me.btnprint1.Text = "&Print"
        Me.btnexit1.Location = New System.Drawing.Point(315, 125)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(95, 30)
        Me.btnexit1.TabIndex = 6
        Me.btnexit1.Text = "E&xit"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 170)
        Me.Controls.Add(Me.btnexit1)
        Me.Controls.Add(Me.btnprint1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.gridtxtpartynm)
        Me.Controls.Add(Me.chkparty)
        Me.Controls.Add(Me.dtpickerto)
        Me.Controls.Add(Me.lblto)
        Me.Controls.Add(Me.dtpickerfrom)
        Me.Controls.Add(Me.lblfrom)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_POReport"
        Me.Text = "PO Report"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkparty As System.Windows.Forms.CheckBox
    Friend WithEvents gridtxtpartynm As Inventory.gridtxt1
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
End Class
End Namespace
