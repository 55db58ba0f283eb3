Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_CreatExcelFile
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
        Me.Btn_excel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Btn_excel
        '
        Me.Btn_excel.Location = New System.Drawing.Point(100, 35)
        Me.Btn_excel.Name = "Btn_excel"
        Me.Btn_excel.Size = New System.Drawing.Size(54, 31)
        Me.Btn_excel.TabIndex = 0
        Me.Btn_excel.Text = "Excel"
        Me.Btn_excel.UseVisualStyleBackColor = True
        '
        'Frm_CreatExcelFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(279, 112)
        Me.Controls.Add(Me.Btn_excel)
        Me.Name = "Frm_CreatExcelFile"
        Me.Text = "Frm_CreatExcelFile"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_excel As System.Windows.Forms.Button
End Class
End Namespace
