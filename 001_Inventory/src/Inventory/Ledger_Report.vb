' Builds a ledger report in one of two shapes: a summary with opening, debit, credit and closing
' amounts per ledger, or a detailed statement of purchase, payment and receipt entries with a
' running balance. Form load restores the output type and column widths from an INI file, applies
' default options and sets the print button from the user's rights. The print handler does nearly
' all the work. It stages rows in the balance table (summary) or tempdb.dbo.oneacc (detail),
' writes the column layout to R_Set1 under 'LedRPT', and hands both recordsets to ks002Lib for
' HTML, text or Excel output. The other handlers keep the options consistent, for example clearing
' the ledger pick in summary mode and allowing the closing column only under date order.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO.StringReader
Imports System.IO.TextReader
Imports ADODB
Imports KS002
Imports System.Windows.Forms.DockStyle
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Ledger_Report
    ''' <summary>
    ''' Code of the chosen ledger, held as text so it can be spliced into the detail SQL. "0" means
    ''' no single ledger was chosen, and the queries then cover every ledger.
    ''' </summary>
    Dim hfqry As String
    ''' <summary>
    ''' t1 to t5 are the header lines passed to every export call: t1 is the company name, t2 the
    ''' date range, t3 the print-out stamp and t4 the chosen ledger name. t5 is not assigned in this
    ''' class.
    ''' </summary>
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim guj, num As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dt As String
    Dim lednme As String
    Dim billchq As String
    Dim dramt As Double
    Dim rmk As String
    Dim i, j, d As Integer
    ''' <summary>
    ''' type, nm and bal hold CrDr, name and opening balance for each ledger row read in the detail
    ''' branch. Each is declared with 1001 slots and is re-dimensioned on every detail print.
    ''' </summary>
    Dim type(1000) As String
    Dim nm(1000) As String
    Dim bal(1000) As Double
    Dim tempbal As Double = 0
    ''' <summary>
    ''' Holds "Dr", "Cr" or a single space, chosen from the sign of a balance. Positive amounts are
    ''' debit and negative amounts are credit.
    ''' </summary>
    Dim DRCR As String = ""
    Dim DRC As String
    Dim temno As Integer
    ''' <summary>
    ''' ORDER BY clause for the detailed output, built from the sort radio buttons. The final query
    ''' appends ",bilCHQ,AUTO" to it as tie-breakers.
    ''' </summary>
    Dim hfqry1 As String
    ''' <summary>
    ''' Filled by Get_Right during load. Only its Printing flag gates the report itself; the other
    ''' flags are only shown as letters in LblRight.
    ''' </summary>
    Private URights As URR
    ''' <summary>
    ''' INI file that keeps the output type and the two column widths between sessions. It is read
    ''' in Load and rewritten by the three TextChanged handlers at the end of the class.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    Private Sub Ledger_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        gridledger.Enabled = False
        rbdtnprinteng.Checked = True
        rbdtndetail.Checked = True
        ' Sets up the ledger lookup control with its table, field and the query that lists
        ' distinct ledger names. It starts disabled until chkledger is ticked.
        gridledger.TabNm = "MstLedger"
        gridledger.fieldnm = "LedNme"
        gridledger.DbQuery = "select distinct mstledger.lednme from mstledger order by mstledger.lednme"
        rbdtndate.Checked = True
        rbdtnass.Checked = True
        chkall.Checked = True
        ' fillchk runs before rbdtnselectall is checked, so the select-all handler fired by that
        ' assignment finds the ledger names already loaded and ticks every one.
        fillchk()
        rbdtnselectall.Checked = True
        chkvoucher.Checked = True
        chkclosingbal.Checked = True
        chkdesc.Checked = True
        ' Starts with the extra ledger panel hidden, so the form is narrowed to 630. Panel1 is
        ' kept 16 pixels narrower than the form, matching the 763/747 pair used by
        ' btnledger_Click.
        panelledger.Visible = False
        If panelledger.Visible = False Then
            Me.Width = 630
            lbltitle.Width = 630
            Panel1.Width = 614
        End If
        ' Inside the financial year set by fromdate and todate, the report ends at the server's
        ' current date. Outside it, the whole fromdate to todate range is offered.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' An empty INI value is treated like "WIN". Setting ComboBox1.Text fires
        ' ComboBox1_TextChanged, which writes the same value back to the file.
        sValue = INIRead(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Width of the ledger-name column in the detailed layout. It defaults to 25 when the INI
        ' key is missing or empty.
        sValue = INIRead(sPath, "Led_Nme_SZ", "Led Nme SZ", "")
        If sValue = "25" Then
            ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            ItmSZ.Text = "25"
        Else
            ItmSZ.Text = sValue
        End If

        ' Width of the description column in the detailed layout. It uses the same default rule of
        ' 25 when empty.
        sValue = INIRead(sPath, "Led_Des_SZ", "Led Des SZ", "")
        If sValue = "25" Then
            txtDescSZ.Text = "25"
        ElseIf sValue = "" Then
            txtDescSZ.Text = "25"
        Else
            txtDescSZ.Text = sValue
        End If


        ' The rights are looked up under the tag of the payment/receipt report menu item, and the
        ' letters A, E, D, F, V and P are shown for each flag that equals 1.
        Get_Right(UserCode, MDIParent1.PaymentReceiptReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim strRights As String = ""
        With URights
            If .Add = 1 Then strRights = strRights & "A"
            If .Edit = 1 Then strRights = strRights & "E"
            If .Del = 1 Then strRights = strRights & "D"
            If .Fshow = 1 Then strRights = strRights & "F"
            If .VEIW = 1 Then strRights = strRights & "V"
            If .Printing = 1 Then strRights = strRights & "P"
        End With
        LblRight.Text = strRights
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then Exit Sub

    End Sub
    ''' <summary>
    ''' Loads every distinct ledger name into chklistboxfill in alphabetical order, clearing the
    ''' list first so repeated calls do not duplicate entries.
    ''' </summary>
    Public Sub fillchk()
        Dim l As Integer
        sql = "select distinct Lednme from MstLedger order by Lednme"
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        chklistboxfill.Items.Clear()
        l = 0
        While dr.Read
            chklistboxfill.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
    ''' <summary>
    ''' Builds and exports the report. The summary path uses the balance table, and the detail path
    ''' uses tempdb.dbo.oneacc with a computed running balance. Both paths finish by rewriting the
    ''' 'LedRPT' layout rows and calling the same export routine chosen by ComboBox1.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim orderby As String
        ' Rights are checked again at click time, so the report cannot run without the Printing
        ' right even if the button was enabled elsewhere.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        Dim rs As New ADODB.Recordset
        Dim rselq As New ADODB.Recordset
        Dim frdate As String
        Dim todate As String
        Dim sql As String
        Dim Lastbal1 As Double
        ' Both dates become text such as dd/mmm/yyyy with a month name. These strings are embedded
        ' as quoted literals in every date comparison below and also appear in the t2 header line.
        frdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        todate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Only the first company row is used for the header. With no company row the report stops
        ' before any table is touched.
        sql = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
        rs.Open(sql, cn1)
        t2 = "DATE : " & frdate & " TO " & todate & ""
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        t1 = rs.Fields("CmpNme").Value
        t4 = gridledger.TextBox1.Text
        cn.Close()
        rs.Close()
        ' Starts as "all ledgers". The detail branch replaces it only when a ledger name is found
        ' in MstLedger.
        hfqry = "0"
        ' Summary path: one balance row per ledger. It folds everything dated before frdate into
        ' the opening amount, then totals the amounts inside the range.
        If rbdtnsummary.Checked = True Then
            ' balance is emptied and refilled on every run, so it reflects only the latest
            ' summary.
            sql = "delete from balance"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            d = cmd.ExecuteNonQuery
            cn.Close()
            ' Copies each ledger with its opening balance, its Cr/Dr flag, and its group,
            ' sub-group and address fields. The left joins keep ledgers that have no group or
            ' sub-group.
            sql = "INSERT INTO balance(ledcd, lednm, balop, opcrdr, sale, pur, pay, rec, saleret, purret, Group1, SubGroup, A1, A2, A3, A4, A5, A6) Select DISTINCT MstLedger.CdLed, MstLedger.LedNmE, MstLedger.OpeBal, MstLedger.CrDr, '0' AS sale, '0' AS purchase, '0' AS payment,'0' AS receipt, '0' AS saleret, '0' AS purret, MstGrp.GrpNmE, MstSub.SubNme, MstLedger.Address1, MstLedger.Address2, MstLedger.City, MstLedger.State, MstLedger.Phone, MstLedger.Mobile FROM dbo.MstLedger LEFT OUTER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp LEFT OUTER JOIN MstSub ON MstLedger.CdSub = MstSub.CdSub"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set sale = 0,pur=0,pay=0,rec=0"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' Each total column is forced to 0 wherever it is NULL, so the arithmetic on balop and
            ' Lastbal below never yields NULL for a ledger.
            sql = "update balance set sale = 0 where sale IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pur = 0 where pur IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pay = 0 where pay IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set rec = 0 where rec IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' Pre-period purchases: confirmed GRN amounts, where the ledger is the supplier, dated
            ' before frdate. The CASE turns an empty sum into 0.
            sql = "update Balance set pur = (SELECT ABC = CASE   WHEN  SUM(TrnGRN.PassingAmt) IS NULL THEN  0 ELSE SUM(TrnGRN.PassingAmt) END  FROM TrnGRN where  TrnGRN.CdSupplier = Balance.ledcd and TrnGRN.GRNDt < '" & frdate & "' and TrnGRN.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set pur = (SELECT ABC = CASE   WHEN  SUM(TrnGRN.PassingAmt) IS NULL THEN  0 ELSE SUM(TrnGRN.PassingAmt) END  FROM TrnGRN where  TrnGRN.CdSupplier = Balance.ledcd and TrnGRN.GRNDt < '" & frdate & "' and TrnGRN.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set rec =(SELECT ABC = CASE   WHEN  SUM(TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdAcc = Balance.ledcd and TrnPayRec.TrnDt < '" & frdate & "' and TrnPayRec.Etyp='Pay' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set rec =rec +  ( SELECT ABC = CASE   WHEN  SUM(TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdPty = Balance.ledcd and TrnPayRec.TrnDt < '" & frdate & "' and TrnPayRec.Etyp='Rec' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' Pre-period pay counts payments where the ledger is the party and receipts where it
            ' is the account, both dated before frdate and confirmed.
            sql = "update Balance set pay = (SELECT ABC = CASE   WHEN  SUM(TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.TrnDt < '" & frdate & "' and TrnPayRec.IsEditDel='C' and ((TrnPayRec.CdPty = Balance.ledcd and TrnPayRec.Etyp='Pay') or (TrnPayRec.CdAcc = Balance.ledcd and TrnPayRec.Etyp='Rec')))"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()


            sql = "update balance set sale = 0 where sale IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pur = 0 where pur IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pay = 0 where pay IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set rec = 0 where rec IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' Folds the pre-period totals into the opening. A credit opening is negated first. For
            ' example, opening 1000 C, pur 500 and rec 300 give -1000 - 500 + 300 = -1200 as the
            ' opening at frdate.
            sql = "update Balance set balop = CASE WHEN opcrdr = 'C' THEN -Balop ELSE Balop END + sale - pur - pay + rec"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' Clears the pre-period totals so that the columns now hold only amounts inside frdate
            ' to todate.
            sql = "update Balance set sale=0,pur=0,pay=0,rec =0"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            ' In-range purchases, with both ends inclusive. The set statements for pay and rec
            ' must run before their "+" statements below, or the additions would stack on stale
            ' values.
            sql = "update Balance set pur = (SELECT    ABC = CASE   WHEN  SUM(TrnGRN.PassingAmt) IS NULL THEN  0 ELSE SUM(TrnGRN.PassingAmt) END  FROM TrnGRN where  TrnGRN.CdSupplier = Balance.ledcd and TrnGRN.GRNDt >= '" & frdate & "' and TrnGRN.GRNDt <= '" & todate & "' and TrnGRN.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set pay = (SELECT    ABC = CASE   WHEN  SUM(dbo.TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdPty = Balance.ledcd and TrnPayRec.TrnDt >= '" & frdate & "' and TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.Etyp='Pay' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set rec = (SELECT    ABC = CASE   WHEN  SUM(dbo.TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdAcc = Balance.ledcd and TrnPayRec.TrnDt >= '" & frdate & "' and TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.Etyp='Pay' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set rec = rec + (SELECT    ABC = CASE   WHEN  SUM(dbo.TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdPty = Balance.ledcd and TrnPayRec.TrnDt >= '" & frdate & "' and TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.Etyp='Rec' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update Balance set pay = pay +  (SELECT    ABC = CASE   WHEN  SUM(dbo.TrnPayRec.Amt) IS NULL THEN  0 ELSE SUM(TrnPayRec.Amt) END  FROM dbo.TrnPayRec where  TrnPayRec.CdAcc = Balance.ledcd and TrnPayRec.TrnDt >= '" & frdate & "' and TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.Etyp='Rec' and TrnPayRec.IsEditDel='C')"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set sale = 0 where sale IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pur = 0 where pur IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set pay = 0 where pay IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            sql = "update balance set rec = 0 where rec IS NULL"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()

            Dim Supop As Double = 0
            Dim Supcr As Double = 0
            Dim Saleop As Double = 0
            Dim SalePartyop As Double = 0
            Dim Purop As Double = 0
            Dim Paymentop As Double = 0
            Dim Receiptop As Double = 0
            Dim bankop As Double = 0
            Dim cashop As Double = 0
            ' Closing balance of the range. Continuing the example, -1200 with pay 100 and rec 200
            ' gives -1100.
            cn1.Execute("UPDATE balance SET Lastbal = Balop + sale - pur - pay + rec")
            ' With chkzero ticked, a ledger is listed only if both its opening and its closing are
            ' non-zero.
            If chkzero.Checked = True Then
                sql = "SELECT Lednm, Balop, Sale + rec AS Dr, pur + pay AS Cr, LastBal AS CLOSING FROM dbo.Balance where balop <> 0.0 and lastbal <> 0.0"
            Else
                sql = "SELECT Lednm, Balop, Sale + rec AS Dr, pur + pay AS Cr, LastBal AS CLOSING FROM dbo.Balance"
            End If
            rs.Open(sql, cn1)
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
            ' The R_Set1 rows for 'LedRPT' are replaced on every run, one row per output column,
            ' in the order of the fourth argument. They are read back by AutoNo and handed to
            ' ks002Lib.Set_Repot_Format before exporting.
            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")
            ' Each first argument repeats a column alias of the SELECT above (Lednm, Balop, Dr,
            ' Cr, CLOSING), and the fourth argument gives the column order.
            Inst_RSet1("Lednm", "Ledger Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Inst_RSet1("Balop", "Opening", 15, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("Dr", "Dr", 10, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("Cr", "Cr", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("CLOSING", "Closing", 15, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            sql = "select * from R_Set1 where reportname='LedRPT' order by AutoNo"
            rselq.Open(sql, cn1)
            If rselq.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rselq.Close()
                rs.Close()
                Exit Sub
            End If
            ' rselq stays open through the export and is closed only afterwards, together with rs.
            ks002Lib.Set_Repot_Format(rselq)
            ' The same HTML path is passed to HTML_Export below.
            iERepoFileName = "C:\temp1\3.html"
            guj = gujfontnm
            num = gujfontdigit
            ' ServerDate is called before ServerDateTime is read for the print-out stamp.
            ServerDate()
            ' Output format comes from ComboBox1. Any text other than WIN, DOS or EXCEL exports
            ' nothing, but both recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ' The eighth argument is 1 with chksrno ticked and 0 otherwise. This branch
                    ' passes 1 in the tenth position, where the detail branch passes 0.
                    ks002Lib.HTML_Export(rs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 1, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                Else
                    ks002Lib.HTML_Export(rs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                End If
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.Text_Rpt(rs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Else
                    ks002Lib.Text_Rpt(rs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 0, 0, 0)
                End If
                ' Writes the text file to C:\temp1\3.txt and then starts C:\Temp1\dpnt.exe with
                ' that path followed by ",,,0" as its argument string.
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                Else
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

            End If
            rs.Close()
            rselq.Close()
        Else
            ' Detail path: opening, purchase, payment and receipt lines go into tempdb.dbo.oneacc.
            ' A running balance is written into CL row by row, and then the chosen columns and
            ' sort order are exported.
            j = 0
            ' The ledger code is looked up by name through a parameter. An unknown name leaves
            ' hfqry at "0", so the report then covers every ledger.
            If chkledger.Checked = True Then
                If gridledger.TextBox1.Text <> "" Then
                    cmd = New SqlClient.SqlCommand("select cdled from mstledger where LedNme=@LedNme", cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridledger.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        ' Both the blank and the DBNull checks guard GetInt64, which would fail on
                        ' DBNull.
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            hfqry = dr.GetInt64(0)
                        Else
                            hfqry = "0"
                        End If
                    End If
                    cn.Close()
                End If
            End If
            ' An empty lookup box always means all ledgers, even if chkledger is ticked.
            If gridledger.TextBox1.Text = "" Then
                hfqry = "0"
            End If

            ' The staging table is emptied before each detail run, so leftover rows from an
            ' earlier run cannot leak into this one.
            sql = "DELETE from tempdb.dbo.oneacc"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            d = cmd.ExecuteNonQuery
            cn.Close()

            sql = "DELETE from tempdb.dbo.oneacc where Lednm='Ope Bal.'"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            d = cmd.ExecuteNonQuery
            cn.Close()

            ' Opening balances come from MstLedger: one ledger when hfqry is set, otherwise every
            ' ledger.
            If hfqry <> "0" Then
                sql = "SELECT DISTINCT LedNmE, OpeBal, CrDr FROM dbo.MstLedger where cdled = " & hfqry & ""
            Else
                sql = "SELECT DISTINCT LedNmE, OpeBal, CrDr FROM dbo.MstLedger"
            End If
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            ' The arrays are reset to 1001 empty slots. A 1002nd ledger row would index past the
            ' end at nm(j) and throw.
            ReDim nm(1000)
            ReDim bal(1000)
            ReDim type(1000)
            j = 0
            While dr.Read
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    nm(j) = dr.GetString(0)
                Else
                    nm(j) = ""
                End If
                If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                    bal(j) = dr.GetDouble(1)
                Else
                    bal(j) = 0
                End If
                If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                    type(j) = dr.GetString(2)
                Else
                    type(j) = ""
                End If
                j = j + 1
            End While
            cn.Close()

            ' Shrinks the arrays to j+1 elements. With 3 ledgers j is 3, the arrays get length 4,
            ' and k runs from 0 to 2, so the trailing slot is skipped.
            ReDim Preserve nm(j)
            ReDim Preserve bal(j)
            ReDim Preserve type(j)
            For k As Integer = 0 To (nm.Length - 2)
                If type(k) = "C" Then
                    sql = "INSERT INTO tempdb.dbo.oneacc(temdt,Lednm,DR,CR,CL,DRCR) values('01/jan/1900','Ope Bal.','0','" & bal(k).ToString & "','" & bal(k).ToString & "','Cr')"
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                ElseIf type(k) = "D" Then
                    sql = "INSERT INTO tempdb.dbo.oneacc(temdt,Lednm,DR,CR,CL,DRCR) values('01/jan/1900','Ope Bal.','" & bal(k).ToString & "','0','" & bal(k).ToString & "','Dr')"
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                End If
            Next
            ' Purchases up to todate are credited under the name 'Purchase' with Typ1 'Pur'. Rows
            ' before frdate are folded into the opening later.
            If chkpurtyp.Checked = True Then
                If rbdtndetail.Checked = True Then
                    sql = "DELETE from tempdb.dbo.oneacc where Typ='Pur'"
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    d = cmd.ExecuteNonQuery
                    cn.Close()

                    If hfqry <> "0" Then
                        ' The supplier filter sits in the join condition. With an inner join this
                        ' restricts the rows exactly as a WHERE clause would.
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnGRN.GRNDt AS TempDt, TrnGRN.GRNDt , 'Purchase'  AS PurchaseHead, 'Pur' AS Typ, 0 AS vov, TrnGRN.BillNo, 0 AS dr, TrnGRN.PassingAmt, 0 AS CL, TrnGRN.Remks, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed and TrnGRN.CdSupplier=" & hfqry & " and TrnGRN.GRNDt <='" & todate & "' and TrnGRN.IsEditDel='C'"
                    Else
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnGRN.GRNDt AS TempDt, TrnGRN.GRNDt , 'Purchase'  AS PurchaseHead, 'Pur' AS Typ, 0 AS vov, TrnGRN.BillNo, 0 AS dr, TrnGRN.PassingAmt, 0 AS CL, TrnGRN.Remks, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed and TrnGRN.GRNDt <='" & todate & "' and TrnGRN.IsEditDel='C'"
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                End If
            End If
            ' Payments where the ledger is the paying account (CdAcc) are credited and named after
            ' the receiving party.
            If chkpaytyp.Checked = True Then
                If rbdtndetail.Checked = True Then
                    If hfqry <> "0" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnPayRec.TrnDt AS tempDt, TrnPayRec.TrnDt, MstLedger.LedNmE, TrnPayRec.ETyp, TrnPayRec.VouNo, TrnPayRec.CheNo, 0 AS dr, TrnPayRec.Amt AS cr, 0 AS CL, TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.CdAcc=" & hfqry & " and TrnPayRec.ETyp = 'Pay' and TrnPayRec.TrnDt <='" & todate & "' and TrnPayRec.IsEditDel='C'"
                    Else
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnPayRec.TrnDt AS tempDt, TrnPayRec.TrnDt, MstLedger.LedNmE, TrnPayRec.ETyp, TrnPayRec.VouNo, TrnPayRec.CheNo, 0 AS dr, TrnPayRec.Amt AS cr, 0 AS CL, TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.ETyp = 'Pay' and TrnPayRec.TrnDt <='" & todate & "' and TrnPayRec.IsEditDel='C'"
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                End If
            End If

            ' Payments where the ledger is the party (CdPty) are debited, named after the paying
            ' account and tagged Typ 'Rec'.
            If chkpaytyp.Checked = True Then
                If rbdtndetail.Checked = True Then
                    If hfqry <> "0" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnPayRec.TrnDt AS tempDt, TrnPayRec.TrnDt, MstLedger_1.LedNmE , TrnPayRec.ETyp, 'Rec' AS Expr1,TrnPayRec.VouNo, TrnPayRec.CheNo, TrnPayRec.Amt AS dr,0 AS cr, 0 AS CL, TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON,0 AS CC, 0 AS CASH FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.CdPty = " & hfqry & " AND TrnPayRec.ETyp = 'Pay' AND TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.CdPty= " & hfqry & "and TrnPayRec.IsEditDel='C'"
                    Else
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnPayRec.TrnDt AS tempDt, TrnPayRec.TrnDt, MstLedger_1.LedNmE , TrnPayRec.ETyp, 'Rec' AS Expr1,TrnPayRec.VouNo, TrnPayRec.CheNo, TrnPayRec.Amt AS dr, 0 AS cr, 0 AS CL, TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON,0 AS CC, 0 AS CASH FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPayRec.CdAcc = MstLedger_1.CdLed AND TrnPayRec.ETyp = 'Pay' AND TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.IsEditDel='C'"
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                    ' hfqry is never empty here, since it holds "0" or a code. So the statement at
                    ' 518 always runs this insert, which needs both party and account to equal
                    ' hfqry and credits the amount.
                    If hfqry <> "" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT TrnPayRec.TrnDt AS tempDt, TrnPayRec.TrnDt, MstLedger_1.LedNmE , TrnPayRec.ETyp, 'Rec' AS Expr1,TrnPayRec.VouNo, TrnPayRec.CheNo, 0 AS dr, TrnPayRec.Amt AS cr, 0 AS CL, TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON,0 AS CC, 0 AS CASH FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.CdPty = " & hfqry & " AND TrnPayRec.ETyp = 'Pay' AND TrnPayRec.TrnDt <= '" & todate & "' and TrnPayRec.CdAcc= " & hfqry & "and TrnPayRec.IsEditDel='C'"
                    Else
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                End If
            End If

            ' Receipts where the ledger is the account (CdAcc) are debited and named after the
            ' party.
            If chkrectyp.Checked = True Then
                If rbdtndetail.Checked = True Then
                    If hfqry <> "0" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT dbo.TrnPayRec.TrnDt AS tempdt, dbo.TrnPayRec.TrnDt, MstLedger.LedNmE AS receiptnm, dbo.TrnPayRec.ETyp AS Typ,dbo.TrnPayRec.VouNo AS VOV, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt AS dr, 0 AS cr, 0 AS CL, dbo.TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM dbo.MstLedger INNER JOIN dbo.TrnPayRec ON dbo.MstLedger.CdLed = dbo.TrnPayRec.CdPty INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.CdAcc=" & hfqry & " AND dbo.TrnPayRec.ETyp = 'Rec' and dbo.TrnPayRec.TrnDt <='" & todate & "' and TrnPayRec.IsEditDel='C'"
                    Else
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT dbo.TrnPayRec.TrnDt AS tempdt, dbo.TrnPayRec.TrnDt, MstLedger.LedNmE AS receiptnm, dbo.TrnPayRec.ETyp AS Typ,dbo.TrnPayRec.VouNo AS VOV, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt AS dr, 0 AS cr, 0 AS CL, dbo.TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT, 0 AS CON, 0 AS CC, 0 AS CASH FROM dbo.MstLedger INNER JOIN dbo.TrnPayRec ON dbo.MstLedger.CdLed = dbo.TrnPayRec.CdPty INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdAcc = MstLedger_1.CdLed AND dbo.TrnPayRec.ETyp = 'Rec' and dbo.TrnPayRec.TrnDt <='" & todate & "' and TrnPayRec.IsEditDel='C'"
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                End If
            End If
            ' This block first inserts receipts where the ledger is both party and account as a
            ' debit. With all ledgers, it instead inserts every receipt as a debit named after the
            ' account.
            If chkrectyp.Checked = True Then
                If rbdtndetail.Checked = True Then
                    If hfqry <> "0" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT     dbo.TrnPayRec.TrnDt AS tempdt, dbo.TrnPayRec.TrnDt, MstLedger_1.LedNmE AS receiptnm, dbo.TrnPayRec.ETyp, 'Pay' AS Expr1,dbo.TrnPayRec.VouNo AS VOV, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt AS dr, 0 AS cr, 0 AS CL, dbo.TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT,0 AS CON, 0 AS CC, 0 AS CASH FROM dbo.MstLedger INNER JOIN dbo.TrnPayRec ON dbo.MstLedger.CdLed = dbo.TrnPayRec.CdPty INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdPty = " & hfqry & " AND dbo.TrnPayRec.ETyp = 'Rec' AND dbo.TrnPayRec.TrnDt <= '" & todate & "' AND dbo.TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.IsEditDel='C' and TrnPayRec.CdAcc= " & hfqry & ""
                    Else
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT     dbo.TrnPayRec.TrnDt AS tempdt, dbo.TrnPayRec.TrnDt, MstLedger_1.LedNmE AS receiptnm, dbo.TrnPayRec.ETyp, 'Pay' AS Expr1,dbo.TrnPayRec.VouNo AS VOV, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt AS dr, 0 AS cr, 0 AS CL, dbo.TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT,0 AS CON, 0 AS CC, 0 AS CASH FROM dbo.MstLedger INNER JOIN dbo.TrnPayRec ON dbo.MstLedger.CdLed = dbo.TrnPayRec.CdPty INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.ETyp = 'Rec' AND dbo.TrnPayRec.TrnDt <= '" & todate & "' AND dbo.TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.IsEditDel='C'"
                    End If
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                    ' Receipts where the ledger is the party are credited and named after the
                    ' account. This runs only for a single ledger.
                    If hfqry <> "0" Then
                        sql = "INSERT INTO tempdb.dbo.oneacc(temdt,DT,Lednm,Typ1,Typ,vov,bilchq,DR,CR,CL,Rmk,SRNO,TTT,CON,CC,CASH) SELECT     dbo.TrnPayRec.TrnDt AS tempdt, dbo.TrnPayRec.TrnDt, MstLedger_1.LedNmE AS receiptnm, dbo.TrnPayRec.ETyp, 'Pay' AS Expr1,dbo.TrnPayRec.VouNo AS VOV, dbo.TrnPayRec.CheNo, 0 AS dr, dbo.TrnPayRec.Amt AS cr, 0 AS CL, dbo.TrnPayRec.Descr, 0 AS SRNO, 0 AS TTT,0 AS CON, 0 AS CC, 0 AS CASH FROM dbo.MstLedger INNER JOIN dbo.TrnPayRec ON dbo.MstLedger.CdLed = dbo.TrnPayRec.CdPty INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdPty = " & hfqry & " AND dbo.TrnPayRec.ETyp = 'Rec' AND dbo.TrnPayRec.TrnDt <= '" & todate & "' AND dbo.TrnPayRec.CdAcc = MstLedger_1.CdLed and TrnPayRec.IsEditDel='C'  and TrnPayRec.CdPty= " & hfqry & ""
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        i = cmd.ExecuteNonQuery
                        cn.Close()
                    Else

                    End If
                End If
            End If

            ' Everything staged before frdate (openings and earlier entries) is collapsed into one
            ' brought-forward figure, Sum(Dr-Cr).
            Dim Lastbal As Double = 0
            Dim Db As Double = 0
            Dim Cr As Double = 0
            Dim Closing As Double = 0
            DRCR = ""
            sql = " Select Sum(Dr-Cr) From TempDb.dbo.OneAcc Where Temdt< '" & frdate & "'"
            cn.Close()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Open()
            dr = cmd.ExecuteReader
            ' With no earlier rows the sum is NULL, Lastbal stays 0 and DRCR becomes a single
            ' space.
            If dr.Read() AndAlso Not dr.IsDBNull(0) Then
                Lastbal = dr.GetDouble(0)
            End If
            cn.Close()
            ' Splits the signed sum into a side and an amount. For example, Dr 1500 and Cr 2000
            ' give -500, which becomes DRCR "Cr" with Cr 500.
            Select Case Lastbal
                Case Is < 0.0
                    DRCR = "Cr"
                    Cr = Math.Abs(Lastbal)
                Case Is > 0.0
                    DRCR = "Dr"
                    Db = Math.Abs(Lastbal)
                Case Else
                    DRCR = " "
            End Select
            Lastbal = Math.Abs(Lastbal)
            ' The earlier rows are replaced by one 'Ope Bal.' row. It has no temdt, and SQL Server
            ' sorts NULL first in ascending order, so it leads the running-balance pass below.
            cn1.Execute("delete from tempdb.dbo.oneacc where temdt < '" & frdate & "'")
            cn1.Execute("INSERT INTO tempdb.dbo.oneacc(Lednm,DR,CR,CL,DRCR) values('Ope Bal.','" & Db.ToString & "','" & Cr.ToString & "','" & Lastbal.ToString & "','" & DRCR & "')")

            ' Rows are walked in date, bill/cheque and insertion order, and each CL receives the
            ' balance after that row.
            sql = "select auto,DR,CR,CL,temdt FROM tempdb.dbo.oneacc ORDER BY temdt,bilCHQ,AUTO "
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            Dim auto As Integer = 0
            Dim balop, cls As Double
            Dim Dr1, Cr1 As Double
            DRCR = ""
            balop = 0
            Dr1 = 0
            Cr1 = 0
            cls = 0
            While dr.Read
                auto = dr.GetValue(0)
                Dr1 = dr.GetValue(1)
                Cr1 = dr.GetValue(2)
                ' balop carries the signed balance from the previous row. For example, an opening
                ' Cr 500 gives -500 ("Cr" 500), and a following Dr 800 gives 300 ("Dr" 300).
                cls = balop + Dr1 - Cr1
                Select Case cls
                    Case Is < 0.0
                        DRCR = "Cr"
                        Closing = Math.Abs(cls)
                    Case Is > 0.0
                        DRCR = "Dr"
                        Closing = Math.Abs(cls)
                    Case Else
                        DRCR = " "
                        Closing = 0
                End Select
                ' The update goes through cn1 because the reader opened on cn stays open until the
                ' loop ends. CL always holds the absolute amount, and DRCR carries the side.
                sql = "update tempdb.dbo.oneacc set CL='" & Closing.ToString & "',DRCR='" & DRCR & "' where auto='" & auto.ToString & "'"
                cn1.Execute(sql)
                balop = cls
            End While
            cn.Close()
            ' The closing row is dated far ahead so it sorts after every entry in date order. It
            ' copies the last row's Closing and DRCR, and when no row was read it gets Closing's
            ' initial 0 and an empty DRCR.
            cn1.Execute("INSERT INTO tempdb.dbo.oneacc(temdt,Lednm,CL,DRCR) values('01/jan/2060','Clo Bal.','" & Closing.ToString & "','" & DRCR & "')")

            ' Only the checked sort option sets the ORDER BY key, and rbdtnass picks ascending or
            ' descending. One option must be checked so that the appended ",bilCHQ,AUTO" follows
            ' an ORDER BY.
            hfqry1 = ""
            If rbdtnledme.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = " order by Lednm asc"
                    Else
                        hfqry1 = " order by Lednm desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & " order by Lednm asc"
                    Else
                        hfqry1 = hfqry1 & " order by Lednm desc"
                    End If
                End If
            End If
            If rdbtntype.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = " order by Typ asc"
                    Else
                        hfqry1 = " order by Typ desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & " order by Typ asc"
                    Else
                        hfqry1 = hfqry1 & " order by Typ desc"
                    End If
                End If
            End If
            ' Voucher order casts vov to integer, so every staged vov must hold integer text or
            ' NULL. The purchase rows store 0.
            If rbdtnvoucher.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = " order by Cast(vov as integer) asc"
                    Else
                        hfqry1 = " order by cast(vov as integer) desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & " order by cast(vov as integer) asc"
                    Else
                        hfqry1 = hfqry1 & " order by cast(vov as integer) desc"
                    End If
                End If
            End If
            If rbdtndate.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = " order by temdt asc"
                    Else
                        hfqry1 = " order by temdt desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & " order by temdt asc"
                    Else
                        hfqry1 = hfqry1 & " order by temdt desc"
                    End If
                End If
            End If
            ' With chkzero ticked, rows whose running balance is zero are hidden. STR(CL,10,2)
            ' right-aligns to 10 characters with 2 decimals, so 300 becomes "    300.00 Dr".
            If chkzero.Checked = True Then
                sql = "SELECT DT, Lednm, Typ1,Typ, vov, bilChq, DR, CR,  STR(CL,10,2)+' '+DRCR AS CLOSING,RMK,SRNO FROM tempdb.dbo.oneacc where CL > 0 " & hfqry1 & ",bilCHQ,AUTO"
            Else
                sql = "SELECT DT, Lednm, Typ1,Typ, vov, bilChq, DR, CR,  STR(CL,10,2)+' '+DRCR AS CLOSING,RMK,SRNO FROM tempdb.dbo.oneacc" & hfqry1 & ",bilCHQ,AUTO"
            End If
            rs.Open(sql, cn1)
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
            ' The detail layout replaces the summary layout under the same report name.
            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")
            Inst_RSet1("DT", "Date", 12, 1, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            ' ItmSZ must hold digits here, or be empty, which uses 25. Its MaxLength of 2 keeps the value at 99 or below.
            Inst_RSet1("lednm", "Ledger Name", CLng(IIf(ItmSZ.Text = "", "25", ItmSZ.Text)), 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            ' Optional columns keep fixed order numbers (3, 4, 8, 9), so leaving one out only
            ' leaves a gap. The rows are still read back by AutoNo.
            If chktype.Checked = True Then
                Inst_RSet1("Typ1", "Type", 5, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If
            If chkvoucher.Checked = True Then
                Inst_RSet1("vov", "Voucher No.", 8, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If
            Inst_RSet1("bilchq", "Bill/Cheque", 8, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Inst_RSet1("DR", "Dr.", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("CR", "Cr.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            ' The closing column is offered only under date order, which rbdtndate_CheckedChanged
            ' enforces, because CL was computed in date order.
            If chkclosingbal.Checked = True Then
                Inst_RSet1("CLOSING", "Closing", 15, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If
            If chkdesc.Checked = True Then
                ' txtDescSZ must hold digits, or be empty, which uses 25. Its MaxLength of 3 keeps the value at 999 or below.
                Inst_RSet1("RMK", "Description", CLng(IIf(txtDescSZ.Text = "", "25", txtDescSZ.Text)), 9, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If
            sql = "select * from R_Set1 where reportname='LedRPT' Order By AutoNo"
            rselq.Open(sql, cn1)
            If rselq.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rselq.Close()
                rs.Close()
                Exit Sub
            End If
            ks002Lib.Set_Repot_Format(rselq)
            iERepoFileName = "C:\temp1\3.html"
            guj = gujfontnm
            num = gujfontdigit
            ServerDate()
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ' The detail exports differ from the summary ones only in the tenth HTML
                    ' argument, 0 here instead of 1. Each format uses the same files and viewer as
                    ' the summary branch.
                    ks002Lib.HTML_Export(rs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 10, "L")
                Else
                    ks002Lib.HTML_Export(rs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 0, "", "", Nothing, Nothing, Nothing, 10, "L")
                End If
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.Text_Rpt(rs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Else
                    ks002Lib.Text_Rpt(rs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 0, 0, 0)
                End If
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                Else
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

            End If
            rs.Close()
            rselq.Close()
        End If
    End Sub
    ''' <summary>
    ''' Ticking enables the ledger lookup and focuses it. Unticking clears the name, so the next
    ''' print covers all ledgers, and calls gridvis on the lookup.
    ''' </summary>
    Private Sub chkledger_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkledger.CheckedChanged
        If chkledger.Checked = True Then
            gridledger.Enabled = True
            gridledger.TextBox1.Focus()
        Else
            gridledger.Enabled = False
            gridledger.TextBox1.Text = ""
            gridledger.gridvis()
        End If
    End Sub
    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enter in the lookup box moves focus to the print button rather than printing immediately.
    ''' </summary>
    Private Sub gridledger_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridledger.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Ticks or unticks all five transaction-type boxes together. Of these, the purchase, payment
    ''' and receipt boxes decide which entries the detail report stages.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If chkall.Checked = True Then
            'made checked for alll type
            chksaletyp.Checked = True
            chkpurtyp.Checked = True
            chkrectyp.Checked = True
            chkpaytyp.Checked = True
            chkdedtype.Checked = True
        Else
            'made unchected for alll type
            chksaletyp.Checked = False
            chkpurtyp.Checked = False
            chkrectyp.Checked = False
            chkpaytyp.Checked = False
            chkdedtype.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' The summary always covers every ledger, so the ledger choice is cleared and locked while it
    ''' is selected.
    ''' </summary>
    Private Sub rbdtnsummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnsummary.CheckedChanged
        If rbdtnsummary.Checked = True Then
            chkledger.Enabled = False
            gridledger.TextBox1.Enabled = False
            chkledger.Checked = False
            gridledger.TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Runs on both check and uncheck, so switching to or from detail mode unlocks the ledger
    ''' lookup and clears any previous name.
    ''' </summary>
    Private Sub rbdtndetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtndetail.CheckedChanged
        chkledger.Enabled = True
        gridledger.TextBox1.Enabled = True
        gridledger.TextBox1.Text = ""
    End Sub
    ''' <summary>
    ''' Shows the ledger panel by widening the form to 763. Panel1 and the title follow the form
    ''' width.
    ''' </summary>
    Private Sub btnledger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnledger.Click
        panelledger.Visible = True
        Me.Width = 763
        lbltitle.Width = 763
        Panel1.Width = 747
    End Sub

    ''' <summary>
    ''' Restores the narrow 630 layout used at load.
    ''' </summary>
    Private Sub btnpanelexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpanelexit.Click
        panelledger.Visible = False
        Me.Width = 630
        lbltitle.Width = 630
        Panel1.Width = 614
    End Sub

    ''' <summary>
    ''' Unticks every ledger in chklistboxfill. The loop runs i from 0 to n but leaves at i = n, so
    ''' the indexes used are 0 to n-1, and an empty list exits at once.
    ''' </summary>
    Private Sub rbdtnunselect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnunselect.CheckedChanged
        Dim n As Integer
        Dim i As Integer
        Dim T As Integer
        n = chklistboxfill.Items.Count
        If rbdtnunselect.Checked = True Then
            For i = 0 To n
                If i = n Then
                    Exit Sub
                Else
                    chklistboxfill.SetItemChecked(i, False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Ticks every ledger in chklistboxfill, using the same 0 to n-1 walk as the unselect handler.
    ''' </summary>
    Private Sub rbdtnselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnselectall.CheckedChanged
        Dim n As Integer
        Dim i As Integer
        Dim T As Integer
        n = chklistboxfill.Items.Count
        If rbdtnselectall.Checked = True Then
            For i = 0 To n
                If i = n Then
                    Exit Sub
                Else
                    chklistboxfill.SetItemChecked(i, True)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each panel's Paint event calls GropboxRePaint with that panel, and the form's Paint calls
    ''' FormRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub panelledger_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelledger.Paint
        GropboxRePaint(panelledger)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Ledger_Report_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent, so the controls it receives already exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Persists the output type on every change. An emptied box is saved as "WIN", matching the
    ''' default used at load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "WIN")
        Else
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Saves the name-column width. An empty box is stored as "25", the value the print code also
    ''' uses for an empty box.
    ''' </summary>
    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "Led_Nme_SZ", "Led Nme SZ", "25")
        Else
            INIWrite(sPath, "Led_Nme_SZ", "Led Nme SZ", ItmSZ.Text)
        End If
    End Sub

    ''' <summary>
    ''' Saves the description-column width with the same empty-means-25 rule.
    ''' </summary>
    Private Sub txtDescSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescSZ.TextChanged
        If txtDescSZ.Text = "" Then
            INIWrite(sPath, "Led_Des_SZ", "Led Des SZ", "25")
        Else
            INIWrite(sPath, "Led_Des_SZ", "Led Des SZ", txtDescSZ.Text)
        End If
    End Sub

    ''' <summary>
    ''' The closing column is allowed only with date sorting. Leaving date order unticks and
    ''' disables it, because CL values form a running balance only in the date order used to compute
    ''' them.
    ''' </summary>
    Private Sub rbdtndate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtndate.CheckedChanged
        If rbdtndate.Checked = True Then
            chkclosingbal.Enabled = True
        Else : chkclosingbal.Checked = False
            chkclosingbal.Enabled = False
        End If
    End Sub

    Private Sub rbdtnprinteng_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnprinteng.CheckedChanged

    End Sub

    Private Sub Panel9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub rbdtnvoucher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnvoucher.CheckedChanged
        If rbdtnvoucher.Checked = True Then

        End If

    End Sub
End Class
End Namespace
