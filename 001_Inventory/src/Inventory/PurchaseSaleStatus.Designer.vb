Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseSaleStatus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseSaleStatus))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rball = New System.Windows.Forms.RadioButton
        Me.rbno = New System.Windows.Forms.RadioButton
        Me.rbyes = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rbamount = New System.Windows.Forms.RadioButton
        Me.rbparty = New System.Windows.Forms.RadioButton
        Me.rbdate = New System.Windows.Forms.RadioButton
        Me.rbbillno = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnsave = New System.Windows.Forms.Button
        Me.btnexit = New System.Windows.Forms.Button
        Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.rbsale = New System.Windows.Forms.RadioButton
        Me.rbpurchase = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gridpartynm = New Inventory.gridtxt1
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rball)
        Me.GroupBox2.Controls.Add(Me.rbno)
        Me.GroupBox2.Controls.Add(Me.rbyes)
        Me.GroupBox2.Location = New System.Drawing.Point(140, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 70)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Status"
        '
        'rball
        '
        Me.rball.Location = New System.Drawing.Point(15, 47)
        Me.rball.Name = "rball"
        Me.rball.Size = New System.Drawing.Size(36, 17)
        Me.rball.TabIndex = 0
        Me.rball.TabStop = True
        Me.rball.Text = "All"
        Me.rball.UseVisualStyleBackColor = True
        '
        'rbno
        '
        Me.rbno.Location = New System.Drawing.Point(79, 32)
        Me.rbno.Name = "rbno"
        Me.rbno.Size = New System.Drawing.Size(39, 17)
        Me.rbno.TabIndex = 0
        Me.rbno.TabStop = True
        Me.rbno.Text = "No"
        Me.rbno.UseVisualStyleBackColor = True
        '
        'rbyes
        '
        Me.rbyes.Location = New System.Drawing.Point(15, 17)
        Me.rbyes.Name = "rbyes"
        Me.rbyes.Size = New System.Drawing.Size(43, 17)
        Me.rbyes.TabIndex = 0
        Me.rbyes.TabStop = True
        Me.rbyes.Text = "Yes"
        Me.rbyes.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbamount)
        Me.GroupBox4.Controls.Add(Me.rbparty)
        Me.GroupBox4.Controls.Add(Me.rbdate)
        Me.GroupBox4.Controls.Add(Me.rbbillno)
        Me.GroupBox4.Location = New System.Drawing.Point(296, 42)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(136, 70)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order By"
        '
        'rbamount
        '
        Me.rbamount.Location = New System.Drawing.Point(69, 47)
        Me.rbamount.Name = "rbamount"
        Me.rbamount.Size = New System.Drawing.Size(61, 17)
        Me.rbamount.TabIndex = 0
        Me.rbamount.TabStop = True
        Me.rbamount.Text = "Amount"
        Me.rbamount.UseVisualStyleBackColor = True
        '
        'rbparty
        '
        Me.rbparty.Location = New System.Drawing.Point(69, 18)
        Me.rbparty.Name = "rbparty"
        Me.rbparty.Size = New System.Drawing.Size(49, 17)
        Me.rbparty.TabIndex = 0
        Me.rbparty.TabStop = True
        Me.rbparty.Text = "Party"
        Me.rbparty.UseVisualStyleBackColor = True
        '
        'rbdate
        '
        Me.rbdate.Location = New System.Drawing.Point(8, 47)
        Me.rbdate.Name = "rbdate"
        Me.rbdate.Size = New System.Drawing.Size(48, 17)
        Me.rbdate.TabIndex = 0
        Me.rbdate.TabStop = True
        Me.rbdate.Text = "Date"
        Me.rbdate.UseVisualStyleBackColor = True
        '
        'rbbillno
        '
        Me.rbbillno.Location = New System.Drawing.Point(8, 18)
        Me.rbbillno.Name = "rbbillno"
        Me.rbbillno.Size = New System.Drawing.Size(55, 17)
        Me.rbbillno.TabIndex = 0
        Me.rbbillno.TabStop = True
        Me.rbbillno.Text = "Bill No"
        Me.rbbillno.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(15, 130)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(87, 17)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Party Name :"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.CustomFormat = "dd/MM/yyyy"
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerfrom.Location = New System.Drawing.Point(49, 160)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(87, 20)
        Me.dtpickerfrom.TabIndex = 12
        '
        'dtpickerto
        '
        Me.dtpickerto.CustomFormat = "dd/MM/yyyy"
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpickerto.Location = New System.Drawing.Point(167, 160)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(87, 20)
        Me.dtpickerto.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "From"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(141, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "To"
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(301, 159)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(59, 23)
        Me.btnsave.TabIndex = 16
        Me.btnsave.Text = "Show"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(366, 159)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(59, 23)
        Me.btnexit.TabIndex = 17
        Me.btnexit.Text = "Exit"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'AxMSFlexGrid2
        '
        Me.AxMSFlexGrid2.Location = New System.Drawing.Point(2, 191)
        Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
        Me.AxMSFlexGrid2.OcxState = CType(resources.GetObject("AxMSFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid2.Size = New System.Drawing.Size(500, 215)
        Me.AxMSFlexGrid2.TabIndex = 19
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(4, 4)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(492, 28)
        Me.lbltitle.TabIndex = 506
        Me.lbltitle.Text = "Purchase Sale Status"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 9)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 511
        Me.LblRight.Text = "Rights"
        '
        'rbsale
        '
        Me.rbsale.Location = New System.Drawing.Point(17, 47)
        Me.rbsale.Name = "rbsale"
        Me.rbsale.Size = New System.Drawing.Size(46, 17)
        Me.rbsale.TabIndex = 3
        Me.rbsale.TabStop = True
        Me.rbsale.Text = "Sale"
        Me.rbsale.UseVisualStyleBackColor = True
        '
        'rbpurchase
        '
        Me.rbpurchase.Location = New System.Drawing.Point(17, 17)
        Me.rbpurchase.Name = "rbpurchase"
        Me.rbpurchase.Size = New System.Drawing.Size(70, 17)
        Me.rbpurchase.TabIndex = 2
        Me.rbpurchase.TabStop = True
        Me.rbpurchase.Text = "Purchase"
        Me.rbpurchase.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbpurchase)
        Me.GroupBox1.Controls.Add(Me.rbsale)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 70)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'gridpartynm
        '
        Me.gridpartynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridpartynm.CheckValue = False
        Me.gridpartynm.DbQuery = Nothing
        Me.gridpartynm.Enabled = False
        Me.gridpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridpartynm.Location = New System.Drawing.Point(103, 126)
        Me.gridpartynm.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gridpartynm.Name = "gridpartynm"
        Me.gridpartynm.Size = New System.Drawing.Size(252, 24)
        Me.gridpartynm.TabIndex = 18
        Me.gridpartynm.TabNm = Nothing
        Me.gridpartynm.TxtBkCo = System.Drawing.Color.Empty
        Me.gridpartynm.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'PurchaseSaleStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 407)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.gridpartynm)
        Me.Controls.Add(Me.AxMSFlexGrid2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpickerfrom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpickerto)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.MaximizeBox = False
        Me.Name = "PurchaseSaleStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase Sale Status"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rball As System.Windows.Forms.RadioButton
    Friend WithEvents rbno As System.Windows.Forms.RadioButton
    Friend WithEvents rbyes As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbamount As System.Windows.Forms.RadioButton
    Friend WithEvents rbparty As System.Windows.Forms.RadioButton
    Friend WithEvents rbdate As System.Windows.Forms.RadioButton
    Friend WithEvents rbbillno As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents gridpartynm As Inventory.gridtxt1
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents rbsale As System.Windows.Forms.RadioButton
    Friend WithEvents rbpurchase As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
