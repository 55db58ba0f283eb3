Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MachinewiseItemIssueReport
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gridtxtmacnm = New Inventory.gridtxt1
        Me.lblmacnm = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-5, 0)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(698, 28)
        Me.lbltitle.TabIndex = 52
        Me.lbltitle.Text = "MACHINEWISE ITEM ISSUE REPORT "
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridtxtmacnm)
        Me.Panel1.Controls.Add(Me.lblmacnm)
        Me.Panel1.Location = New System.Drawing.Point(4, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(678, 239)
        Me.Panel1.TabIndex = 53
        '
        'gridtxtmacnm
        '
        Me.gridtxtmacnm.DbQuery = Nothing
        Me.gridtxtmacnm.Location = New System.Drawing.Point(108, 3)
        Me.gridtxtmacnm.Name = "gridtxtmacnm"
        Me.gridtxtmacnm.Size = New System.Drawing.Size(218, 20)
        Me.gridtxtmacnm.TabIndex = 1
        Me.gridtxtmacnm.TabNm = Nothing
        Me.gridtxtmacnm.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtmacnm.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblmacnm
        '
        Me.lblmacnm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmacnm.Location = New System.Drawing.Point(2, 5)
        Me.lblmacnm.Name = "lblmacnm"
        Me.lblmacnm.Size = New System.Drawing.Size(100, 23)
        Me.lblmacnm.TabIndex = 0
        Me.lblmacnm.Text = "Machine Name "
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(6, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 565
        Me.LblRight.Text = "Rights"
        '
        'Frm_MachinewiseItemIssueReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 279)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "Frm_MachinewiseItemIssueReport"
        Me.Text = "Frm_MachinewiseItemIssueReport"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmacnm As System.Windows.Forms.Label
    Friend WithEvents gridtxtmacnm As Inventory.gridtxt1
    Friend WithEvents LblRight As System.Windows.Forms.Label
End Class
End Namespace
