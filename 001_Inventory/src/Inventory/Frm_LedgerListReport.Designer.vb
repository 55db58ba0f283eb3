Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_LedgerListReport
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
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkOpeningBalance = New System.Windows.Forms.CheckBox
        Me.ChkGroupName = New System.Windows.Forms.CheckBox
        Me.ChkPartyName = New System.Windows.Forms.CheckBox
        Me.ChkALL = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Chksubgrp = New System.Windows.Forms.CheckBox
        Me.Chkaddress1 = New System.Windows.Forms.CheckBox
        Me.Chkaddress2 = New System.Windows.Forms.CheckBox
        Me.ChkCstno = New System.Windows.Forms.CheckBox
        Me.ChkGstNo = New System.Windows.Forms.CheckBox
        Me.Chkstno = New System.Windows.Forms.CheckBox
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(3, 5)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(63, 32)
        Me.btnprint1.TabIndex = 48
        Me.btnprint1.Text = "SHOW"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(99, 202)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(85, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Location = New System.Drawing.Point(193, 191)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(140, 43)
        Me.Panel5.TabIndex = 53
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(72, 5)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(63, 32)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(2, -1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(482, 28)
        Me.lbltitle.TabIndex = 1608
        Me.lbltitle.Text = "Ledger Detail Report"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(35, 5)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 1609
        Me.LblRight.Text = "Rights"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Chkstno)
        Me.GroupBox1.Controls.Add(Me.ChkGstNo)
        Me.GroupBox1.Controls.Add(Me.ChkCstno)
        Me.GroupBox1.Controls.Add(Me.Chkaddress2)
        Me.GroupBox1.Controls.Add(Me.Chkaddress1)
        Me.GroupBox1.Controls.Add(Me.Chksubgrp)
        Me.GroupBox1.Controls.Add(Me.ChkOpeningBalance)
        Me.GroupBox1.Controls.Add(Me.ChkGroupName)
        Me.GroupBox1.Controls.Add(Me.ChkPartyName)
        Me.GroupBox1.Controls.Add(Me.ChkALL)
        Me.GroupBox1.Location = New System.Drawing.Point(92, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 179)
        Me.GroupBox1.TabIndex = 120
        Me.GroupBox1.TabStop = False
        '
        'ChkOpeningBalance
        '
        Me.ChkOpeningBalance.AutoSize = True
        Me.ChkOpeningBalance.Location = New System.Drawing.Point(14, 129)
        Me.ChkOpeningBalance.Name = "ChkOpeningBalance"
        Me.ChkOpeningBalance.Size = New System.Drawing.Size(108, 17)
        Me.ChkOpeningBalance.TabIndex = 3
        Me.ChkOpeningBalance.Text = "Opening Balance"
        Me.ChkOpeningBalance.UseVisualStyleBackColor = True
        '
        'ChkGroupName
        '
        Me.ChkGroupName.AutoSize = True
        Me.ChkGroupName.Location = New System.Drawing.Point(14, 84)
        Me.ChkGroupName.Name = "ChkGroupName"
        Me.ChkGroupName.Size = New System.Drawing.Size(86, 17)
        Me.ChkGroupName.TabIndex = 2
        Me.ChkGroupName.Text = "Group Name"
        Me.ChkGroupName.UseVisualStyleBackColor = True
        '
        'ChkPartyName
        '
        Me.ChkPartyName.AutoSize = True
        Me.ChkPartyName.Location = New System.Drawing.Point(14, 61)
        Me.ChkPartyName.Name = "ChkPartyName"
        Me.ChkPartyName.Size = New System.Drawing.Size(81, 17)
        Me.ChkPartyName.TabIndex = 1
        Me.ChkPartyName.Text = "Party Name"
        Me.ChkPartyName.UseVisualStyleBackColor = True
        '
        'ChkALL
        '
        Me.ChkALL.AutoSize = True
        Me.ChkALL.Location = New System.Drawing.Point(14, 38)
        Me.ChkALL.Name = "ChkALL"
        Me.ChkALL.Size = New System.Drawing.Size(37, 17)
        Me.ChkALL.TabIndex = 0
        Me.ChkALL.Text = "All"
        Me.ChkALL.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Location = New System.Drawing.Point(27, 44)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(431, 250)
        Me.Panel1.TabIndex = 1607
        '
        'Chksubgrp
        '
        Me.Chksubgrp.AutoSize = True
        Me.Chksubgrp.Location = New System.Drawing.Point(14, 106)
        Me.Chksubgrp.Name = "Chksubgrp"
        Me.Chksubgrp.Size = New System.Drawing.Size(108, 17)
        Me.Chksubgrp.TabIndex = 4
        Me.Chksubgrp.Text = "Sub Group Name"
        Me.Chksubgrp.UseVisualStyleBackColor = True
        '
        'Chkaddress1
        '
        Me.Chkaddress1.AutoSize = True
        Me.Chkaddress1.Location = New System.Drawing.Point(131, 38)
        Me.Chkaddress1.Name = "Chkaddress1"
        Me.Chkaddress1.Size = New System.Drawing.Size(73, 17)
        Me.Chkaddress1.TabIndex = 5
        Me.Chkaddress1.Text = "Address 1"
        Me.Chkaddress1.UseVisualStyleBackColor = True
        '
        'Chkaddress2
        '
        Me.Chkaddress2.AutoSize = True
        Me.Chkaddress2.Location = New System.Drawing.Point(131, 61)
        Me.Chkaddress2.Name = "Chkaddress2"
        Me.Chkaddress2.Size = New System.Drawing.Size(73, 17)
        Me.Chkaddress2.TabIndex = 6
        Me.Chkaddress2.Text = "Address 2"
        Me.Chkaddress2.UseVisualStyleBackColor = True
        '
        'ChkCstno
        '
        Me.ChkCstno.AutoSize = True
        Me.ChkCstno.Location = New System.Drawing.Point(131, 84)
        Me.ChkCstno.Name = "ChkCstno"
        Me.ChkCstno.Size = New System.Drawing.Size(66, 17)
        Me.ChkCstno.TabIndex = 7
        Me.ChkCstno.Text = "CST NO"
        Me.ChkCstno.UseVisualStyleBackColor = True
        '
        'ChkGstNo
        '
        Me.ChkGstNo.AutoSize = True
        Me.ChkGstNo.Location = New System.Drawing.Point(131, 106)
        Me.ChkGstNo.Name = "ChkGstNo"
        Me.ChkGstNo.Size = New System.Drawing.Size(67, 17)
        Me.ChkGstNo.TabIndex = 8
        Me.ChkGstNo.Text = "GST NO"
        Me.ChkGstNo.UseVisualStyleBackColor = True
        '
        'Chkstno
        '
        Me.Chkstno.AutoSize = True
        Me.Chkstno.Location = New System.Drawing.Point(131, 129)
        Me.Chkstno.Name = "Chkstno"
        Me.Chkstno.Size = New System.Drawing.Size(59, 17)
        Me.Chkstno.TabIndex = 9
        Me.Chkstno.Text = "ST NO"
        Me.Chkstno.UseVisualStyleBackColor = True
        '
        'Frm_LedgerListReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 323)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_LedgerListReport"
        Me.Text = "Frm_LedgerReport"
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChkOpeningBalance As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGroupName As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPartyName As System.Windows.Forms.CheckBox
    Friend WithEvents ChkALL As System.Windows.Forms.CheckBox
    Friend WithEvents Chkaddress1 As System.Windows.Forms.CheckBox
    Friend WithEvents Chksubgrp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGstNo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCstno As System.Windows.Forms.CheckBox
    Friend WithEvents Chkaddress2 As System.Windows.Forms.CheckBox
    Friend WithEvents Chkstno As System.Windows.Forms.CheckBox
End Class
End Namespace
