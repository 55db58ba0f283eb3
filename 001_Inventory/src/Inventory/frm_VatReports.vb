' Produces a VAT purchase report for a chosen date range and sends it to an HTML browser view, a
' text printout or an Excel file, depending on the output type in ComboBox1. On load, the form
' sets the date pickers, reads the user's rights into URights and restores the output type from an
' INI file. The print handler runs in a fixed order: it checks the printing right, finds the VAT
' column, reads the company header, queries purchases, rebuilds the column layout in R_Set1 and
' then calls the export library.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class frm_VatReports
    ''' <summary>
    ''' URights is filled by Get_Right in Load and later decides whether printing is allowed; sPath
    ''' and sValue hold the INI file and the output type restored from it.
    ''' </summary>
    Dim URights As URR, sPath As String = "C:\Windows\Dalmetix.ini", sValue As String
    ''' <summary>
    ''' t1 to t5 are the header lines passed to every export; t4 is not assigned in this form.
    ''' </summary>
    Dim hfqry, t1, t2, t3, t4, t5 As String, cmd As SqlClient.SqlCommand, dr As SqlClient.SqlDataReader
#Region "  M E N U  "
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' This check runs on every click, so a user without the printing right leaves the button
        ' disabled from then on.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Not btnprint1.Enabled = True Then Exit Sub
        Dim Rs, Rs4 As ADODB.Recordset
        Rs = New ADODB.Recordset
        Rs4 = New ADODB.Recordset

        Dim tocre, frstr As String

        ' FM names the purchase column that holds VAT: "Ta" plus the Entno of the tax field marked
        ' 'VAT'. For example, Entno 3 gives Ta3, which is used in both the query and the layout.
        Dim FM = "Ta" & Get_Data(" SELECT  Entno  FROM MstTaxFeildM WHERE  TaxPer1 = 'VAT'  ").ToString
        hfqry = ""

        ' These dd/mmm/yyyy strings only feed the header text; the query builds its own yyyymmdd
        ' strings.
        tocre = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        frstr = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        Rs.Open(sql, cn1, 1, 1)
        If Rs.EOF Then MsgBox(" Record Not Found ", MsgBoxStyle.Critical) : Rs.Close() : Exit Sub
        t1 = Rs.Fields("CmpNme").Value
        t2 = "DATE : " & frstr & " TO " & tocre & ""
        hfqry = ""
        Rs.Close()
        ' The upper bound is the day after the end date, compared with strict less-than. An end
        ' date of 31 Mar therefore gives InvDt < the 1 Apr string, which keeps every invoice dated
        ' 31 Mar.
        sql = "SELECT TrnPur.AssVal,trnpur." & FM & " ,TrnPur.NtWt,TrnPur.CdLed,TrnPur.InvDt, MstLedger.LedNmE ,MstLedger.GstNo FROM MstLedger INNER JOIN TrnPur ON MstLedger.CdLed = TrnPur.CdLed" & _
            " WHERE TrnPur.InvDt >= '" & VB6.Format(CDate(dtpickerfrom.Text), "yyyymmdd") & "' AND TrnPur.InvDt < '" & VB6.Format(DateAdd(DateInterval.Day, 1, CDate(dtpickerto.Text)), "yyyymmdd") & "'"
        Rs.Open(sql, cn1, 1, 1)
        If Rs.EOF Then MsgBox(" Record Not Found ", MsgBoxStyle.Critical) : Rs.Close() : Exit Sub

        ' The VATRPT layout rows are deleted and re-inserted on each print, so these six calls
        ' define the report columns, which are then read back ordered by AutoNo.
        cn1.Execute("Delete From R_Set1 where ReportName='VATRPT'")
        Inst_RSet1("LedNmE", "Party Name", 40, 1, "T", "L", 1, "", "", "", "", "", "Y", "", "", "VATRPT", "N", "")
        Inst_RSet1("InvDt", "Inv DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "VATRPT", "N", "")
        Inst_RSet1("GstNo", "Tin No.", 20, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "VATRPT", "N", "")
        Inst_RSet1("AssVal", "Value", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "VATRPT", "N", "")
        Inst_RSet1(FM, "Vat Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "VATRPT", "N", "")
        Inst_RSet1("NtWt", "Total Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "VATRPT", "N", "")

        sql = "select * from R_Set1 where ReportName='VATRPT' order By AutoNo"
        Rs4.Open(sql, cn1, 1, 1)
        If Rs4.EOF Then MsgBox(" Record Not Found ", MsgBoxStyle.Critical) : Rs4.Close() : Exit Sub

        ' The layout must be applied before any export call uses Rs.
        ks002Lib.Set_Repot_Format(Rs4)

        iERepoFileName = "C:\temp1\5.html"
        t5 = "VAT Report"
        Dim blankLines As Integer, newLines As Integer
        blankLines = 0
        newLines = 0
        ServerDate()
        ' Any text other than WIN, DOS or EXCEL produces no output, but both recordsets are still
        ' closed below.
        If ComboBox1.Text = "WIN" And Not ComboBox1.Text = "" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(Rs, iERepoFileName, t1, t2, t3, t4, t5, 1, blankLines, newLines, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" And Not ComboBox1.Text = "" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(Rs, "C:\temp1\5.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' The text file is handed to an external program as its argument.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\5.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" And Not ComboBox1.Text = "" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(Rs, "C:\temp1\5.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        Rs.Close()
        Rs4.Close()

    End Sub
  
#End Region
    Private Sub frm_VatReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkeqp.Hide()
        ServerDate()

        ' When the server date falls inside fromdate..todate, the end date defaults to today;
        ' otherwise the full range is shown.
        If (CDate(ServerDateTime) >= fromdate And CDate(ServerDateTime) <= todate) Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        Get_Right(UserCode, MDIParent1.VatReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim rightsText As String = ""
        ' Each granted right adds one letter, so view plus print shows "VP".
        If URights.Add = 1 Then rightsText = rightsText + "A"
        If URights.Edit = 1 Then rightsText = rightsText + "E"
        If URights.Del = 1 Then rightsText = rightsText + "D"
        If URights.Fshow = 1 Then rightsText = rightsText + "F"
        If URights.VEIW = 1 Then rightsText = rightsText + "V"
        If URights.Printing = 1 Then rightsText = rightsText + "P"
        LblRight.Text = rightsText

        ' A missing or empty INI value falls back to WIN.
        sValue = INIRead(sPath, "VAT_RPT_Type", "VAT RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"

        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"

        Else
            ComboBox1.Text = sValue
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)

    End Sub
  
    ''' <summary>
    ''' This fires on every text change, including the one made in Load, so the choice is always
    ''' written back, with a blank saved as WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "VAT_RPT_Type", "VAT RPT Type", "WIN")
        Else
            INIWrite(sPath, "VAT_RPT_Type", "VAT RPT Type", ComboBox1.Text)
        End If

    End Sub

    Private Sub Frm_vatReports_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
