Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MonthlyTarget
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
        Me.lblsearch = New System.Windows.Forms.Label
        Me.gridtxtPartyNm = New Inventory.gridtxt1
        Me.lblPartyName = New System.Windows.Forms.Label
        Me.lblTarget = New System.Windows.Forms.Label
        Me.lblJan = New System.Windows.Forms.Label
        Me.lblFeb = New System.Windows.Forms.Label
        Me.lblMar = New System.Windows.Forms.Label
        Me.lblApr = New System.Windows.Forms.Label
        Me.lblMay = New System.Windows.Forms.Label
        Me.lblJun = New System.Windows.Forms.Label
        Me.lblJul = New System.Windows.Forms.Label
        Me.lblAug = New System.Windows.Forms.Label
        Me.lblSep = New System.Windows.Forms.Label
        Me.lblOct = New System.Windows.Forms.Label
        Me.lblNov = New System.Windows.Forms.Label
        Me.lblDec = New System.Windows.Forms.Label
        Me.txtJan = New System.Windows.Forms.TextBox
        Me.txtFeb = New System.Windows.Forms.TextBox
        Me.txtMar = New System.Windows.Forms.TextBox
        Me.txtApr = New System.Windows.Forms.TextBox
        Me.txtMay = New System.Windows.Forms.TextBox
        Me.txtJun = New System.Windows.Forms.TextBox
        Me.txtJul = New System.Windows.Forms.TextBox
        Me.txtAug = New System.Windows.Forms.TextBox
        Me.txtSep = New System.Windows.Forms.TextBox
        Me.txtOct = New System.Windows.Forms.TextBox
        Me.txtNov = New System.Windows.Forms.TextBox
        Me.txtDec = New System.Windows.Forms.TextBox
        Me.PanBtn = New System.Windows.Forms.Panel
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.btndelete1 = New System.Windows.Forms.Button
        Me.btnsave1 = New System.Windows.Forms.Button
        Me.btnnew1 = New System.Windows.Forms.Button
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblsearch
        '
        Me.lblsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblsearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsearch.ForeColor = System.Drawing.Color.Navy
        Me.lblsearch.Location = New System.Drawing.Point(-1, 0)
        Me.lblsearch.Name = "lblsearch"
        Me.lblsearch.Size = New System.Drawing.Size(452, 28)
        Me.lblsearch.TabIndex = 0
        Me.lblsearch.Text = "Monthly Target"
        Me.lblsearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridtxtPartyNm
        '
        Me.gridtxtPartyNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtPartyNm.CheckValue = False
        Me.gridtxtPartyNm.DbQuery = Nothing
        Me.gridtxtPartyNm.Location = New System.Drawing.Point(102, 41)
        Me.gridtxtPartyNm.Name = "gridtxtPartyNm"
        Me.gridtxtPartyNm.Size = New System.Drawing.Size(334, 23)
        Me.gridtxtPartyNm.TabIndex = 15
        Me.gridtxtPartyNm.TabNm = Nothing
        Me.gridtxtPartyNm.TxtBkCo = System.Drawing.Color.Empty
        Me.gridtxtPartyNm.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'lblPartyName
        '
        Me.lblPartyName.Location = New System.Drawing.Point(27, 42)
        Me.lblPartyName.Name = "lblPartyName"
        Me.lblPartyName.Size = New System.Drawing.Size(70, 23)
        Me.lblPartyName.TabIndex = 1
        Me.lblPartyName.Text = "Party Name"
        '
        'lblTarget
        '
        Me.lblTarget.Location = New System.Drawing.Point(27, 71)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Size = New System.Drawing.Size(70, 23)
        Me.lblTarget.TabIndex = 2
        Me.lblTarget.Text = "Target"
        '
        'lblJan
        '
        Me.lblJan.Location = New System.Drawing.Point(27, 100)
        Me.lblJan.Name = "lblJan"
        Me.lblJan.Size = New System.Drawing.Size(70, 23)
        Me.lblJan.TabIndex = 3
        Me.lblJan.Text = "January"
        '
        'lblFeb
        '
        Me.lblFeb.Location = New System.Drawing.Point(27, 129)
        Me.lblFeb.Name = "lblFeb"
        Me.lblFeb.Size = New System.Drawing.Size(70, 23)
        Me.lblFeb.TabIndex = 4
        Me.lblFeb.Text = "February"
        '
        'lblMar
        '
        Me.lblMar.Location = New System.Drawing.Point(27, 158)
        Me.lblMar.Name = "lblMar"
        Me.lblMar.Size = New System.Drawing.Size(70, 23)
        Me.lblMar.TabIndex = 5
        Me.lblMar.Text = "March"
        '
        'lblApr
        '
        Me.lblApr.Location = New System.Drawing.Point(27, 187)
        Me.lblApr.Name = "lblApr"
        Me.lblApr.Size = New System.Drawing.Size(70, 23)
        Me.lblApr.TabIndex = 6
        Me.lblApr.Text = "April"
        '
        'lblMay
        '
        Me.lblMay.Location = New System.Drawing.Point(27, 216)
        Me.lblMay.Name = "lblMay"
        Me.lblMay.Size = New System.Drawing.Size(70, 23)
        Me.lblMay.TabIndex = 7
        Me.lblMay.Text = "May"
        '
        'lblJun
        '
        Me.lblJun.Location = New System.Drawing.Point(27, 245)
        Me.lblJun.Name = "lblJun"
        Me.lblJun.Size = New System.Drawing.Size(70, 23)
        Me.lblJun.TabIndex = 8
        Me.lblJun.Text = "June"
        '
        'lblJul
        '
        Me.lblJul.Location = New System.Drawing.Point(27, 274)
        Me.lblJul.Name = "lblJul"
        Me.lblJul.Size = New System.Drawing.Size(70, 23)
        Me.lblJul.TabIndex = 9
        Me.lblJul.Text = "July"
        '
        'lblAug
        '
        Me.lblAug.Location = New System.Drawing.Point(27, 303)
        Me.lblAug.Name = "lblAug"
        Me.lblAug.Size = New System.Drawing.Size(70, 23)
        Me.lblAug.TabIndex = 10
        Me.lblAug.Text = "August"
        '
        'lblSep
        '
        Me.lblSep.Location = New System.Drawing.Point(27, 332)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(70, 23)
        Me.lblSep.TabIndex = 11
        Me.lblSep.Text = "September"
        '
        'lblOct
        '
        Me.lblOct.Location = New System.Drawing.Point(27, 361)
        Me.lblOct.Name = "lblOct"
        Me.lblOct.Size = New System.Drawing.Size(70, 23)
        Me.lblOct.TabIndex = 12
        Me.lblOct.Text = "October"
        '
        'lblNov
        '
        Me.lblNov.Location = New System.Drawing.Point(27, 390)
        Me.lblNov.Name = "lblNov"
        Me.lblNov.Size = New System.Drawing.Size(70, 23)
        Me.lblNov.TabIndex = 13
        Me.lblNov.Text = "November"
        '
        'lblDec
        '
        Me.lblDec.Location = New System.Drawing.Point(27, 419)
        Me.lblDec.Name = "lblDec"
        Me.lblDec.Size = New System.Drawing.Size(70, 23)
        Me.lblDec.TabIndex = 14
        Me.lblDec.Text = "December"
        '
        'txtJan
        '
        Me.txtJan.Location = New System.Drawing.Point(102, 100)
        Me.txtJan.Name = "txtJan"
        Me.txtJan.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtJan.Size = New System.Drawing.Size(100, 20)
        Me.txtJan.TabIndex = 16
        Me.txtJan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFeb
        '
        Me.txtFeb.Location = New System.Drawing.Point(102, 129)
        Me.txtFeb.Name = "txtFeb"
        Me.txtFeb.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtFeb.Size = New System.Drawing.Size(100, 20)
        Me.txtFeb.TabIndex = 17
        Me.txtFeb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMar
        '
        Me.txtMar.Location = New System.Drawing.Point(102, 158)
        Me.txtMar.Name = "txtMar"
        Me.txtMar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtMar.Size = New System.Drawing.Size(100, 20)
        Me.txtMar.TabIndex = 18
        Me.txtMar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtApr
        '
        Me.txtApr.Location = New System.Drawing.Point(102, 187)
        Me.txtApr.Name = "txtApr"
        Me.txtApr.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtApr.Size = New System.Drawing.Size(100, 20)
        Me.txtApr.TabIndex = 19
        Me.txtApr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMay
        '
        Me.txtMay.Location = New System.Drawing.Point(102, 216)
        Me.txtMay.Name = "txtMay"
        Me.txtMay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtMay.Size = New System.Drawing.Size(100, 20)
        Me.txtMay.TabIndex = 20
        Me.txtMay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtJun
        '
        Me.txtJun.Location = New System.Drawing.Point(102, 245)
        Me.txtJun.Name = "txtJun"
        Me.txtJun.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtJun.Size = New System.Drawing.Size(100, 20)
        Me.txtJun.TabIndex = 21
        Me.txtJun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtJul
        '
        Me.txtJul.Location = New System.Drawing.Point(102, 274)
        Me.txtJul.Name = "txtJul"
        Me.txtJul.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtJul.Size = New System.Drawing.Size(100, 20)
        Me.txtJul.TabIndex = 22
        Me.txtJul.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAug
        '
        Me.txtAug.Location = New System.Drawing.Point(102, 303)
        Me.txtAug.Name = "txtAug"
        Me.txtAug.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtAug.Size = New System.Drawing.Size(100, 20)
        Me.txtAug.TabIndex = 23
        Me.txtAug.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSep
        '
        Me.txtSep.Location = New System.Drawing.Point(102, 332)
        Me.txtSep.Name = "txtSep"
        Me.txtSep.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSep.Size = New System.Drawing.Size(100, 20)
        Me.txtSep.TabIndex = 24
        Me.txtSep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOct
        '
        Me.txtOct.Location = New System.Drawing.Point(102, 361)
        Me.txtOct.Name = "txtOct"
        Me.txtOct.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtOct.Size = New System.Drawing.Size(100, 20)
        Me.txtOct.TabIndex = 25
        Me.txtOct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNov
        '
        Me.txtNov.Location = New System.Drawing.Point(102, 390)
        Me.txtNov.Name = "txtNov"
        Me.txtNov.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNov.Size = New System.Drawing.Size(100, 20)
        Me.txtNov.TabIndex = 26
        Me.txtNov.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDec
        '
        Me.txtDec.Location = New System.Drawing.Point(102, 419)
        Me.txtDec.Name = "txtDec"
        Me.txtDec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtDec.Size = New System.Drawing.Size(100, 20)
        Me.txtDec.TabIndex = 27
        Me.txtDec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(30, 467)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(354, 44)
        Me.PanBtn.TabIndex = 28
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(260, 9)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 3
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(179, 9)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(98, 9)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 0
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(17, 9)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 1
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'Frm_MonthlyTarget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 523)
        Me.Controls.Add(Me.gridtxtPartyNm)
        Me.Controls.Add(Me.PanBtn)
        Me.Controls.Add(Me.txtDec)
        Me.Controls.Add(Me.txtNov)
        Me.Controls.Add(Me.txtOct)
        Me.Controls.Add(Me.txtSep)
        Me.Controls.Add(Me.txtAug)
        Me.Controls.Add(Me.txtJul)
        Me.Controls.Add(Me.txtJun)
        Me.Controls.Add(Me.txtMay)
        Me.Controls.Add(Me.txtApr)
        Me.Controls.Add(Me.txtMar)
        Me.Controls.Add(Me.txtFeb)
        Me.Controls.Add(Me.txtJan)
        Me.Controls.Add(Me.lblDec)
        Me.Controls.Add(Me.lblNov)
        Me.Controls.Add(Me.lblOct)
        Me.Controls.Add(Me.lblSep)
        Me.Controls.Add(Me.lblAug)
        Me.Controls.Add(Me.lblJul)
        Me.Controls.Add(Me.lblJun)
        Me.Controls.Add(Me.lblMay)
        Me.Controls.Add(Me.lblApr)
        Me.Controls.Add(Me.lblMar)
        Me.Controls.Add(Me.lblFeb)
        Me.Controls.Add(Me.lblJan)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.lblPartyName)
        Me.Controls.Add(Me.lblsearch)
        Me.Name = "Frm_MonthlyTarget"
        Me.Text = " "
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblsearch As System.Windows.Forms.Label
    Friend WithEvents gridtxtPartyNm As Inventory.gridtxt1
    Friend WithEvents lblPartyName As System.Windows.Forms.Label
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents lblJan As System.Windows.Forms.Label
    Friend WithEvents lblFeb As System.Windows.Forms.Label
    Friend WithEvents lblMar As System.Windows.Forms.Label
    Friend WithEvents lblApr As System.Windows.Forms.Label
    Friend WithEvents lblMay As System.Windows.Forms.Label
    Friend WithEvents lblJun As System.Windows.Forms.Label
    Friend WithEvents lblJul As System.Windows.Forms.Label
    Friend WithEvents lblAug As System.Windows.Forms.Label
    Friend WithEvents lblSep As System.Windows.Forms.Label
    Friend WithEvents lblOct As System.Windows.Forms.Label
    Friend WithEvents lblNov As System.Windows.Forms.Label
    Friend WithEvents lblDec As System.Windows.Forms.Label
    Friend WithEvents txtJan As System.Windows.Forms.TextBox
    Friend WithEvents txtFeb As System.Windows.Forms.TextBox
    Friend WithEvents txtMar As System.Windows.Forms.TextBox
    Friend WithEvents txtApr As System.Windows.Forms.TextBox
    Friend WithEvents txtMay As System.Windows.Forms.TextBox
    Friend WithEvents txtJun As System.Windows.Forms.TextBox
    Friend WithEvents txtJul As System.Windows.Forms.TextBox
    Friend WithEvents txtAug As System.Windows.Forms.TextBox
    Friend WithEvents txtSep As System.Windows.Forms.TextBox
    Friend WithEvents txtOct As System.Windows.Forms.TextBox
    Friend WithEvents txtNov As System.Windows.Forms.TextBox
    Friend WithEvents txtDec As System.Windows.Forms.TextBox
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
End Class
End Namespace
