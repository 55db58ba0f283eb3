' Reconciles one bank ledger account against its bank statement and prints either a reconciliation
' or a statement. Pressing Enter in the bank name box computes the book balance and, in Edit mode,
' fills dgvReco from TrnLedger using the chosen type and status filters. The user toggles Status
' and sets pass dates through the floating picker dtpReco, and btnSave_Click writes every grid row
' back by its Etyp, EntNo and Serial key. The insert panel adds Bor, Bop, Bdr and Bcr adjustment
' entries, taking the entry number from Recocode through the shared field E_EntNo. Printing
' rebuilds the OneAcc table in tempdb with an opening row, one row per transaction and a closing
' row, then exports it in the format named by ComboBox1, which an INI file keeps between sessions.
' Each action looks the bank name up again, so the bank box must hold a ledger name before
' loading, adding entries or printing.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_BankReconciliation

    ''' <summary>
    ''' Dts holds the one "Reco" table the grid is bound to; GridtxtBankName_TKeyPress clears it and
    ''' has Adp refill it each time a bank is loaded, and Dtv is pointed at that same table.
    ''' </summary>
    Dim Dtv As DataView = New DataView() ' DataView Object
    Dim Dts As DataSet = New DataSet() ' DataSet Object
    Dim Adp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter

    Private hfqry As String
    ''' <summary>
    ''' t1, t2 and t3 carry the report headings built in btnprint1_Click: the company name, the
    ''' date-range line and the title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5, guj, num As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim dt, lednme, billchq As String
    Dim dramt As Double
    Dim rmk As String
    Dim i, j, d As Integer
    Dim [type](1000), nm(1000) As String
    Dim bal(1000) As Double
    Dim tempbal As Double = 0
    Dim DRCR As String = ""
    Private DRC As String

    'Variables For INI File Set
    Dim temno As Integer
    Dim hfqry1 As String


    ''' <summary>
    ''' The report output type is read from this INI file on load and written back on every change
    ''' of ComboBox1, so the last choice is offered again next time.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim Pline As Integer = 0

    Dim DsCName As DataSet = New DataSet
    Dim Dset As DataSet = New DataSet

    ''' <summary>
    ''' Shared between methods: btnSave_Click overwrites both for each grid row, while Recocode puts
    ''' the new entry number into E_EntNo for btnSave2_Click to read, leaving it empty when no
    ''' number could be made.
    ''' </summary>
    Dim E_Etyp As String = ""
    Dim E_EntNo As String = ""

    ''' <summary>
    ''' Filled by Get_Right in the load handler; its Printing flag enables or blocks btnprint1, and
    ''' its other flags only feed the letter code in LblRight.
    ''' </summary>
    Dim URights As URR


    ''' <summary>
    ''' frmset runs after InitializeComponent because the form's controls exist only once that call
    ''' has created them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Connects, picks the default date range, restores the report type, points the three lookup
    ''' boxes at MstLedger, reads the user's rights and puts the form in Edit mode with the pending
    ''' filter.
    ''' </summary>
    Private Sub BankReconciliation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call condb()

        CenterForm(Me)

        Call ServerDate()

        ' When the current time falls inside the fromdate to todate period, the range ends at the
        ' server date; otherwise it spans the whole period, so a session outside the period still
        ' sees all of it.
        If Now() >= fromdate And Now() <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If


        ' A missing or empty value falls back to WIN; any other stored text, even one matching no
        ' export branch, goes into the combo unchanged.
        sValue = INIRead(sPath, "Reconciliation_RPT_Type", "Reconciliation RPT Type", "")

        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"

        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        '----- Searching Features' txtbox Properties ----
        GridtxtBankName.fieldnm = "Lednme"
        ' The bank box lists only ledgers whose Accty is 'BB', while the search box and the
        ' account box on the insert panel list every ledger name.
        GridtxtBankName.TabNm = "mstledger"
        GridtxtBankName.DbQuery = "SELECT DISTINCT Lednme from mstledger Where Accty='BB'"

        GridtxtAcc.fieldnm = "Lednme"
        GridtxtAcc.TabNm = "mstledger"
        GridtxtAcc.DbQuery = "SELECT DISTINCT Lednme from mstledger"

        gridtxtAccountName.fieldnm = "Lednme"
        gridtxtAccountName.TabNm = "mstledger"
        gridtxtAccountName.DbQuery = "SELECT DISTINCT Lednme from mstledger"
        '-------------------------------------------------------
        Get_Right(UserCode, MDIParent1.PaymentReceiptReportToolStripMenuItem.Tag, branch, 1, URights)

        ' Each granted right adds one letter in a fixed order; for example a user with only Add
        ' and Printing sees "AP" in LblRight.
        Dim S1 As String = ""
        If URights.Add = 1 Then
            S1 = S1 & "A"
        End If
        If URights.Edit = 1 Then
            S1 = S1 & "E"
        End If
        If URights.Del = 1 Then
            S1 = S1 & "D"
        End If
        If URights.Fshow = 1 Then
            S1 = S1 & "F"
        End If
        If URights.VEIW = 1 Then
            S1 = S1 & "V"
        End If
        If URights.Printing = 1 Then
            S1 = S1 & "P"
        End If

        LblRight.Text = S1
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' rbtPending and rbtBoth are both left checked, so they sit in different option groups:
        ' the first sets the status filter and the second the entry-type filter used when the grid
        ' is loaded.
        rbtPending.Checked = True
        rbtBoth.Checked = True

        rbtEdit.Checked = True

        ' The picker stays hidden until Enter is pressed on a Status or Pass.Date cell of the
        ' grid.
        dtpReco.Visible = False

        txtChq.Enabled = False
        txtAmt.Enabled = False
        GridtxtAcc.Enabled = False

        ' Printing defaults to the reconciliation layout rather than the bank statement.
        rbtReconciliation.Checked = True

        btnSave.Enabled = False

        ' Applies the same panel rule as rbtEdit_CheckedChanged so the panels match the Edit mode
        ' chosen above.
        If rbtEdit.Checked = True Then
            Panel6.Enabled = True
            Panel5.Enabled = False
            Panel9.Enabled = False
        Else
            Panel6.Enabled = False
            btnSave.Enabled = False
            Panel5.Enabled = True
            Panel9.Enabled = True
        End If

        dtpickerfrom.Focus()

    End Sub

    ''' <summary>
    ''' Builds the print data: checks the print right, confirms the bank, empties the tempdb OneAcc
    ''' table, writes an opening row, one row per matching transaction and a closing row, defines
    ''' the report columns in R_Set1 and exports. rbtBankStatement selects the bank statement;
    ''' otherwise a reconciliation as on the "to" date is produced.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click

        ' The right is checked again at click time; without Printing the button is disabled and
        ' nothing runs.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        Dim sql As String
        Dim BnkNo As Integer
        Dim BookBalance, ClosingBalance As Double

        ' This lookup only proves the bank ledger exists; an unknown name stops the method before
        ' the temp table is touched.
        sql = "Select CdLed From MstLedger Where LedNme= @LedNme"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)

        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()

        dr.Read()

        If dr.HasRows Then
            BnkNo = Val(dr(0))
        Else
            MsgBox("Enter Proper Bank Name ! ! !", , MsgTitle)
            GridtxtBankName.Focus()
            dr.Close()
            cn.Close()
            Exit Sub
        End If

        cn.Close()

        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim fromdate, todate As String

        ' These locals hide the period dates used in the load handler; here they hold the pickers'
        ' dates as day, month-name and year text for the transaction filters and headings.
        fromdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        todate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        sql = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "

        rs1.Open(sql, cn1, 1, 1)

        If rs1.EOF Then
            MsgBox(" Record Not Found ", 16)
            rs1.Close()
            Exit Sub
        End If
        t1 = rs1.Fields("CmpNme").Value ' For Company Name

        cn.Close()
        rs1.Close()

        ' The temp table is emptied first so the report holds only this run's rows; d receives the
        ' number of rows removed.
        sql = "delete from tempdb.dbo.OneAcc"
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        d = cmd.ExecuteNonQuery
        cn.Close()

        ' Statement opening takes entries marked cleared, dated on or before the "from" date and
        ' cleared before it, plus
        ' every Opn entry whatever its dates. The reconciliation figure instead takes all book
        ' entries up to the "to" date. The Bor, Bop, Bdr and Bcr types are left out of it because
        ' they exist only to reconcile.
        If rbtBankStatement.Checked Then
            sql = "Select Sum(TrnLedger.DrAmt-TrnLedger.CrAmt) From TrnLedger,MstLedger " & _
            "Where TrnLedger.CdAcc = MstLedger.CdLed And TrnLedger.Etyp In ('Opn','Pay','Rec','Bor','Bop','Bdr','Bcr') " & _
            "And MstLedger.LedNme = @LedNme " & _
            "And ((TrnLedger.LedDt <= '" & Format(dtpickerfrom.Value, "MM/dd/yyyy") & "' And TrnLedger.ClearingDt < '" & Format(dtpickerfrom.Value, "MM/dd/yyyy") & "' And IsNull(TrnLedger.Status,0)='1') or Etyp ='Opn')"
        Else
            sql = "Select Sum(TrnLedger.DrAmt-TrnLedger.CrAmt) From TrnLedger,MstLedger " & _
            "Where TrnLedger.CdAcc = MstLedger.CdLed And TrnLedger.Etyp Not In ('Bor','Bop','Bdr','Bcr') " & _
            "And MstLedger.LedNme = @LedNme " & _
            "And TrnLedger.LedDt <= '" & Format(dtpickerto.Value, "MM/dd/yyyy") & "'"
        End If

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)
        cn.Open()
        ' Formatting to "0.00" and storing the result back into a Double rounds the sum to two
        ' decimals, e.g. 1234.567 becomes 1234.57.
        BookBalance = Format(NullNum(cmd.ExecuteScalar), "0.00")

        cn.Close()
        Dim DrValue As Double = 0
        Dim CR As Double = 0

        ' The signed balance goes to one side only: +500 gives Dr 500 and Cr 0, -500 gives Dr 0
        ' and Cr 500, and zero leaves both at zero.
        If BookBalance > 0 Then
            DrValue = BookBalance
            CR = 0
        End If

        If BookBalance < 0 Then
            DrValue = 0
            CR = Math.Abs(BookBalance)
        End If

        ' The opening row is typed 'Opn' so the reconciliation total further down can leave it
        ' out.
        If rbtBankStatement.Checked Then
            sql = " Insert Into TempDb.dbo.OneAcc(Dt,RefNm,Dr,Cr,BilChq,Typ1) Values(Null,'Opening Balance '," & DrValue & "," & CR & ",'','Opn')"
        Else
            sql = " Insert Into TempDb.dbo.OneAcc(Dt,RefNm,Dr,Cr,BilChq,Typ1) Values(Null,'Balance As Per Bank Book'," & DrValue & "," & CR & ",'','Opn')"
        End If

        cn1.Execute(sql)

        ' Rows belong to the bank through CdAcc, and the join on CdRef supplies the other party's
        ' ledger name shown in the report.
        sql = " SELECT TrnLedger.LedDt,  MstLedger.LedNme, TrnLedger.DrAmt,TrnLedger.CrAmt , TrnLedger.ChqNo, ClearingDt ,TrnLedger.Etyp,TrnLedger.Entno,TrnLedger.Serial" & _
        " FROM TrnLedger Join MstLedger on TrnLedger.CdRef=MstLedger.CdLed" & _
        " Where CdAcc in (Select CdLed From MstLedger Where LedNme =@LedNme)"
        sql = sql & " And TrnLedger.Etyp in ('Rec','Pay','Bor','Bop','Bdr','Bcr') "

        ' Statement mode takes cleared entries whose clearing date lies in the range, in
        ' clearing-date order. Reconciliation mode takes entries dated up to the "to" date that
        ' were not cleared by then: status not 1, cleared after the "to" date, or with no clearing
        ' date.
        If rbtBankStatement.Checked Then
            sql = sql & " And IsNull(TrnLedger.Status,0)='1' "
            sql = sql & " And TrnLedger.Clearingdt>='" & fromdate.ToString & "'"
            sql = sql & " And TrnLedger.Clearingdt<='" & todate.ToString & "'"
            sql = sql & " Order By TrnLedger.Clearingdt,TrnLedger.ChqNo"

        Else
            sql = sql & " And (IsNull(TrnLedger.Status,0)<>'1' Or ( TrnLedger.ClearingDt>'" & todate.ToString & "' or TrnLedger.ClearingDt is Null))"
            sql = sql & " And TrnLedger.LedDt<='" & todate.ToString & "'"
            sql = sql & " Order By TrnLedger.Leddt,TrnLedger.ChqNo"

        End If

        cn.Close()
        cn.Open()

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)

        dr = cmd.ExecuteReader()

        Do While dr.Read

            ' Each transaction is copied with its date as day/month-name/year text, and quotes are
            ' doubled in the name, cheque number and type so they stay inside the string literals.
            sql = " Insert Into TempDb.Dbo.OneAcc(Dt,RefNm,Dr,Cr,BilChq,Typ1) Values('" & Format(dr("LedDt"), "dd/MMM/yyyy") & "','" & _
            Replace(NullStr(dr("LedNme")), "'", "''") & "'," & NullNum(dr("DrAmt")) & _
            "," & NullNum(dr("CrAmt")) & ",'" & Replace(NullStr(dr("ChqNo")), "'", "''") & "','" & Replace(NullStr(dr("Etyp")), "'", "''") & "')"


            cn1.Execute(sql)

        Loop

        cn.Close()


        ' Statement closing is the running sum of all rows including the opening row: opening Dr
        ' 1000, a cleared receipt Dr 300 and a cleared payment Cr 200 give 1100. Reconciliation
        ' closing is the book balance plus Cr minus Dr of the unreconciled rows: book 1000 with an
        ' uncleared payment Cr 200 and an uncleared receipt Dr 300 gives 900 as per the bank
        ' statement.
        If rbtBankStatement.Checked Then
            sql = "Select Sum(Dr-Cr) From Tempdb.dbo.OneAcc "
        Else
            sql = "Select Sum(Cr-Dr) From Tempdb.dbo.OneAcc Where Typ1<>'Opn'"
        End If

        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Open()

        If rbtBankStatement.Checked Then
            ClosingBalance = Format(NullNum(cmd.ExecuteScalar), "0.00")
        Else
            ClosingBalance = BookBalance + Format(NullNum(cmd.ExecuteScalar), "0.00")
        End If

        cn.Close()

        ' The closing balance is split into Dr and Cr by the same sign rule as the opening row.
        DrValue = 0
        CR = 0

        If ClosingBalance > 0 Then
            DrValue = ClosingBalance
            CR = 0
        End If

        If ClosingBalance < 0 Then
            DrValue = 0
            CR = Math.Abs(ClosingBalance)
        End If

        ' The closing row is typed 'Clo', which marks it apart from the opening and transaction
        ' rows.
        If rbtBankStatement.Checked Then
            sql = " Insert Into TempDb.dbo.OneAcc(Dt,RefNm,Dr,Cr,BilChq,Typ1) Values(Null,'Closing Balance'," & DrValue & "," & CR & ",'','Clo')"
        Else
            sql = " Insert Into TempDb.dbo.OneAcc(Dt,RefNm,Dr,Cr,BilChq,Typ1) Values(Null,'Balance As Per Bank Statement'," & DrValue & "," & CR & ",'','Clo')"
        End If

        cn1.Execute(sql)

        ' The report reads the rows back ordered by the Auto column; rs1 stays open until the
        ' export below has used it.
        sql = " SELECT Dt,BilChq,RefNm,Dr,Cr,Typ1 From TempDb.Dbo.OneAcc Order By Auto"

        rs1.Open(sql, cn1, 1, 1)

        If rs1.EOF Then
            MsgBox(" Record Not Found ", 16)
            rs1.Close()
            Exit Sub
        End If

        ' The 'Reco' layout is rebuilt on every print, with five columns inserted in this order:
        ' date, cheque number, ledger name, debit and credit. Typ1 is read into rs1 but gets no
        ' layout row.
        cn1.Execute("Delete From R_Set1 where reportname='Reco'")

        Inst_RSet1("Dt", "Date", 10, 1, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "Reco", "N", "")
        Inst_RSet1("BilChq", "Cheque No.", 10, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "Reco", "N", "")
        Inst_RSet1("RefNm", "Ledger Name", 35, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "Reco", "N", "")
        Inst_RSet1("Dr", "Debit", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "Reco", "N", "")
        Inst_RSet1("Cr", "Credit", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "Reco", "N", "")

        sql = "select * from R_Set1 where reportname='Reco' order by AutoNo"
        rs2.Open(sql, cn1, 1, 1)

        If rs2.EOF Then
            MsgBox(" Record Not Found ", 16)
            rs2.Close()
            rs1.Close()
            Exit Sub
        End If
        ' The layout recordset is applied through Set_Repot_Format before any of the export calls
        ' run.
        ks002Lib.Set_Repot_Format(rs2)
        iERepoFileName = "C:\temp1\3.html"
        guj = gujfontnm
        num = gujfontdigit
        ' Statement headings show the date range; the reconciliation heading carries only the "to"
        ' date and leaves the second line empty.
        If rbtBankStatement.Checked Then
            t2 = "Date : " & fromdate & " TO " & todate & ""
            t3 = "Bank Statement "

        Else
            t2 = ""
            t3 = "Bank Reconciliation As On Date " & todate
        End If
        ServerDate()
        ' WIN writes an HTML file and shows it in FrmBrowser, DOS writes a text file and starts an
        ' external program on it, and EXCEL exports directly; any other text in ComboBox1 produces
        ' no output but both recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            ks002Lib.HTML_Export(rs1, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")

            FrmBrowser.PL = "L"
            FrmBrowser.Show()

        ElseIf ComboBox1.Text = "DOS" Then
            ks002Lib.Text_Rpt(rs1, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            ks002Lib.Excel_Export(rs1, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If

        rs1.Close()
        rs2.Close()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each panel's Paint handler repaints only that panel through GropboxRePaint; the form's own
    ''' Paint handler below uses FormRePaint instead.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub
    Private Sub Ledger_Report_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Runs on every text change, including typing, so the INI always holds the current choice; an
    ''' empty combo is stored as WIN, matching the fallback in the load handler.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "Reconciliation_RPT_Type", "Reconciliation RPT Type", "WIN")
        Else
            INIWrite(sPath, "Reconciliation_RPT_Type", "Reconciliation RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Enter steps the keyboard path from the "to" date to the bank name box, where Enter loads the
    ''' grid.
    ''' </summary>
    Private Sub dtpickerto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerto.KeyPress
        If e.KeyChar = Chr(13) Then
            GridtxtBankName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Width, height and scroll changes move the Pass.Date cell on screen, so Date_Display moves
    ''' the picker with it.
    ''' </summary>
    Private Sub dgvReco_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvReco.ColumnWidthChanged
        Date_Display()
    End Sub

    ''' <summary>
    ''' Enter on Status toggles it: Yes to No colours the cell light yellow and lets the grid handle
    ''' the key, while No to Yes colours it pink, moves to the row's Pass.Date cell and opens the
    ''' picker there. Enter on Pass.Date opens the picker directly; on any other column Enter only
    ''' has its default handling suppressed.
    ''' </summary>
    Private Sub dgvReco_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvReco.KeyDown

        If e.KeyCode = 13 Then
            e.Handled = True
            Dim c, r As Integer
            Dim celldt As DataGridViewTextBoxCell
            Dim itop, ileft, iHeight, iWidth As Integer


            c = dgvReco.CurrentCell.ColumnIndex
            r = dgvReco.CurrentRow.Index
            ' The picker always targets the Pass.Date cell of the current row, whichever column
            ' Enter was pressed in.
            celldt = dgvReco("Pass.Date", r)


            Dim dtLeft, dtTop As Object


            ' dtLeft and dtTop turn screen coordinates into the picker's own position using the
            ' menu strip, form and Panel1 offsets plus fixed pixel steps; a cell at screen left
            ' 500, with menu strip left 0, form left 100 and Panel1 left 10, puts the picker at
            ' 500 - 110 - 7 = 383.
            dtLeft = MdiParent.MainMenuStrip.Left + Me.Left + Panel1.Left
            dtTop = MdiParent.MainMenuStrip.Height + Me.Top + Panel1.Top + 22 + 22

            ' All four values come from the same on-screen rectangle of the Pass.Date cell.
            ileft = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Left

            itop = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Top

            iWidth = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Width
            iHeight = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Height
            If dgvReco.Columns(c).HeaderText = "Status" Then
                If dgvReco(c, r).Value = "Yes" Then
                    dgvReco(c, r).Value = "No"
                    dgvReco(c, r).Style.BackColor = Color.LightYellow
                    e.Handled = False
                Else
                    dgvReco(c, r).Value = "Yes"
                    dgvReco(c, r).Style.BackColor = Color.LightPink
                    ' Moving the current cell raises SelectionChanged, which hides the picker, so
                    ' the jump to p has to come after this line to show it again.
                    dgvReco.CurrentCell = dgvReco("Pass.Date", r)
                    GoTo p
                End If
            End If
            If dgvReco.Columns(c).HeaderText <> "Pass.Date" Then
                Exit Sub
            End If
p:
            dtpReco.Visible = True

            dtpReco.Left = ileft - dtLeft - 7
            dtpReco.Top = itop - dtTop

            dtpReco.Width = iWidth
            dtpReco.Height = iHeight

            ' An empty pass date opens the picker at the fixed default date that btnSave_Click
            ' also uses.
            dtpReco.Value = IIf(IsDBNull(celldt.Value), #1/1/1990#, celldt.Value)
            dtpReco.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter stores the picked date in the current cell, which is the Pass.Date cell chosen by
    ''' dgvReco_KeyDown, then moves to the Status cell of the next row so reconciling can go on by
    ''' keyboard.
    ''' </summary>
    Private Sub dtpReco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpReco.KeyPress
        If e.KeyChar = Chr(13) Then
            dgvReco.CurrentCell.Value = dtpReco.Value
            ' On the last row the cursor stays put: with five rows and index 4, 4 >= 4 keeps it on
            ' row 4.
            If dgvReco.CurrentCell.RowIndex >= dgvReco.RowCount - 1 Then
                dgvReco.CurrentCell = dgvReco("Status", dgvReco.CurrentRow.Index)
            Else
                dgvReco.CurrentCell = dgvReco("Status", dgvReco.CurrentRow.Index + 1)
            End If
            dgvReco.Focus()
            dtpReco.Visible = False
        End If
    End Sub

    Private Sub dgvReco_RowHeightChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgvReco.RowHeightChanged
        Date_Display()
    End Sub

    Private Sub dgvReco_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvReco.Scroll
        Date_Display()
    End Sub

    ''' <summary>
    ''' Any selection change hides the picker, so it never stays over another row's date cell.
    ''' </summary>
    Private Sub dgvReco_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvReco.SelectionChanged
        dtpReco.Visible = False
    End Sub

    ''' <summary>
    ''' Repositions the picker over the current row's Pass.Date cell with the same arithmetic as
    ''' dgvReco_KeyDown, without changing its visibility or value.
    ''' </summary>
    Private Sub Date_Display()

        Dim c As Integer = dgvReco.CurrentCell.ColumnIndex
        Dim r As Integer = dgvReco.CurrentRow.Index
        Dim celldt As DataGridViewTextBoxCell
        Dim itop, ileft, iHeight, iWidth As Integer

        celldt = dgvReco("Pass.Date", r)

        Dim dtLeft, dtTop As Object

        dtLeft = MdiParent.MainMenuStrip.Left + Me.Left + Panel1.Left
        dtTop = MdiParent.MainMenuStrip.Height + Me.Top + Panel1.Top + 22 + 22


        ileft = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Left
        itop = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Top
        iWidth = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Width
        iHeight = dgvReco.RectangleToScreen(dgvReco.GetCellDisplayRectangle(celldt.ColumnIndex, celldt.RowIndex, False)).Height

        dtpReco.Left = ileft - dtLeft - 7
        dtpReco.Top = itop - dtTop
        dtpReco.Width = iWidth
        dtpReco.Height = iHeight
    End Sub

    ''' <summary>
    ''' Enter resolves the bank ledger, shows its book balance up to the "to" date and, in Edit
    ''' mode, loads the bank's transactions into the grid with the chosen type and status filters.
    ''' Report mode stops after the balance and clears the grid.
    ''' </summary>
    Private Sub GridtxtBankName_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtBankName.TKeyPress
        If e.KeyChar = Chr(13) Then


            Dim BnkNo As Integer

            sql = "Select CdLed From MstLedger Where LedNme= @LedNme"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)


            cn.Close()
            cn.Open()

            dr = cmd.ExecuteReader()

            dr.Read()

            If dr.HasRows Then
                BnkNo = Val(dr(0))

            Else
                MsgBox("Enter Proper Bank Name ! ! !", , MsgTitle)
                GridtxtBankName.Focus()
                dr.Close()
                cn.Close()
                Exit Sub


            End If


            cn.Close()

            ' This balance sums every entry type of the bank account up to the "to" date, unlike
            ' the reconciliation figure in btnprint1_Click, which leaves out Bor, Bop, Bdr and
            ' Bcr.
            sql = "Select Sum(DrAmt-CrAmt) From TrnLedger Where CdAcc = " & BnkNo & " And LedDt <= '" & Format(dtpickerto.Value, "MM/dd/yyyy") & "'"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Open()
            txtBookBalance.Text = Format(NullNum(cmd.ExecuteScalar), "0.00").ToString
            cn.Close()

            If rbtEdit.Checked = True Then
                'Don't Change
            ElseIf rbtReport.Checked = True Then
                dgvReco.DataSource = Nothing
                btnprint1.Focus()
                Exit Sub

            End If

            dgvReco.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            dgvReco.CellBorderStyle = DataGridViewCellBorderStyle.Single

            ' Status comes back as Yes or No text, which is what dgvReco_KeyDown and btnSave_Click
            ' compare against; Etyp, Entno and Serial are fetched as the key for saving.
            sql = "SELECT TrnLedger.LedDt [Date], MstLedger.LedNme [Account Name], TrnLedger.DrAmt [Debit], TrnLedger.CrAmt [Credit], TrnLedger.ChqNo [Cheque No.], " & _
                "[Status] = (Select Case When Isnull(TrnLedger.Status,'0')='1' Then 'Yes' Else 'No' End), " & _
                "TrnLedger.ClearingDt [Pass.Date]," & _
                "TrnLedger.Etyp,TrnLedger.Entno,TrnLedger.Serial FROM TrnLedger Join MstLedger on TrnLedger.CdRef=MstLedger.CdLed " & _
            "Where CdAcc in (Select CdLed From MstLedger Where LedNme =@LedNme) "

            ' Payment takes Pay, Bop and Bcr; Receipt takes Rec, Bor and Bdr; Both takes all six.
            ' Bop and Bcr are the types btnSave2_Click stores as credits, Bor and Bdr as debits,
            ' and every choice also limits entries to the "to" date.
            If rbtBoth.Checked = True Then
                sql = sql & " And TrnLedger.Etyp in ('Rec','Pay','Bop','Bor','Bdr','Bcr')" & _
                " And LedDt <= '" & Format(dtpickerto.Value, "MM/dd/yyyy") & "'"
            ElseIf rbtPayment.Checked = True Then
                sql = sql & " And TrnLedger.Etyp in ('Pay','Bop','Bcr') " & _
                " And LedDt <= '" & Format(dtpickerto.Value, "MM/dd/yyyy") & "'"
            ElseIf rbtReceipt.Checked = True Then
                sql = sql & " And TrnLedger.Etyp in ('Rec','Bor','Bdr') " & _
                " And LedDt <= '" & Format(dtpickerto.Value, "MM/dd/yyyy") & "'"
            End If

            ' All adds no status condition; Pending and Reconciled treat a null status as not
            ' reconciled.
            If rbtAll.Checked = True Then
                sql = sql & ""
            ElseIf rbtPending.Checked = True Then
                sql = sql & " And IsNull(TrnLedger.Status,0)<>'1' "
            ElseIf rbtReconciled.Checked = True Then
                sql = sql & " And IsNull(TrnLedger.Status,0)='1' "
            End If


            sql = sql & " Order By TrnLedger.LedDt,TrnLedger.Etyp "

            cmd = New SqlClient.SqlCommand()

            cmd.Connection = cn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)

            dgvReco.DataSource = Nothing

            ' Clearing the tables makes Fill build a fresh "Reco" table instead of adding rows to
            ' the previous bank's.
            Dts.Tables.Clear()
            Adp.SelectCommand = cmd
            Adp.Fill(Dts, "Reco")
            Dtv.Table = Dts.Tables("Reco")

            dgvReco.DataSource = Dts.Tables("Reco")
            ' The loaded table's rows are counted here, so the new-row placeholder does not
            ' affect the check.
            If Dts.Tables("Reco").Rows.Count > 0 Then
            Else
                MsgBox("Record Not Found !!!", , MsgTitle)
                GridtxtBankName.Focus()
                Exit Sub
            End If
            ' With no new-row placeholder, RowCount equals the data rows, which btnSave_Click and
            ' btnSearch_Click loop over.
            dgvReco.AllowUserToAddRows = False
            dgvReco.AllowUserToDeleteRows = False

            ' The key columns stay in the grid, only hidden, because btnSave_Click reads them for
            ' each row.
            dgvReco.Columns("Etyp").Visible = False
            dgvReco.Columns("Entno").Visible = False
            dgvReco.Columns("Serial").Visible = False

            dgvReco.Columns("Date").Width = 83
            dgvReco.Columns("Account Name").Width = 220
            dgvReco.Columns("Cheque No.").Width = 80
            dgvReco.Columns("Status").Width = 45
            dgvReco.Columns("Pass.Date").Width = 83

            dgvReco.Columns("Debit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvReco.Columns("Credit").DefaultCellStyle.Format = "N2"
            dgvReco.Columns("Debit").DefaultCellStyle.Format = "N2"
            dgvReco.Columns("Credit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvReco.Columns("Debit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvReco.Columns("Credit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Save is enabled only once rows are loaded, and the cursor starts on the first row's
            ' Status cell, ready for Enter toggling.
            If dgvReco.RowCount > 0 And dgvReco.ColumnCount > 0 Then
                dgvReco.Focus()
                btnSave.Enabled = True
                dgvReco.CurrentCell = dgvReco("Status", 0)
            Else
                btnSave.Enabled = False
            End If

        End If

    End Sub

    Private Sub dtpickerfrom_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerfrom.KeyPress
        If e.KeyChar = Chr(13) Then
            dtpickerto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Panel8 is the insert panel shown by btnInsert_Click; it starts hidden, with the grid shown
    ''' in its place.
    ''' </summary>
    Private Sub Frm_BankReconciliation_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        dtpickerfrom.Focus()
        lblBank.RightToLeft = Windows.Forms.RightToLeft.No
        lblBookBalance.RightToLeft = Windows.Forms.RightToLeft.No

        rbtCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        rbtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        rbtAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel8.Hide()
        dgvReco.Show()
        dgvReco.Location = New Point(3, 176)
    End Sub

    ''' <summary>
    ''' After confirmation every grid row is written back, changed or not, matched on Etyp, EntNo
    ''' and Serial; Yes becomes status 1 and anything else 0.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click


        If MsgBox("Are You Sure ?, Want to Save", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            Dim EntSerial As Integer
            Dim ReconStatus As String
            Dim ReconDate As DateTime
            E_Etyp = ""
            E_EntNo = ""
            EntSerial = 0
            ReconStatus = "0"
            ReconDate = #1/1/1990#
            For i As Integer = 0 To dgvReco.RowCount - 1
                E_Etyp = NullStr(dgvReco.Item("Etyp", i).Value)
                E_EntNo = NullStr(dgvReco.Item("Entno", i).Value)
                EntSerial = NullNum(dgvReco.Item("Serial", i).Value)
                ReconStatus = NullStr(dgvReco.Item("Status", i).Value)
                ' A row with an empty Pass.Date keeps the date saved for the row before it, and
                ' only rows before any dated row get the fixed default; if row 0 is dated and row
                ' 1 is empty, row 1 is saved with row 0's date.
                ReconDate = IIf(IsDBNull(dgvReco.Item("Pass.Date", i).Value), ReconDate, dgvReco.Item("Pass.Date", i).Value)

                If ReconStatus = "Yes" Then
                    ReconStatus = "1"
                Else
                    ReconStatus = "0"
                End If

                sql = " Update TrnLedger Set Status=@Status,ClearingDt=@ClearingDt Where Etyp=@Etyp AND EntNo=@EntNo AND Serial =@Serial"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Status", ReconStatus)
                ' The clearing date is sent as day/month-name/year text rather than as a date
                ' value.
                cmd.Parameters.AddWithValue("@ClearingDt", Format(ReconDate, "dd/MMM/yyyy"))
                cmd.Parameters.AddWithValue("@Etyp", E_Etyp)
                cmd.Parameters.AddWithValue("@EntNo", E_EntNo)
                cmd.Parameters.AddWithValue("@Serial", EntSerial)
                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()

            Next

            MsgBox("Record(s) Updated Successfully", , MsgTitle)
        Else
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Swaps the grid for the insert panel and disables Save so the hidden grid cannot be saved
    ''' meanwhile; index 0 of cmbType is the Bor type.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click

        btnSave.Enabled = False
        dgvReco.Hide()
        Panel8.Show()
        Panel8.Location = New System.Drawing.Point(3, 193)
        cmbType.Focus()
        cmbType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Enter moves through the insert fields in order: type, date, account, cheque number, amount,
    ''' description, then the save button.
    ''' </summary>
    Private Sub cmbType_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbType.KeyPress
        If e.KeyChar = Chr(13) Then
            dtpickerDate.Focus()
        End If
    End Sub

    Private Sub dtpickerDate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerDate.KeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtAccountName.Focus()
        End If
    End Sub

    Private Sub gridtxtAccountName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtAccountName.KeyPress
        If e.KeyChar = Chr(13) Then
            txtChequeNo.Focus()
        End If
    End Sub

    Private Sub txtChequeNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChequeNo.KeyPress
        If e.KeyChar = Chr(13) Then
            txtAmount.Focus()
        End If
    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        If e.KeyChar = Chr(13) Then
            txtDescription.Focus()
        End If
    End Sub

    Private Sub txtDescription_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescription.KeyPress
        If e.KeyChar = Chr(13) Then
            btnSave2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The lookup box raises TKeyPress for its inner text box, and Enter there also moves on to the
    ''' cheque number.
    ''' </summary>
    Private Sub gridtxtAccountName_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtAccountName.TKeyPress
        If e.KeyChar = Chr(13) Then
            txtChequeNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns to the grid; Save stays disabled until the bank is loaded again with Enter.
    ''' </summary>
    Private Sub btnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit2.Click
        Panel8.Hide()
        dgvReco.Show()
    End Sub

    ''' <summary>
    ''' Adds one bank adjustment entry: resolves the bank and account codes, maps the chosen type to
    ''' an Etyp and a debit or credit amount, takes a new entry number from Recocode, then writes
    ''' the row into TrnLedger.
    ''' </summary>
    Private Sub btnSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave2.Click

        'This is for Insert New Transaction.
        Dim BnkNo As Integer = 0
        Dim AcNo As Integer = 0
        Dim Etyp As String = ""
        Dim ReconDebit As Double = 0
        Dim ReconCredit As Double = 0
        ReconDebit = 0
        ReconCredit = 0
        sql = "Select CdLed From MstLedger Where LedNme= @LedNme"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtBankName.TextBox1.Text)


        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()

        dr.Read()

        If dr.HasRows Then
            BnkNo = Val(dr(0))

        Else
            MsgBox("Enter Proper Bank Name ! ! !", , MsgTitle)
            GridtxtBankName.Focus()
            dr.Close()
            cn.Close()
            Exit Sub


        End If

        cn.Close()

        sql = "Select CdLed From MstLedger Where LedNme= @LedNme"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", gridtxtAccountName.TextBox1.Text)

        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        dr.Read()

        ' The account name must resolve even for types 2 and 3, which then replace AcNo with 0.
        If dr.HasRows Then
            AcNo = Val(dr(0))
        Else
            MsgBox("Enter Proper Account Name ! ! !", , MsgTitle)
            gridtxtAccountName.Focus()

            Exit Sub
        End If

        cn.Close()

        ' Index 0 (Bor) and 2 (Bdr) put the amount on the debit side, 1 (Bop) and 3 (Bcr) on the
        ' credit side. Val reads only leading digits, so "12abc" gives 12 and empty text gives 0.
        Select Case cmbType.SelectedIndex
            Case 0
                ' Bank Opening Receipts
                Etyp = "Bor"
                ReconDebit = Val(txtAmount.Text)
                ReconCredit = 0
            Case 1
                ' Bank Opening Payment
                Etyp = "Bop"
                ReconDebit = 0
                ReconCredit = Val(txtAmount.Text)
            Case 2
                ' Bank Excusive Debited
                Etyp = "Bdr"
                AcNo = 0
                ReconDebit = Val(txtAmount.Text)
                ReconCredit = 0
            Case 3
                ' Bank Excusive Credited
                Etyp = "Bcr"
                AcNo = 0
                ReconDebit = 0
                ReconCredit = Val(txtAmount.Text)
        End Select

        ' Recocode leaves the new number in E_EntNo; an empty value means it failed, and nothing
        ' is written.
        Recocode(Etyp)
        If E_EntNo = "" Then Exit Sub
        ' Inserting only the key row when absent and then updating it by Etyp and Entno makes the
        ' two statements act as one insert-or-update.
        sql = "IF Not Exists (Select EntNo From TrnLedger Where Etyp='" & Etyp & "' and Entno='" & E_EntNo & "') " & _
        "Insert Into TrnLedger (Entno,Etyp) " & _
        "Values ('" & E_EntNo & "','" & Etyp & "')"

        cn1.Execute(sql)

        ' Serial is fixed at 1, so the new entry carries the Etyp, EntNo and Serial key
        ' btnSave_Click uses; CdAcc gets the bank and cdref the other account, the same link the
        ' grid query joins on.
        sql = " Update TrnLedger Set Serial=1,BillNo='',LedDt='" & Format(dtpickerDate.Value, "MM/dd/yyyy") & "',CdAcc='" & BnkNo & "',cdref='" & AcNo & "',Dramt=" & ReconDebit & ",CrAmt= " & ReconCredit & _
        ",ChqNo='" & Replace(txtChequeNo.Text, "'", "''") & "',LedDesc='" & Replace(txtDescription.Text, "'", "''") & "' Where Etyp='" & Etyp & "' and Entno='" & E_EntNo & "'"
        cn1.Execute(sql)
        MsgBox("Record Saved Successfully", , MsgTitle)
        ' Only the per-entry fields are cleared; type, date and bank stay for the next entry.
        gridtxtAccountName.TextBox1.Text = ""
        txtChequeNo.Text = ""
        txtAmount.Text = ""
        txtDescription.Text = ""
        dtpickerDate.Focus()
    End Sub

    ''' <summary>
    ''' Makes the next entry number for a type within the current branch: the highest Entno of that
    ''' type whose value divided by 1000000 equals the branch is taken and increased by one. With no
    ''' such entry the number is the branch followed by 000001, so branch 3 gives 3000001, and
    ''' 3000041 is followed by 3000042. The untyped parameter hides the E_Etyp field, which stays
    ''' unchanged.
    ''' </summary>
    Private Sub Recocode(ByVal E_Etyp)

        Dim LastEntno As String
        Try
            cn.Close()

            cmd = New SqlClient.SqlCommand("select top 1 Entno from TrnLedger where Entno/1000000='" & Convert.ToString(branch) & "' And Etyp='" & E_Etyp & "' order by Entno desc ", cn)

            cn.Open()
            ' Convert.ToString turns a null or DBNull result into empty text, which leads to the
            ' first-number case below.
            LastEntno = Convert.ToString(cmd.ExecuteScalar)

            If LastEntno = "" Then
                E_EntNo = Convert.ToString(branch) & "000001"
            Else
                E_EntNo = Convert.ToString(Convert.ToInt64(LastEntno) + 1)
            End If
            cn.Close()

        Catch ex As Exception
            E_EntNo = ""
            MsgBox("Entry number could not be generated" & vbCr & ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the cheque, amount or account search input moves focus to the Search button.
    ''' </summary>
    Private Sub txtChq_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChq.KeyPress, txtAmt.KeyPress, GridtxtAcc.TKeyPress
        If e.KeyChar = Chr(13) Then
            btnSearch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any change of search option or search text restarts the search at row 0 and resets the
    ''' button to Search, and only the input for the checked option is enabled. The account lookup's
    ''' list is also stretched down to Panel6's bottom.
    ''' </summary>
    Private Sub rbtSearchOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAmount.CheckedChanged, rbtCheque.CheckedChanged, txtChq.TextChanged, txtAmt.TextChanged, rbtAccount.CheckedChanged, GridtxtAcc.TTextChanged, rbtAccount.TextChanged
        GridtxtAcc.DataGridView1.Height = Panel6.Bottom - GridtxtAcc.TextBox1.Bottom

        If rbtCheque.Checked = True Then
            txtChq.Enabled = True
        Else
            txtChq.Enabled = False
        End If

        If rbtAmount.Checked = True Then
            txtAmt.Enabled = True
        Else
            txtAmt.Enabled = False
        End If

        If rbtAccount.Checked = True Then
            GridtxtAcc.Enabled = True

        Else
            GridtxtAcc.Enabled = False

        End If
        btnSearch.Text = "Search"
        Search = 0
    End Sub

    ''' <summary>
    ''' Row index where the next search scan begins; rbtSearchOption_CheckedChanged resets it to 0.
    ''' </summary>
    Dim Search As Integer = 0
    ''' <summary>
    ''' Each click scans forward from Search for the first row matching the enabled option and
    ''' selects that cell; the label goes from Search to Next, and to End once no rows remain.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        If btnSearch.Text = "End" Then
            ' Don't Display Any Msg 
            Exit Sub
        End If

        If btnSearch.Text = "Search" Then
            btnSearch.Text = "Next"
        End If

        Dim first As Integer = 0
        For first = Search To dgvReco.RowCount - 1
            ' Every scanned row is scrolled to the top, so the view follows the scan.
            dgvReco.FirstDisplayedScrollingRowIndex = first
            If rbtAmount.Checked = True Then
                ' Debit is tested before Credit, so a row with the same amount on both sides is
                ' found on its Debit cell.
                If dgvReco.Item("Debit", first).Value = Val(txtAmt.Text) Then
                    dgvReco.CurrentCell = dgvReco("Debit", first)
                    dgvReco.FirstDisplayedScrollingRowIndex = first
                    Exit For
                ElseIf dgvReco.Item("Credit", first).Value = Val(txtAmt.Text) Then
                    dgvReco.CurrentCell = dgvReco("Credit", first)
                    dgvReco.FirstDisplayedScrollingRowIndex = first
                    Exit For
                End If
            ElseIf rbtCheque.Checked = True Then
                If dgvReco.Item("Cheque No.", first).Value = txtChq.Text Then
                    dgvReco.CurrentCell = dgvReco("Cheque No.", first)
                    dgvReco.FirstDisplayedScrollingRowIndex = first
                    Exit For
                End If
            ElseIf rbtAccount.Checked = True Then
                If dgvReco.Item("Account Name", first).Value = GridtxtAcc.TextBox1.Text Then
                    dgvReco.CurrentCell = dgvReco("Account Name", first)
                    dgvReco.FirstDisplayedScrollingRowIndex = first
                    Exit For
                End If
            End If
        Next
        ' After Exit For, first is the matched row, so the next click starts after it; when
        ' nothing matches, the loop leaves first at RowCount. With 10 rows, a match at 3 sets
        ' Search to 4, and a later miss sets it to 11 and the label to End.
        Search = first + 1
        ' Once the start row passes the last row index, the button reads End and further clicks
        ' do nothing.
        If Search > dgvReco.RowCount - 1 Then
            btnSearch.Text = "End"
        End If
    End Sub

    ''' <summary>
    ''' Switching between Edit and Report raises this handler and rbnReport_CheckedChanged, and both
    ''' set the panels the same way, so the result does not depend on their order.
    ''' </summary>
    Private Sub rbtEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtEdit.CheckedChanged
        If rbtEdit.Checked = True Then
            Panel6.Enabled = True
            Panel5.Enabled = False
            Panel9.Enabled = False
        Else
            Panel6.Enabled = False
            btnSave.Enabled = False
            Panel5.Enabled = True
            Panel9.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Report mode also unbinds the grid, so the loaded rows cannot be saved from it.
    ''' </summary>
    Private Sub rbnReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtReport.CheckedChanged

        If rbtReport.Checked = True Then
            Panel6.Enabled = False
            btnSave.Enabled = False
            Panel5.Enabled = True
            Panel9.Enabled = True
            dgvReco.DataSource = Nothing
        Else
            Panel6.Enabled = True
            Panel5.Enabled = False
            Panel9.Enabled = False
        End If

    End Sub


End Class
End Namespace
