' Builds an account ledger report and sends it to an HTML view, a text printout or Excel, as
' chosen in ComboBox1. On load the form fills the left ledger checklist and reads the output
' format and description width from an INI file. It also works out the user's rights and looks up
' the code of the ledger named 'OPENING BALANCE'. btnprint1_Click has two modes. The summary mode
' fills tempdb.dbo.TmpLedger with opening, debit, credit and closing totals for each ledger. The
' detail mode fills tempdb.dbo.oneacc with an opening row and one row per transaction, then writes
' a running balance into each row. Both modes write column definitions to R_Set1 under 'LedRPT'
' and pass them with the data to ks002Lib. The form shares the cn and cn1 connections and the cmd
' and dr fields across methods, and printing relies on URights and CdOpn being set by the Load
' handler first.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_AccountReport

#Region "DECLARATION"
    Dim hfqry, t1, t2, t3, t4, t5, guj, num As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim dt, lednme, billchq, rmk As String
    Dim dramt As Double
    Dim i, j, d As Integer
    Dim type(1000), nm(1000) As String
    Dim bal(1000) As Double
    Dim tempbal As Double = 0
    ''' <summary>
    ''' Holds "Dr", "Cr" or " " for the balance last computed in the detail branch; the
    ''' closing-balance row takes its side from this field.
    ''' </summary>
    Dim DRCR As String = ""
    Dim DRC, hfqry1 As String
    Dim temno As Integer
    ''' <summary>
    ''' INI file that keeps the report format and the description column width between sessions; the
    ''' Load handler reads it and the TextChanged handlers write it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Code of the ledger named 'OPENING BALANCE', read on load and stored as cdRef in each
    ''' opening-balance row of the detail report; it stays empty if no such ledger exists.
    ''' </summary>
    Dim CdOpn As String = ""
    ''' <summary>
    ''' Filled by Get_Right on load; its Printing member decides whether the print button works.
    ''' </summary>
    Dim URights As URR

