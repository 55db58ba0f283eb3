Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm104_GeneralMaster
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
        Me.txtdet3guj = New System.Windows.Forms.TextBox
        Me.lbdet3guj = New System.Windows.Forms.Label
        Me.txtdet2guj = New System.Windows.Forms.TextBox
        Me.lbdet2guj = New System.Windows.Forms.Label
        Me.txtdet1guj = New System.Windows.Forms.TextBox
        Me.lbdet1guj = New System.Windows.Forms.Label
        Me.txtnameguj = New System.Windows.Forms.TextBox
        Me.lbnameguj = New System.Windows.Forms.Label
        Me.panelvisible = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblcheckname = New System.Windows.Forms.Label
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.LbMStNm = New System.Windows.Forms.Label
        Me.txtmstid = New System.Windows.Forms.TextBox
        Me.lbname = New System.Windows.Forms.ListBox
        Me.txtdet3eng = New System.Windows.Forms.TextBox
        Me.lbdet3eng = New System.Windows.Forms.Label
        Me.txtdet2eng = New System.Windows.Forms.TextBox
        Me.lbdet2eng = New System.Windows.Forms.Label
        Me.txtdet1eng = New System.Windows.Forms.TextBox
        Me.lbdet1eng = New System.Windows.Forms.Label
        Me.txtnameeng = New System.Windows.Forms.TextBox
        Me.lbnameeng = New System.Windows.Forms.Label
        Me.cbmaster = New System.Windows.Forms.ComboBox
        Me.tc1 = New System.Windows.Forms.TabControl
        Me.lblmode = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.panelvisible.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtdet3guj
        '
        Me.txtdet3guj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet3guj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdet3guj.Location = New System.Drawing.Point(79, 83)
        Me.txtdet3guj.Name = "txtdet3guj"
        Me.txtdet3guj.Size = New System.Drawing.Size(180, 24)
        Me.txtdet3guj.TabIndex = 140
        '
        'lbdet3guj
        '
        Me.lbdet3guj.AutoSize = True
        Me.lbdet3guj.Location = New System.Drawing.Point(3, 89)
        Me.lbdet3guj.Name = "lbdet3guj"
        Me.lbdet3guj.Size = New System.Drawing.Size(61, 13)
        Me.lbdet3guj.TabIndex = 139
        Me.lbdet3guj.Text = "Det3(Guj.)  "
        '
        'txtdet2guj
        '
        Me.txtdet2guj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet2guj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdet2guj.Location = New System.Drawing.Point(79, 58)
        Me.txtdet2guj.Name = "txtdet2guj"
        Me.txtdet2guj.Size = New System.Drawing.Size(180, 24)
        Me.txtdet2guj.TabIndex = 136
        '
        'lbdet2guj
        '
        Me.lbdet2guj.AutoSize = True
        Me.lbdet2guj.Location = New System.Drawing.Point(3, 63)
        Me.lbdet2guj.Name = "lbdet2guj"
        Me.lbdet2guj.Size = New System.Drawing.Size(61, 13)
        Me.lbdet2guj.TabIndex = 135
        Me.lbdet2guj.Text = "Det2(Guj.)  "
        '
        'txtdet1guj
        '
        Me.txtdet1guj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet1guj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdet1guj.Location = New System.Drawing.Point(79, 33)
        Me.txtdet1guj.Name = "txtdet1guj"
        Me.txtdet1guj.Size = New System.Drawing.Size(180, 24)
        Me.txtdet1guj.TabIndex = 132
        '
        'lbdet1guj
        '
        Me.lbdet1guj.AutoSize = True
        Me.lbdet1guj.Location = New System.Drawing.Point(3, 38)
        Me.lbdet1guj.Name = "lbdet1guj"
        Me.lbdet1guj.Size = New System.Drawing.Size(61, 13)
        Me.lbdet1guj.TabIndex = 131
        Me.lbdet1guj.Text = "Det1(Guj.)  "
        '
        'txtnameguj
        '
        Me.txtnameguj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnameguj.Font = New System.Drawing.Font("Haettenschweiler", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnameguj.Location = New System.Drawing.Point(79, 8)
        Me.txtnameguj.Name = "txtnameguj"
        Me.txtnameguj.Size = New System.Drawing.Size(180, 24)
        Me.txtnameguj.TabIndex = 128
        '
        'lbnameguj
        '
        Me.lbnameguj.AutoSize = True
        Me.lbnameguj.Location = New System.Drawing.Point(7, 11)
        Me.lbnameguj.Name = "lbnameguj"
        Me.lbnameguj.Size = New System.Drawing.Size(66, 13)
        Me.lbnameguj.TabIndex = 127
        Me.lbnameguj.Text = "Name(Guj.)  "
        '
        'panelvisible
        '
        Me.panelvisible.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelvisible.Controls.Add(Me.lbnameguj)
        Me.panelvisible.Controls.Add(Me.txtnameguj)
        Me.panelvisible.Controls.Add(Me.lbdet1guj)
        Me.panelvisible.Controls.Add(Me.txtdet3guj)
        Me.panelvisible.Controls.Add(Me.txtdet1guj)
        Me.panelvisible.Controls.Add(Me.lbdet3guj)
        Me.panelvisible.Controls.Add(Me.lbdet2guj)
        Me.panelvisible.Controls.Add(Me.txtdet2guj)
        Me.panelvisible.Location = New System.Drawing.Point(98, 507)
        Me.panelvisible.Name = "panelvisible"
        Me.panelvisible.Size = New System.Drawing.Size(268, 113)
        Me.panelvisible.TabIndex = 125
        Me.panelvisible.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblcheckname)
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.LbMStNm)
        Me.Panel1.Controls.Add(Me.txtmstid)
        Me.Panel1.Controls.Add(Me.lbname)
        Me.Panel1.Controls.Add(Me.txtdet3eng)
        Me.Panel1.Controls.Add(Me.lbdet3eng)
        Me.Panel1.Controls.Add(Me.txtdet2eng)
        Me.Panel1.Controls.Add(Me.lbdet2eng)
        Me.Panel1.Controls.Add(Me.txtdet1eng)
        Me.Panel1.Controls.Add(Me.lbdet1eng)
        Me.Panel1.Controls.Add(Me.txtnameeng)
        Me.Panel1.Controls.Add(Me.lbnameeng)
        Me.Panel1.Controls.Add(Me.cbmaster)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(7, 113)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 351)
        Me.Panel1.TabIndex = 128
        '
        'lblcheckname
        '
        Me.lblcheckname.AutoSize = True
        Me.lblcheckname.Location = New System.Drawing.Point(686, 319)
        Me.lblcheckname.Name = "lblcheckname"
        Me.lblcheckname.Size = New System.Drawing.Size(51, 18)
        Me.lblcheckname.TabIndex = 557
        Me.lblcheckname.Text = "Label1"
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(207, 292)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(354, 36)
        Me.PanBtn.TabIndex = 556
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
        'LbMStNm
        '
        Me.LbMStNm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbMStNm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LbMStNm.Location = New System.Drawing.Point(122, 19)
        Me.LbMStNm.Name = "LbMStNm"
        Me.LbMStNm.Size = New System.Drawing.Size(103, 21)
        Me.LbMStNm.TabIndex = 145
        Me.LbMStNm.Text = "Mst Name"
        Me.LbMStNm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtmstid
        '
        Me.txtmstid.Location = New System.Drawing.Point(5, 3)
        Me.txtmstid.Name = "txtmstid"
        Me.txtmstid.ReadOnly = True
        Me.txtmstid.Size = New System.Drawing.Size(100, 24)
        Me.txtmstid.TabIndex = 141
        '
        'lbname
        '
        Me.lbname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbname.FormattingEnabled = True
        Me.lbname.ItemHeight = 16
        Me.lbname.Location = New System.Drawing.Point(406, 28)
        Me.lbname.Name = "lbname"
        Me.lbname.Size = New System.Drawing.Size(247, 196)
        Me.lbname.TabIndex = 10
        '
        'txtdet3eng
        '
        Me.txtdet3eng.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet3eng.Location = New System.Drawing.Point(207, 168)
        Me.txtdet3eng.Name = "txtdet3eng"
        Me.txtdet3eng.Size = New System.Drawing.Size(180, 24)
        Me.txtdet3eng.TabIndex = 3
        '
        'lbdet3eng
        '
        Me.lbdet3eng.Location = New System.Drawing.Point(29, 174)
        Me.lbdet3eng.Name = "lbdet3eng"
        Me.lbdet3eng.Size = New System.Drawing.Size(172, 21)
        Me.lbdet3eng.TabIndex = 137
        Me.lbdet3eng.Text = "Det3"
        Me.lbdet3eng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdet2eng
        '
        Me.txtdet2eng.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet2eng.Location = New System.Drawing.Point(207, 138)
        Me.txtdet2eng.Name = "txtdet2eng"
        Me.txtdet2eng.Size = New System.Drawing.Size(180, 24)
        Me.txtdet2eng.TabIndex = 2
        '
        'lbdet2eng
        '
        Me.lbdet2eng.Location = New System.Drawing.Point(29, 144)
        Me.lbdet2eng.Name = "lbdet2eng"
        Me.lbdet2eng.Size = New System.Drawing.Size(172, 21)
        Me.lbdet2eng.TabIndex = 133
        Me.lbdet2eng.Text = "Det2"
        Me.lbdet2eng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdet1eng
        '
        Me.txtdet1eng.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdet1eng.Location = New System.Drawing.Point(207, 108)
        Me.txtdet1eng.Name = "txtdet1eng"
        Me.txtdet1eng.Size = New System.Drawing.Size(180, 24)
        Me.txtdet1eng.TabIndex = 1
        '
        'lbdet1eng
        '
        Me.lbdet1eng.Location = New System.Drawing.Point(29, 110)
        Me.lbdet1eng.Name = "lbdet1eng"
        Me.lbdet1eng.Size = New System.Drawing.Size(172, 21)
        Me.lbdet1eng.TabIndex = 129
        Me.lbdet1eng.Text = "Det1"
        Me.lbdet1eng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtnameeng
        '
        Me.txtnameeng.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnameeng.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtnameeng.Location = New System.Drawing.Point(207, 78)
        Me.txtnameeng.Name = "txtnameeng"
        Me.txtnameeng.Size = New System.Drawing.Size(180, 24)
        Me.txtnameeng.TabIndex = 0
        '
        'lbnameeng
        '
        Me.lbnameeng.Location = New System.Drawing.Point(29, 79)
        Me.lbnameeng.Name = "lbnameeng"
        Me.lbnameeng.Size = New System.Drawing.Size(172, 21)
        Me.lbnameeng.TabIndex = 125
        Me.lbnameeng.Text = "Name"
        Me.lbnameeng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbmaster
        '
        Me.cbmaster.FormattingEnabled = True
        Me.cbmaster.Location = New System.Drawing.Point(207, 46)
        Me.cbmaster.Name = "cbmaster"
        Me.cbmaster.Size = New System.Drawing.Size(180, 26)
        Me.cbmaster.TabIndex = 124
        Me.cbmaster.Visible = False
        '
        'tc1
        '
        Me.tc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tc1.Location = New System.Drawing.Point(5, 29)
        Me.tc1.Multiline = True
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(772, 438)
        Me.tc1.TabIndex = 127
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(620, 2)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 507
        Me.lblmode.Text = "INSERT MODE"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.Moccasin
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, -2)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(795, 28)
        Me.lbltitle.TabIndex = 506
        Me.lbltitle.Text = "GENERAL   MASTER"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(15, 2)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 508
        Me.LblRight.Text = "Rights"
        '
        'frm104_GeneralMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(781, 465)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tc1)
        Me.Controls.Add(Me.panelvisible)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm104_GeneralMaster"
        Me.Text = "frmGeneralMaster"
        Me.panelvisible.ResumeLayout(False)
        Me.panelvisible.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtdet3guj As System.Windows.Forms.TextBox
    Friend WithEvents lbdet3guj As System.Windows.Forms.Label
    Friend WithEvents txtdet2guj As System.Windows.Forms.TextBox
    Friend WithEvents lbdet2guj As System.Windows.Forms.Label
    Friend WithEvents txtdet1guj As System.Windows.Forms.TextBox
    Friend WithEvents lbdet1guj As System.Windows.Forms.Label
    Friend WithEvents txtnameguj As System.Windows.Forms.TextBox
    Friend WithEvents lbnameguj As System.Windows.Forms.Label
    Friend WithEvents panelvisible As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LbMStNm As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtmstid As System.Windows.Forms.TextBox
    Friend WithEvents lbname As System.Windows.Forms.ListBox
    Friend WithEvents txtdet3eng As System.Windows.Forms.TextBox
    Friend WithEvents lbdet3eng As System.Windows.Forms.Label
    Friend WithEvents txtdet2eng As System.Windows.Forms.TextBox
    Friend WithEvents lbdet2eng As System.Windows.Forms.Label
    Friend WithEvents txtdet1eng As System.Windows.Forms.TextBox
    Friend WithEvents lbdet1eng As System.Windows.Forms.Label
    Friend WithEvents txtnameeng As System.Windows.Forms.TextBox
    Friend WithEvents lbnameeng As System.Windows.Forms.Label
    Friend WithEvents cbmaster As System.Windows.Forms.ComboBox
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents lblcheckname As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
