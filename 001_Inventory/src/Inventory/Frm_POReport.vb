' Collects a date range and an optional party, then on print fills the report layout, runs the
' query and hands the rows to ks002Lib in the chosen format. URights is filled in Load and read
' again at print time, so printing depends on Load having run. The t1 to t5 heading strings are
' set in btnprint1_Click just before export. The output type is kept in the INI file at sPath: it
' is read on load and written on every change of ComboBox1.
Imports System.Data.SqlClient
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
''' <summary>
''' Purchase order register opened from Reports, PO Report: the lines of the confirmed purchase
''' orders of this branch whose PO date lies in the chosen period, optionally of one party, laid
''' out through R_Set1 (report name PORegister) and sent as HTML, text or Excel like the other
''' registers.
''' </summary>
Public Class Frm_POReport
    Dim URights As URR
    Dim t1, t2, t3, t4, t5 As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_POReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        gridtxtpartynm.DbQuery = "SELECT LedNmE FROM MstLedger order by LedNmE"
        gridtxtpartynm.fieldnm = "LedNmE"
        gridtxtpartynm.TabNm = "MstLedger"
        gridtxtpartynm.Enabled = False
        ' If the server date falls inside fromdate to todate, the range ends today. Otherwise the
        ' whole fromdate to todate span is used.
        If Convert.ToDateTime(ServerDateTime).Date >= fromdate And Convert.ToDateTime(ServerDateTime).Date <= todate Then
            dtpickerfrom.Value = fromdate
            dtpickerto.Value = CDate(ServerDateTime).Date
        Else
            dtpickerfrom.Value = fromdate
            dtpickerto.Value = todate
        End If
        Dim sValue As String = INIRead(sPath, "PO_RPT_Type", "PO RPT Type", "")
        ' An empty stored value becomes WIN. At print, only DOS and EXCEL are matched, so WIN and
        ' any other text take the HTML branch.
        ComboBox1.Text = If(sValue = "", "WIN", sValue)
        ' URights is filled for this menu item's tag. The letters shown in LblRight follow the
        ' flags set to 1, so view and print rights alone show "VP".
        Get_Right(UserCode, MDIParent1.ToolStripMenuItem7.Tag, branch, 1, URights)
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText = rightsText & "A"
        If URights.Edit = 1 Then rightsText = rightsText & "E"
        If URights.Del = 1 Then rightsText = rightsText & "D"
        If URights.Fshow = 1 Then rightsText = rightsText & "F"
        If URights.VEIW = 1 Then rightsText = rightsText & "V"
        If URights.Printing = 1 Then rightsText = rightsText & "P"
        LblRight.Text = rightsText
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' This also fires when Load sets ComboBox1.Text, and empty text is stored as WIN.
        INIWrite(sPath, "PO_RPT_Type", "PO RPT Type", If(ComboBox1.Text = "", "WIN", ComboBox1.Text))
    End Sub

    Private Sub chkparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkparty.CheckedChanged
        gridtxtpartynm.Enabled = chkparty.Checked
        ' The text is cleared on every toggle, so the party filter never survives unchecking. t4
        ' is built only from non-empty text.
        gridtxtpartynm.TextBox1.Text = ""
        gridtxtpartynm.gridvis()
        If chkparty.Checked Then gridtxtpartynm.TextBox1.Focus()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The rights are checked again here even though the button is already disabled in Load.
        If URights.Printing = 0 Then Exit Sub
        ' Both dates go to the query as dd/mmm/yyyy text. BETWEEN includes both end dates.
        Dim frmdat As String = VB6.Format(dtpickerfrom.Value, "dd/mmm/yyyy")
        Dim todat As String = VB6.Format(dtpickerto.Value, "dd/mmm/yyyy")
        Dim RsCmp As New Recordset
        Dim rs1 As New Recordset
        ' Only the first company row is used, as the t1 heading. An empty MstCmp stops the print.
        RsCmp.Open("SELECT CmpNme FROM MstCmp", cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If RsCmp.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            RsCmp.Close()
            Exit Sub
        End If
        t1 = RsCmp("CmpNme").Value
        RsCmp.Close()
        t2 = "DATE : " & frmdat & " TO " & todat
        ' t4 also acts as the switch that adds the party clause to the SQL and appends the fourth
        ' parameter at 571, which keeps the placeholders and the parameters in step.
        t4 = If(chkparty.Checked And gridtxtpartynm.TextBox1.Text <> "", "PARTY : " & gridtxtpartynm.TextBox1.Text, "")
        t5 = "Purchase Order Register"

        ' The PORegister layout rows are deleted and inserted again on every print. The AutoNo
        ' order read at 578 then gives the column order of these calls.
        cn1.Execute("Delete From R_Set1 where ReportName='PORegister'")
        Inst_RSet1("PONo", "PO No", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PORegister", "Y", "PONo")
        Inst_RSet1("PODate", "PO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PORegister", "Y", "PONo")
        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PORegister", "Y", "PONo")
        Inst_RSet1("ItemName", "Item Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PORegister", "N", "")
        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PORegister", "N", "")
        Inst_RSet1("POQty", "PO Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "Y", "", "", "PORegister", "N", "")
        Inst_RSet1("Rate", "Rate", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "PORegister", "N", "")
        Inst_RSet1("Amt", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PORegister", "N", "")

        Dim cm As New ADODB.Command
        cm.ActiveConnection = cn1
        ' ADODB binds the ? placeholders by position in Append order: branch, from, to, then
        ' party. PONo joins series and number; series "PO" with CdPoNo 15 gives "PO-15", because
        ' LTRIM removes the padding STR adds.
        cm.CommandText = "SELECT TrnPurchaseOrder.Series + '-' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS PONo, TrnPurchaseOrder.PODate, MstLedger.LedNmE AS PartyName, " & _
            "MstItm.ItemNmE AS ItemName, TrnPOL.Unit, TrnPOL.POQty, TrnPOL.Rate, TrnPOL.Amt " & _
            "FROM TrnPurchaseOrder INNER JOIN TrnPOL ON TrnPurchaseOrder.EntNo = TrnPOL.EntNo INNER JOIN MstItm ON TrnPOL.CdItem = MstItm.CdItem " & _
            "INNER JOIN MstLedger ON TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed " & _
            "WHERE TrnPurchaseOrder.IsEditDel = 'C' AND TrnPurchaseOrder.Branchno = ? AND TrnPurchaseOrder.PODate BETWEEN ? AND ?" & _
            If(t4 <> "", " AND MstLedger.LedNmE = ?", "") & " ORDER BY TrnPurchaseOrder.PODate, TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo"
        cm.Parameters.Append(cm.CreateParameter("branch", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 10, branchno.ToString))
        cm.Parameters.Append(cm.CreateParameter("from", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 20, frmdat))
        cm.Parameters.Append(cm.CreateParameter("to", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 20, todat))
        If t4 <> "" Then cm.Parameters.Append(cm.CreateParameter("party", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 100, gridtxtpartynm.TextBox1.Text))
        Dim rs As Recordset = cm.Execute()
        ' When there are no rows, only rs needs closing, because rs1 has not been opened yet.
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        rs1.Open("select * from R_Set1 where ReportName='PORegister' order By AutoNo", cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
        ' DOS writes 2.txt and passes it to dpnt.exe. EXCEL exports directly. Any other text
        ' writes the HTML file named in iERepoFileName and shows FrmBrowser.
        If ComboBox1.Text = "DOS" Then
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
        Else
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        End If
        ' RsCmp was already closed earlier, so only the data and layout recordsets remain open at
        ' this point.
        rs.Close()
        rs1.Close()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_POReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
