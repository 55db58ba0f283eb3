Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxSetMst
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxSetMst))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.AtxtSet = New Inventory.gridtxt1
        Me.TxtSet = New System.Windows.Forms.TextBox
        Me.chkrvrow = New System.Windows.Forms.CheckBox
        Me.cmbcomd = New System.Windows.Forms.ComboBox
        Me.lblcommodity = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.LbMass = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.AtxtSet)
        Me.Panel1.Controls.Add(Me.TxtSet)
        Me.Panel1.Controls.Add(Me.chkrvrow)
        Me.Panel1.Controls.Add(Me.cmbcomd)
        Me.Panel1.Controls.Add(Me.lblcommodity)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Location = New System.Drawing.Point(13, 45)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(719, 312)
        Me.Panel1.TabIndex = 0
        '
        'AtxtSet
        '
        Me.AtxtSet.DbQuery = "select TaxName1 from MstTaxFeildM"
        Me.AtxtSet.Location = New System.Drawing.Point(69, 94)
        Me.AtxtSet.Name = "AtxtSet"
        Me.AtxtSet.Size = New System.Drawing.Size(259, 22)
        Me.AtxtSet.TabIndex = 8
        Me.AtxtSet.TabNm = "MstTaxFeildM"
        Me.AtxtSet.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AtxtSet.Visible = False
        '
        'TxtSet
        '
        Me.TxtSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSet.Location = New System.Drawing.Point(344, 96)
        Me.TxtSet.Name = "TxtSet"
        Me.TxtSet.Size = New System.Drawing.Size(100, 20)
        Me.TxtSet.TabIndex = 7
        Me.TxtSet.Visible = False
        '
        'chkrvrow
        '
        Me.chkrvrow.Location = New System.Drawing.Point(4, 273)
        Me.chkrvrow.Name = "chkrvrow"
        Me.chkrvrow.Size = New System.Drawing.Size(132, 21)
        Me.chkrvrow.TabIndex = 6
        Me.chkrvrow.Text = "Remove Row"
        Me.chkrvrow.UseVisualStyleBackColor = True
        '
        'cmbcomd
        '
        Me.cmbcomd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbcomd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcomd.FormattingEnabled = True
        Me.cmbcomd.Location = New System.Drawing.Point(159, 4)
        Me.cmbcomd.Name = "cmbcomd"
        Me.cmbcomd.Size = New System.Drawing.Size(151, 21)
        Me.cmbcomd.TabIndex = 4
        '
        'lblcommodity
        '
        Me.lblcommodity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcommodity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblcommodity.Location = New System.Drawing.Point(12, 4)
        Me.lblcommodity.Name = "lblcommodity"
        Me.lblcommodity.Size = New System.Drawing.Size(141, 21)
        Me.lblcommodity.TabIndex = 3
        Me.lblcommodity.Text = "Commidity  :  "
        '
        'txtcode
        '
        Me.txtcode.BackColor = System.Drawing.SystemColors.GrayText
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(538, 2)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(134, 26)
        Me.txtcode.TabIndex = 2
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(-2, 43)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(701, 224)
        Me.MSF.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnexit1)
        Me.Panel2.Controls.Add(Me.btndelete1)
        Me.Panel2.Controls.Add(Me.btnsave1)
        Me.Panel2.Controls.Add(Me.btnnew1)
        Me.Panel2.Location = New System.Drawing.Point(13, 360)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(273, 37)
        Me.Panel2.TabIndex = 10
        '
        'btnexit1
        '
        Me.btnexit1.BackColor = System.Drawing.Color.Lavender
        Me.btnexit1.ForeColor = System.Drawing.Color.Blue
        Me.btnexit1.Location = New System.Drawing.Point(181, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 25)
        Me.btnexit1.TabIndex = 3
        Me.btnexit1.Text = "&EXIT"
        Me.btnexit1.UseVisualStyleBackColor = False
        '
        'btndelete1
        '
        Me.btndelete1.BackColor = System.Drawing.Color.Lavender
        Me.btndelete1.ForeColor = System.Drawing.Color.Blue
        Me.btndelete1.Location = New System.Drawing.Point(99, 5)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 25)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "DELETE"
        Me.btndelete1.UseVisualStyleBackColor = False
        '
        'btnsave1
        '
        Me.btnsave1.BackColor = System.Drawing.Color.Lavender
        Me.btnsave1.ForeColor = System.Drawing.Color.Blue
        Me.btnsave1.Location = New System.Drawing.Point(15, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 25)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "SAVE"
        Me.btnsave1.UseVisualStyleBackColor = False
        '
        'btnnew1
        '
        Me.btnnew1.BackColor = System.Drawing.Color.Lavender
        Me.btnnew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnnew1.ForeColor = System.Drawing.Color.Blue
        Me.btnnew1.Location = New System.Drawing.Point(16, 5)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 25)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "NEW"
        Me.btnnew1.UseVisualStyleBackColor = False
        Me.btnnew1.Visible = False
        '
        'LbMass
        '
        Me.LbMass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbMass.Location = New System.Drawing.Point(287, 361)
        Me.LbMass.Name = "LbMass"
        Me.LbMass.Size = New System.Drawing.Size(218, 21)
        Me.LbMass.TabIndex = 12
        Me.LbMass.Text = "message"
        '
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 23.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltitle.Location = New System.Drawing.Point(184, -1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(358, 36)
        Me.lbltitle.TabIndex = 13
        Me.lbltitle.Text = "TAX SETTING MASTER"
        '
        'LblRight
        '
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(600, 377)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(141, 21)
        Me.LblRight.TabIndex = 14
        Me.LblRight.Text = "Rights"
        '
        'TaxSetMst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 399)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.LbMass)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "TaxSetMst"
        Me.Text = "TaxSetMst"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblcommodity As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents cmbcomd As System.Windows.Forms.ComboBox
    Friend WithEvents chkrvrow As System.Windows.Forms.CheckBox
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TxtSet As System.Windows.Forms.TextBox
    Friend WithEvents AtxtSet As Inventory.gridtxt1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents LbMass As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label

End Class
End Namespace
