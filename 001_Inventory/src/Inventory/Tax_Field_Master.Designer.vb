Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tax_Field_Master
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tax_Field_Master))
        Me.lbltitle = New System.Windows.Forms.Label
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.txtsettaxfeildmaster = New System.Windows.Forms.TextBox
        Me.MSFTAXMASTER = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtgujarati = New System.Windows.Forms.TextBox
        CType(Me.MSFTAXMASTER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.HotPink
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.Location = New System.Drawing.Point(187, -1)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(190, 24)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "TAX FEILD MASTER"
        '
        'btnsave1
        '
        Me.btnsave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave1.Location = New System.Drawing.Point(215, 354)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 2
        Me.btnsave1.Text = "SAVE"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit1.Location = New System.Drawing.Point(296, 354)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 3
        Me.btnexit1.Text = "EXIT"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'txtsettaxfeildmaster
        '
        Me.txtsettaxfeildmaster.Location = New System.Drawing.Point(72, 249)
        Me.txtsettaxfeildmaster.Name = "txtsettaxfeildmaster"
        Me.txtsettaxfeildmaster.Size = New System.Drawing.Size(100, 20)
        Me.txtsettaxfeildmaster.TabIndex = 4
        '
        'MSFTAXMASTER
        '
        Me.MSFTAXMASTER.Location = New System.Drawing.Point(34, 36)
        Me.MSFTAXMASTER.Name = "MSFTAXMASTER"
        Me.MSFTAXMASTER.OcxState = CType(resources.GetObject("MSFTAXMASTER.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSFTAXMASTER.Size = New System.Drawing.Size(546, 312)
        Me.MSFTAXMASTER.TabIndex = 1
        '
        'txtgujarati
        '
        Me.txtgujarati.Font = New System.Drawing.Font("HARIKRISHNA", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtgujarati.Location = New System.Drawing.Point(191, 249)
        Me.txtgujarati.Name = "txtgujarati"
        Me.txtgujarati.Size = New System.Drawing.Size(100, 20)
        Me.txtgujarati.TabIndex = 5
        '
        'Tax_Field_Master
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 385)
        Me.Controls.Add(Me.txtgujarati)
        Me.Controls.Add(Me.txtsettaxfeildmaster)
        Me.Controls.Add(Me.btnexit1)
        Me.Controls.Add(Me.btnsave1)
        Me.Controls.Add(Me.MSFTAXMASTER)
        Me.Controls.Add(Me.lbltitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Tax_Field_Master"
        Me.Text = "Tax_Field_Master"
        CType(Me.MSFTAXMASTER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents MSFTAXMASTER As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents txtsettaxfeildmaster As System.Windows.Forms.TextBox
    Friend WithEvents txtgujarati As System.Windows.Forms.TextBox
End Class
End Namespace
