Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrowser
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
        Me.components = New System.ComponentModel.Container
        Me.lbltitle = New System.Windows.Forms.Label
        Me.btnprintpreview = New System.Windows.Forms.Button
        Me.lblzoom = New System.Windows.Forms.Label
        Me.btnpv = New System.Windows.Forms.Button
        Me.btnfw = New System.Windows.Forms.Button
        Me.btnexit = New System.Windows.Forms.Button
        Me.btnprint = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblnoofcopies = New System.Windows.Forms.Label
        Me.Wb1 = New System.Windows.Forms.WebBrowser
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = True
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.Location = New System.Drawing.Point(212, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(80, 20)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Pre-View"
        '
        'btnprintpreview
        '
        Me.btnprintpreview.BackColor = System.Drawing.SystemColors.Control
        Me.btnprintpreview.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnprintpreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnprintpreview.Location = New System.Drawing.Point(2, 1)
        Me.btnprintpreview.Name = "btnprintpreview"
        Me.btnprintpreview.Size = New System.Drawing.Size(77, 23)
        Me.btnprintpreview.TabIndex = 1
        Me.btnprintpreview.Text = "Pre-View"
        Me.btnprintpreview.UseVisualStyleBackColor = False
        '
        'lblzoom
        '
        Me.lblzoom.AutoSize = True
        Me.lblzoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblzoom.Location = New System.Drawing.Point(102, 4)
        Me.lblzoom.Name = "lblzoom"
        Me.lblzoom.Size = New System.Drawing.Size(43, 16)
        Me.lblzoom.TabIndex = 2
        Me.lblzoom.Text = "Zoom"
        '
        'btnpv
        '
        Me.btnpv.BackColor = System.Drawing.SystemColors.Control
        Me.btnpv.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnpv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnpv.Location = New System.Drawing.Point(143, 1)
        Me.btnpv.Name = "btnpv"
        Me.btnpv.Size = New System.Drawing.Size(18, 23)
        Me.btnpv.TabIndex = 3
        Me.btnpv.Text = "<"
        Me.btnpv.UseVisualStyleBackColor = False
        '
        'btnfw
        '
        Me.btnfw.BackColor = System.Drawing.SystemColors.Control
        Me.btnfw.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnfw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnfw.Location = New System.Drawing.Point(162, 1)
        Me.btnfw.Name = "btnfw"
        Me.btnfw.Size = New System.Drawing.Size(18, 23)
        Me.btnfw.TabIndex = 4
        Me.btnfw.Text = ">"
        Me.btnfw.UseVisualStyleBackColor = False
        '
        'btnexit
        '
        Me.btnexit.BackColor = System.Drawing.SystemColors.Control
        Me.btnexit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnexit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexit.Location = New System.Drawing.Point(211, 2)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(36, 23)
        Me.btnexit.TabIndex = 5
        Me.btnexit.Text = "&Exit"
        Me.btnexit.UseVisualStyleBackColor = False
        '
        'btnprint
        '
        Me.btnprint.BackColor = System.Drawing.SystemColors.Control
        Me.btnprint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnprint.Location = New System.Drawing.Point(146, 2)
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(59, 23)
        Me.btnprint.TabIndex = 6
        Me.btnprint.Text = "&Print"
        Me.btnprint.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(95, 1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(34, 24)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.Text = "0"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblnoofcopies
        '
        Me.lblnoofcopies.AutoSize = True
        Me.lblnoofcopies.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoofcopies.Location = New System.Drawing.Point(7, 5)
        Me.lblnoofcopies.Name = "lblnoofcopies"
        Me.lblnoofcopies.Size = New System.Drawing.Size(88, 16)
        Me.lblnoofcopies.TabIndex = 9
        Me.lblnoofcopies.Text = "No Of Copies"
        '
        'Wb1
        '
        Me.Wb1.Location = New System.Drawing.Point(2, 25)
        Me.Wb1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Wb1.Name = "Wb1"
        Me.Wb1.Size = New System.Drawing.Size(372, 132)
        Me.Wb1.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.btnprint)
        Me.Panel1.Controls.Add(Me.btnexit)
        Me.Panel1.Controls.Add(Me.lblnoofcopies)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Location = New System.Drawing.Point(396, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(256, 27)
        Me.Panel1.TabIndex = 11
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 2
        Me.VScrollBar1.Location = New System.Drawing.Point(129, 1)
        Me.VScrollBar1.Maximum = 7
        Me.VScrollBar1.Minimum = 1
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(14, 24)
        Me.VScrollBar1.TabIndex = 10
        Me.VScrollBar1.Value = 1
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'FrmBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(812, 458)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Wb1)
        Me.Controls.Add(Me.btnfw)
        Me.Controls.Add(Me.btnpv)
        Me.Controls.Add(Me.lblzoom)
        Me.Controls.Add(Me.btnprintpreview)
        Me.Controls.Add(Me.lbltitle)
        Me.Name = "FrmBrowser"
        Me.Text = "Ralridor Computer-Print Utility-Windows Base"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents btnprintpreview As System.Windows.Forms.Button
    Friend WithEvents lblzoom As System.Windows.Forms.Label
    Friend WithEvents btnpv As System.Windows.Forms.Button
    Friend WithEvents btnfw As System.Windows.Forms.Button
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnprint As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblnoofcopies As System.Windows.Forms.Label
    Friend WithEvents Wb1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
End Namespace
