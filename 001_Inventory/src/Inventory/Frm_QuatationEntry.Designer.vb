Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_QuatationEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_QuatationEntry))
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.lblmode = New System.Windows.Forms.Label()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.btnexit1 = New System.Windows.Forms.Button()
        Me.btnprint1 = New System.Windows.Forms.Button()
        Me.btnsearch1 = New System.Windows.Forms.Button()
        Me.btndelete1 = New System.Windows.Forms.Button()
        Me.btnsave1 = New System.Windows.Forms.Button()
        Me.btnnew1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtQuotationNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MaskedTxtdt = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtInquiryNo = New System.Windows.Forms.TextBox()
        Me.lblindentno = New System.Windows.Forms.Label()
        Me.PnlSearch = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.chkdt = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dtpickerfrom = New System.Windows.Forms.DateTimePicker()
        Me.lblto = New System.Windows.Forms.Label()
        Me.dtpickerto = New System.Windows.Forms.DateTimePicker()
        Me.ChkPtyNm = New System.Windows.Forms.CheckBox()
        Me.ChkInquiryNo = New System.Windows.Forms.CheckBox()
        Me.Gridtxt12 = New Inventory.gridtxt1()
        Me.Gridtxt11 = New Inventory.gridtxt1()
        Me.GridtxtPtynm = New Inventory.gridtxt1()
        Me.gridtxtseries = New Inventory.gridtxt1()
        Me.PanBtn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlSearch.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltitle
        '
        Me.lbltitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.ForeColor = System.Drawing.Color.Navy
        Me.lbltitle.Location = New System.Drawing.Point(1, 1)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(642, 28)
        Me.lbltitle.TabIndex = 50
        Me.lbltitle.Text = "QUATATION ENTRY"
        Me.lbltitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRight
        '
        Me.LblRight.AutoSize = True
        Me.LblRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblRight.Location = New System.Drawing.Point(3, 4)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(55, 20)
        Me.LblRight.TabIndex = 564
        Me.LblRight.Text = "Rights"
        '
        'lblmode
        '
        Me.lblmode.AutoSize = True
        Me.lblmode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblmode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmode.ForeColor = System.Drawing.Color.Navy
        Me.lblmode.Location = New System.Drawing.Point(511, 4)
        Me.lblmode.Name = "lblmode"
        Me.lblmode.Size = New System.Drawing.Size(131, 20)
        Me.lblmode.TabIndex = 565
        Me.lblmode.Text = "INSERT MODE"
        '
        'PanBtn
        '
        Me.PanBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBtn.Controls.Add(Me.btnexit1)
        Me.PanBtn.Controls.Add(Me.btnprint1)
        Me.PanBtn.Controls.Add(Me.btnsearch1)
        Me.PanBtn.Controls.Add(Me.btndelete1)
        Me.PanBtn.Controls.Add(Me.btnsave1)
        Me.PanBtn.Controls.Add(Me.btnnew1)
        Me.PanBtn.Location = New System.Drawing.Point(70, 357)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(477, 36)
        Me.PanBtn.TabIndex = 566
        '
        'btnexit1
        '
        Me.btnexit1.Location = New System.Drawing.Point(395, 6)
        Me.btnexit1.Name = "btnexit1"
        Me.btnexit1.Size = New System.Drawing.Size(75, 23)
        Me.btnexit1.TabIndex = 5
        Me.btnexit1.Text = "E &X I T"
        Me.btnexit1.UseVisualStyleBackColor = True
        '
        'btnprint1
        '
        Me.btnprint1.Location = New System.Drawing.Point(317, 6)
        Me.btnprint1.Name = "btnprint1"
        Me.btnprint1.Size = New System.Drawing.Size(75, 23)
        Me.btnprint1.TabIndex = 4
        Me.btnprint1.Text = "&PRINT"
        Me.btnprint1.UseVisualStyleBackColor = True
        '
        'btnsearch1
        '
        Me.btnsearch1.Location = New System.Drawing.Point(239, 6)
        Me.btnsearch1.Name = "btnsearch1"
        Me.btnsearch1.Size = New System.Drawing.Size(75, 23)
        Me.btnsearch1.TabIndex = 3
        Me.btnsearch1.Text = "SEA&RCH"
        Me.btnsearch1.UseVisualStyleBackColor = True
        '
        'btndelete1
        '
        Me.btndelete1.Location = New System.Drawing.Point(161, 6)
        Me.btndelete1.Name = "btndelete1"
        Me.btndelete1.Size = New System.Drawing.Size(75, 23)
        Me.btndelete1.TabIndex = 2
        Me.btndelete1.Text = "&DELETE"
        Me.btndelete1.UseVisualStyleBackColor = True
        '
        'btnsave1
        '
        Me.btnsave1.Location = New System.Drawing.Point(83, 6)
        Me.btnsave1.Name = "btnsave1"
        Me.btnsave1.Size = New System.Drawing.Size(75, 23)
        Me.btnsave1.TabIndex = 1
        Me.btnsave1.Text = "&S A V E"
        Me.btnsave1.UseVisualStyleBackColor = True
        '
        'btnnew1
        '
        Me.btnnew1.Location = New System.Drawing.Point(5, 6)
        Me.btnnew1.Name = "btnnew1"
        Me.btnnew1.Size = New System.Drawing.Size(75, 23)
        Me.btnnew1.TabIndex = 0
        Me.btnnew1.Text = "&N E W"
        Me.btnnew1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtQuotationNo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.DTPicker1)
        Me.Panel1.Controls.Add(Me.AxMSFlexGrid1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.MaskedTxtdt)
        Me.Panel1.Controls.Add(Me.GridtxtPtynm)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.gridtxtseries)
        Me.Panel1.Controls.Add(Me.TxtInquiryNo)
        Me.Panel1.Controls.Add(Me.lblindentno)
        Me.Panel1.Location = New System.Drawing.Point(3, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(642, 365)
        Me.Panel1.TabIndex = 567
        '
        'TxtQuotationNo
        '
        Me.TxtQuotationNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtQuotationNo.Location = New System.Drawing.Point(122, 9)
        Me.TxtQuotationNo.Name = "TxtQuotationNo"
        Me.TxtQuotationNo.Size = New System.Drawing.Size(59, 20)
        Me.TxtQuotationNo.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 21)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Quotation No"
        '
        'DTPicker1
        '
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker1.Location = New System.Drawing.Point(190, 93)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(22, 20)
        Me.DTPicker1.TabIndex = 4
        '
        'AxMSFlexGrid1
        '
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(13, 124)
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.OcxState = CType(resources.GetObject("AxMSFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(610, 190)
        Me.AxMSFlexGrid1.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 21)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Inquiry Date"
        '
        'MaskedTxtdt
        '
        Me.MaskedTxtdt.Location = New System.Drawing.Point(122, 93)
        Me.MaskedTxtdt.Mask = "00/00/0000"
        Me.MaskedTxtdt.Name = "MaskedTxtdt"
        Me.MaskedTxtdt.Size = New System.Drawing.Size(67, 20)
        Me.MaskedTxtdt.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Party Name"
        '
        'TxtInquiryNo
        '
        Me.TxtInquiryNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInquiryNo.Location = New System.Drawing.Point(186, 37)
        Me.TxtInquiryNo.Name = "TxtInquiryNo"
        Me.TxtInquiryNo.Size = New System.Drawing.Size(59, 20)
        Me.TxtInquiryNo.TabIndex = 1
        '
        'lblindentno
        '
        Me.lblindentno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblindentno.Location = New System.Drawing.Point(10, 37)
        Me.lblindentno.Name = "lblindentno"
        Me.lblindentno.Size = New System.Drawing.Size(86, 21)
        Me.lblindentno.TabIndex = 5
        Me.lblindentno.Text = "Inquiry No"
        '
        'PnlSearch
        '
        Me.PnlSearch.Controls.Add(Me.DataGridView1)
        Me.PnlSearch.Controls.Add(Me.Panel3)
        Me.PnlSearch.Controls.Add(Me.chkdt)
        Me.PnlSearch.Controls.Add(Me.Panel2)
        Me.PnlSearch.Controls.Add(Me.Gridtxt12)
        Me.PnlSearch.Controls.Add(Me.Gridtxt11)
        Me.PnlSearch.Controls.Add(Me.ChkPtyNm)
        Me.PnlSearch.Controls.Add(Me.ChkInquiryNo)
        Me.PnlSearch.Location = New System.Drawing.Point(3, 403)
        Me.PnlSearch.Name = "PnlSearch"
        Me.PnlSearch.Size = New System.Drawing.Size(642, 365)
        Me.PnlSearch.TabIndex = 568
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 137)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(610, 217)
        Me.DataGridView1.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.BtnClose)
        Me.Panel3.Controls.Add(Me.BtnFind)
        Me.Panel3.Location = New System.Drawing.Point(250, 83)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(172, 42)
        Me.Panel3.TabIndex = 6
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(87, 10)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(75, 23)
        Me.BtnClose.TabIndex = 6
        Me.BtnClose.Text = "Close"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.Location = New System.Drawing.Point(6, 10)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(75, 23)
        Me.BtnFind.TabIndex = 4
        Me.BtnFind.Text = "SEA&RCH"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'chkdt
        '
        Me.chkdt.Location = New System.Drawing.Point(39, 69)
        Me.chkdt.Name = "chkdt"
        Me.chkdt.Size = New System.Drawing.Size(81, 24)
        Me.chkdt.TabIndex = 5
        Me.chkdt.Text = "Date"
        Me.chkdt.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.dtpickerfrom)
        Me.Panel2.Controls.Add(Me.lblto)
        Me.Panel2.Controls.Add(Me.dtpickerto)
        Me.Panel2.Location = New System.Drawing.Point(15, 80)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(222, 46)
        Me.Panel2.TabIndex = 4
        '
        'dtpickerfrom
        '
        Me.dtpickerfrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerfrom.Location = New System.Drawing.Point(3, 12)
        Me.dtpickerfrom.Name = "dtpickerfrom"
        Me.dtpickerfrom.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerfrom.TabIndex = 6
        '
        'lblto
        '
        Me.lblto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblto.Location = New System.Drawing.Point(93, 14)
        Me.lblto.Name = "lblto"
        Me.lblto.Size = New System.Drawing.Size(35, 21)
        Me.lblto.TabIndex = 5
        Me.lblto.Text = "To"
        '
        'dtpickerto
        '
        Me.dtpickerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpickerto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpickerto.Location = New System.Drawing.Point(128, 12)
        Me.dtpickerto.Name = "dtpickerto"
        Me.dtpickerto.Size = New System.Drawing.Size(88, 22)
        Me.dtpickerto.TabIndex = 7
        '
        'ChkPtyNm
        '
        Me.ChkPtyNm.AutoSize = True
        Me.ChkPtyNm.Location = New System.Drawing.Point(39, 45)
        Me.ChkPtyNm.Name = "ChkPtyNm"
        Me.ChkPtyNm.Size = New System.Drawing.Size(81, 17)
        Me.ChkPtyNm.TabIndex = 1
        Me.ChkPtyNm.Text = "Party Name"
        Me.ChkPtyNm.UseVisualStyleBackColor = True
        '
        'ChkInquiryNo
        '
        Me.ChkInquiryNo.Location = New System.Drawing.Point(39, 13)
        Me.ChkInquiryNo.Name = "ChkInquiryNo"
        Me.ChkInquiryNo.Size = New System.Drawing.Size(81, 24)
        Me.ChkInquiryNo.TabIndex = 0
        Me.ChkInquiryNo.Text = "Inquiry No"
        Me.ChkInquiryNo.UseVisualStyleBackColor = True
        '
        'Gridtxt12
        '
        Me.Gridtxt12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt12.CheckValue = False
        Me.Gridtxt12.DbQuery = Nothing
        Me.Gridtxt12.Location = New System.Drawing.Point(126, 14)
        Me.Gridtxt12.Name = "Gridtxt12"
        Me.Gridtxt12.Size = New System.Drawing.Size(45, 22)
        Me.Gridtxt12.TabIndex = 3
        Me.Gridtxt12.TabNm = Nothing
        Me.Gridtxt12.TxtBkCo = System.Drawing.Color.Empty
        Me.Gridtxt12.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'Gridtxt11
        '
        Me.Gridtxt11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gridtxt11.CheckValue = False
        Me.Gridtxt11.DbQuery = Nothing
        Me.Gridtxt11.Location = New System.Drawing.Point(126, 42)
        Me.Gridtxt11.Name = "Gridtxt11"
        Me.Gridtxt11.Size = New System.Drawing.Size(220, 22)
        Me.Gridtxt11.TabIndex = 2
        Me.Gridtxt11.TabNm = Nothing
        Me.Gridtxt11.TxtBkCo = System.Drawing.Color.Empty
        Me.Gridtxt11.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'GridtxtPtynm
        '
        Me.GridtxtPtynm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridtxtPtynm.CheckValue = False
        Me.GridtxtPtynm.DbQuery = Nothing
        Me.GridtxtPtynm.Location = New System.Drawing.Point(122, 64)
        Me.GridtxtPtynm.Name = "GridtxtPtynm"
        Me.GridtxtPtynm.Size = New System.Drawing.Size(203, 22)
        Me.GridtxtPtynm.TabIndex = 2
        Me.GridtxtPtynm.TabNm = Nothing
        Me.GridtxtPtynm.TxtBkCo = System.Drawing.Color.Empty
        Me.GridtxtPtynm.TxtSeBkCo = System.Drawing.Color.Empty
        '
        'gridtxtseries
        '
        Me.gridtxtseries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridtxtseries.CheckValue = False
        Me.gridtxtseries.DbQuery = Nothing
        Me.gridtxtseries.Location = New System.Drawing.Point(122, 37)
        Me.gridtxtseries.Margin = New System.Windows.Forms.Padding(4)
        Me.gridtxtseries.Name = "gridtxtseries"
        Me.gridtxtseries.Size = New System.Drawing.Size(63, 21)
        Me.gridtxtseries.TabIndex = 0
        Me.gridtxtseries.TabNm = Nothing
        Me.gridtxtseries.TxtBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gridtxtseries.TxtSeBkCo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'Frm_QuatationEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 746)
        Me.Controls.Add(Me.PnlSearch)
        Me.Controls.Add(Me.PanBtn)
        Me.Controls.Add(Me.lblmode)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.Name = "Frm_QuatationEntry"
        Me.Text = "Frm_QuatationEntry"
        Me.PanBtn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlSearch.ResumeLayout(False)
        Me.PnlSearch.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents lblmode As System.Windows.Forms.Label
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents btnexit1 As System.Windows.Forms.Button
    Friend WithEvents btnprint1 As System.Windows.Forms.Button
    Friend WithEvents btnsearch1 As System.Windows.Forms.Button
    Friend WithEvents btndelete1 As System.Windows.Forms.Button
    Friend WithEvents btnsave1 As System.Windows.Forms.Button
    Friend WithEvents btnnew1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gridtxtseries As Inventory.gridtxt1
    Friend WithEvents TxtInquiryNo As System.Windows.Forms.TextBox
    Friend WithEvents lblindentno As System.Windows.Forms.Label
    Friend WithEvents GridtxtPtynm As Inventory.gridtxt1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MaskedTxtdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DTPicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtQuotationNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PnlSearch As System.Windows.Forms.Panel
    Friend WithEvents ChkPtyNm As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInquiryNo As System.Windows.Forms.CheckBox
    Friend WithEvents Gridtxt11 As Inventory.gridtxt1
    Friend WithEvents Gridtxt12 As Inventory.gridtxt1
    Friend WithEvents chkdt As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents dtpickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents dtpickerto As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
End Namespace