#End Region
#Region ""
    ''' <summary>
    ''' Sets up the controls before reading settings, so the CheckedChanged handlers fired by the
    ''' assignments below run against a filled form.
    ''' </summary>
    Private Sub AccountReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        gridledger.Enabled = False
        rbdtndetail.Checked = True
        gridledger.TabNm = "MstLedger"
        gridledger.fieldnm = "LedNme"
        gridledger.DbQuery = "select distinct mstledger.lednme from mstledger order by mstledger.lednme"
        rbdtndate.Checked = True
        rbdtnass.Checked = True
        chkall.Checked = True
        rbdtnvoucher.Enabled = False
        fillchk()
        ChkSelectAll.Sorted = True
        ChkUnSelectAll.Sorted = True
        chkclosingbal.Checked = True
        Panel16.Visible = False

        ' When the current time falls inside the period, the To picker shows the server date so
        ' the report runs up to today; otherwise both pickers show the full period bounds.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        'For Report Format
        sValue = INIRead(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "")
        ' An empty INI value falls back to WIN. Any other stored text is shown as it is, and a
        ' value other than WIN, DOS or EXCEL makes printing export nothing.
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        'Code for disable & check right for add/modify/exit button'
        Get_Right(UserCode, MDIParent1.AccountLedgerToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds one letter for each right whose flag is 1; for example, Add and Printing alone
        ' give "AP".
        Dim mainstr As String
        mainstr = ""
        If URights.Add = 1 Then mainstr = mainstr & "A"
        If URights.Edit = 1 Then mainstr = mainstr & "E"
        If URights.Del = 1 Then mainstr = mainstr & "D"
        If URights.Fshow = 1 Then mainstr = mainstr & "F"
        If URights.VEIW = 1 Then mainstr = mainstr & "V"
        If URights.Printing = 1 Then mainstr = mainstr & "P"
        LblRight.Text = mainstr
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        'Get Ledger CdLed For OPening Balance'
        CdOpn = ""
        ' The connection is closed and reopened so the reader starts on a connection in a known
        ' state, whatever an earlier call left behind.
        cmd = New SqlClient.SqlCommand("Select CdLed From MstLedger Where LedNme = 'OPENING BALANCE'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CdOpn = dr.Item("CdLed").ToString
        End If


        'For Ledger/Description Size'
        sValue = INIRead(sPath, "Led_Des_SZ", "Led Des SZ", "")
        ' The description width defaults to 25 when the INI has no value.
        If sValue = "25" Then
            TxtDiscSz.Text = "25"
        ElseIf sValue = "" Then
            TxtDiscSz.Text = "25"
        Else
            TxtDiscSz.Text = sValue
        End If
    End Sub

    ''' <summary>
    ''' Runs on every keystroke. An empty box stores 25, so the next load restores the default width
    ''' instead of an empty one.
    ''' </summary>
    Private Sub txtDiscSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscSz.TextChanged
        If TxtDiscSz.Text = "" Then
            INIWrite(sPath, "Led_Des_SZ", "Led Des SZ", "25")
        Else
            INIWrite(sPath, "Led_Des_SZ", "Led Des SZ", TxtDiscSz.Text)
        End If
    End Sub

    ''' <summary>
    ''' frmset runs after InitializeComponent so the controls it works on already exist.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)

    End Sub

    ''' <summary>
    ''' Loads each distinct ledger name into the left checklist. It calls Open without closing
    ''' first, so cn must be closed when it is called.
    ''' </summary>
    Sub fillchk()
        sql = "select distinct Lednme from MstLedger order by Lednme"
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        ChkSelectAll.Items.Clear()

        Dim INT As Integer = 0
        While dr.Read = True
            ChkSelectAll.Items.Add(dr.GetString(0))
        End While

        cn.Close()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click

        ' Checks the print right again here, so the handler does nothing even if the button was
        ' triggered while the right is 0.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub


        Dim Fromdt, Todt, dtto As String
        Dim sql, ToDtQry, FromDtQry As String
        ' The detail branch computes the running balance in ledger and date order, so sorting by
        ' description, ledger name or type turns off the closing column, which would otherwise
        ' show balances out of sequence.
        If rbdtndesc.Checked = True Or rbdtnledme.Checked = True Or rdbtntype.Checked = True Then
            chkclosingbal.Checked = False
        End If
        Dim Rssub As New ADODB.Recordset
        Dim Rsdesc As New ADODB.Recordset
        ' Fromdt is the start of the accounting period in yyyy/mm/dd for SQL. Todt and dtto are
        ' the chosen range in dd/mm/yyyy and are used only in the header text t2.
        Fromdt = VB6.Format(AccPeriodFromDt, "yyyy/mm/dd")
        Todt = VB6.Format(dtpickerfrom.Text, "dd/mm/yyyy")
        dtto = VB6.Format(dtpickerto.Text, "dd/mm/yyyy")


        ' These strings go into the SQL text, where CONVERT style 102 reads them as
        ' year.month.day.
        FromDtQry = VB6.Format(dtpickerfrom.Text, "yyyy/mm/dd")
        ToDtQry = VB6.Format(dtpickerto.Text, "yyyy/mm/dd")


        ' The company name for the header comes from MstCmp; with no company row the report stops
        ' before any temp table is touched.
        sql = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
        Rssub.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Me.t2 = "DATE : " & Todt & " TO " & dtto & ""

        If Rssub.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            Rssub.Close()
            Exit Sub

        End If
        Me.t1 = Rssub.Fields("CmpNme").Value
        t4 = "Account Ledger Report "

        cn.Close()
        Rssub.Close()

        hfqry = ""

        ' Summary mode: one row per ledger with opening, debit, credit and closing figures, all
        ' computed by set-based UPDATEs on TmpLedger.
        If rbdtnsummary.Checked = True Then

            sql = "DELETE from tempdb.dbo.TmpLedger"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' Every ledger in MstLedger gets a row, whether or not it has entries.
            sql = " insert into tempdb.dbo.TmpLedger (cdled, lednm) Select DISTINCT MstLedger.CdLed, MstLedger.LedNmE from MstLedger "
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            d = cmd.ExecuteNonQuery()
            cn.Close()

            ' When the report starts on the first day of the period, the opening query counts
            ' entries up to and including that day (<=). Otherwise it takes only entries strictly
            ' before the From date, from the period start onwards.
            If FromDtQry = Fromdt Then
                sql = " UPDATE tempdb.dbo.TmpLedger SET opbl ="
                sql = sql & " ( SELECT     SUM(DrAmt) - SUM(CrAmt) AS OPBAL"
                sql = sql & " FROM TrnLedger "
                sql = sql & " WHERE (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr')) AND (Data <> 'GRN') AND (LedDt <= CONVERT(DATETIME, '" & FromDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & Fromdt & "', 102))"
                sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
                sql = sql & " GROUP BY CdAcc) "
                ' This second statement in the same batch turns a NULL opening into 0; a ledger
                ' with no matching entries gets NULL from the subquery.
                sql = sql & " Update tempdb.dbo.TmpLedger Set Opbl = Isnull(Opbl,0) "

                cn1.Execute(sql)
            Else
                sql = " UPDATE tempdb.dbo.TmpLedger SET opbl ="
                sql = sql & " ( SELECT     SUM(DrAmt) - SUM(CrAmt) AS OPBAL"
                sql = sql & " FROM TrnLedger "
                sql = sql & " WHERE (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr')) AND (Data <> 'GRN') AND (LedDt < CONVERT(DATETIME, '" & FromDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & Fromdt & "', 102))"
                sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
                sql = sql & " GROUP BY CdAcc) "
                sql = sql & " Update tempdb.dbo.TmpLedger Set Opbl = Isnull(Opbl,0) "

                cn1.Execute(sql)
            End If

            ' Period debit and credit totals exclude the listed types and also 'opn'. Opening-type
            ' entries therefore count towards the opening figure but not towards the Dr and Cr
            ' columns.
            sql = "Update tempdb.dbo.tmpledger set drbl= "
            sql = sql & " ( select sum(dramt) as dr from TrnLedger "
            sql = sql & " WHERE (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr', 'opn'))and (Data <> 'GRN') AND (LedDt <= CONVERT(DATETIME, '" & ToDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & FromDtQry & "', 102)) "
            sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
            sql = sql & " GROUP BY CdAcc) "
            cn1.Execute(sql)

            sql = "Update tempdb.dbo.tmpledger set crbl= "
            sql = sql & " ( select sum(cramt) as Cr from Trnledger "
            sql = sql & " WHERE (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr', 'opn')) and (Data <> 'GRN') AND (LedDt <= CONVERT(DATETIME, '" & ToDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & FromDtQry & "', 102)) "
            sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
            sql = sql & " GROUP BY CdAcc )"
            cn1.Execute(sql)

            ' Closing runs from the period start to the To date. The HAVING clause leaves clbl
            ' NULL for a ledger whose net is zero.
            sql = "Update tempdb.dbo.tmpledger set clbl= "
            sql = sql & " ( select SUM(DrAmt) - SUM(CrAmt) AS amt from Trnledger "
            sql = sql & " WHERE (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr')) and (Data <> 'GRN') AND (LedDt <= CONVERT(DATETIME, '" & ToDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & Fromdt & "', 102))"
            sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
            sql = sql & " GROUP BY CdAcc"
            sql = sql & " HAVING(SUM(dramt) - SUM(CrAmt) <> 0))"
            cn1.Execute(sql)

            ' Sets the side marker from the sign. A zero or NULL balance matches neither update
            ' and gets '' from the third statement. For example, opbl -150 gives 'Cr' and is shown
            ' as the absolute value padded to 15 characters followed by "Cr".
            sql = "UPdate tempdb.dbo.tmpledger set opcrdr='Cr' where opbl<0"
            cn1.Execute(sql)
            sql = "UPdate tempdb.dbo.tmpledger set opcrdr='Dr' where opbl>0"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.tmpledger set opcrdr='' where opcrdr is null"
            cn1.Execute(sql)

            sql = "UPdate tempdb.dbo.tmpledger set clcrdr='Cr' where clbl<0"
            cn1.Execute(sql)
            sql = "UPdate tempdb.dbo.tmpledger set clcrdr='Dr' where clbl>0"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.tmpledger set clcrdr='' where clcrdr is null"
            cn1.Execute(sql)

            ' With chkzero set, only ledgers with a nonzero opening and closing are listed; a NULL
            ' clbl is dropped as well, because NULL <> 0 is not true.
            If chkzero.Checked = True Then
                sql = "SELECT  CdLed, Lednm, STR(ABS(OpBl),15,2) + opcrdr AS opbl, DrBl, CrBl, (STR(ABS(ClBl),15,2)) + clcrdr AS clbl  FROM tempdb.dbo.TmpLedger  where opbl<>0.0 and clbl<>0.0 ORDER BY CdLed"
            Else
                sql = "SELECT  CdLed, Lednm, STR(ABS(OpBl),15,2) + opcrdr AS opbl, DrBl, CrBl, (STR(ABS(ClBl),15,2)) + clcrdr AS clbl  FROM tempdb.dbo.TmpLedger ORDER BY CdLed"
            End If

            Rssub.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            If Rssub.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rssub.Close()
                Exit Sub
            End If

            ' The 'LedRPT' column definitions are replaced on every run; the rows read back from
            ' R_Set1 ordered by AutoNo are what Set_Repot_Format receives.
            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")

            Inst_RSet1("Lednm", "Ledger Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Inst_RSet1("opbl", "Opening", 17, 2, "T", "R", 1, "", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("Drbl", "Dr", 15, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("Crbl", "Cr", 15, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("CLbl", "Closing", 17, 5, "T", "R", 1, "", "", "", "", "", "Y", "", "", "LedRPT", "N", "")

            sql = "select * from R_Set1 where reportname='LedRPT' order by AutoNo"
            Rsdesc.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rsdesc.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rsdesc.Close()
                Rssub.Close()
                Exit Sub
            End If

            ks002Lib.Set_Repot_Format(Rsdesc)
            iERepoFileName = "C:\temp1\3.html"
            guj = gujfontnm
            num = gujfontdigit
            ServerDate()

            ' The output goes where ComboBox1 says; with any other text no branch runs and only
            ' the recordsets are closed.
            If ComboBox1.Text = "WIN" Then
                If chksrno.Checked = True Then

                    ' The two calls differ only in the flag right after t5, which follows chksrno.
                    ks002Lib.HTML_Export(Rssub, "C:\temp1\3.html", t1, t2, t3, t4, t5, 1, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")

                Else
                    ks002Lib.HTML_Export(Rssub, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                End If
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                If chksrno.Checked = True Then


                    ks002Lib.Text_Rpt(Rssub, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Else


                    ks002Lib.Text_Rpt(Rssub, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 0, 0, 0)
                End If
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then

                If chksrno.Checked = True Then
                    ks002Lib.Excel_Export(Rssub, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                Else

                    ks002Lib.Excel_Export(Rssub, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            End If


            Rssub.Close()
            Rsdesc.Close()
        Else


            ' Detail mode: one TmpLedger row per chosen ledger, then one oneacc row per opening
            ' balance and per transaction, then a running balance.
            sql = "DELETE from tempdb.dbo.TmpLedger"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
            cn.Close()


            Dim SelCnt As Integer = 0
            ' The array is resized to the number of checked names. With none checked, ReDim to -1
            ' gives an empty array and no ledger is inserted.
            ReDim type(ChkSelectAll.CheckedItems.Count - 1)


            ' A ledger name typed in gridledger replaces the checklist selection, giving a
            ' one-ledger report.
            If chkledger.Checked = True And gridledger.TextBox1.Text <> "" Then
                ReDim type(SelCnt)
                type(SelCnt) = gridledger.TextBox1.Text
            Else
                For SelCnt = 0 To ChkSelectAll.CheckedItems.Count - 1
                    type(SelCnt) = (ChkSelectAll.CheckedItems.Item(SelCnt)).ToString
                Next

            End If


            Dim DType As String = ""

            For SelCnt = 0 To type.Length - 1
                ' Each name is inserted with a parameter, opening and closing cn around every row.
                sql = "INSERT INTO TEMPDB.DBO.TmpLedger(LedNm) values(@LedNm)"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNm", type(SelCnt).ToString)

                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            Next

            ' Codes are resolved by matching names against MstLedger; a name with no match keeps a
            ' NULL CdLed and picks up no entries.
            sql = "update tempdb.dbo.TmpLedger set tempdb.dbo.TmpLedger.CdLed= MstLedger.Cdled from Mstledger where tempdb.dbo.TmpLedger.Lednm=mstledger.LedNme"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
            cn.Close()


            sql = "DELETE from tempdb.dbo.oneacc"
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            d = cmd.ExecuteNonQuery()
            cn.Close()

            ' Unlike the summary mode, the opening balance here always uses a strict < on the From
            ' date.
            sql = " UPDATE tempdb.dbo.TmpLedger SET opbl ="
            sql = sql & " ( SELECT     SUM(DrAmt) - SUM(CrAmt) AS OPBAL"
            sql = sql & " FROM TrnLedger "
            sql = sql & " WHERE     (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr')) AND (Data <> 'GRN') AND (LedDt < CONVERT(DATETIME, '" & FromDtQry & "', 102)) AND (LedDt >= CONVERT(DATETIME, '" & Fromdt & "', 102))"
            sql = sql & " AND tempdb.dbo.tmpledger.cdled = TRNLEDGER.CDACC  "
            sql = sql & " GROUP BY CdAcc) "
            sql = sql & " Update tempdb.dbo.TmpLedger Set Opbl = Isnull(Opbl,0) "


            cn1.Execute(sql)

            ' These debit and credit totals cover the chosen range but, unlike the summary, do not
            ' filter on Data or exclude 'opn'. The trailing UPDATE turns NULL into 0 so the Abs
            ' filter below can add the three columns.
            cn1.Execute("Update tempdb.dbo.tmpledger Set tempdb.dbo.tmpledger.Drbl= (SELECT isnull(SUM(trnledger.DrAmt), 0) FROM TrnLedger WHERE tempdb.dbo.tmpledger.cdled = trnledger.cdacc and TrnLedger.Etyp Not In ('Bor','Bop','Bdr','Bcr') " & _
                 "And TrnLedger.Leddt<='" & ToDtQry & "' and  Trnledger.leddt>='" & FromDtQry & "' GROUP BY trnledger.cdacc) " & _
                 " Update tempdb.dbo.TmpLedger Set Drbl = Isnull(Drbl,0) ")

            cn1.Execute("Update tempdb.dbo.tmpledger Set tempdb.dbo.tmpledger.Crbl= (SELECT isnull(SUM(trnledger.CrAmt), 0) FROM TrnLedger WHERE tempdb.dbo.tmpledger.cdled = trnledger.cdacc and TrnLedger.Etyp Not In ('Bor','Bop','Bdr','Bcr') " & _
                 "And TrnLedger.Leddt<='" & ToDtQry & "' and Trnledger.leddt>='" & FromDtQry & "' GROUP BY trnledger.cdacc) " & _
                 " Update tempdb.dbo.TmpLedger Set Crbl = Isnull(Crbl,0) ")

            ' Only ledgers with some nonzero opening, debit or credit get an opening-balance row.
            sql = "select tempdb.dbo.tmpledger.cdled,tempdb.dbo.tmpledger.Opbl from  tempdb.dbo.tmpledger where  Abs(tempdb.dbo.tmpledger.Opbl)+Abs(tempdb.dbo.tmpledger.Drbl)+Abs(tempdb.dbo.tmpledger.Crbl)<>0"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader

            Dim Op As Double
            Dim Ophf As String
            Dim CDLd As String
            Dim DrOp As Double
            Dim CrOp As Double
            Dim DrCrOp As String
            Dim sqlqry As String


            While dr.Read = True

                CDLd = dr.Item("CdLed")

                ' The signed opening is split into a side and amounts. For example, Opbl -250
                ' gives DrCrOp "C", Op 250, CrOp 250 and DrOp 0.
                Op = IIf(IsDBNull(dr.Item("Opbl")), 0, dr.Item("Opbl"))
                DrOp = 0
                CrOp = 0
                DrCrOp = "D"
                Ophf = ""

                If Op < 0 Then
                    DrCrOp = "C"
                    Op = Math.Abs(Op)
                    CrOp = Op
                ElseIf Op > 0 Then
                    DrCrOp = "D"
                    DrOp = Op

                Else
                    DrCrOp = " "
                    DrOp = 0
                    CrOp = 0
                End If


                ' An opening row is written only when the From date is after the period start. Its
                ' date is far in the past, so it sorts first within its ledger.
                If dtpickerfrom.Value > AccPeriodFromDt Then

                    ' The two ? placeholders are bound in order by the AddTextParam calls below:
                    ' cdRef gets CdOpn and DRCR gets DrCrOp.
                    sqlqry = "INSERT INTO tempdb.dbo.oneacc(temdt,cdLed,Lednm,cdRef,Refnm,Typ1,DR,CR,CL,DRCR) values('01/jan/1900'," & CDLd & ",'',?,'Ope.Bal.','Opn'," & DrOp.ToString & "," & CrOp.ToString & "," & Op.ToString & ",?)"
                    Dim opnCmd As New ADODB.Command
                    opnCmd.ActiveConnection = cn1
                    opnCmd.CommandText = sqlqry
                    AddTextParam(opnCmd, CdOpn)
                    AddTextParam(opnCmd, DrCrOp)
                    opnCmd.Execute()
                End If

            End While

            cn.Close()

            ' Picks the transactions in range for the TmpLedger ledgers, joining CdRef to
            ' MstLedger to get the name of the other ledger in each entry.
            sql = " select TrnLedger.entno,TrnLedger.etyp,TrnLedger.billno,TrnLedger.leddt,TrnLedger.cdacc,TrnLedger.cdref,MstLedger.LedNmE,TrnLedger.dramt,TrnLedger.cramt,TrnLedger.slipno,TrnLedger.chqno," & _
            "TrnLedger.clearingdt,TrnLedger.cdbank,TrnLedger.leddesc from trnledger,tempdb.dbo.tmpledger,MstLedger where tempdb.dbo.tmpledger.cdled=trnledger.cdacc and TrnLedger.CdRef=MstLedger.CdLed and TrnLedger.Etyp Not In ('Bor','Bop','Bdr','Bcr') And leddt >= '" & FromDtQry & "' AND LEDDT<='" & ToDtQry & "' AND DATA<>'GRN'"

            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader

            Dim Data, Etyp, Billno, Lddt, Ciratm, Cdacc, Cdref, LedNme, Clrdt, Cdbnk, LedDesc As String
            Dim Drim, Crim As Double
            Dim Srno As String

            While dr.Read = True
                ' All values are reset for each row so nothing carries over from the previous
                ' transaction.
                Data = "" : Etyp = "" : Billno = "" : Lddt = "" : Ciratm = "" : Cdacc = "" : Cdref = "" : LedNme = "" : Drim = 0 : Crim = 0
                Srno = "" : billchq = "" : Clrdt = "" : Cdbnk = "" : LedDesc = ""

                Data = IIf(IsDBNull(dr.Item("Entno")), "", dr.Item("Entno"))
                Etyp = IIf(IsDBNull(dr.Item("ETyp")), "", dr.Item("ETyp"))
                Billno = ks002Lib.TxtR(IIf(IsDBNull(dr.Item("BillNo")), "", dr.Item("BillNo")), 10)
                Lddt = IIf(IsDBNull(dr.Item("LedDt")), "Null", Format(dr.Item("LedDt"), "dd/MMM/yyyy"))
                Cdacc = IIf(IsDBNull(dr.Item("CdAcc")), "", dr.Item("CdAcc"))
                Cdref = IIf(IsDBNull(dr.Item("CdRef")), "", dr.Item("CdRef"))
                LedNme = IIf(IsDBNull(dr.Item("LedNmE")), "", dr.Item("LedNmE"))
                Drim = IIf(IsDBNull(dr.Item("DrAmt")), 0, dr.Item("DrAmt"))
                Crim = IIf(IsDBNull(dr.Item("CrAmt")), 0, dr.Item("CrAmt"))
                Srno = IIf(IsDBNull(dr.Item("SlipNo")), "", dr.Item("SlipNo"))
                billchq = IIf(IsDBNull(dr.Item("ChqNo")), "", dr.Item("ChqNo"))
                Clrdt = IIf(IsDBNull(dr.Item("ClearingDt")), "Null", dr.Item("ClearingDt"))
                Cdbnk = IIf(IsDBNull(dr.Item("CdBank")), "", dr.Item("CdBank"))
                LedDesc = IIf(IsDBNull(dr.Item("LedDesc")), "", dr.Item("LedDesc"))
                rmk = ""

                billchq = ""

                ' DRC is a field, so a row whose debit and credit are both zero keeps the side
                ' from the previous row.
                If Drim > 0 Then DRC = "D"
                If Crim > 0 Then DRC = "C"

                ' The placeholders are bound in this order: TemDt and Dt both get Lddt, then
                ' cdLed, cdRef, Refnm, Typ1, Vov (bill number), BilChq, DRCR, rmk (description)
                ' and SRNO (entry number). CL starts at 0 and is filled in by the balance pass.
                sqlqry = "INSERT INTO tempdb.dbo.oneacc(TemDt,Dt,cdLed,Lednm,cdRef,Refnm,Typ1,Vov,BilChq,DR,CR,CL,DRCR,rmk,SRNO) " & _
                " values(isnull(?, Null),isnull(?, Null),?,'',?,?,?,?," & _
                "?," & Drim.ToString & "," & Crim.ToString & ",0" & ",?,?, ?)"
                Dim insCmd As New ADODB.Command
                insCmd.ActiveConnection = cn1
                insCmd.CommandText = sqlqry
                AddTextParam(insCmd, Lddt)
                AddTextParam(insCmd, Lddt)
                AddTextParam(insCmd, Cdacc)
                AddTextParam(insCmd, Cdref)
                AddTextParam(insCmd, LedNme)
                AddTextParam(insCmd, Etyp)
                AddTextParam(insCmd, Billno)
                AddTextParam(insCmd, billchq)
                AddTextParam(insCmd, DRC)
                AddTextParam(insCmd, LedDesc.ToString)
                AddTextParam(insCmd, Data.ToString)
                insCmd.Execute()
            End While
            cn.Close()

            Dim CrBcl, DrBcl, Bcl, bal, tempbal As Double
            bal = 0
            DrBcl = 0
            CrBcl = 0
            Bcl = 0
            DRCR = ""

            sql = " Select ISNULL(Sum(Dr-Cr),0) From TempDb.dbo.OneAcc Where Temdt< '" & FromDtQry & "'"
            cn.Close()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Open()
            dr = cmd.ExecuteReader()

            If dr.Read = True Then
                bal = dr.GetDouble(0)
            End If
            cn.Close()

            tempbal = bal

            If tempbal < 0 Then
                DRCR = "Cr"
                CrBcl = Math.Abs(bal)
            ElseIf tempbal > 0 Then
                DRCR = "Dr"
                DrBcl = Math.Abs(bal)
            Else
                DRCR = " "
            End If

            bal = Math.Abs(bal)

            ' The rows are read in the same order the date-ascending report uses, so each ledger's
            ' opening row comes first and balances build up in date order.
            sql = "select cdled,auto,DR,CR,CL,temdt FROM tempdb.dbo.oneacc ORDER BY CdLed, temdt, SRNO,vov "
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            Dim CDlednm As Integer = 0
            Dim CdAuto As Integer = 0
            Dim Drbcl1 As Double = 0
            CrBcl = 0
            DrBcl = 0
            Bcl = 0
            tempbal = 0

            Do While dr.Read
                ' The running balance restarts at zero when the ledger code changes.
                If CDlednm <> dr.GetValue(0) Then
                    Drbcl1 = 0
                End If
                CDlednm = dr.GetValue(0)
                CdAuto = dr.GetValue(1)
                ' CrBcl receives the DR column and DrBcl the CR column, so Bcl equals the previous
                ' balance plus DR minus CR. For example, an opening row with DR 500 gives 500
                ' "Dr"; a next row with CR 800 gives 500 - 800 = -300, stored as 300 "Cr".
                CrBcl = dr.GetValue(2)
                DrBcl = dr.GetValue(3)

                Bcl = Drbcl1 + CrBcl - DrBcl
                tempbal = Bcl

                If tempbal < 0 Then
                    DRCR = "Cr"
                    Bcl = Math.Abs(Bcl)
                ElseIf tempbal > 0 Then
                    DRCR = "Dr"
                    Bcl = Math.Abs(Bcl)
                Else
                    DRCR = " "
                    Bcl = 0
                End If
                ' CL stores the absolute balance and DRCR its side; the row is found by its auto
                ' key.
                sql = "update tempdb.dbo.oneacc set CL='" & Bcl.ToString & "',DRCR='" & DRCR & "' where auto='" & CdAuto.ToString & "'"
                cn1.Execute(sql)
                ' The signed balance is kept so the next row of the same ledger continues from it.
                Drbcl1 = tempbal

            Loop
            cn.Close()

            ' Adds one closing row with the last balance and side computed in the loop. It has no
            ' CdLed, and its date is far in the future so it sorts after every entry.
            cn1.Execute("INSERT INTO tempdb.dbo.oneacc(temdt,Refnm,Typ1,CL,DRCR) values('01/jan/2060','Clo Bal.','Clo','" & Bcl.ToString & "','" & DRCR & "')")


            ' CLOSING is the amount formatted to 10 characters with two decimals, followed by a
            ' space and the side, for example "    300.00 Cr".
            sql = "SELECT MstLedger.LedNme,Tmp.DT, Tmp.Refnm, Tmp.Typ1,Tmp.Typ, Tmp.vov, Tmp.bilChq, Tmp.DR, Tmp.CR, " & _
            " STR(Tmp.CL,10,2)+' '+Tmp.DRCR AS CLOSING,Tmp.RMK,Tmp.SRNO FROM tempdb.dbo.oneacc Tmp,MstLedger where MstLedger.CdLed = Tmp.CdLed "

            hfqry1 = ""
            If chkzero.Checked = True Then
                sql = sql & " and Tmp.CL > 0 "
            End If

            ' hfqry1 already holds the ORDER BY clause here, so each sort option below adds its
            ' key after the ledger name. Ascending date instead replaces the whole clause with the
            ' order used for the running balance.
            hfqry1 = hfqry1 & " Order By MstLedger.LedNme "

            If rbdtnledme.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = ",Tmp.Refnm asc"
                    Else
                        hfqry1 = ",Tmp.Refnm desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & ",Tmp.Refnm asc"
                    Else
                        hfqry1 = hfqry1 & ",Tmp.Refnm desc"
                    End If
                End If
            End If

            If rdbtntype.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = ",Tmp.Typ asc"
                    Else
                        hfqry1 = ",Tmp.Typ desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & ",Tmp.Typ asc"
                    Else
                        hfqry1 = hfqry1 & ",Tmp.Typ desc"
                    End If
                End If
            End If
            If rbdtnvoucher.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = ",Tmp.vov asc"
                    Else
                        hfqry1 = ",Tmp.vov desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = hfqry1 & ",Tmp.vov asc"
                    Else
                        hfqry1 = hfqry1 & ",Tmp.vov desc"
                    End If
                End If
            End If

            If rbdtndate.Checked = True Then
                If hfqry1 = "" Then
                    If rbdtnass.Checked = True Then
                        hfqry1 = " ORDER BY Tmp.CdLed, Tmp.temdt, Tmp.SRNO,  Tmp.vov "
                    Else
                        hfqry1 = ",Tmp.temdt desc,Tmp.vov desc"
                    End If
                Else
                    If rbdtnass.Checked = True Then
                        hfqry1 = " ORDER BY Tmp.CdLed, Tmp.temdt,Tmp.SRNO, Tmp.vov  "
                    Else
                        hfqry1 = hfqry1 & ",Tmp.temdt desc, Tmp.vov desc"
                    End If

                End If
            End If
            sql = sql & hfqry1
            ' Every order other than date adds the bill/cheque and auto columns as final
            ' tie-breakers.
            If rbdtndate.Checked = Not True Then
                sql = sql & (",Tmp.bilCHQ,Tmp.AUTO")
            End If

            Rssub.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rssub.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rssub.Close()
                Exit Sub
            End If

            cn1.Execute("Delete From R_Set1 where reportname='LedRPT'")

            ' Date, ledger name, bill/cheque, Dr and Cr are always listed. Type, voucher, closing
            ' and description are added only when their boxes are checked.
            Inst_RSet1("DT", "Date", 10, 1, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Inst_RSet1("Refnm", "Ledger Name", 18, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")

            If chktype.Checked = True Then
                Inst_RSet1("Typ1", "Type", 5, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If

            If chkvoucher.Checked = True Then
                Inst_RSet1("vov", "Voucher No.", 8, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If

            Inst_RSet1("bilchq", "Bill/Cheque", 8, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            Inst_RSet1("DR", "Dr.", 10, 6, "N", "R", 1, "0.00", "LedNme", "", "", "", "Y", "", "", "LedRPT", "N", "")
            Inst_RSet1("CR", "Cr.", 10, 7, "N", "R", 1, "0.00", "LedNme", "", "", "", "Y", "", "", "LedRPT", "N", "")

            If chkclosingbal.Checked = True Then
                Inst_RSet1("CLOSING", "Closing", 15, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If

            If chkdesc.Checked = True Then
                ' The column width comes from TxtDiscSz; text that is not a whole number makes
                ' Convert.ToInt64 throw a FormatException.
                Inst_RSet1("RMK", "Description", Convert.ToInt64(TxtDiscSz.Text), 9, "T", "L", 1, "", "", "", "", "", "N", "", "", "LedRPT", "N", "")
            End If
            sql = "select * from R_Set1 where reportname='LedRPT' Order By AutoNo"
            Rsdesc.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rsdesc.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rsdesc.Close()
                Rssub.Close()
                Exit Sub
            End If

            ks002Lib.Set_Repot_Format(Rsdesc)
            iERepoFileName = "C:\temp1\3.html"
            guj = gujfontnm
            num = gujfontdigit
            ServerDate()

            If ComboBox1.Text = "WIN" Then
                ' Only the detail report sets t3 to the print time shown in the header.
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.HTML_Export(Rssub, "C:\temp1\3.html", t1, t2, t3, t4, t5, 1, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                Else
                    ks002Lib.HTML_Export(Rssub, "C:\temp1\3.html", t1, t2, t3, t4, t5, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                End If
                FrmBrowser.PL = "L"
                FrmBrowser.Show()

            ElseIf ComboBox1.Text = "DOS" Then

                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then


                    ks002Lib.Text_Rpt(Rssub, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Else


                    ks002Lib.Text_Rpt(Rssub, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 0, 0, 0)

                End If
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then

                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                If chksrno.Checked = True Then
                    ks002Lib.Excel_Export(Rssub, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                Else
                    ks002Lib.Excel_Export(Rssub, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            End If

            Rssub.Close()
            Rsdesc.Close()
        End If

    End Sub

    ''' <summary>
    ''' The single-ledger box is usable only while chkledger is checked; unchecking it clears the
    ''' typed name and calls gridvis on the lookup control.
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
        Close()
    End Sub

    ''' <summary>
    ''' On Enter, the typed name is accepted only if it exists in MstLedger. All left-list checks
    ''' are then cleared and only the exact match is checked.
    ''' </summary>
    Private Sub gridledger_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridledger.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select distinct mstledger.lednme from mstledger where LedNme=@LedNme"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", gridledger.TextBox1.Text)
            cn.Close()

            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
            Else
                Exit Sub
            End If

            Dim TotSelcnt As Integer = ChkSelectAll.Items.Count
            ' The loop runs from 0 to the item count and leaves at the count, so it touches each
            ' index once and exits at once when the list is empty.
            For SelCnt = 0 To TotSelcnt
                If SelCnt = TotSelcnt Then
                    Exit For

                End If
                ChkSelectAll.SetItemChecked(SelCnt, False)
            Next SelCnt

            Dim I As Integer = -1
            ' FindStringExact returns the item with exactly the text, ignoring case, or -1.
            I = ChkSelectAll.FindStringExact(gridledger.TextBox1.Text)
            If I > -1 Then
                ChkSelectAll.SetItemChecked(I, True)
            End If

            I = -1
            ' FindString matches by prefix, but Items.Remove needs the exact text and does nothing
            ' when no item has it.
            I = ChkUnSelectAll.FindString(gridledger.TextBox1.Text)
            If I > -1 Then
                ChkUnSelectAll.Items.Remove(gridledger.TextBox1.Text)
            End If

            btnprint1.Focus()

        End If

    End Sub

    ''' <summary>
    ''' The "all" box sets or clears all five type boxes together.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If chkall.Checked = True Then
            chksaletyp.Checked = True
            chkpurtyp.Checked = True
            chkrectyp.Checked = True
            chkpaytyp.Checked = True
            chkdedtype.Checked = True
        Else
            chksaletyp.Checked = False
            chkpurtyp.Checked = False
            chkrectyp.Checked = False
            chkpaytyp.Checked = False
            chkdedtype.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Summary mode covers every ledger, so the single-ledger entry is disabled and cleared.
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
    ''' Switching back to detail mode enables the single-ledger entry again with an empty name.
    ''' </summary>
    Private Sub rbdtndetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtndetail.CheckedChanged
        chkledger.Enabled = True
        gridledger.TextBox1.Enabled = True
        gridledger.TextBox1.Text = ""
    End Sub


    ''' <summary>
    ''' These four radio handlers check or uncheck every item in one of the two lists, using the
    ''' same bounded loop as above.
    ''' </summary>
    Private Sub rbtLUnSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLUnselectAll.CheckedChanged
        Dim ChkCount As Integer = ChkSelectAll.Items.Count
        If rbtLUnselectAll.Checked = True Then
            For SelCnt = 0 To ChkCount
                If SelCnt = ChkCount Then
                    Exit For

                End If
                ChkSelectAll.SetItemChecked(SelCnt, False)
            Next SelCnt
        End If
    End Sub

    Private Sub rbtRUnSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtRUnselectAll.CheckedChanged
        Dim ChkCount As Integer = ChkUnSelectAll.Items.Count
        If rbtRUnselectAll.Checked = True Then
            For SelCnt = 0 To ChkCount
                If SelCnt = ChkCount Then
                    Exit For

                End If
                ChkUnSelectAll.SetItemChecked(SelCnt, False)
            Next SelCnt
        End If
    End Sub


    Private Sub rbtLSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLSelectAll.CheckedChanged
        Dim ChkCount As Integer = ChkSelectAll.Items.Count
        If rbtLSelectAll.Checked = True Then
            For SelCnt = 0 To ChkCount
                If SelCnt = ChkCount Then
                    Exit For

                End If
                ChkSelectAll.SetItemChecked(SelCnt, True)
            Next SelCnt
        End If
    End Sub

    Private Sub rbtRSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtRSelectAll.CheckedChanged
        Dim ChkCount As Integer = ChkUnSelectAll.Items.Count
        If rbtRSelectAll.Checked = True Then
            For SelCnt = 0 To ChkCount
                If SelCnt = ChkCount Then
                    Exit For

                End If
                ChkUnSelectAll.SetItemChecked(SelCnt, True)
            Next SelCnt
        End If
    End Sub

    ''' <summary>
    ''' Each panel repaints through GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel16_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel16.Paint
        GropboxRePaint(Panel16)
    End Sub

    Private Sub Panel17_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel17.Paint
        GropboxRePaint(Panel17)
    End Sub
    Private Sub AccountReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Every change of format is saved at once, so the next load opens with the same choice; empty
    ''' text saves WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", "WIN")
        Else
            INIWrite(sPath, "Ledger_RPT_Type", "Ledger RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Moves the checked names from the right list to the left. The array has one slot more than
    ''' the checked count because VB array bounds are inclusive, so the removal loop stops at Length
    ''' - 2. For example, 3 checked names give Length 4 and a loop over 0..2. Removal waits until
    ''' the copy pass is finished so indexes don't shift during the scan. Afterwards every item in
    ''' the left list is checked.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim type(ChkUnSelectAll.CheckedItems.Count) As String, SelCnt, TotSelcnt, TempCnt As Integer
        TotSelcnt = ChkUnSelectAll.Items.Count
        TempCnt = 0
        For SelCnt = 0 To TotSelcnt
            If SelCnt = TotSelcnt Then
                Exit For
            End If
            If ((ChkUnSelectAll.GetItemChecked(SelCnt) = True)) Then
                type(TempCnt) = ChkUnSelectAll.Items(SelCnt).ToString
                ChkSelectAll.Items.Add(ChkUnSelectAll.Items(SelCnt))
                TempCnt = TempCnt + 1
            End If
        Next SelCnt

        TotSelcnt = (type.Length - 1)
        TempCnt = 0
        For SelCnt = 0 To TotSelcnt - 1
            ChkUnSelectAll.Items.Remove(type(TempCnt).ToString)
            TempCnt = TempCnt + 1
        Next SelCnt
        Dim ChkCount As Integer = ChkSelectAll.Items.Count
        For SelCnt = 0 To ChkCount
            If SelCnt = ChkCount Then
                Exit For

            End If
            ChkSelectAll.SetItemChecked(SelCnt, True)
        Next SelCnt


    End Sub

    ''' <summary>
    ''' Mirrors btnAdd in the other direction, using the same array sizing, but leaves the check
    ''' states of the right list unchanged.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim type(ChkSelectAll.CheckedItems.Count) As String, SelCnt, TotSelcnt, TempCnt As Integer
        TotSelcnt = ChkSelectAll.Items.Count
        TempCnt = 0
        For SelCnt = 0 To TotSelcnt
            If SelCnt = TotSelcnt Then
                Exit For
            End If
            If ((ChkSelectAll.GetItemChecked(SelCnt) = True)) Then
                type(TempCnt) = ChkSelectAll.Items(SelCnt).ToString
                ChkUnSelectAll.Items.Add(ChkSelectAll.Items(SelCnt))
                TempCnt = TempCnt + 1
            End If
        Next SelCnt

        TotSelcnt = (type.Length - 1)
        TempCnt = 0
        For SelCnt = 0 To TotSelcnt - 1
            ChkSelectAll.Items.Remove(type(TempCnt).ToString)
            TempCnt = TempCnt + 1
        Next SelCnt
    End Sub

    ''' <summary>
    ''' Panel16 holds the two-list ledger picker, shown on demand and hidden by btnpanelexit.
    ''' </summary>
    Private Sub btnledger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnledger.Click
        Panel16.Visible = True
    End Sub

    Private Sub btnpanelexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel16.Visible = False
    End Sub

    Private Sub btnpanelexit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpanelexit.Click
        Panel16.Visible = False
    End Sub

    ''' <summary>
    ''' Appends one input parameter; ADO binds them to the ? placeholders in the order they are
    ''' appended. A Nothing value is sent as an empty string, and the size is at least 1 so an empty
    ''' string still has a valid parameter size.
    ''' </summary>
    Private Sub AddTextParam(ByVal command As ADODB.Command, ByVal value As String)
        Dim text As String = If(value, "")
        command.Parameters.Append(command.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, text.Length), text))
    End Sub


End Class
End Namespace
