' Declares a Windows Forms dialog for picking and producing a financial report. One of four radio
' buttons chooses the report: trading account, profit and loss, balance sheet or trial balance.
' The other inputs are an opening-only check box, a from/to date range, an output mode (WIN, DOS
' or EXCEL), and Show, Excel and Exit buttons. InitializeComponent builds the control tree between
' SuspendLayout and ResumeLayout calls. The fields above it hold database objects and running
' totals for report code.
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields belong to the form instance, so their values carry over from one report run to
    ''' the next until they are assigned again.
    ''' </summary>
    Dim iProfit, iLoss As Double
    Dim hfqry, t1, t2, t3, t4, t5, guj, num As String
    ''' <summary>
    ''' Only one command object is held at a time, so assigning a new one drops the form's reference
    ''' to the earlier one.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' While any of these readers is open, its connection cannot run another command unless
    ''' multiple active result sets are enabled.
    ''' </summary>
    Dim dr, dr2, dr3, dr4 As SqlDataReader
    Dim dt, lednme, billchq, rmk As String
    ''' <summary>
    ''' Double sums are binary floating point, so amounts can pick up tiny remainders: 0.1 + 0.2
    ''' gives 0.30000000000000004.
    ''' </summary>
    Dim dramt As Double
    Dim i, j, d As Integer
    Dim DRC As String
    Dim temno As Integer
    Dim hfqry1 As String
    Dim sValue As String
    Dim lnm, xlnm As String
    Dim crdr3 As String
    Dim totdr1, totdr4 As Double
    Dim strgtot As String
    Dim gtot As Double
    Dim credit, debit As String
    Dim totdr2 As Double
    Dim URights As Module1.URR
    Dim ledcode As Integer
    Dim opbal As Double
    Dim crdr As String
    Dim ledcr, leddr As Double
    Dim closingbal As Double

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True. On the finalizer path, managed
        ' objects may already have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, after the component list it owns.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkOpnOnly = New System.Windows.Forms.CheckBox
        Me.RBTrial = New System.Windows.Forms.RadioButton
        Me.RbBL = New System.Windows.Forms.RadioButton
        Me.RbPL = New System.Windows.Forms.RadioButton
        Me.RbTreding = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbtBalance = New System.Windows.Forms.RadioButton
        Me.rbtDetail = New System.Windows.Forms.RadioButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnExcel = New System.Windows.Forms.Button
        Me.btnprint1 = New System.Windows.Forms.Button
        Me.btnexit1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker
        Me.lblto = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.LblRight = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(5, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(619, 281)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkOpnOnly)
        Me.GroupBox1.Controls.Add(Me.RBTrial)
        Me.GroupBox1.Controls.Add(Me.RbBL)
        Me.GroupBox1.Controls.Add(Me.RbPL)
        Me.GroupBox1.Controls.Add(Me.RbTreding)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 177)
        Me.GroupBox1.TabIndex = 120
        Me.GroupBox1.TabStop = False
        '
        'ChkOpnOnly
        '
        Me.ChkOpnOnly.Location = New System.Drawing.Point(137, 124)
        Me.ChkOpnOnly.Name = "ChkOpnOnly"
        Me.ChkOpnOnly.Size = New System.Drawing.Size(101, 19)
        Me.ChkOpnOnly.TabIndex = 5
        Me.ChkOpnOnly.Text = "Opening Only"
        Me.ChkOpnOnly.UseVisualStyleBackColor = True
        '
        'RBTrial
        '
        Me.RBTrial.Location = New System.Drawing.Point(13, 119)
        Me.RBTrial.Name = "RBTrial"
        Me.RBTrial.Size = New System.Drawing.Size(118, 24)
        Me.RBTrial.TabIndex = 4
        Me.RBTrial.TabStop = True
        Me.RBTrial.Text = "Trial Balance"
        Me.RBTrial.UseVisualStyleBackColor = True
        '
        'RbBL
        '
        Me.RbBL.Location = New System.Drawing.Point(13, 67)
        Me.RbBL.Name = "RbBL"
        Me.RbBL.Size = New System.Drawing.Size(213, 24)
        Me.RbBL.TabIndex = 3
        Me.RbBL.TabStop = True
        Me.RbBL.Text = "BalanceSheet"
        Me.RbBL.UseVisualStyleBackColor = True
        '
        'RbPL
        '
        Me.RbPL.Location = New System.Drawing.Point(13, 43)
        Me.RbPL.Name = "RbPL"
        Me.RbPL.Size = New System.Drawing.Size(213, 24)
        Me.RbPL.TabIndex = 2
        Me.RbPL.TabStop = True
        Me.RbPL.Text = "Profit && Loss A/c"
        Me.RbPL.UseVisualStyleBackColor = True
        '
        'RbTreding
        '
        Me.RbTreding.Location = New System.Drawing.Point(13, 19)
        Me.RbTreding.Name = "RbTreding"
        Me.RbTreding.Size = New System.Drawing.Size(213, 24)
        Me.RbTreding.TabIndex = 1
        Me.RbTreding.TabStop = True
        Me.RbTreding.Text = "Treding A/c"
        Me.RbTreding.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rbtBalance)
        Me.Panel2.Controls.Add(Me.rbtDetail)
        Me.Panel2.Location = New System.Drawing.Point(387, 70)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(123, 64)
        Me.Panel2.TabIndex = 119
        Me.Panel2.Visible = False
        '
        'rbtBalance
        '
        Me.rbtBalance.Location = New System.Drawing.Point(11, 12)
        Me.rbtBalance.Name = "rbtBalance"
        Me.rbtBalance.Size = New System.Drawing.Size(96, 17)
        Me.rbtBalance.TabIndex = 0
        Me.rbtBalance.TabStop = True
        Me.rbtBalance.Text = "Balance"
        Me.rbtBalance.UseVisualStyleBackColor = True
        '
        'rbtDetail
        '
        Me.rbtDetail.Location = New System.Drawing.Point(12, 35)
        Me.rbtDetail.Name = "rbtDetail"
        Me.rbtDetail.Size = New System.Drawing.Size(95, 17)
        Me.rbtDetail.TabIndex = 2
        Me.rbtDetail.TabStop = True
        Me.rbtDetail.Text = "Detail"
        Me.rbtDetail.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"WIN", "DOS", "EXCEL"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 242)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(89, 21)
        Me.ComboBox1.TabIndex = 117
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnExcel)
        Me.Panel5.Controls.Add(Me.btnprint1)
        Me.Panel5.Controls.Add(Me.btnexit1)
        Me.Panel5.Location = New System.Drawing.Point(360, 226)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(254, 38)
        Me.Panel5.TabIndex = 53
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(87, 7)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(80, 25)
        Me.btnExcel.TabIndex = 49
        Me.btnExcel.Text = "E X C E L"
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(2, 7)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(83, 25)
        Me.btnprint1.TabIndex = 48
        Me.btnprint1.Text = "SHOW"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(169, 7)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(80, 25)
        Me.btnexit1.TabIndex = 47
        Me.btnexit1.Text = "E X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dtpickerto)
        Me.Panel3.Controls.Add(Me.dtpickerfrom)
        Me.Panel3.Controls.Add(Me.lblto)
        Me.Panel3.Controls.Add(Me.lblfrom)
        Me.Panel3.Location = New System.Drawing.Point(95, 226)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(262, 38)
        Me.Panel3.TabIndex = 52
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(170, 7)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 3
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(47, 7)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 2
        '
        'lblto
        '
        Me.lblto.AutoSize = True
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(141, 12)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(25, 16)
        Me.lblto.TabIndex = 1
        Me.lblto.Text = "To"
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfrom.Location = New System.Drawing.Point(3, 11)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(39, 16)
        Me.lblfrom.TabIndex = 0
        Me.lblfrom.Text = "From"
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(-7, 2)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(642, 28)
        Me.lbltitle.TabIndex = 1605
        Me.lbltitle.Text = "T r i a l   B a l a n c e "
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(28, 7)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 1606
        Me.LblRight.Text = "Rights"
        '
        'Frm_TrialBalance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 316)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_TrialBalance"
        Me.Text = "Trial Balance"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new control to a field
    ''' moves its handlers to that control.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Both pickers use the short date format. Their values are not set here, so they start at the
    ''' current date.
    ''' </summary>
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    ''' <summary>
    ''' No item is selected at creation, so SelectedIndex is -1 and Text is empty until a choice is
    ''' made.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents rbtDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBalance As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Panel2 is created hidden, so its Balance and Detail options stay out of view until code
    ''' shows the panel.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The four radio buttons share GroupBox1, so checking one clears the others. None is checked
    ''' at creation.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RbBL As System.Windows.Forms.RadioButton
    Friend WithEvents RbPL As System.Windows.Forms.RadioButton
    Friend WithEvents RbTreding As System.Windows.Forms.RadioButton
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents RBTrial As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A check box does not join the radio group, so its state is independent of the chosen report.
    ''' </summary>
    Friend WithEvents ChkOpnOnly As System.Windows.Forms.CheckBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button

End Class
End Namespace
