Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm105_TaxMater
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm105_TaxMater))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.dgtaxlist = New System.Windows.Forms.DataGridView
        Me.txtaliase = New System.Windows.Forms.TextBox
        Me.lbaliase = New System.Windows.Forms.Label
        Me.txtnamee = New System.Windows.Forms.TextBox
        Me.lbnamee = New System.Windows.Forms.Label
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lbcode = New System.Windows.Forms.Label
        Me.txtset = New System.Windows.Forms.TextBox
        Me.msf = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.LBMessage = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        CType(Me.dgtaxlist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(7, 282)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(336, 36)
        Me.Panel1.TabIndex = 74
        Me.Panel1.Visible = False
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(260, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(179, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(98, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(17, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'dgtaxlist
        '
        Me.dgtaxlist.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgtaxlist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgtaxlist.Location = New System.Drawing.Point(349, 3)
        Me.dgtaxlist.Name = "dgtaxlist"
        Me.dgtaxlist.RowHeadersVisible = False
        Me.dgtaxlist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgtaxlist.Size = New System.Drawing.Size(315, 274)
        Me.dgtaxlist.TabIndex = 11
        '
        'txtaliase
        '
        Me.txtaliase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtaliase.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtaliase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaliase.Location = New System.Drawing.Point(90, 71)
        Me.txtaliase.Margin = New System.Windows.Forms.Padding(4)
        Me.txtaliase.MaxLength = 50
        Me.txtaliase.Name = "txtaliase"
        Me.txtaliase.Size = New System.Drawing.Size(253, 26)
        Me.txtaliase.TabIndex = 3
        '
        'lbaliase
        '
        Me.lbaliase.ForeColor = System.Drawing.Color.Navy
        Me.lbaliase.Location = New System.Drawing.Point(4, 76)
        Me.lbaliase.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbaliase.Name = "lbaliase"
        Me.lbaliase.Size = New System.Drawing.Size(85, 21)
        Me.lbaliase.TabIndex = 70
        Me.lbaliase.Text = "Alias"
        '
        'txtnamee
        '
        Me.txtnamee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnamee.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtnamee.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnamee.Location = New System.Drawing.Point(90, 37)
        Me.txtnamee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtnamee.MaxLength = 50
        Me.txtnamee.Name = "txtnamee"
        Me.txtnamee.Size = New System.Drawing.Size(253, 26)
        Me.txtnamee.TabIndex = 1
        '
        'lbnamee
        '
        Me.lbnamee.ForeColor = System.Drawing.Color.Navy
        Me.lbnamee.Location = New System.Drawing.Point(4, 41)
        Me.lbnamee.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbnamee.Name = "lbnamee"
        Me.lbnamee.Size = New System.Drawing.Size(85, 21)
        Me.lbnamee.TabIndex = 68
        Me.lbnamee.Text = "Name"
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcode.Location = New System.Drawing.Point(90, 3)
        Me.txtcode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(128, 26)
        Me.txtcode.TabIndex = 500
        '
        'lbcode
        '
        Me.lbcode.ForeColor = System.Drawing.Color.Navy
        Me.lbcode.Location = New System.Drawing.Point(4, 6)
        Me.lbcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbcode.Name = "lbcode"
        Me.lbcode.Size = New System.Drawing.Size(85, 21)
        Me.lbcode.TabIndex = 61
        Me.lbcode.Text = "Code"
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(135, 198)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(100, 24)
        Me.txtset.TabIndex = 77
        Me.txtset.Visible = False
        '
        'msf
        '
        Me.msf.Location = New System.Drawing.Point(5, 115)
        Me.msf.Name = "msf"
        Me.msf.OcxState = CType(resources.GetObject("msf.OcxState"), System.Windows.Forms.AxHost.State)
        Me.msf.Size = New System.Drawing.Size(338, 163)
        Me.msf.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.PanBtn)
        Me.Panel2.Controls.Add(Me.txtset)
        Me.Panel2.Controls.Add(Me.LBMessage)
        Me.Panel2.Controls.Add(Me.lbcode)
        Me.Panel2.Controls.Add(Me.msf)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.txtcode)
        Me.Panel2.Controls.Add(Me.lbnamee)
        Me.Panel2.Controls.Add(Me.txtnamee)
        Me.Panel2.Controls.Add(Me.dgtaxlist)
        Me.Panel2.Controls.Add(Me.lbaliase)
        Me.Panel2.Controls.Add(Me.txtaliase)
        Me.Panel2.Location = New System.Drawing.Point(3, 34)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(677, 324)
        Me.Panel2.TabIndex = 501
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(7, 282)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(354, 36)
        Me.PanBtn.TabIndex = 556
        '
        'LBMessage
        '
        Me.LBMessage.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBMessage.Location = New System.Drawing.Point(360, 283)
        Me.LBMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBMessage.Name = "LBMessage"
        Me.LBMessage.Size = New System.Drawing.Size(310, 21)
        Me.LBMessage.TabIndex = 506
        Me.LBMessage.Text = "Message"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-1, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(672, 28)
        Me.lbltitle.TabIndex = 503
        Me.lbltitle.Text = "TAX   MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(472, 6)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 504
        Me.lblmode.Text = "INSERT MODE"
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 505
        Me.LblRight.Text = "Rights"
        '
        'Frm105_TaxMater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 364)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Frm105_TaxMater"
        Me.Text = "FrmTaxMst"
        CType(Me.dgtaxlist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgtaxlist As System.Windows.Forms.DataGridView
    Friend WithEvents txtaliase As System.Windows.Forms.TextBox
    Friend WithEvents lbaliase As System.Windows.Forms.Label
    Friend WithEvents txtnamee As System.Windows.Forms.TextBox
    Friend WithEvents lbnamee As System.Windows.Forms.Label
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lbcode As System.Windows.Forms.Label
    Friend WithEvents msf As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LBMessage As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label

End Class
End Namespace
