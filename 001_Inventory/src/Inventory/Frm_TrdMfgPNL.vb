' Builds a Trading and Manufacturing report that lists the debit or credit closing balance of
' every purchase-book and sales-book ledger over a chosen date range. Load sets the default dates
' and the remembered output format, and reads the user's rights. The print handler rebuilds the
' shared "balance" scratch table with a fixed chain of SQL statements, each depending on the one
' before. It then defines the report columns in R_Set1 and sends the result to HTML, text or
' Excel. Changing the format combo box saves the choice back to the INI file.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_TrdMfgPNL

	''' <summary>
	''' Report header lines: t1 is the company name, t2 the date range and t3 the title; t4 and t5
	''' are passed to the exporters without being set here.
	''' </summary>
	Dim hfqry, t1, t2, t3, t4, t5, guj, num As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dt As String
	Dim lednme As String
	Dim billchq As String
	Dim dramt As Double
	Dim rmk As String
	Dim i, j, d As Integer
	Dim type(1000), nm(1000) As String
	Dim bal(1000) As Double
	Dim tempbal As Double = 0
	Dim DRCR As String = ""
    Dim DRC As String
	Dim temno As Integer
    Dim hfqry1 As String
    ''' <summary>
    ''' INI file that keeps the last chosen output format between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right in Load and checked again before printing.
    ''' </summary>
    Private URights As URR
    Private Sub TrdMfgPNL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        ' Inside the financial period the range runs from its start to the server's current date;
        ' outside it, the whole period is shown.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Text = CStr(todate)
        End If
        sValue = INIRead(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        Call Get_Right(UserCode, MDIParent1.PaymentReceiptReportToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds one letter per granted right, e.g. Add=1 and Printing=1 give "AP".
        Dim rightsText = ""
        If URights.Add = 1 Then rightsText = rightsText & "A"
        If URights.Edit = 1 Then rightsText = rightsText & "E"
        If URights.Del = 1 Then rightsText = rightsText & "D"
        If URights.Fshow = 1 Then rightsText = rightsText & "F"
        If URights.VEIW = 1 Then rightsText = rightsText & "V"
        If URights.Printing = 1 Then rightsText = rightsText & "P"
        LblRight.Text = rightsText
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then Exit Sub
    End Sub
	
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

	Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click

        ' Rights are checked again here, so the button cannot print even if it was re-enabled
        ' elsewhere.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        Dim rs, rst As New Recordset
        Dim TDate As String
        Dim FDate As String
		Dim sql As String
		Dim j, k As Integer
        Dim opbl, pur, sal, rcpt, pmnt As Double
        Dim FamilyArray() As String
		' TDate holds the start date and FDate the end date, as dd/mmm/yyyy strings used as SQL
		' parameters.
		TDate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
		FDate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
		
        sql = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
		rs.Open(sql, cn1, CursorTypeEnum.adOpenDynamic)
        t2 = "DATE : " & TDate & " TO " & FDate & ""
		t3 = "Trading & Manufacturing Account"
		If rs.EOF Then
			MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
			rs.Close()
			Exit Sub
		Else
			
			' Closes cn first so that the later cn.Open calls do not fail on a connection that is
			' already open.
			cn.Close()
			t1 = rs.Fields("CmpNme").Value
			rs.Close()
			
			hfqry = ""
			
			' The scratch table is emptied on every run, so each report starts only from the rows
			' inserted below.
			sql = "delete from balance"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			d = cmd.ExecuteNonQuery
			cn.Close()
			
            ' One row per distinct ledger, except the "OPENING BALANCE" ledger, with all movement
            ' columns set to zero placeholders.
            sql = "INSERT INTO balance(ledcd, lednm, balop, opcrdr, sale, pur, pay, rec, saleret, purret, Group1, SubGroup, A1, A2, A3, A4, A5, A6) Select DISTINCT MstLedger.CdLed, MstLedger.LedNmE, MstLedger.OpeBal, MstLedger.CrDr, '0' AS sale, '0' AS purchase, '0' AS payment,'0' AS receipt, '0' AS saleret, '0' AS purret, MstGrp.GrpNmE, MstSub.SubNme, MstLedger.Address1, MstLedger.Address2, MstLedger.City, MstLedger.State, MstLedger.Phone, MstLedger.Mobile FROM dbo.MstLedger LEFT OUTER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp LEFT OUTER JOIN MstSub ON MstLedger.CdSub = MstSub.CdSub Where MstLedger.LedNme Not In ('OPENING BALANCE')"
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            i = cmd.ExecuteNonQuery
            cn.Close()


            ' Replaces the group with a name derived from the ledger's account-type code. The
            ' first matching WHEN wins, and codes with no match keep the existing value.
            sql = "Update Balance Set Group1=  (Select case  When Accty = 'SC' Then 'Sundary Creditors' when AccTy = 'CB' Then 'CASH BOOK' WHEN aCCTy = 'BB' Then 'BANK BOOK' WHEN aCCTy = 'SC' Then 'SUNDRY CREDITORS' WHEN aCCTy = 'SD' Then 'SUNDRY DEBITORS' WHEN aCCTy = 'BR' Then 'BROKER' WHEN ACCTy = 'SM' Then 'SALESMAN' WHEN ACCTy = 'PB' Then 'PURCHASE BOOK' WHEN ACCTy = 'SB' Then 'SALES BOOK' WHEN ACCTy = 'JB' Then 'J.V.BOOK' WHEN ACCTy = 'PO' Then 'PROPRIETOR' WHEN ACCTY = 'PR' Then 'PARTNER' else group1 end) From MstLedger Where MstLedger.Lednme=Balance.Lednm"
            cn1.Execute(sql)

            ' Does the same for SubGroup, which is the column the final SELECT filters on, so only
            ' ledgers typed PB or SB reach the report.
            sql = "Update Balance Set SubGroup=  (Select case  When Accty = 'SC' Then 'Sundary Creditors' When AccTy = 'CB' Then 'CASH BOOK' WHEN ACCTy = 'BB' Then 'BANK BOOK' WHEN ACCTy = 'SC' Then 'SUNDRY CREDITORS' WHEN ACCTy = 'SD' Then 'SUNDRY DEBITORS' WHEN ACCTy = 'BR' Then 'BROKER' WHEN ACCTy = 'SM' Then 'SALESMAN' WHEN ACCTy = 'PB' Then 'PURCHASE BOOK' WHEN ACCTy = 'SB' Then 'SALES BOOK' WHEN ACCTy = 'JB' Then 'J.V.BOOK' WHEN ACCTy = 'PO' Then 'PROPRIETOR' WHEN ACCTY = 'PR' Then 'PARTNER' else Subgroup end) From MstLedger Where MstLedger.Lednme=Balance.Lednm"
            cn1.Execute(sql)

			' sale and pur stay zero from here on, so they add nothing to the LastBal formula
			' further down.
			sql = "update balance set sale = 0,pur=0,pay=0,rec=0,LastBal=0"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			i = cmd.ExecuteNonQuery
			cn.Close()
			
			' Overwrites the master opening balance with the net of all entries dated before the
			' start date. A ledger with no earlier entries gets NULL here.
			sql = "update Balance set Balance.BalOp = (Select sum(Trnledger.DrAmt - TrnLedger.CrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt< @FromDt)"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			cmd.Parameters.AddWithValue("@FromDt", TDate)
			j = cmd.ExecuteNonQuery
			cn.Close()
			
			' Pay is the sum of credits and Rec the sum of debits inside the inclusive date range.
			sql = "update Balance set Balance.Pay = (Select sum(TrnLedger.CrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt>= @FromDt and TrnLedger.LedDt<= @ToDt)"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			cmd.Parameters.AddWithValue("@FromDt", TDate)
			cmd.Parameters.AddWithValue("@ToDt", FDate)
			j = cmd.ExecuteNonQuery
			cn.Close()
			sql = "update Balance set Balance.Rec = (Select sum(TrnLedger.DrAmt) FROM TrnLedger Where TrnLedger.CdAcc=Balance.LedCd And TrnLedger.LedDt>= @FromDt and TrnLedger.LedDt<= @ToDt)"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			cmd.Parameters.AddWithValue("@FromDt", TDate)
			cmd.Parameters.AddWithValue("@ToDt", FDate)
			j = cmd.ExecuteNonQuery
			cn.Close()

			
            ' The SUM subqueries return NULL when a ledger has no matching rows; this turns those
            ' into 0 so the arithmetic below works.
            sql = "update balance set BalOp = Isnull(BalOp,0),Pay=Isnull(Pay,0),Rec=Isnull(Rec,0)"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			i = cmd.ExecuteNonQuery
			cn.Close()
			sql = "update Balance set LastBal = BalOp-pay+rec"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			j = cmd.ExecuteNonQuery
			cn.Close()
			sql = "update balance set LastBal = 0 where LastBal IS NULL"
			cn.Open()
			cmd = New SqlCommand(sql, cn)
			i = cmd.ExecuteNonQuery
			cn.Close()
			
			opbl = 0
			pmnt = 0
			rcpt = 0
			pur = 0
            sal = 0

            ' Final balance. For example, BalOp 500, pay 200 and rec 50 give 350, which appears as
            ' DrBal 350; a result of -120 appears as CrBal 120.
            cn1.Execute("UPDATE balance SET Lastbal = Balop + sale - pur - pay + rec")
            ' Ledgers with no opening balance and no movement in the range are left out by the
            ' abs() sum test.
            sql = "SELECT Lednm, DrBal = (Select Case When LastBal>0 Then abs(LastBal) Else 0 End),CrBal = (Select Case When LastBal<0 Then abs(LastBal) Else 0 End) FROM dbo.Balance Where SubGroup in ('PURCHASE BOOK','SALES BOOK') and  abs(balop)+abs(rec)+abs(pay)<>0 Order By Lednm"
            rs.Open(sql, cn1, CursorTypeEnum.adOpenDynamic)

			If rs.EOF Then
				MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
				rs.Close()
				Exit Sub
			Else
                ' Rebuilds the column layout for "LedRPT" from scratch, so rows from earlier runs
                ' do not add columns.
                cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")

                Inst_RSet1("Lednm", "Ledger Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N")
                Inst_RSet1("DrBal", "Debit", 15, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N")
                Inst_RSet1("CrBal", "Credit", 15, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N")

                ' The format recordset is read in AutoNo order, so columns appear in the order the
                ' three Inst_RSet1 calls inserted them.
                sql = "select * from R_Set1 where reportname='LedRPT' order by AutoNo"
                rst.Open(sql, cn1, CursorTypeEnum.adOpenDynamic)
                If rst.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Information)
                    rs.Close()
                    rst.Close()
                    Exit Sub
                End If
                ks002Lib.Set_Repot_Format(rst)
                iERepoFileName = "C:\temp1\3.html"

                guj = gujfontnm
                num = gujfontdigit
                ServerDate()
                ' Any text other than WIN, DOS or EXCEL produces no output, and the recordsets are
                ' just closed.
                If ComboBox1.Text = "WIN" Then
                    ks002Lib.HTML_Export(rs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", , , , 10, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then
                    ks002Lib.Text_Rpt(rs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    ' The DOS format writes a text file and hands it to an external program in
                    ' C:\Temp1.
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", , , , , , 1, , , , , )
                End If
                rs.Close()
                rst.Close()
            End If
        End If
	End Sub
	
	Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
	End Sub
	
	Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
		GropboxRePaint(Panel1)
	End Sub
	Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
		GropboxRePaint(Panel5)
	End Sub
	Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
		GropboxRePaint(Panel3)
	End Sub
	Private Sub Ledger_Report_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		FormRePaint(Me)
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            ' An empty selection is stored as "WIN", matching the default that Load applies.
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "WIN")
        Else
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", ComboBox1.Text)
        End If
    End Sub
End Class
End Namespace
