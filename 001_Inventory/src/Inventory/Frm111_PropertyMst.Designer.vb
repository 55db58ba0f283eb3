Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm111_PropertyMst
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm111_PropertyMst))
        Me.lblright = New System.Windows.Forms.Label
        Me.text1 = New System.Windows.Forms.Label
        Me.Ts1 = New System.Windows.Forms.TabControl
        Me.Tsff1 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbGrp = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panproc = New System.Windows.Forms.Panel
        Me.btnPhysicalDispatch = New System.Windows.Forms.Button
        Me.btnupdateNewrate = New System.Windows.Forms.Button
        Me.btnstockcalculate = New System.Windows.Forms.Button
        Me.btntaxfield = New System.Windows.Forms.Button
        Me.btntaxmaster = New System.Windows.Forms.Button
        Me.btnexit2 = New System.Windows.Forms.Button
        Me.txtset = New System.Windows.Forms.TextBox
        Me.cmbset = New System.Windows.Forms.ComboBox
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Clb = New System.Windows.Forms.CheckedListBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btncancel1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnoptions = New System.Windows.Forms.Button
        Me.btnChkData = New System.Windows.Forms.Button
        Me.Ts1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panproc.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblright
        '
        Me.lblright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblright.ForeColor = System.Drawing.Color.Red
        Me.lblright.Location = New System.Drawing.Point(551, 339)
        Me.lblright.Name = "lblright"
        Me.lblright.Size = New System.Drawing.Size(114, 21)
        Me.lblright.TabIndex = 2
        Me.lblright.Text = "Rights"
        '
        'text1
        '
        Me.text1.AutoSize = True
        Me.text1.BackColor = System.Drawing.SystemColors.Control
        Me.text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.text1.ForeColor = System.Drawing.Color.Navy
        Me.text1.Location = New System.Drawing.Point(80, -1)
        Me.text1.Name = "text1"
        Me.text1.Size = New System.Drawing.Size(35, 13)
        Me.text1.TabIndex = 4
        Me.text1.Text = "text1"
        Me.text1.Visible = False
        '
        'Ts1
        '
        Me.Ts1.Controls.Add(Me.Tsff1)
        Me.Ts1.Location = New System.Drawing.Point(12, 39)
        Me.Ts1.Name = "Ts1"
        Me.Ts1.SelectedIndex = 0
        Me.Ts1.Size = New System.Drawing.Size(722, 62)
        Me.Ts1.TabIndex = 5
        '
        'Tsff1
        '
        Me.Tsff1.Location = New System.Drawing.Point(4, 22)
        Me.Tsff1.Name = "Tsff1"
        Me.Tsff1.Size = New System.Drawing.Size(714, 36)
        Me.Tsff1.TabIndex = 0
        Me.Tsff1.Text = "TabPage1"
        Me.Tsff1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(34, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Group"
        Me.Label2.Visible = False
        '
        'CmbGrp
        '
        Me.CmbGrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbGrp.FormattingEnabled = True
        Me.CmbGrp.Location = New System.Drawing.Point(90, 13)
        Me.CmbGrp.Name = "CmbGrp"
        Me.CmbGrp.Size = New System.Drawing.Size(175, 24)
        Me.CmbGrp.TabIndex = 17
        Me.CmbGrp.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.panproc)
        Me.Panel1.Controls.Add(Me.txtset)
        Me.Panel1.Controls.Add(Me.cmbset)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Controls.Add(Me.CmbGrp)
        Me.Panel1.Controls.Add(Me.Clb)
        Me.Panel1.Location = New System.Drawing.Point(12, 93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(722, 318)
        Me.Panel1.TabIndex = 19
        '
        'panproc
        '
        Me.panproc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panproc.Controls.Add(Me.btnPhysicalDispatch)
        Me.panproc.Controls.Add(Me.btnupdateNewrate)
        Me.panproc.Controls.Add(Me.btnstockcalculate)
        Me.panproc.Controls.Add(Me.btntaxfield)
        Me.panproc.Controls.Add(Me.btntaxmaster)
        Me.panproc.Controls.Add(Me.btnexit2)
        Me.panproc.Controls.Add(Me.lblright)
        Me.panproc.Location = New System.Drawing.Point(3, 9)
        Me.panproc.Name = "panproc"
        Me.panproc.Size = New System.Drawing.Size(712, 304)
        Me.panproc.TabIndex = 23
        Me.panproc.Visible = False
        '
        'btnPhysicalDispatch
        '
        Me.btnPhysicalDispatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPhysicalDispatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPhysicalDispatch.Location = New System.Drawing.Point(213, 84)
        Me.btnPhysicalDispatch.Name = "btnPhysicalDispatch"
        Me.btnPhysicalDispatch.Size = New System.Drawing.Size(179, 33)
        Me.btnPhysicalDispatch.TabIndex = 1008
        Me.btnPhysicalDispatch.Text = "Update Physical Dispatch"
        Me.btnPhysicalDispatch.UseVisualStyleBackColor = True
        '
        'btnupdateNewrate
        '
        Me.btnupdateNewrate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnupdateNewrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnupdateNewrate.Location = New System.Drawing.Point(23, 16)
        Me.btnupdateNewrate.Name = "btnupdateNewrate"
        Me.btnupdateNewrate.Size = New System.Drawing.Size(213, 26)
        Me.btnupdateNewrate.TabIndex = 1007
        Me.btnupdateNewrate.Text = "Update NewPRate NewURate"
        Me.btnupdateNewrate.UseVisualStyleBackColor = True
        '
        'btnstockcalculate
        '
        Me.btnstockcalculate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnstockcalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnstockcalculate.Location = New System.Drawing.Point(384, 16)
        Me.btnstockcalculate.Name = "btnstockcalculate"
        Me.btnstockcalculate.Size = New System.Drawing.Size(175, 26)
        Me.btnstockcalculate.TabIndex = 1006
        Me.btnstockcalculate.Text = "STOCK CALCULATION"
        Me.btnstockcalculate.UseVisualStyleBackColor = True
        '
        'btntaxfield
        '
        Me.btntaxfield.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntaxfield.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntaxfield.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntaxfield.Location = New System.Drawing.Point(254, 48)
        Me.btntaxfield.Name = "btntaxfield"
        Me.btntaxfield.Size = New System.Drawing.Size(107, 30)
        Me.btntaxfield.TabIndex = 1005
        Me.btntaxfield.Text = "TAX SETTING"
        Me.btntaxfield.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntaxfield.UseVisualStyleBackColor = True
        '
        'btntaxmaster
        '
        Me.btntaxmaster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntaxmaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntaxmaster.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntaxmaster.Location = New System.Drawing.Point(254, 16)
        Me.btntaxmaster.Name = "btntaxmaster"
        Me.btntaxmaster.Size = New System.Drawing.Size(107, 26)
        Me.btntaxmaster.TabIndex = 1004
        Me.btntaxmaster.Text = "TAX MASTER"
        Me.btntaxmaster.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntaxmaster.UseVisualStyleBackColor = True
        '
        'btnexit2
        '
        Me.btnexit2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit2.Location = New System.Drawing.Point(482, 103)
        Me.btnexit2.Name = "btnexit2"
        Me.btnexit2.Size = New System.Drawing.Size(77, 25)
        Me.btnexit2.TabIndex = 561
        Me.btnexit2.Text = "E &X I T"
        Me.btnexit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit2.UseVisualStyleBackColor = True
        '
        'txtset
        '
        Me.txtset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtset.Location = New System.Drawing.Point(72, 173)
        Me.txtset.Name = "txtset"
        Me.txtset.Size = New System.Drawing.Size(139, 20)
        Me.txtset.TabIndex = 27
        Me.txtset.Visible = False
        '
        'cmbset
        '
        Me.cmbset.FormattingEnabled = True
        Me.cmbset.Location = New System.Drawing.Point(217, 172)
        Me.cmbset.Name = "cmbset"
        Me.cmbset.Size = New System.Drawing.Size(121, 21)
        Me.cmbset.TabIndex = 26
        Me.cmbset.Visible = False
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(3, 58)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(552, 257)
        Me.MSF.TabIndex = 24
        '
        'Clb
        '
        Me.Clb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Clb.CheckOnClick = True
        Me.Clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clb.FormattingEnabled = True
        Me.Clb.Location = New System.Drawing.Point(556, 58)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(163, 257)
        Me.Clb.TabIndex = 23
        '
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltitle.Location = New System.Drawing.Point(267, -5)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(301, 40)
        Me.lbltitle.TabIndex = 22
        Me.lbltitle.Text = "PROPERTY MASTER"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnexit1)
        Me.Panel2.Controls.Add(Me.btncancel1)
        Me.Panel2.Controls.Add(Me.btnsave1)
        Me.Panel2.Location = New System.Drawing.Point(200, 417)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(261, 38)
        Me.Panel2.TabIndex = 1002
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.Location = New System.Drawing.Point(171, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 7
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btncancel1
        '
        Me.btncancel1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncancel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncancel1.Location = New System.Drawing.Point(90, 5)
        Me.btncancel1.Name = "btncancel1"
        Me.btncancel1.Size = New System.Drawing.Size(77, 25)
        Me.btncancel1.TabIndex = 6
        Me.btncancel1.Text = "&CANCEL"
        Me.btncancel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncancel1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.Location = New System.Drawing.Point(9, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 5
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnoptions
        '
        Me.btnoptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnoptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnoptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnoptions.Location = New System.Drawing.Point(12, 430)
        Me.btnoptions.Name = "btnoptions"
        Me.btnoptions.Size = New System.Drawing.Size(77, 25)
        Me.btnoptions.TabIndex = 1003
        Me.btnoptions.Text = "&Options"
        Me.btnoptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnoptions.UseVisualStyleBackColor = True
        '
        'btnChkData
        '
        Me.btnChkData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChkData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChkData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChkData.Location = New System.Drawing.Point(95, 430)
        Me.btnChkData.Name = "btnChkData"
        Me.btnChkData.Size = New System.Drawing.Size(91, 25)
        Me.btnChkData.TabIndex = 1004
        Me.btnChkData.Text = "&Check Data"
        Me.btnChkData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChkData.UseVisualStyleBackColor = True
        '
        'Frm111_PropertyMst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(740, 458)
        Me.Controls.Add(Me.btnChkData)
        Me.Controls.Add(Me.btnoptions)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Ts1)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.text1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm111_PropertyMst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PropertyMst"
        Me.Ts1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.panproc.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblright As System.Windows.Forms.Label
    Friend WithEvents text1 As System.Windows.Forms.Label
    Friend WithEvents Ts1 As System.Windows.Forms.TabControl
    Friend WithEvents Tsff1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbGrp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmbset As System.Windows.Forms.ComboBox
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtset As System.Windows.Forms.TextBox
    Friend WithEvents panproc As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btncancel1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnexit2 As System.Windows.Forms.Button
    Friend WithEvents btnoptions As System.Windows.Forms.Button
    Friend WithEvents btntaxfield As System.Windows.Forms.Button
    Friend WithEvents btntaxmaster As System.Windows.Forms.Button
    Friend WithEvents btnstockcalculate As System.Windows.Forms.Button
    Friend WithEvents btnupdateNewrate As System.Windows.Forms.Button
    Friend WithEvents btnChkData As System.Windows.Forms.Button
    Friend WithEvents btnPhysicalDispatch As System.Windows.Forms.Button
End Class
End Namespace
