Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ItemRate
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gridtxtItemName = New Inventory.gridtxt1()
        Me.lblNewRate = New System.Windows.Forms.Label()
        Me.lblCurrentRate = New System.Windows.Forms.Label()
        Me.txtNewMaxRate = New System.Windows.Forms.TextBox()
        Me.txtNewMinRate = New System.Windows.Forms.TextBox()
        Me.txtCurMaxRate = New System.Windows.Forms.TextBox()
        Me.txtCurMinRate = New System.Windows.Forms.TextBox()
        Me.txtItemCode = New System.Windows.Forms.TextBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.lblMaxRate = New System.Windows.Forms.Label()
        Me.lblMinRate = New System.Windows.Forms.Label()
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.lblItemCode = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.chksendsms = New System.Windows.Forms.CheckBox()
        Me.lblcatagory = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridtxtItemName)
        Me.Panel1.Controls.Add(Me.lblNewRate)
        Me.Panel1.Controls.Add(Me.lblCurrentRate)
        Me.Panel1.Controls.Add(Me.txtNewMaxRate)
        Me.Panel1.Controls.Add(Me.txtNewMinRate)
        Me.Panel1.Controls.Add(Me.txtCurMaxRate)
        Me.Panel1.Controls.Add(Me.txtCurMinRate)
        Me.Panel1.Controls.Add(Me.txtItemCode)
        Me.Panel1.Controls.Add(Me.txtDate)
        Me.Panel1.Controls.Add(Me.lblMaxRate)
        Me.Panel1.Controls.Add(Me.lblMinRate)
        Me.Panel1.Controls.Add(Me.lblItemName)
        Me.Panel1.Controls.Add(Me.lblItemCode)
        Me.Panel1.Controls.Add(Me.lblDate)
        Me.Panel1.Controls.Add(Me.chksendsms)
        Me.Panel1.Controls.Add(Me.lblcatagory)
        Me.Panel1.Location = New System.Drawing.Point(1, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 310)
        Me.Panel1.TabIndex = 0
        '
        'gridtxtItemName
        '
        Me.gridtxtItemName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtItemName.CheckValue = False
        Me.gridtxtItemName.DbQuery = Nothing
        Me.gridtxtItemName.Location = New System.Drawing.Point(129, 98)
        Me.gridtxtItemName.Name = "gridtxtItemName"
        Me.gridtxtItemName.Size = New System.Drawing.Size(327, 22)
        Me.gridtxtItemName.TabIndex = 10
        Me.gridtxtItemName.TabNm = Nothing
        Me.gridtxtItemName.TxtBkCo = System.Drawing.Color.Empty
        Me.gridtxtItemName.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'lblNewRate
        '
        Me.lblNewRate.Location = New System.Drawing.Point(41, 167)
        Me.lblNewRate.Name = "lblNewRate"
        Me.lblNewRate.Size = New System.Drawing.Size(74, 13)
        Me.lblNewRate.TabIndex = 14
        Me.lblNewRate.Text = "New Rate"
        '
        'lblCurrentRate
        '
        Me.lblCurrentRate.Location = New System.Drawing.Point(41, 204)
        Me.lblCurrentRate.Name = "lblCurrentRate"
        Me.lblCurrentRate.Size = New System.Drawing.Size(74, 13)
        Me.lblCurrentRate.TabIndex = 13
        Me.lblCurrentRate.Text = "Current Rate"
        '
        'txtNewMaxRate
        '
        Me.txtNewMaxRate.Location = New System.Drawing.Point(259, 167)
        Me.txtNewMaxRate.Name = "txtNewMaxRate"
        Me.txtNewMaxRate.Size = New System.Drawing.Size(100, 20)
        Me.txtNewMaxRate.TabIndex = 12
        Me.txtNewMaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNewMinRate
        '
        Me.txtNewMinRate.Location = New System.Drawing.Point(129, 167)
        Me.txtNewMinRate.Name = "txtNewMinRate"
        Me.txtNewMinRate.Size = New System.Drawing.Size(100, 20)
        Me.txtNewMinRate.TabIndex = 11
        Me.txtNewMinRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurMaxRate
        '
        Me.txtCurMaxRate.Location = New System.Drawing.Point(259, 204)
        Me.txtCurMaxRate.Name = "txtCurMaxRate"
        Me.txtCurMaxRate.ReadOnly = True
        Me.txtCurMaxRate.Size = New System.Drawing.Size(100, 20)
        Me.txtCurMaxRate.TabIndex = 9
        Me.txtCurMaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurMinRate
        '
        Me.txtCurMinRate.Location = New System.Drawing.Point(129, 204)
        Me.txtCurMinRate.Name = "txtCurMinRate"
        Me.txtCurMinRate.ReadOnly = True
        Me.txtCurMinRate.Size = New System.Drawing.Size(100, 20)
        Me.txtCurMinRate.TabIndex = 8
        Me.txtCurMinRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtItemCode
        '
        Me.txtItemCode.Location = New System.Drawing.Point(129, 61)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.ReadOnly = True
        Me.txtItemCode.Size = New System.Drawing.Size(100, 20)
        Me.txtItemCode.TabIndex = 6
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(129, 24)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(100, 20)
        Me.txtDate.TabIndex = 5
        '
        'lblMaxRate
        '
        Me.lblMaxRate.Location = New System.Drawing.Point(259, 137)
        Me.lblMaxRate.Name = "lblMaxRate"
        Me.lblMaxRate.Size = New System.Drawing.Size(74, 13)
        Me.lblMaxRate.TabIndex = 4
        Me.lblMaxRate.Text = "Max.Rate"
        '
        'lblMinRate
        '
        Me.lblMinRate.Location = New System.Drawing.Point(129, 137)
        Me.lblMinRate.Name = "lblMinRate"
        Me.lblMinRate.Size = New System.Drawing.Size(74, 13)
        Me.lblMinRate.TabIndex = 3
        Me.lblMinRate.Text = "Min.Rate"
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(41, 98)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(74, 13)
        Me.lblItemName.TabIndex = 2
        Me.lblItemName.Text = "Item Name"
        '
        'lblItemCode
        '
        Me.lblItemCode.Location = New System.Drawing.Point(41, 61)
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Size = New System.Drawing.Size(74, 13)
        Me.lblItemCode.TabIndex = 1
        Me.lblItemCode.Text = "Item Code"
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(41, 24)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(74, 13)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Date"
        '
        'chksendsms
        '
        Me.chksendsms.Checked = True
        Me.chksendsms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chksendsms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksendsms.ForeColor = System.Drawing.Color.Black
        Me.chksendsms.Location = New System.Drawing.Point(385, 206)
        Me.chksendsms.Name = "chksendsms"
        Me.chksendsms.Size = New System.Drawing.Size(93, 19)
        Me.chksendsms.TabIndex = 15
        Me.chksendsms.Text = "Send SMS"
        Me.chksendsms.UseVisualStyleBackColor = True
        Me.chksendsms.Visible = False
        '
        'lblcatagory
        '
        Me.lblcatagory.AutoSize = True
        Me.lblcatagory.Location = New System.Drawing.Point(377, 137)
        Me.lblcatagory.Name = "lblcatagory"
        Me.lblcatagory.Size = New System.Drawing.Size(49, 13)
        Me.lblcatagory.TabIndex = 16
        Me.lblcatagory.Text = "Catagory"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(3, 3)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 511
        Me.LblRight.Text = "Rights"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, -1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(513, 28)
        Me.lbltitle.TabIndex = 510
        Me.lbltitle.Text = "ITEM  RATE  MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(75, 298)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(343, 36)
        Me.PanBtn.TabIndex = 590
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(254, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(254, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        Me.btnprint1.Visible = False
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
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(92, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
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
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(368, 3)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 591
        Me.lblmode.Text = "INSERT MODE"
        '
        'Frm_ItemRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 343)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.PanBtn)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_ItemRate"
        Me.Text = "Frm_ItemRate"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lblMaxRate As System.Windows.Forms.Label
    Friend WithEvents lblMinRate As System.Windows.Forms.Label
    Friend WithEvents lblItemName As System.Windows.Forms.Label
    Friend WithEvents lblItemCode As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtCurMaxRate As System.Windows.Forms.TextBox
    Friend WithEvents txtCurMinRate As System.Windows.Forms.TextBox
    Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents gridtxtItemName As Inventory.gridtxt1
    Friend WithEvents lblNewRate As System.Windows.Forms.Label
    Friend WithEvents lblCurrentRate As System.Windows.Forms.Label
    Friend WithEvents txtNewMaxRate As System.Windows.Forms.TextBox
    Friend WithEvents txtNewMinRate As System.Windows.Forms.TextBox
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents chksendsms As System.Windows.Forms.CheckBox
    Friend WithEvents lblcatagory As System.Windows.Forms.Label
End Class
End Namespace
