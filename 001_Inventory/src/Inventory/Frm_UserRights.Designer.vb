Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_UserRights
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_UserRights))
        Me.lbltitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbcmpname = New System.Windows.Forms.ComboBox
        Me.lblcmpname = New System.Windows.Forms.Label
        Me.txtappcreditlimit = New System.Windows.Forms.TextBox
        Me.lblapprovalcreditlimit = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblno = New System.Windows.Forms.Label
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.lblyes = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.cmbusername = New System.Windows.Forms.ComboBox
        Me.lblusername = New System.Windows.Forms.Label
        Me.MSF = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblmode = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(734, 28)
        Me.lbltitle.TabIndex = 2
        Me.lbltitle.Text = "USER RIGHTS"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbcmpname)
        Me.Panel1.Controls.Add(Me.lblcmpname)
        Me.Panel1.Controls.Add(Me.txtappcreditlimit)
        Me.Panel1.Controls.Add(Me.lblapprovalcreditlimit)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.cmbusername)
        Me.Panel1.Controls.Add(Me.lblusername)
        Me.Panel1.Controls.Add(Me.MSF)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(724, 427)
        Me.Panel1.TabIndex = 3
        '
        'cmbcmpname
        '
        Me.cmbcmpname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcmpname.FormattingEnabled = True
        Me.cmbcmpname.Location = New System.Drawing.Point(142, 71)
        Me.cmbcmpname.Name = "cmbcmpname"
        Me.cmbcmpname.Size = New System.Drawing.Size(173, 24)
        Me.cmbcmpname.TabIndex = 6572
        '
        'lblcmpname
        '
        Me.lblcmpname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcmpname.Location = New System.Drawing.Point(8, 71)
        Me.lblcmpname.Name = "lblcmpname"
        Me.lblcmpname.Size = New System.Drawing.Size(128, 21)
        Me.lblcmpname.TabIndex = 6571
        Me.lblcmpname.Text = "Company Name"
        Me.lblcmpname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtappcreditlimit
        '
        Me.txtappcreditlimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtappcreditlimit.Location = New System.Drawing.Point(143, 39)
        Me.txtappcreditlimit.Name = "txtappcreditlimit"
        Me.txtappcreditlimit.Size = New System.Drawing.Size(130, 22)
        Me.txtappcreditlimit.TabIndex = 6570
        '
        'lblapprovalcreditlimit
        '
        Me.lblapprovalcreditlimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblapprovalcreditlimit.Location = New System.Drawing.Point(-1, 39)
        Me.lblapprovalcreditlimit.Name = "lblapprovalcreditlimit"
        Me.lblapprovalcreditlimit.Size = New System.Drawing.Size(137, 21)
        Me.lblapprovalcreditlimit.TabIndex = 6569
        Me.lblapprovalcreditlimit.Text = "PO Approval Limit"
        Me.lblapprovalcreditlimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblno)
        Me.Panel3.Controls.Add(Me.Text2)
        Me.Panel3.Controls.Add(Me.lblyes)
        Me.Panel3.Controls.Add(Me.Text1)
        Me.Panel3.Location = New System.Drawing.Point(493, 85)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 37)
        Me.Panel3.TabIndex = 6567
        '
        'lblno
        '
        Me.lblno.AutoSize = True
        Me.lblno.Location = New System.Drawing.Point(162, 9)
        Me.lblno.Name = "lblno"
        Me.lblno.Size = New System.Drawing.Size(28, 16)
        Me.lblno.TabIndex = 3
        Me.lblno.Text = "NO"
        '
        'Text2
        '
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text2.Location = New System.Drawing.Point(104, 6)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(55, 22)
        Me.Text2.TabIndex = 2
        '
        'lblyes
        '
        Me.lblyes.AutoSize = True
        Me.lblyes.Location = New System.Drawing.Point(66, 9)
        Me.lblyes.Name = "lblyes"
        Me.lblyes.Size = New System.Drawing.Size(35, 16)
        Me.lblyes.TabIndex = 1
        Me.lblyes.Text = "YES"
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text1.Location = New System.Drawing.Point(8, 6)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(55, 22)
        Me.Text1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnexit1)
        Me.Panel2.Controls.Add(Me.btnsave1)
        Me.Panel2.Location = New System.Drawing.Point(493, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(172, 38)
        Me.Panel2.TabIndex = 6566
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.Location = New System.Drawing.Point(88, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 66
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.Location = New System.Drawing.Point(6, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 999
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Items.AddRange(New Object() {"FORM", "ADD", "EDIT", "DELETE", "VEIW", "PRINT", "NO RIGHTS", "ALL RIGHTS"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(331, 2)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(143, 155)
        Me.CheckedListBox1.TabIndex = 2
        '
        'cmbusername
        '
        Me.cmbusername.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbusername.FormattingEnabled = True
        Me.cmbusername.Location = New System.Drawing.Point(142, 3)
        Me.cmbusername.Name = "cmbusername"
        Me.cmbusername.Size = New System.Drawing.Size(133, 24)
        Me.cmbusername.TabIndex = 1
        '
        'lblusername
        '
        Me.lblusername.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblusername.Location = New System.Drawing.Point(37, 6)
        Me.lblusername.Name = "lblusername"
        Me.lblusername.Size = New System.Drawing.Size(100, 21)
        Me.lblusername.TabIndex = 0
        Me.lblusername.Text = "User Name "
        Me.lblusername.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MSF
        '
        Me.MSF.Location = New System.Drawing.Point(5, 157)
        Me.MSF.Name = "MSF"
        Me.MSF.OcxState = CType(resources.GetObject("MSF.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSF.Size = New System.Drawing.Size(693, 262)
        Me.MSF.TabIndex = 6568
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(565, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 508
        Me.lblmode.Text = "INSERT MODE"
        '
        'Frm_UserRights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 462)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_UserRights"
        Me.Text = "Frm_UserRights"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lblusername As System.Windows.Forms.Label
    Friend WithEvents cmbusername As System.Windows.Forms.ComboBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents lblno As System.Windows.Forms.Label
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents lblyes As System.Windows.Forms.Label
    Friend WithEvents MSF As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblapprovalcreditlimit As System.Windows.Forms.Label
    Friend WithEvents txtappcreditlimit As System.Windows.Forms.TextBox
    Friend WithEvents cmbcmpname As System.Windows.Forms.ComboBox
    Friend WithEvents lblcmpname As System.Windows.Forms.Label
End Class
End Namespace
