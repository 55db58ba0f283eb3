Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ManufacturingPartsEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ManufacturingPartsEntry))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gridtxtentno = New Inventory.gridtxt1
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnsearch1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.lblremark = New System.Windows.Forms.Label
        Me.LBMessage = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Gridtxtdepartment = New Inventory.gridtxt1
        Me.lbldepartment = New System.Windows.Forms.Label
        Me.Gridtxtlocation = New Inventory.gridtxt1
        Me.lbllocation = New System.Windows.Forms.Label
        Me.mtbdate = New System.Windows.Forms.MaskedTextBox
        Me.dtpdate = New System.Windows.Forms.DateTimePicker
        Me.lbldate = New System.Windows.Forms.Label
        Me.txtmmecode = New System.Windows.Forms.TextBox
        Me.lblmpcode = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridtxtentno)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.txtremark)
        Me.Panel1.Controls.Add(Me.lblremark)
        Me.Panel1.Controls.Add(Me.LBMessage)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.Gridtxtdepartment)
        Me.Panel1.Controls.Add(Me.lbldepartment)
        Me.Panel1.Controls.Add(Me.Gridtxtlocation)
        Me.Panel1.Controls.Add(Me.lbllocation)
        Me.Panel1.Controls.Add(Me.mtbdate)
        Me.Panel1.Controls.Add(Me.dtpdate)
        Me.Panel1.Controls.Add(Me.lbldate)
        Me.Panel1.Controls.Add(Me.txtmmecode)
        Me.Panel1.Controls.Add(Me.lblmpcode)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(728, 424)
        Me.Panel1.TabIndex = 0
        '
        'gridtxtentno
        '
        Me.gridtxtentno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtentno.CheckValue = False
        Me.gridtxtentno.DbQuery = Nothing
        Me.gridtxtentno.Location = New System.Drawing.Point(382, 52)
        Me.gridtxtentno.Margin = New System.Windows.Forms.Padding(64, 32, 64, 32)
        Me.gridtxtentno.Name = "gridtxtentno"
        Me.gridtxtentno.Size = New System.Drawing.Size(153, 24)
        Me.gridtxtentno.TabIndex = 1680
        Me.gridtxtentno.TabNm = Nothing
        Me.gridtxtentno.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtentno.Visible = False
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnnew1)
        Me.Panel8.Controls.Add(Me.btnprint1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Controls.Add(Me.btnsearch1)
        Me.Panel8.Controls.Add(Me.btndelete1)
        Me.Panel8.Location = New System.Drawing.Point(4, 381)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(488, 36)
        Me.Panel8.TabIndex = 537
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(397, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(7, 4)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(77, 25)
        Me.btnnew1.TabIndex = 565
        Me.btnnew1.Text = "&NEW"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(319, 4)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(77, 25)
        Me.btnprint1.TabIndex = 569
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(85, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(241, 4)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(77, 25)
        Me.btnsearch1.TabIndex = 568
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(163, 4)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(77, 25)
        Me.btndelete1.TabIndex = 567
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Location = New System.Drawing.Point(102, 328)
        Me.txtremark.Multiline = True
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(269, 47)
        Me.txtremark.TabIndex = 513
        '
        'lblremark
        '
        Me.lblremark.ForeColor = System.Drawing.Color.Navy
        Me.lblremark.Location = New System.Drawing.Point(2, 334)
        Me.lblremark.Name = "lblremark"
        Me.lblremark.Size = New System.Drawing.Size(100, 21)
        Me.lblremark.TabIndex = 512
        Me.lblremark.Text = "Remarks"
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(494, 388)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(219, 21)
        Me.LBMessage.TabIndex = 511
        Me.LBMessage.Text = "Message"
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 78)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(715, 248)
        Me.MSF.TabIndex = 117
        '
        'Gridtxtdepartment
        '
        Me.Gridtxtdepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtdepartment.CheckValue = False
        Me.Gridtxtdepartment.DbQuery = Nothing
        Me.Gridtxtdepartment.Location = New System.Drawing.Point(124, 53)
        Me.Gridtxtdepartment.Margin = New System.Windows.Forms.Padding(5)
        Me.Gridtxtdepartment.Name = "Gridtxtdepartment"
        Me.Gridtxtdepartment.Size = New System.Drawing.Size(229, 24)
        Me.Gridtxtdepartment.TabIndex = 116
        Me.Gridtxtdepartment.TabNm = Nothing
        Me.Gridtxtdepartment.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtdepartment.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbldepartment
        '
        Me.lbldepartment.ForeColor = System.Drawing.Color.Navy
        Me.lbldepartment.Location = New System.Drawing.Point(2, 56)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(120, 21)
        Me.lbldepartment.TabIndex = 115
        Me.lbldepartment.Text = "Department"
        '
        'Gridtxtlocation
        '
        Me.Gridtxtlocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxtlocation.CheckValue = False
        Me.Gridtxtlocation.DbQuery = Nothing
        Me.Gridtxtlocation.Location = New System.Drawing.Point(124, 28)
        Me.Gridtxtlocation.Margin = New System.Windows.Forms.Padding(4)
        Me.Gridtxtlocation.Name = "Gridtxtlocation"
        Me.Gridtxtlocation.Size = New System.Drawing.Size(229, 23)
        Me.Gridtxtlocation.TabIndex = 114
        Me.Gridtxtlocation.TabNm = Nothing
        Me.Gridtxtlocation.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridtxtlocation.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lbllocation
        '
        Me.lbllocation.ForeColor = System.Drawing.Color.Navy
        Me.lbllocation.Location = New System.Drawing.Point(2, 31)
        Me.lbllocation.Name = "lbllocation"
        Me.lbllocation.Size = New System.Drawing.Size(120, 21)
        Me.lbllocation.TabIndex = 113
        Me.lbllocation.Text = "Location"
        '
        'mtbdate
        '
        Me.mtbdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbdate.Location = New System.Drawing.Point(482, 3)
        Me.mtbdate.Mask = "00/00/0000"
        Me.mtbdate.Name = "mtbdate"
        Me.mtbdate.Size = New System.Drawing.Size(110, 22)
        Me.mtbdate.TabIndex = 112
        Me.mtbdate.ValidatingType = GetType(Date)
        '
        'dtpdate
        '
        Me.dtpdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpdate.Location = New System.Drawing.Point(591, 3)
        Me.dtpdate.Name = "dtpdate"
        Me.dtpdate.Size = New System.Drawing.Size(18, 22)
        Me.dtpdate.TabIndex = 111
        '
        'lbldate
        '
        Me.lbldate.ForeColor = System.Drawing.Color.Navy
        Me.lbldate.Location = New System.Drawing.Point(379, 5)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(100, 21)
        Me.lbldate.TabIndex = 110
        Me.lbldate.Text = "Date"
        '
        'txtmmecode
        '
        Me.txtmmecode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmmecode.Location = New System.Drawing.Point(124, 3)
        Me.txtmmecode.Name = "txtmmecode"
        Me.txtmmecode.ReadOnly = True
        Me.txtmmecode.Size = New System.Drawing.Size(126, 22)
        Me.txtmmecode.TabIndex = 109
        '
        'lblmpcode
        '
        Me.lblmpcode.ForeColor = System.Drawing.Color.Navy
        Me.lblmpcode.Location = New System.Drawing.Point(2, 6)
        Me.lblmpcode.Name = "lblmpcode"
        Me.lblmpcode.Size = New System.Drawing.Size(120, 21)
        Me.lblmpcode.TabIndex = 108
        Me.lblmpcode.Text = "MP Code"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(591, 5)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 100
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(737, 28)
        Me.lbltitle.TabIndex = 99
        Me.lbltitle.Text = "Manufacturing Parts Entry"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(5, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_ManufacturingPartsEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 467)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_ManufacturingPartsEntry"
        Me.Text = "Frm_ManufacturingPartsEntry"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents mtbdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents txtmmecode As System.Windows.Forms.TextBox
    Friend WithEvents lblmpcode As System.Windows.Forms.Label
    Friend WithEvents lbllocation As System.Windows.Forms.Label
    Friend WithEvents Gridtxtlocation As gridtxt1
    Friend WithEvents Gridtxtdepartment As gridtxt1
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents txtremark As System.Windows.Forms.TextBox
    Friend WithEvents lblremark As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As gridtxt1
End Class
End Namespace
