Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_DataExport
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.lblpath = New System.Windows.Forms.Label()
        Me.txtpath = New System.Windows.Forms.TextBox()
        Me.chkselectall = New System.Windows.Forms.CheckBox()
        Me.Clb = New System.Windows.Forms.CheckedListBox()
        Me.btnexport1 = New System.Windows.Forms.Button()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbltitle.Location = New System.Drawing.Point(0, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(420, 28)
        Me.lbltitle.Text = "DATA EXPORT"
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblpath.Location = New System.Drawing.Point(15, 43)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(60, 20)
        Me.lblpath.Text = "Folder"
        Me.txtpath.Location = New System.Drawing.Point(80, 40)
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(325, 23)
        Me.txtpath.TabIndex = 0
        Me.chkselectall.Location = New System.Drawing.Point(15, 70)
        Me.chkselectall.Name = "chkselectall"
        Me.chkselectall.Size = New System.Drawing.Size(150, 22)
        Me.chkselectall.TabIndex = 1
        Me.chkselectall.Text = "Select All"
        Me.Clb.Location = New System.Drawing.Point(15, 95)
        Me.Clb.Name = "Clb"
        Me.Clb.Size = New System.Drawing.Size(390, 300)
        Me.Clb.TabIndex = 2
        Me.Clb.CheckOnClick = True
        Me.btnexport1.Location = New System.Drawing.Point(195, 405)
        Me.btnexport1.Name = "btnexport1"
        Me.btnexport1.Size = New System.Drawing.Size(100, 30)
        Me.btnexport1.TabIndex = 3
        Me.btnexport1.Text = "E&xport"
        Me.btnexit1.Location = New System.Drawing.Point(305, 405)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(100, 30)
        Me.btnexit1.TabIndex = 4
        Me.btnexit1.Text = "E&xit"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 445)
        Me.Controls.Add(Me.btnexit1)
        Me.Controls.Add(Me.btnexport1)
        Me.Controls.Add(Me.Clb)
        Me.Controls.Add(Me.chkselectall)
        Me.Controls.Add(Me.txtpath)
        Me.Controls.Add(Me.lblpath)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_DataExport"
        Me.Text = "Data Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents txtpath As System.Windows.Forms.TextBox
    Friend WithEvents chkselectall As System.Windows.Forms.CheckBox
    Friend WithEvents Clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnexport1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
End Class
End Namespace
