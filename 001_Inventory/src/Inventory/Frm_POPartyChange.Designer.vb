Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_POPartyChange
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
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblpono = New System.Windows.Forms.Label
        Me.LBLEFTpartynm = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPartyname = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.LblRight = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.lblmsg = New System.Windows.Forms.Label
        Me.chkSendSMS = New System.Windows.Forms.CheckBox
        Me.gridtxtDocNo = New Inventory.gridtxt1
        Me.gridtxtseries = New Inventory.gridtxt1
        Me.gridtxtNewParty = New Inventory.gridtxt1
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-11, -3)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(477, 28)
        Me.lbltitle.TabIndex = 55
        Me.lbltitle.Text = "P.O. PARTY CHANGE"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblpono
        '
        Me.lblpono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpono.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblpono.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblpono.Location = New System.Drawing.Point(2, 42)
        Me.lblpono.Name = "lblpono"
        Me.lblpono.Size = New System.Drawing.Size(80, 21)
        Me.lblpono.TabIndex = 56
        Me.lblpono.Text = "P O NO."
        Me.lblpono.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBLEFTpartynm
        '
        Me.LBLEFTpartynm.AutoSize = True
        Me.LBLEFTpartynm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLEFTpartynm.ForeColor = System.Drawing.Color.Blue
        Me.LBLEFTpartynm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBLEFTpartynm.Location = New System.Drawing.Point(2, 73)
        Me.LBLEFTpartynm.Name = "LBLEFTpartynm"
        Me.LBLEFTpartynm.Size = New System.Drawing.Size(79, 16)
        Me.LBLEFTpartynm.TabIndex = 65
        Me.LBLEFTpartynm.Text = "Party Name"
        Me.LBLEFTpartynm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(2, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 547
        Me.Label1.Text = "New   Party "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPartyname
        '
        Me.txtPartyname.Location = New System.Drawing.Point(89, 73)
        Me.txtPartyname.Name = "txtPartyname"
        Me.txtPartyname.ReadOnly = True
        Me.txtPartyname.Size = New System.Drawing.Size(359, 20)
        Me.txtPartyname.TabIndex = 548
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Location = New System.Drawing.Point(49, 154)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(260, 36)
        Me.Panel8.TabIndex = 572
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(131, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 570
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(49, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 566
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(12, 1)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 574
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.Control
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(324, 1)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 575
        Me.lblmode.Text = "INSERT MODE"
        '
        'lblmsg
        '
        Me.lblmsg.AutoSize = True
        Me.lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmsg.Location = New System.Drawing.Point(35, 242)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(335, 16)
        Me.lblmsg.TabIndex = 576
        Me.lblmsg.Text = "After Change Party This P.O. Must Be Approved"
        '
        'chkSendSMS
        '
        Me.chkSendSMS.Location = New System.Drawing.Point(347, 160)
        Me.chkSendSMS.Name = "chkSendSMS"
        Me.chkSendSMS.Size = New System.Drawing.Size(92, 24)
        Me.chkSendSMS.TabIndex = 577
        Me.chkSendSMS.Text = "Send SMS"
        Me.chkSendSMS.UseVisualStyleBackColor = True
        '
        'gridtxtDocNo
        '
        Me.gridtxtDocNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtDocNo.CheckValue = False
        Me.gridtxtDocNo.DbQuery = Nothing
        Me.gridtxtDocNo.Location = New System.Drawing.Point(148, 42)
        Me.gridtxtDocNo.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtDocNo.Name = "gridtxtDocNo"
        Me.gridtxtDocNo.Size = New System.Drawing.Size(59, 24)
        Me.gridtxtDocNo.TabIndex = 573
        Me.gridtxtDocNo.TabNm = Nothing
        Me.gridtxtDocNo.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtDocNo.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(90, 42)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(59, 24)
        Me.gridtxtseries.TabIndex = 57
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'gridtxtNewParty
        '
        Me.gridtxtNewParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtNewParty.CheckValue = False
        Me.gridtxtNewParty.DbQuery = Nothing
        Me.gridtxtNewParty.Location = New System.Drawing.Point(89, 100)
        Me.gridtxtNewParty.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtNewParty.Name = "gridtxtNewParty"
        Me.gridtxtNewParty.Size = New System.Drawing.Size(359, 25)
        Me.gridtxtNewParty.TabIndex = 546
        Me.gridtxtNewParty.TabNm = Nothing
        Me.gridtxtNewParty.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtNewParty.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_POPartyChange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 288)
        Me.Controls.Add(Me.lblmsg)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.gridtxtDocNo)
        Me.Controls.Add(Me.gridtxtseries)
        Me.Controls.Add(Me.gridtxtNewParty)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.txtPartyname)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LBLEFTpartynm)
        Me.Controls.Add(Me.lblpono)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.chkSendSMS)
        Me.Name = "Frm_POPartyChange"
        Me.Text = "P.O. Party Change"
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblpono As System.Windows.Forms.Label
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents LBLEFTpartynm As System.Windows.Forms.Label
    Friend WithEvents gridtxtNewParty As Inventory.gridtxt1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPartyname As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents gridtxtDocNo As Inventory.gridtxt1
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents chkSendSMS As System.Windows.Forms.CheckBox
End Class
End Namespace
