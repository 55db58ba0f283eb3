Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GeneralPurchaseEntry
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
        Me.lblbillno = New System.Windows.Forms.Label()
        Me.txtbillno = New System.Windows.Forms.TextBox()
        Me.lblbilldt = New System.Windows.Forms.Label()
        Me.dtpbilldt = New System.Windows.Forms.DateTimePicker()
        Me.lblparty = New System.Windows.Forms.Label()
        Me.GridtxtPartyNm = New Inventory.gridtxt1()
        Me.lblpurhead = New System.Windows.Forms.Label()
        Me.GridtxtPurHead = New Inventory.gridtxt1()
        Me.lblamount = New System.Windows.Forms.Label()
        Me.txtamount = New System.Windows.Forms.TextBox()
        Me.lblremarks = New System.Windows.Forms.Label()
        Me.txtremarks = New System.Windows.Forms.TextBox()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbltitle.Location = New System.Drawing.Point(0, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(470, 28)
        Me.lbltitle.Text = "GENERAL PURCHASE ENTRY"
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblcode.Location = New System.Drawing.Point(15, 43)
        Me.lblcode.Name = "lblcode"
        Me.lblcode.Size = New System.Drawing.Size(110, 20)
        Me.lblcode.Text = "Entry No"
        Me.txtcode.Location = New System.Drawing.Point(130, 40)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(320, 23)
        Me.txtcode.TabIndex = 0
        Me.txtcode.ReadOnly = True
        Me.lblbillno.Location = New System.Drawing.Point(15, 75)
        Me.lblbillno.Name = "lblbillno"
        Me.lblbillno.Size = New System.Drawing.Size(110, 20)
        Me.lblbillno.Text = "Bill No"
        Me.txtbillno.Location = New System.Drawing.Point(130, 72)
        Me.txtbillno.Name = "txtbillno"
        Me.txtbillno.Size = New System.Drawing.Size(320, 23)
        Me.txtbillno.TabIndex = 1
        Me.lblbilldt.Location = New System.Drawing.Point(15, 107)
        Me.lblbilldt.Name = "lblbilldt"
        Me.lblbilldt.Size = New System.Drawing.Size(110, 20)
        Me.lblbilldt.Text = "Bill Date"
        Me.dtpbilldt.Location = New System.Drawing.Point(130, 104)
        Me.dtpbilldt.Name = "dtpbilldt"
        Me.dtpbilldt.Size = New System.Drawing.Size(320, 23)
        Me.dtpbilldt.TabIndex = 2
        Me.dtpbilldt.CustomFormat = "dd/MM/yyyy"
        Me.dtpbilldt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.lblparty.Location = New System.Drawing.Point(15, 139)
        Me.lblparty.Name = "lblparty"
        Me.lblparty.Size = New System.Drawing.Size(110, 20)
        Me.lblparty.Text = "Party"
        Me.GridtxtPartyNm.Location = New System.Drawing.Point(130, 136)
        Me.GridtxtPartyNm.Name = "GridtxtPartyNm"
        Me.GridtxtPartyNm.Size = New System.Drawing.Size(320, 23)
        Me.GridtxtPartyNm.TabIndex = 3
        Me.GridtxtPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPartyNm.TxtBkCo = System.Drawing.Color.White
        Me.GridtxtPartyNm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblpurhead.Location = New System.Drawing.Point(15, 171)
        Me.lblpurhead.Name = "lblpurhead"
        Me.lblpurhead.Size = New System.Drawing.Size(110, 20)
        Me.lblpurhead.Text = "Purchase Head"
        Me.GridtxtPurHead.Location = New System.Drawing.Point(130, 168)
        Me.GridtxtPurHead.Name = "GridtxtPurHead"
        Me.GridtxtPurHead.Size = New System.Drawing.Size(320, 23)
        Me.GridtxtPurHead.TabIndex = 4
        Me.GridtxtPurHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPurHead.TxtBkCo = System.Drawing.Color.White
        Me.GridtxtPurHead.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblamount.Location = New System.Drawing.Point(15, 203)
        Me.lblamount.Name = "lblamount"
        Me.lblamount.Size = New System.Drawing.Size(110, 20)
        Me.lblamount.Text = "Amount"
        Me.txtamount.Location = New System.Drawing.Point(130, 200)
        Me.txtamount.Name = "txtamount"
        Me.txtamount.Size = New System.Drawing.Size(320, 23)
        Me.txtamount.TabIndex = 5
        Me.txtamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lblremarks.Location = New System.Drawing.Point(15, 235)
        Me.lblremarks.Name = "lblremarks"
        Me.lblremarks.Size = New System.Drawing.Size(110, 20)
        Me.lblremarks.Text = "Remarks"
        Me.txtremarks.Location = New System.Drawing.Point(130, 232)
        Me.txtremarks.Name = "txtremarks"
        Me.txtremarks.Size = New System.Drawing.Size(320, 23)
        Me.txtremarks.TabIndex = 6
        Me.LblRight.Location = New System.Drawing.Point(15, 274)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(100, 20)
        Me.btnnew1.Location = New System.Drawing.Point(130, 269)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(100, 30)
        Me.btnnew1.TabIndex = 7
        Me.btnnew1.Text = "&New"
        Me.btnsave1.Location = New System.Drawing.Point(240, 269)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(100, 30)
        Me.btnsave1.TabIndex = 8
        Me.btnsave1.Text = "&Save"
        Me.btnexit1.Location = New System.Drawing.Point(350, 269)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(100, 30)
        Me.btnexit1.TabIndex = 9
        Me.btnexit1.Text = "E&xit"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 309)
        Me.Controls.Add(Me.btnexit1)
        Me.Controls.Add(Me.btnsave1)
        Me.Controls.Add(Me.btnnew1)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.txtremarks)
        Me.Controls.Add(Me.lblremarks)
        Me.Controls.Add(Me.txtamount)
        Me.Controls.Add(Me.lblamount)
        Me.Controls.Add(Me.GridtxtPurHead)
        Me.Controls.Add(Me.lblpurhead)
        Me.Controls.Add(Me.GridtxtPartyNm)
        Me.Controls.Add(Me.lblparty)
        Me.Controls.Add(Me.dtpbilldt)
        Me.Controls.Add(Me.lblbilldt)
        Me.Controls.Add(Me.txtbillno)
        Me.Controls.Add(Me.lblbillno)
        Me.Controls.Add(Me.txtcode)
        Me.Controls.Add(Me.lblcode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_GeneralPurchaseEntry"
        Me.Text = "General Purchase Entry"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblbillno As System.Windows.Forms.Label
    Friend WithEvents txtbillno As System.Windows.Forms.TextBox
    Friend WithEvents lblbilldt As System.Windows.Forms.Label
    Friend WithEvents dtpbilldt As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblparty As System.Windows.Forms.Label
    Friend WithEvents GridtxtPartyNm As Inventory.gridtxt1
    Friend WithEvents lblpurhead As System.Windows.Forms.Label
    Friend WithEvents GridtxtPurHead As Inventory.gridtxt1
    Friend WithEvents lblamount As System.Windows.Forms.Label
    Friend WithEvents txtamount As System.Windows.Forms.TextBox
    Friend WithEvents lblremarks As System.Windows.Forms.Label
    Friend WithEvents txtremarks As System.Windows.Forms.TextBox
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
End Class
End Namespace
