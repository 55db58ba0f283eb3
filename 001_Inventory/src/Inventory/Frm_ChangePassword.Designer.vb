Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ChangePassword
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.txtconnewpwd = New System.Windows.Forms.TextBox
        Me.txtnewpwd = New System.Windows.Forms.TextBox
        Me.txtoldpwd = New System.Windows.Forms.TextBox
        Me.lbloldpwd = New System.Windows.Forms.Label
        Me.lblnewpwd = New System.Windows.Forms.Label
        Me.lblconnewpwd = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PanBtn)
        Me.Panel1.Controls.Add(Me.txtconnewpwd)
        Me.Panel1.Controls.Add(Me.txtnewpwd)
        Me.Panel1.Controls.Add(Me.txtoldpwd)
        Me.Panel1.Controls.Add(Me.lbloldpwd)
        Me.Panel1.Controls.Add(Me.lblnewpwd)
        Me.Panel1.Controls.Add(Me.lblconnewpwd)
        Me.Panel1.Location = New System.Drawing.Point(3, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(398, 147)
        Me.Panel1.TabIndex = 0
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Location = New System.Drawing.Point(4, 101)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(173, 38)
        Me.PanBtn.TabIndex = 504
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit1.Image = My.Resources.Resources.Exit_ico
        Me.btnexit1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnexit1.Location = New System.Drawing.Point(88, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 7
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave1.Image = My.Resources.Resources.Save_Ico
        Me.btnsave1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnsave1.Location = New System.Drawing.Point(6, 5)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 5
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'txtconnewpwd
        '
        Me.txtconnewpwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtconnewpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtconnewpwd.Location = New System.Drawing.Point(203, 61)
        Me.txtconnewpwd.MaxLength = 50
        Me.txtconnewpwd.Name = "txtconnewpwd"
        Me.txtconnewpwd.Size = New System.Drawing.Size(158, 26)
        Me.txtconnewpwd.TabIndex = 59
        Me.txtconnewpwd.UseSystemPasswordChar = True
        '
        'txtnewpwd
        '
        Me.txtnewpwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnewpwd.Location = New System.Drawing.Point(203, 32)
        Me.txtnewpwd.MaxLength = 50
        Me.txtnewpwd.Name = "txtnewpwd"
        Me.txtnewpwd.Size = New System.Drawing.Size(158, 26)
        Me.txtnewpwd.TabIndex = 58
        Me.txtnewpwd.UseSystemPasswordChar = True
        '
        'txtoldpwd
        '
        Me.txtoldpwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtoldpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtoldpwd.Location = New System.Drawing.Point(203, 3)
        Me.txtoldpwd.MaxLength = 50
        Me.txtoldpwd.Name = "txtoldpwd"
        Me.txtoldpwd.Size = New System.Drawing.Size(158, 26)
        Me.txtoldpwd.TabIndex = 56
        Me.txtoldpwd.UseSystemPasswordChar = True
        '
        'lbloldpwd
        '
        Me.lbloldpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbloldpwd.ForeColor = System.Drawing.Color.Navy
        Me.lbloldpwd.Location = New System.Drawing.Point(1, 6)
        Me.lbloldpwd.Name = "lbloldpwd"
        Me.lbloldpwd.Size = New System.Drawing.Size(200, 21)
        Me.lbloldpwd.TabIndex = 63
        Me.lbloldpwd.Text = "Type Old Password"
        '
        'lblnewpwd
        '
        Me.lblnewpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnewpwd.ForeColor = System.Drawing.Color.Navy
        Me.lblnewpwd.Location = New System.Drawing.Point(1, 36)
        Me.lblnewpwd.Name = "lblnewpwd"
        Me.lblnewpwd.Size = New System.Drawing.Size(200, 21)
        Me.lblnewpwd.TabIndex = 62
        Me.lblnewpwd.Text = "Type New Password"
        '
        'lblconnewpwd
        '
        Me.lblconnewpwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblconnewpwd.ForeColor = System.Drawing.Color.Navy
        Me.lblconnewpwd.Location = New System.Drawing.Point(1, 64)
        Me.lblconnewpwd.Name = "lblconnewpwd"
        Me.lblconnewpwd.Size = New System.Drawing.Size(200, 21)
        Me.lblconnewpwd.TabIndex = 61
        Me.lblconnewpwd.Text = "Re-Type New Password"
        '
        'lbltitle
        '
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbltitle.Location = New System.Drawing.Point(-5, 1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(415, 31)
        Me.lbltitle.TabIndex = 49
        Me.lbltitle.Text = "Change Password"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(4, 9)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'Frm_ChangePassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 186)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_ChangePassword"
        Me.Text = "Frm_ChangePassword"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtconnewpwd As System.Windows.Forms.TextBox
    Friend WithEvents txtnewpwd As System.Windows.Forms.TextBox
    Friend WithEvents txtoldpwd As System.Windows.Forms.TextBox
    Friend WithEvents lbloldpwd As System.Windows.Forms.Label
    Friend WithEvents lblnewpwd As System.Windows.Forms.Label
    Friend WithEvents lblconnewpwd As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
