' Builds a trial balance report for a chosen date range and exports it as HTML, plain text or
' Excel. On load the form sets the date pickers, restores the output format from an INI file,
' shows the user's rights and makes sure a tempdb work table exists. The print button rebuilds the
' balance table through a fixed sequence of SQL updates: clear, copy ledgers, zero the movement
' columns, then fill the opening balance, period movements and closing balance. It then picks a
' two-column or seven-column layout, registers that layout in R_Set1 under the name LedRPT, and
' passes both recordsets to ks002Lib for export. Changing the format combo writes the choice back
' to the same INI key, so the next load starts with it.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    Dim type(1000), nm(1000) As String
    Dim bal(1000) As Double
    Dim tempbal As Double = 0
    Dim DRCR As String = ""
    ''' <summary>
    ''' INI file shared by the load handler and ComboBox1_TextChanged, both using section
    ''' Trial_RPT_Type and key Trial RPT Type for the report format.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim totcr As Double = 0, totdr As Double = 0, totc As Double = 0
    Dim opbal3 As Double = 0

    Private Sub TrialBalance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call CenterForm(Me)  ' its used for same screen open in center
        Call ServerDate() 'Assign server date
        ' Inside the period the range runs to the server date, otherwise it covers the whole
        ' period; the from picker is overwritten again with AccPeriodFromDt further down, so only
        ' the to-date choice here lasts.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' A stored WIN or an empty value both give WIN, and any other stored text is shown as is.
        ' Setting the text can fire ComboBox1_TextChanged, which writes the value back to the same
        ' key.
        sValue = INIRead(sPath, "Trial_RPT_Type", "Trial RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        ' Get_Right fills URights, which is then turned into a letter string; for example add and
        ' print rights only give "AP".
        Call Get_Right(UserCode, MDIParent1.TrialBalanceToolStripMenuItem.Tag, branch, 1, URights)
        Dim rights As String = ""
        If URights.Add = 1 Then rights = rights & "A"
        If URights.Edit = 1 Then rights = rights & "E"
        If URights.Del = 1 Then rights = rights & "D"
        If URights.Fshow = 1 Then rights = rights & "F"
        If URights.VEIW = 1 Then rights = rights & "V"
        If URights.Printing = 1 Then rights = rights & "P"
        LblRight.Text = rights
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' This last check decides the button state on load: it is enabled when the user has the
        ' printing, add or edit right.
        If URights.Printing = 0 And URights.Edit = 0 And URights.Add = 0 Then
            btnprint1.Enabled = False
        Else
            btnprint1.Enabled = True
        End If
        rbtBalance.Checked = True
        ' The tempdb table is created only when no table of that name exists, so repeated loads do
        ' not fail on an existing table.
        sql = " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_TredingAc') "
        sql = sql & " CREATE TABLE tempdb.dbo.Rpt_TredingAc ([AutoNo] [int] NULL, [CrLednm] [varchar](50), [DrLednm] [varchar](50), [CrAmt] [float], [DrAmt] [float], [Cr]  [varchar](20), [Dr]  [varchar](20),[UserHost] [varchar](50))"
        cn1.Execute(sql)
        dtpickerfrom.Value = AccPeriodFromDt
        dtpickerfrom.Enabled = True
        sql = "UPDATE TRNLEDGER SET DATA ='PAY' WHERE ETYP='PAY' AND   ENTNO IN (SELECT ENTNO FROM TrnPayRec WHERE ISEDITDEL ='C' AND ETYP='PAY')"
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before frmset so the controls exist when the form is set up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The click re-checks only the print right, so a user whose button was enabled on load
        ' through add or edit rights alone finds it disabled here and nothing runs.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        Dim i As Integer
        Dim fr, ts, qry As String
        Dim rs1, RS As ADODB.Recordset
        RS = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        fr = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        ts = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        qry = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
        RS.Open(qry, cn1, 1, 1)
        t2 = "DATE : " & fr & " TO " & ts & ""
        ' With no MstCmp row the report stops here, before the balance table is touched. The
        ' CmpNme value of the first row becomes the first heading passed to the exporters.
        If RS.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            RS.Close()
            Exit Sub
        End If
        t1 = RS.Fields("CmpNme").Value
        cn.Close()
        RS.Close()
        hfqry = ""

        ' The balance table is emptied fully and rebuilt from MstLedger on every run, so its
        ' contents always reflect the last report built.
        qry = "delete from balance"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        d = cmd.ExecuteNonQuery
        cn.Close()
        qry = "INSERT INTO balance(ledcd, lednm, balop, opcrdr, sale, pur, pay, rec, saleret, purret, Group1, SubGroup, A1, A2, A3, A4, A5, A6) " & _
            "Select DISTINCT MstLedger.CdLed, MstLedger.LedNmE, MstLedger.OpeBal, MstLedger.CrDr, '0' AS sale, '0' AS purchase, '0' AS payment," & _
            "'0' AS receipt, '0' AS saleret, '0' AS purret, MstGrp.GrpNmE, MstSub.SubNme, " & _
            "MstLedger.Address1, MstLedger.Address2, MstLedger.City, MstLedger.State, MstLedger.Phone, MstLedger.Mobile " & _
            "FROM dbo.MstLedger LEFT OUTER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp LEFT OUTER JOIN MstSub ON " & _
            "MstLedger.CdSub = MstSub.CdSub Where MstLedger.LedNme Not In ('OPENING BALANCE')"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        i = cmd.ExecuteNonQuery
        cn.Close()

        ' Sale and pur are never set again after this, so they stay 0 in every later formula.
        qry = "update balance set sale = 0,pur=0,pay=0,rec=0,LastBal=0"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        i = cmd.ExecuteNonQuery
        cn.Close()
        ' BalOp is replaced by debits minus credits dated before the from date, so the OpeBal
        ' copied from MstLedger does not survive; positive means a debit balance. A ledger with no
        ' earlier entries gets NULL, cleared by the Isnull update below.
        qry = "update Balance set Balance.BalOp = (Select sum(Trnledger.DrAmt - TrnLedger.CrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt< @fr)"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        cmd.Parameters.AddWithValue("@fr", fr)
        i = cmd.ExecuteNonQuery
        cn.Close()

        ' Pay is the sum of credits and Rec the sum of debits within the range, both ends
        ' included. The from and to dates go in as dd/mmm/yyyy strings for SQL Server to compare
        ' with LedDt.
        qry = "update Balance set Balance.Pay = (Select sum(TrnLedger.CrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt>= @fr and TrnLedger.LedDt<= @ts)"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        cmd.Parameters.AddWithValue("@fr", fr)
        cmd.Parameters.AddWithValue("@ts", ts)
        i = cmd.ExecuteNonQuery
        cn.Close()

        qry = "update Balance set Balance.Rec = (Select sum(TrnLedger.DrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt>= @fr and TrnLedger.LedDt<= @ts)"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        cmd.Parameters.AddWithValue("@fr", fr)
        cmd.Parameters.AddWithValue("@ts", ts)
        i = cmd.ExecuteNonQuery
        cn.Close()

        qry = "update balance set BalOp = Isnull(BalOp,0),Pay=Isnull(Pay,0),Rec=Isnull(Rec,0)"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        i = cmd.ExecuteNonQuery
        cn.Close()


        ' Example: BalOp 500, Pay 200, Rec 50 gives LastBal 350.
        qry = "update Balance set LastBal = BalOp-pay+rec"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        i = cmd.ExecuteNonQuery
        cn.Close()

        qry = "update balance set LastBal = 0 where LastBal IS NULL"
        cn.Open()
        cmd = New System.Data.SqlClient.SqlCommand(qry, cn)
        i = cmd.ExecuteNonQuery
        cn.Close()
        Dim CSale As Double = 0, CRec As Double = 0, Ctqty As Double = 0
        Dim csalert As Double = 0
        ' This final formula decides LastBal; with sale and pur at 0 it gives the same value as
        ' the update above, e.g. 350.
        cn1.Execute("UPDATE balance SET Lastbal = Balop + sale - pur - pay + rec")
        ' Balance mode shows only closing debit and credit: LastBal 350 gives DrBal 350 and CrBal
        ' 0, LastBal -120 gives DrBal 0 and CrBal 120. Ledgers whose BalOp, Rec and Pay are all 0
        ' are left out.
        If rbtBalance.Checked = True Then
            qry = "SELECT Lednm, DrBal = (Select Case When LastBal>0 Then abs(LastBal) Else 0 End)," & _
           "CrBal = (Select Case When LastBal<0 Then abs(LastBal) Else 0 End) FROM dbo.Balance " & _
           "Where abs(balop)+abs(rec)+abs(pay)<>0 Order By Lednm"

            RS.Open(qry, cn1, 1, 1)

            ' If the filter leaves no ledger, the run stops before R_Set1 is changed.
            If RS.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                RS.Close()
                Exit Sub
            End If
            ' Old LedRPT rows are removed first so the layout holds only the columns inserted
            ' below; each call pairs a query column with its heading.
            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")
            Call Inst_RSet1("Lednm", "Ledger Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("DrBal", "Debit", 15, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("CrBal", "Credit", 15, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")

        Else
            ' The detailed mode splits the opening balance and the closing balance into debit and
            ' credit columns the same way, with Dr as sale plus rec and Cr as pur plus pay between
            ' them.
            qry = "SELECT Lednm,  DrOpn = (Select Case When BalOp>0 Then abs(BalOp) Else 0 End)," & _
             "CrOPn = (Select Case When BalOp<0 Then abs(BalOp) Else 0 End), Sale + rec AS Dr, pur + pay AS Cr, " & _
             "DrBl = (Select Case When LastBal>0 Then abs(LastBal) Else 0 End)," & _
             "CrBl = (Select Case When LastBal<0 Then abs(LastBal) Else 0 End) FROM dbo.Balance " & _
             "Where abs(balop)+abs(rec)+abs(pay)<>0 Order By Lednm"

            RS.Open(qry, cn1, 1, 1)

            If RS.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                RS.Close()
                Exit Sub
            End If
            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")
            Call Inst_RSet1("Lednm", "Ledger Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("Dropn", "Debit", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("Cropn", "Credit", 12, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("Dr", "Dr", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("Cr", "Cr", 12, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("DrBl", "Debit", 12, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Call Inst_RSet1("CrBl", "Credit", 12, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
        End If
        ' The layout rows are read back in AutoNo order and handed to Set_Repot_Format before any
        ' export, so the export uses this run's columns.
        qry = "select * from R_Set1 where reportname='LedRPT' order by AutoNo"

        rs1.Open(qry, cn1, 1, 1)
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            RS.Close()
            Exit Sub
        End If
        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\3.html"

        guj = gujfontnm
        num = gujfontdigit
        t3 = "Trial Balance"
        Call ServerDate() 'Assign server date
        ' WIN writes the HTML file and opens FrmBrowser, DOS writes a text file and starts
        ' dpnt.exe on it, EXCEL exports directly; any other text produces no output and only
        ' closes the recordsets.
        If ComboBox1.Text = "WIN" Then
            ks002Lib.HTML_Export(RS, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            ks002Lib.Text_Rpt(RS, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            ks002Lib.Excel_Export(RS, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        RS.Close()
        rs1.Close()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Each panel's paint event calls GropboxRePaint for that panel, and the form's own paint calls
    ''' FormRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub


    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Ledger_Report_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub


    ''' <summary>
    ''' An emptied combo is stored as WIN, matching how the load handler treats an empty value.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "Trial_RPT_Type", "Trial RPT Type", "WIN")
        Else
            INIWrite(sPath, "Trial_RPT_Type", "Trial RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
End Class
End Namespace
