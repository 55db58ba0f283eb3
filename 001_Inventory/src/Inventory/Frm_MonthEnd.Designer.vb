Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MonthEnd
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
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.txtcode = New System.Windows.Forms.TextBox
        Me.lblentrycode = New System.Windows.Forms.Label
        Me.dgvmonyearstatus = New System.Windows.Forms.DataGridView
        Me.txtremark = New System.Windows.Forms.TextBox
        Me.lblremark = New System.Windows.Forms.Label
        Me.dtpmonyear = New System.Windows.Forms.DateTimePicker
        Me.cmbstatus = New System.Windows.Forms.ComboBox
        Me.lblstatus = New System.Windows.Forms.Label
        Me.lblmonyear = New System.Windows.Forms.Label
        Me.cmbmodule = New System.Windows.Forms.ComboBox
        Me.lblmodule = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblmode = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.dgvmonyearstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.txtcode)
        Me.Panel1.Controls.Add(Me.lblentrycode)
        Me.Panel1.Controls.Add(Me.dgvmonyearstatus)
        Me.Panel1.Controls.Add(Me.txtremark)
        Me.Panel1.Controls.Add(Me.lblremark)
        Me.Panel1.Controls.Add(Me.dtpmonyear)
        Me.Panel1.Controls.Add(Me.cmbstatus)
        Me.Panel1.Controls.Add(Me.lblstatus)
        Me.Panel1.Controls.Add(Me.lblmonyear)
        Me.Panel1.Controls.Add(Me.cmbmodule)
        Me.Panel1.Controls.Add(Me.lblmodule)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(4, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(593, 233)
        Me.Panel1.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.btnexit1)
        Me.Panel8.Controls.Add(Me.btnsave1)
        Me.Panel8.Location = New System.Drawing.Point(86, 185)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(229, 36)
        Me.Panel8.TabIndex = 4
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(122, 4)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(77, 25)
        Me.btnexit1.TabIndex = 1
        Me.btnexit1.Text = "E&XIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(28, 4)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(77, 25)
        Me.btnsave1.TabIndex = 0
        Me.btnsave1.Text = "&SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'txtcode
        '
        Me.txtcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcode.Location = New System.Drawing.Point(86, 5)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.ReadOnly = True
        Me.txtcode.Size = New System.Drawing.Size(144, 22)
        Me.txtcode.TabIndex = 0
        Me.txtcode.TabStop = False
        '
        'lblentrycode
        '
        Me.lblentrycode.AutoSize = True
        Me.lblentrycode.BackColor = System.Drawing.SystemColors.Control
        Me.lblentrycode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblentrycode.ForeColor = System.Drawing.Color.Navy
        Me.lblentrycode.Location = New System.Drawing.Point(6, 6)
        Me.lblentrycode.Name = "lblentrycode"
        Me.lblentrycode.Size = New System.Drawing.Size(47, 20)
        Me.lblentrycode.TabIndex = 0
        Me.lblentrycode.Text = "Code"
        '
        'dgvmonyearstatus
        '
        Me.dgvmonyearstatus.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvmonyearstatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvmonyearstatus.Location = New System.Drawing.Point(321, 5)
        Me.dgvmonyearstatus.MultiSelect = False
        Me.dgvmonyearstatus.Name = "dgvmonyearstatus"
        Me.dgvmonyearstatus.ReadOnly = True
        Me.dgvmonyearstatus.RowHeadersVisible = False
        Me.dgvmonyearstatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvmonyearstatus.Size = New System.Drawing.Size(265, 172)
        Me.dgvmonyearstatus.TabIndex = 0
        Me.dgvmonyearstatus.TabStop = False
        '
        'txtremark
        '
        Me.txtremark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtremark.Location = New System.Drawing.Point(86, 106)
        Me.txtremark.Multiline = True
        Me.txtremark.Name = "txtremark"
        Me.txtremark.Size = New System.Drawing.Size(229, 71)
        Me.txtremark.TabIndex = 3
        '
        'lblremark
        '
        Me.lblremark.AutoSize = True
        Me.lblremark.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremark.ForeColor = System.Drawing.Color.Navy
        Me.lblremark.Location = New System.Drawing.Point(6, 107)
        Me.lblremark.Name = "lblremark"
        Me.lblremark.Size = New System.Drawing.Size(65, 20)
        Me.lblremark.TabIndex = 0
        Me.lblremark.Text = "Remark"
        '
        'dtpmonyear
        '
        Me.dtpmonyear.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpmonyear.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpmonyear.Location = New System.Drawing.Point(86, 55)
        Me.dtpmonyear.Name = "dtpmonyear"
        Me.dtpmonyear.Size = New System.Drawing.Size(144, 22)
        Me.dtpmonyear.TabIndex = 1
        '
        'cmbstatus
        '
        Me.cmbstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbstatus.FormattingEnabled = True
        Me.cmbstatus.Items.AddRange(New Object() {"YES", "NO"})
        Me.cmbstatus.Location = New System.Drawing.Point(86, 80)
        Me.cmbstatus.Name = "cmbstatus"
        Me.cmbstatus.Size = New System.Drawing.Size(144, 23)
        Me.cmbstatus.TabIndex = 2
        '
        'lblstatus
        '
        Me.lblstatus.AutoSize = True
        Me.lblstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.ForeColor = System.Drawing.Color.Navy
        Me.lblstatus.Location = New System.Drawing.Point(6, 82)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(56, 20)
        Me.lblstatus.TabIndex = 0
        Me.lblstatus.Text = "Status"
        '
        'lblmonyear
        '
        Me.lblmonyear.AutoSize = True
        Me.lblmonyear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmonyear.ForeColor = System.Drawing.Color.Navy
        Me.lblmonyear.Location = New System.Drawing.Point(6, 56)
        Me.lblmonyear.Name = "lblmonyear"
        Me.lblmonyear.Size = New System.Drawing.Size(78, 20)
        Me.lblmonyear.TabIndex = 0
        Me.lblmonyear.Text = "Mon Year"
        '
        'cmbmodule
        '
        Me.cmbmodule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbmodule.FormattingEnabled = True
        Me.cmbmodule.Location = New System.Drawing.Point(86, 29)
        Me.cmbmodule.Name = "cmbmodule"
        Me.cmbmodule.Size = New System.Drawing.Size(144, 23)
        Me.cmbmodule.TabIndex = 0
        '
        'lblmodule
        '
        Me.lblmodule.AutoSize = True
        Me.lblmodule.BackColor = System.Drawing.SystemColors.Control
        Me.lblmodule.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmodule.ForeColor = System.Drawing.Color.Navy
        Me.lblmodule.Location = New System.Drawing.Point(6, 32)
        Me.lblmodule.Name = "lblmodule"
        Me.lblmodule.Size = New System.Drawing.Size(61, 20)
        Me.lblmodule.TabIndex = 0
        Me.lblmodule.Text = "Module"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-12, -3)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(627, 28)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Month End"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(460, 1)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 137
        Me.lblmode.Text = "INSERT MODE"
        '
        'Frm_MonthEnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 268)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_MonthEnd"
        Me.Text = "Month End"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgvmonyearstatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmodule As System.Windows.Forms.Label
    Friend WithEvents cmbmodule As System.Windows.Forms.ComboBox
    Friend WithEvents lblmonyear As System.Windows.Forms.Label
    Friend WithEvents dtpmonyear As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbstatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents txtremark As System.Windows.Forms.TextBox
    Friend WithEvents lblremark As System.Windows.Forms.Label
    Friend WithEvents dgvmonyearstatus As System.Windows.Forms.DataGridView
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
    Friend WithEvents lblentrycode As System.Windows.Forms.Label
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents lblmode As System.Windows.Forms.Label
End Class
End Namespace
