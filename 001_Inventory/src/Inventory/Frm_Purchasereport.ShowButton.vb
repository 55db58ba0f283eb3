' Runs the purchase report when the show button is clicked. It reads the company header, turns the
' filter boxes, date pickers and the two checked lists into SQL text, runs one report query chosen
' by the language radios and view radios, and rewrites the R_Set1 table with one layout row per
' output column before handing the query result to a ks002Lib exporter. Filter text travels
' through hfqry and strpnm into whichever query is chosen, and header text travels through t1, t2
' and t3 into the exporter call. The order is fixed: company check, filters, report query, then
' clearing and refilling R_Set1 through Inst_RSet1, setting its subtotal fields and reading it
' back through rs1. Each early exit shows the same "Record Not Found" message and closes the
' recordset it has just opened.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Purchasereport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds the whole report in one pass. It sets the company header lines, builds one WHERE
    ''' fragment in hfqry from the filters, and picks one query by language and view. It then
    ''' refills R_Set1 with one row per output column and hands both recordsets to the exporter
    ''' chosen in ComboBox1. Option Strict Off allows the implicit String and Integer conversions
    ''' used throughout.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnshow.Click
        ' rs is reused. It first reads the company row and is closed, then it is reopened on the
        ' report query and stays open through export. rs1 is opened only once, on the R_Set1
        ' layout near the end.
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' gsql holds each SQL string in turn: the company query, then the report query with any
        ' ORDER BY appended, and finally the read of R_Set1.
        Dim gsql As String
        ' FDT and TDT hold the date bounds as text that is already formatted for the BETWEEN
        ' clause. They are pasted between single quotes into hfqry.
        Dim FDT As String
        Dim TDT As String
        Dim I As Integer
        ' strpnm collects the register-column IN list. It is added to hfqry only when at least one
        ' register item is checked.
        Dim strpnm As String
        Dim campcase As Integer
        ' J only drives the Clb loop, and its value is never read inside the loop body.
        Dim J As Integer
        ' The English and Gujarati header lines come from different MstCmp columns. The Gujarati
        ' set uses CmpNmg and the O-prefixed address and phone fields.
        If rbdtnprinteng.Checked = True Then
            ' Only the first MstCmp row returned is read. Any further rows play no part in the
            ' header.
            gsql = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
            ' cn1 is used for every Open and Execute in this method, so the company read, the
            ' report query and the R_Set1 changes all go through the same connection.
            rs.Open(gsql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not rs.EOF Then
                ' t1 receives the English company name. It is passed as the first header argument
                ' to whichever exporter runs at the end.
                t1 = rs.Fields("CmpNme").Value
                ' The address parts are joined with " , ". Add1 "A1", Add2 "A2" and City "C" give
                ' "A1 , A2 , C". The trailing empty string adds nothing to the result.
                t2 = rs.Fields("Add1").Value + " , " + rs.Fields("Add2").Value + " , " + rs.Fields("City").Value + ""
                ' With Phone "P" and mobile "M" the line reads "Phone No : P , Mobile No : M". The
                ' labels are English text in both language branches.
                t3 = "Phone No : " + rs.Fields("Phone").Value + " , " + "Mobile No : " + rs.Fields("mobile").Value
            End If
        Else
            ' Selecting every column lets this branch read CmpNmg and the O-prefixed fields, which
            ' the English query above does not select.
            gsql = "SELECT * FROM MstCmp "
            rs.Open(gsql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not rs.EOF Then
                t1 = rs.Fields("CmpNmg").Value
                ' The joining matches the English branch, except that the line ends in one space
                ' instead of an empty string. A Gujarati address line is therefore one character
                ' longer.
                t2 = rs.Fields("OAdd1").Value + " , " + rs.Fields("OAdd2").Value + " , " + rs.Fields("OCity").Value + " "
                ' The labels stay in English here too. Only the values come from the O-prefixed
                ' phone and mobile columns.
                t3 = "Phone No : " + rs.Fields("OPhone").Value + " , " + "Mobile No : " + rs.Fields("Omobile").Value
            End If
        End If
        ' Without a company row nothing else runs, so no filter, query or R_Set1 change happens.
        If rs.EOF = True Then
            ' One check after the If covers both language branches, since each of them opened rs
            ' on MstCmp.
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        ' rs must be closed here before it is reopened on the report query below, because an open
        ' ADODB recordset cannot be opened again.
        rs.Close()
        ' hfqry is not declared in this method. It is reset on each click so a clause from the
        ' previous click does not carry over.
        hfqry = ""
        ' Writing the month as letters keeps SQL Server from confusing day and month order when it
        ' reads the literal in the BETWEEN below.
        TDT = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Both strings are built on every click, even when a picker is empty. They reach the SQL
        ' only through the date clause below, which checks both pickers first.
        FDT = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        ' The party filter is the only one that assigns hfqry without checking it first, so it
        ' must stay the first filter built. Every later filter decides between " where" and " and"
        ' from what is already there.
        If chkpartynm.Checked = True Then
            ' If the box is ticked but the name is empty, hfqry stays empty, so the report behaves
            ' as if the party filter were off.
            If gridpartynm.TextBox1.Text <> "" Then
                ' Each quote in the typed name is doubled so the name stays inside the SQL string
                ' literal. The same Replace guards every filter value below.
                hfqry = " where MstLedger.LedNme ='" & Replace(Me.gridpartynm.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger'"
            Else
                hfqry = ""
            End If
        End If
        ' The item filter matches the unqualified ItemNme column. In the queries that join MstItm,
        ' that column resolves to MstItm.
        If chkitmnm.Checked = True Then
            If griditemnm.TextBox1.Text <> "" Then
                ' An empty hfqry means no earlier filter applied, so this clause has to open with
                ' where.
                If hfqry = "" Then
                    hfqry = " where ItemNme='" & Replace(Me.griditemnm.TextBox1.Text, "'", "''") & "'"
                Else
                    ' Worked example: with party P and item I, hfqry becomes " where
                    ' MstLedger.LedNme ='P' AND MstLedger.tablename = 'Ledger' and ItemNme='I'".
                    hfqry = hfqry & " and ItemNme='" & Replace(Me.griditemnm.TextBox1.Text, "'", "''") & "'"
                End If
            End If
        End If
        If chkacchead.Checked = True Then
            If gridacchead.TextBox1.Text <> "" Then
                ' The head-wise query joins MstLedger directly on PurHead and has no MstLedger_1
                ' alias, so in that view the head name is matched against MstLedger. Every other
                ' query reaches the head through MstLedger_1.
                If hfqry = "" And rdbtnheadwise.Checked = False Then
                    ' With no earlier filter, this clause opens the WHERE. The tablename condition
                    ' limits the match to MstLedger rows marked 'Ledger'.
                    hfqry = " where MstLedger_1.LedNme ='" & Replace(Me.gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger_1.tablename = 'Ledger'"
                ElseIf rdbtnheadwise.Checked = True Then
                    hfqry = hfqry & " and MstLedger.LedNme ='" & Replace(Me.gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger'"
                Else
                    ' This arm appends to an existing clause, so the head condition is ANDed with
                    ' the party or item condition already in hfqry.
                    hfqry = hfqry & " and MstLedger_1.LedNme ='" & Replace(Me.gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger_1.tablename = 'Ledger'"
                End If
            End If
        End If
        ' The item-group query joins MstGen twice and does not restrict either copy itself. The
        ' filter therefore restricts MstGen_1 to ITEM GROUP rows and MstGen to REGCOLOUM rows.
        If chkitemgrp.Checked = True Then
            If griditemgroup.TextBox1.Text <> "" Then
                If hfqry = "" Then
                    ' For group G the clause becomes " where MstGen_1.Name='G' and
                    ' MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'". It keeps
                    ' only lines whose item's group name is G.
                    hfqry = " where MstGen_1.Name='" & Replace(Me.griditemgroup.TextBox1.Text, "'", "''") & "' and MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
                Else
                    ' When appended after earlier clauses, the group name and both master-type
                    ' conditions are joined to them with and.
                    hfqry = hfqry & " and MstGen_1.Name='" & Replace(Me.griditemgroup.TextBox1.Text, "'", "''") & "' and MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
                End If
            Else
                ' Even with no group name, both master-type conditions are still needed for the
                ' double MstGen join.
                hfqry = " where MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
            End If
        End If
        ' The range is applied only when both pickers hold text. BETWEEN includes both end dates.
        If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
            If hfqry = "" Then
                hfqry = " where InvDT between '" & FDT & "' and '" & TDT & "'"
            Else
                ' FDT is the lower bound and TDT the upper. A from date later than the to date
                ' therefore makes BETWEEN match no bill, and the query returns nothing.
                hfqry = hfqry & " and InvDT between '" & FDT & "' and '" & TDT & "'"
            End If
        End If
        I = 0
        strpnm = ""
        ' totalcnt receives the item count of Clb, the register-column list, after the round trip
        ' through gridcnt.
        Dim totalcnt As Integer
        Dim gridcnt As String
        ' The count passes through a String and back to Integer. Option Strict Off makes both
        ' conversions implicit.
        gridcnt = Clb.Items.Count
        totalcnt = gridcnt
        campcase = 0
        ' Both arms build the same prefix. Only whether hfqry already holds a clause decides
        ' between where and and.
        If chksummary.Checked = True Then
            ' strpnm only gets its prefix here. Whether it reaches hfqry is decided after the loop
            ' by the checked-item count.
            If hfqry = "" Then
                strpnm = " where MstGen.Name in("
            Else
                strpnm = " and MstGen.Name in("
            End If
        Else
            If hfqry = "" Then
                strpnm = " where MstGen.Name in("
            Else
                strpnm = " and MstGen.Name in("
            End If
        End If
        For J = 0 To totalcnt
            If I < totalcnt Then
                ' GetItemChecked reads the tick by position, so only the checked register names
                ' reach the IN list.
                If Clb.GetItemChecked(I) = True Then
                    ' genname is not declared in this method. After the loop it holds the text of
                    ' the last checked item.
                    genname = Clb.Items(I).ToString()
                    If hfqry = "" Then
                        ' Both arms append the same trimmed, quote-doubled item followed by a
                        ' comma. Items A and B checked give " where MstGen.Name in('A','B',".
                        strpnm = strpnm & "'" & Replace(Trim(genname), "'", "''") & "',"
                    Else
                        strpnm = strpnm & "'" & Replace(Trim(genname), "'", "''") & "',"
                    End If
                End If
            End If
            I = I + 1
        Next J
        ' The comma is cut and the list closed only when something is checked. With nothing
        ' checked, strpnm is dropped and no register-column filter applies.
        If Clb.CheckedItems.Count > 0 Then
            ' Left with Len - 1 drops the final comma, so " and MstGen.Name in('A','B'," becomes "
            ' and MstGen.Name in('A','B'". The next line then closes the list with " )".
            strpnm = Strings.Left(strpnm, Len(strpnm) - 1)
            strpnm = strpnm & " )"
            ' The IN list always comes last in hfqry, after the date range. It therefore sits just
            ' before whatever the chosen query adds after hfqry, such as a fixed AND condition or
            ' a GROUP BY.
            hfqry = hfqry & strpnm
        End If
        ' The query is picked in this order. The detail query runs when chksummary and chkitemgrp
        ' are both clear. The item-group query runs whenever chkitemgrp is ticked, including when
        ' chksummary is also ticked. Otherwise the view radios decide. The view radios therefore
        ' choose a query only when chksummary is ticked and chkitemgrp is not.
        If rbdtnprinteng.Checked = True Then
            ' hfqry is pasted before a fixed " AND (...)" condition, so this query needs hfqry to
            ' start with a WHERE. The date range supplies one whenever both pickers hold text.
            If chksummary.Checked = False And chkitemgrp.Checked = False Then
                ' The nested joins are grouped by their final ON. MstLedger, TrnPur and the
                ' MstLedger_1 head ledger are joined first, and that group is joined to TrnPurL on
                ' the entry number. CROSS JOIN MstCmp adds GstNo to each row and repeats each row
                ' once per MstCmp row. DISTINCT then collapses lines that agree on every selected
                ' column, such as the same item entered twice on one bill with equal quantity,
                ' rate and description.
                gsql = "SELECT DISTINCT TrnPur.CdLed,MstItm.AutoNo, TrnPur.PartyNm, TrnPur.InvDT, TrnPur.InvNo, TrnPur.PurHead," _
                & "MstLedger_1.LedNme As AccountHead, TrnPurL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS partyname, " _
                & "MstLedger.LedNmE, TrnPurL.Entno,TrnPur.EntNo AS Expr2, TrnPurL.ItmDesc, TrnPurL.ItQty, TrnPurL.Rate, " _
                & "TrnPur.Remk, TrnPur.UserDT, TrnPurL.ItAmt,TrnPur.ChnNo,TrnPur.book, TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, " _
                & "TrnPur.Ta4, TrnPur.Ta5,TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13,TrnPur.Ta14, " _
                & "TrnPur.Ta15, MstGen.Name,MstCmp.GstNo, MstItm.ItCate FROM  MstItm INNER JOIN TrnPurL ON MstItm.CdItem = TrnPurL.CdItem INNER JOIN MstLedger " _
                & "INNER JOIN TrnPur ON MstLedger.CdLed = TrnPur.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPur.PurHead = MstLedger_1.CdLed ON " _
                & "TrnPurL.Entno = TrnPur.EntNo INNER JOIN MstGen ON TrnPur.RegCol = MstGen.MstID CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"
            ElseIf chkitemgrp.Checked = True Then
                ' Reached whenever an item group is ticked and chksummary is not, whatever view
                ' radio is set. hfqry supplies the ITEM GROUP and REGCOLOUM conditions for the two
                ' MstGen joins.
                gsql = "SELECT DISTINCT dbo.TrnPur.CdLed,MstItm.AutoNo AS itauto,dbo.TrnPur.PartyNm, dbo.TrnPur.InvDT, dbo.TrnPur.InvNo, dbo.TrnPur.PurHead, MstLedger_1.LedNmE As AccountHead," _
                & " dbo.TrnPurL.CdItem,dbo.MstItm.ItemNmE, dbo.MstLedger.LedNmE AS partyname, dbo.MstLedger.LedNmE, dbo.TrnPurL.Entno, dbo.TrnPur.EntNo AS " _
                & "Expr2,dbo.TrnPurL.ItmDesc, MstItm.ItCate, dbo.TrnPurL.ItQty, dbo.TrnPurL.Rate, dbo.TrnPur.Remk, dbo.TrnPur.UserDT, dbo.TrnPurL.ItAmt, " _
                & "dbo.TrnPur.ChnNo,dbo.TrnPur.book, dbo.TrnPur.Ta1, dbo.TrnPur.Ta2, dbo.TrnPur.Ta3, dbo.TrnPur.Ta4, dbo.TrnPur.Ta5, dbo.TrnPur.Ta6, " _
                & "dbo.TrnPur.Ta7, dbo.TrnPur.Ta8, dbo.TrnPur.Ta9,dbo.TrnPur.Ta10, dbo.TrnPur.Ta11, dbo.TrnPur.Ta12, dbo.TrnPur.Ta13, dbo.TrnPur.Ta14, " _
                & "dbo.TrnPur.Ta15, MstGen_1.Name AS ItemGroup,MstGen_1.NameGuj, dbo.TrnPur.RegCol, dbo.TrnPur.AutoNo, MstGen.Name,MstCmp.GstNo" _
                & " FROM dbo.MstItm INNER JOIN dbo.TrnPurL ON dbo.MstItm.CdItem = dbo.TrnPurL.CdItem " _
                & "INNER JOIN dbo.MstLedger INNER JOIN dbo.TrnPur ON dbo.MstLedger.CdLed = dbo.TrnPur.CdLed " _
                & "INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPur.PurHead = MstLedger_1.CdLed ON dbo.TrnPurL.Entno = dbo.TrnPur.EntNo INNER JOIN " _
                & "dbo.MstGen MstGen_1 ON dbo.MstItm.ItGrCd = MstGen_1.MstID INNER JOIN dbo.MstGen MstGen ON " _
                & "dbo.TrnPur.RegCol = MstGen.MstID CROSS JOIN MstCmp" & hfqry
            ElseIf rdbtnparty.Checked = True Then
                ' Each TrnPur row repeats once for every joined TrnPurL line. SUM(DISTINCT) adds
                ' each distinct NtWt or Ta15 value in the group once, so a bill with NtWt 500 and
                ' three lines adds 500, not 1500. The Ta1 to Ta14 columns use plain SUM over the
                ' repeated rows.
                gsql = "SELECT DISTINCT MstLedger.LedNme AS PartyNm, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS Amount," _
                & "SUM(DISTINCT TrnPur.Ta15) AS Netamount, SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, " _
                & "SUM(TrnPur.Ta3) AS Ta3,SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, SUM(TrnPur.Ta6) AS " _
                & "Ta6, SUM(TrnPur.Ta7) AS Ta7, SUM(TrnPur.Ta8) AS Ta8,SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS " _
                & "Ta10, SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, SUM(TrnPur.Ta14) " _
                & "AS Ta14 FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed " _
                & "INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY MstLedger.LedNme"

            ElseIf rdbtndtwise.Checked = True Then
                ' Same totals as the party view, grouped on the bill date. Each InvDT in range
                ' gives one row.
                gsql = "SELECT DISTINCT TrnPur.InvDT, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS " _
                & "Amount, SUM(DISTINCT TrnPur.Ta15) AS Netamount," _
                & "SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, SUM(TrnPur.Ta3) AS Ta3, " _
                & "SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5,SUM(TrnPur.Ta6) AS Ta6, SUM(TrnPur.Ta7) AS Ta7, " _
                & "SUM(TrnPur.Ta8) AS Ta8, SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS Ta10, " _
                & "SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, " _
                & "SUM(TrnPur.Ta14) AS Ta14 FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed " _
                & "INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY TrnPur.InvDT"

            ElseIf rdbtnmonthsumm.Checked = True Then
                ' Grouping on the month name with year, the month number and the year keeps the
                ' same month of different years apart. CMonth reads like "March - " followed by
                ' the four-digit year.
                gsql = "SELECT DISTINCT DATENAME(month, TrnPur.InvDT) + ' - ' + LTRIM(STR(YEAR(TrnPur.InvDT))) As CMonth,MONTH(TrnPur.InvDT) AS " _
                & "Month, YEAR(TrnPur.InvDT) AS Year, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS " _
                & "Amount, SUM(DISTINCT TrnPur.Ta15) AS Netamount, SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, " _
                & "SUM(TrnPur.Ta3) AS Ta3,SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, SUM(TrnPur.Ta6) AS Ta6, SUM(TrnPur.Ta7) AS Ta7, " _
                & "SUM(TrnPur.Ta8) AS Ta8,SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS Ta10, SUM(TrnPur.Ta11) AS Ta11, " _
                & "SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, SUM(TrnPur.Ta14) AS Ta14 FROM TrnPur INNER " _
                & "JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY DATENAME(month, TrnPur.InvDT) " _
                & "+ ' - ' + LTRIM(STR(YEAR(TrnPur.InvDT))),MONTH(TrnPur.InvDT), YEAR(TrnPur.InvDT)"

            ElseIf rdbtnmonthdetail.Checked = True Then
                ' Grouping on every selected column returns each distinct line once, sorted by
                ' month number.
                gsql = "SELECT TOP 100 PERCENT TrnPur.InvDT, TrnPur.ChnNo,Trnpur.book, TrnPur.InvNo, MstLedger.LedNme AS PartyName, MstItm.ItemNme," _
                & "TrnPurL.ItmDesc,Mstitm.itcate, MstLedger_1.LedNme AS AccountHead, TrnPur.Remk, TrnPurL.ItQty, TrnPurL.Rate, TrnPur.NtWt," _
                & "TrnPur.Ta15, TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5, TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8," _
                & "TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13, TrnPur.Ta14,MstCmp.GstNo, MstItm.itcate FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed " _
                & "INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno INNER JOIN MstItm ON TrnPurL.CdItem = MstItm.CdItem INNER JOIN MstLedger " _
                & "MstLedger_1 ON TrnPur.PurHead = MstLedger_1.CdLed CROSS JOIN MstCmp " & hfqry _
                & " GROUP BY MONTH(TrnPur.InvDT), TrnPurL.ItQty, MstLedger.LedNme, TrnPur.InvDT, TrnPur.ChnNo, Trnpur.book, TrnPur.InvNo, TrnPurL.CdItem," _
                & "MstItm.ItemNme, TrnPurL.ItmDesc,Mstitm.itcate, TrnPurL.Rate, TrnPur.NtWt, TrnPur.Ta15, TrnPur.Remk, MstLedger_1.LedNme," _
                & "TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5, TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9," _
                & "TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13, TrnPur.Ta14,MstCmp.GstNo ORDER BY MONTH(TrnPur.InvDT)"
            ElseIf rdbtnheadwise.Checked = True Then
                ' Totals per purchase head. MstLedger is joined on PurHead here, not on the party
                ' code CdLed.
                gsql = "SELECT MstLedger.LedNme AS AccountHead, SUM(dbo.TrnPurL.ItQty) AS TotalQty, SUM(DISTINCT TrnPur.NtWt) AS Amount," _
                & "SUM(DISTINCT TrnPur.Ta15) AS 'Net Amount', SUM(dbo.TrnPur.Ta1) AS Ta1, SUM(dbo.TrnPur.Ta2) AS Ta2, SUM(dbo.TrnPur.Ta3) AS Ta3," _
                & "SUM(dbo.TrnPur.Ta4) AS Ta4, SUM(dbo.TrnPur.Ta5) AS Ta5, SUM(dbo.TrnPur.Ta6) AS Ta6, SUM(dbo.TrnPur.Ta7) AS Ta7, SUM(dbo.TrnPur.Ta8) AS Ta8," _
                & "SUM(dbo.TrnPur.Ta9) AS Ta9, SUM(dbo.TrnPur.Ta10) AS Ta10, " _
                & "SUM(dbo.TrnPur.Ta11) AS Ta11, SUM(dbo.TrnPur.Ta12) AS Ta12, SUM(dbo.TrnPur.Ta13) AS Ta13, " _
                & "SUM(dbo.TrnPur.Ta14) AS Ta14 FROM TrnPur INNER JOIN TrnPurL ON " _
                & "TrnPur.EntNo =TrnPurL.Entno INNER JOIN MstLedger ON TrnPur.PurHead =MstLedger.CdLed" & hfqry & " GROUP BY MstLedger.LedNme"
            ElseIf rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                ' This branch is reached only with chksummary ticked, chkitemgrp clear and no view
                ' radio set. It returns the same rows as the detail query but leaves out
                ' MstItm.AutoNo and the AccountHead and partyname aliases. It selects the head
                ' name as LedNme and the party name as Expr1. No ORDER BY follows, because
                ' chksummary is ticked.
                gsql = "SELECT DISTINCT TrnPur.CdLed, TrnPur.PartyNm, TrnPur.InvDT, TrnPur.InvNo, TrnPur.PurHead," _
                & "MstLedger_1.LedNme, TrnPurL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNmE, TrnPurL.Entno,TrnPur.EntNo AS Expr2, " _
                & "TrnPurL.ItmDesc, TrnPurL.ItQty, TrnPurL.Rate, TrnPur.Remk, TrnPur.UserDT, TrnPurL.ItAmt,TrnPur.ChnNo, Trnpur.book, TrnPur.Ta1, TrnPur.Ta2, " _
                & "TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5,TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13,TrnPur.Ta14, " _
                & "TrnPur.Ta15, MstGen.Name,MstCmp.GstNo, MstItm.ItCate FROM  MstItm INNER JOIN TrnPurL ON MstItm.CdItem = TrnPurL.CdItem INNER JOIN " _
                & "MstLedger INNER JOIN TrnPur ON MstLedger.CdLed = TrnPur.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPur.PurHead = MstLedger_1.CdLed ON " _
                & "TrnPurL.Entno = TrnPur.EntNo INNER JOIN MstGen ON TrnPur.RegCol = MstGen.MstID CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"
            Else
                ' Reached with the item-wise radio. The amount here is the sum of line amounts
                ' ItAmt, not the header NtWt used by the other summaries, and there is no net
                ' amount column.
                gsql = "SELECT MstItm.ItemNme AS 'Item Name', SUM(TrnPurL.ItQty) AS TotalQty, SUM(TrnPurL.ItAmt) AS Amount, " _
                & "SUM(TrnPur.Ta1) AS Ta1,SUM(TrnPur.Ta2) AS Ta2, SUM(TrnPur.Ta3) AS Ta3, SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, " _
                & "SUM(TrnPur.Ta6) AS Ta6,SUM(TrnPur.Ta7) AS Ta7, SUM(TrnPur.Ta8) AS Ta8, SUM(TrnPur.Ta9) AS Ta9, " _
                & "SUM(TrnPur.Ta10) AS Ta10, SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, " _
                & "SUM(TrnPur.Ta14) AS Ta14, MstItm.ItCate FROM TrnPur INNER JOIN TrnPurL " _
                & "ON TrnPur.EntNo = TrnPurL.Entno INNER JOIN MstLedger ON TrnPur.PurHead = MstLedger.CdLed INNER JOIN " _
                & "MstItm ON TrnPurL.CdItem = MstItm.CdItem" & hfqry & " GROUP BY MstItm.ItemNme,MstItm.ItCate"
            End If
            ' ORDER BY is added only outside summary mode, because the summary queries end in
            ' GROUP BY and do not select the sort fields. The text has no leading space, so the
            ' chosen query must end in a closing quote or parenthesis that SQL Server can follow
            ' directly.
            If chksummary.Checked <> True Then
                ' Each pair test also requires the other two filter boxes to be clear. Exactly two
                ' ticked boxes therefore match at most one of these branches, and the
                ' single-filter cases are tested only after every pair has failed.
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' The first sort key groups rows by one filter value, then bill date, bill
                    ' number and item AutoNo. The gtot1 and gtot2 settings at the end of this
                    ' branch depend on that grouping.
                    gsql = gsql & "order by MstItm.ItemNmE,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    ' Party and head ticked: rows sort by head name, then party, then date, bill
                    ' number and item AutoNo.
                    gsql = gsql & "order by MstLedger_1.LedNmE,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    ' Party and item group: MstGen_1 exists only in the item-group query. That
                    ' query is the one chosen whenever chkitemgrp is ticked, so this sort key
                    ' always has its alias.
                    gsql = gsql & "order by MstGen_1.Name,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    ' Item and head ticked: rows sort by head first, then item, then date, bill
                    ' and line.
                    gsql = gsql & "order by MstLedger_1.LedNmE,MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then

                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    ' Head and item group: rows sort by group name first, then head, then date,
                    ' bill number and item AutoNo.
                    gsql = gsql & "order by  MstGen_1.Name,MstLedger_1.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    ' This branch is reached with one ticked filter or with three or four. Only
                    ' single-filter tests follow, so three or more ticked filters add no ORDER BY,
                    ' and rows come back in whatever order the server returns them.
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        ' Party alone: rows sort by party, then date, bill number and item AutoNo.
                        gsql = gsql & "order by MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        gsql = gsql & "order by MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        gsql = gsql & "order by MstLedger_1.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        ' Item group alone: rows sort by group name. Like the pair cases with the
                        ' group, this relies on the item-group query, the only one with MstGen_1.
                        gsql = gsql & "order by MstGen_1.Name,InvDT,InvNo,MstItm.AutoNo"
                    End If
                Else
                    ' No filter ticked: rows come in date, bill number and item AutoNo order.
                    ' AutoNo is the last key, so the lines of one bill follow their items' AutoNo.
                    gsql = gsql & "order by InvDT,InvNo,MstItm.AutoNo"
                End If
            End If
            ' The main query runs before R_Set1 is cleared. When it returns nothing, the method
            ' exits with the previous column layout still in R_Set1.
            rs.Open(gsql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' An empty result returns before any layout code runs. R_Set1 keeps its previous rows
            ' and nothing is exported.
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
            ' R_Set1 holds the column layout for this run, one row per inserted column. It is read
            ' back in autono order before export.
            cn1.Execute("Delete From R_Set1")
            ' The outer and inner checks repeat chkbillno. The inner test adds the column in the
            ' detail layout, where no view radio is set, or in month detail. The summary views get
            ' no bill number.
            If chkbillno.Checked = True Then
                ' Most optional columns are added only in plain detail view or month detail,
                ' because the summary queries do not return those fields.
                If chkbillno.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' The first argument is the result column the layout reads, so it must match a
                    ' column or alias of the chosen query, here InvNo. The second argument is the
                    ' heading text.
                    Call Inst_RSet1("InvNo", "Bill No", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "Y", "InvNo")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("InvNo", "Bill No", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "Y", "InvNo")
                End If
            End If
            ' In date-wise summary the outer test passes even without chkbilldt, but both inner
            ' tests then fail, so this block adds nothing. The date column for that view comes
            ' from the party-name block or the qty block.
            If chkbilldt.Checked = True Or (chksummary.Checked = True And rdbtndtwise.Checked = True) Then
                If chkbilldt.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' Dates use the DD-mm-yyyy format string here and in the month-detail arm
                    ' below.
                    Call Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                End If
            End If
            ' In summary views this slot carries the view's group key. The column names must match
            ' the aliases the summary queries select: PartyNm, AccountHead, InvDT, CMonth and Item
            ' Name.
            If chkpartyname.Checked = True Or chksummary.Checked = True Then
                ' The first arm covers the detail layout. Each later arm inserts the key column of
                ' one summary view, so ticking chksummary alone is enough to get that view's
                ' grouping column.
                If chkpartyname.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' partyname is the alias that the English detail query gives MstLedger.LedNme.
                    Call Inst_RSet1("partyname", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "PartyName")
                ElseIf rdbtnparty.Checked = True Then
                    ' The party summary returns the ledger name under the alias PartyNm, not
                    ' partyname.
                    Call Inst_RSet1("PartyNm", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "PartyNm")
                ElseIf rdbtnheadwise.Checked = True Then
                    ' The head-wise query joins MstLedger on TrnPur.PurHead and returns the ledger
                    ' name as AccountHead, so each result row is one purchase head.
                    Call Inst_RSet1("AccountHead", "Account Head Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "")
                ElseIf rdbtndtwise.Checked = True Then
                    ' The date-wise summary groups on TrnPur.InvDT and returns it without an
                    ' alias, so the column name here is InvDT.
                    Call Inst_RSet1("InvDT", "Date", 10, 2, "D", "L", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    ' CMonth is built in the month summary as DATENAME(month) plus ' - ' plus the
                    ' year. STR returns the year right-aligned in a padded field, so LTRIM is
                    ' needed to strip the leading spaces before the year is joined on.
                    Call Inst_RSet1("CMonth", "Month Wise", 10, 2, "D", "L", 1, "mmm-yyyy", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnitemwise.Checked = True Then
                    ' The item-wise query aliases the name 'Item Name', with a space, and groups
                    ' on name and category. One item name listed under two categories therefore
                    ' gives two rows.
                    Call Inst_RSet1("Item Name", "Item Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    ' Month detail returns the party ledger name as PartyName, which is the name
                    ' this row reads.
                    Call Inst_RSet1("PartyName", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' GstNo comes from the CROSS JOIN on MstCmp. Only the detail-shaped, item-group and
            ' month-detail queries include that join, which is why no summary view has an arm
            ' here.
            If chkgst.Checked = True Then
                If chkgst.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("GstNo", "GstNo.", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("GstNo", "GstNo.", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' This adds the item name in the detail layout or month detail. When the party-name
            ' block runs, the item-wise summary gets its name column from there instead.
            If chkitemname.Checked = True Then
                If chkitemname.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ItemNme", "Item Name", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("ItemNme", "Item Name", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' The column added under this box is Itcate, with heading Category. Both the detail
            ' and month-detail queries select MstItm.ItCate.
            If chkitemdesc.Checked = True Then
                If chkitemdesc.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Itcate", "Category", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Itcate", "Category", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            If chkqty.Checked = True Then
                ' The first arm needs every view radio clear, which is the plain detail layout.
                If chkqty.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' Detail rows show the line quantity to three decimals, while the summary
                    ' totals use two.
                    Call Inst_RSet1("ItQty", "Qty.", 10, 7, "N", "R", 1, "0.000", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnparty.Checked = True Then
                    ' Summary quantity names differ by query. Party, date and month views alias it
                    ' 'Total Qty' with a space, while head-wise and item-wise use TotalQty.
                    Call Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtndtwise.Checked = True Then
                    ' In date-wise view the qty option also adds the date column.
                    Call Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "", "")
                    Call Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    ' In month summary the qty option also adds the month number column.
                    Call Inst_RSet1("Month", "Month", 10, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    Call Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    ' Month detail has no summed quantity, so this arm uses the line's ItQty,
                    ' shown to two decimals like the summary totals.
                    Call Inst_RSet1("ItQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnheadwise.Checked = True Then
                    ' Head-wise and item-wise both alias their sum TotalQty, so this arm and the
                    ' final Else insert the same row.
                    Call Inst_RSet1("TotalQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                Else
                    Call Inst_RSet1("TotalQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                End If
            End If
            If chkrate.Checked = True Then
                If chkrate.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' Rate exists only per line, so only the detail layout and month detail get
                    ' this column.
                    Call Inst_RSet1("Rate", "Rate", 13, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Rate", "Rate", 13, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' The detail view shows the line amount ItAmt. Month detail shows the bill's NtWt on
            ' each line, and summaries show their Amount alias.
            If chkamount.Checked = True Then
                If chkamount.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' In the detail layout the amount is the line's ItAmt, so a bill with three
                    ' lines shows three separate amounts.
                    Call Inst_RSet1("ItAmt", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnparty.Checked = True Then
                    ' Party, date and month summaries all alias the same SUM(DISTINCT TrnPur.NtWt)
                    ' as Amount. These three arms differ only in which radio they test.
                    Call Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Call Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("NtWt", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                ElseIf rdbtnheadwise.Checked = True Then
                    Call Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                Else
                    Call Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                End If
            End If
            ' Remk is stored per bill, so in the detail layout every line of a bill repeats the
            ' same remark.
            If chkremarks.Checked = True Then
                If chkremarks.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Remk", "Remarks", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Remk", "Remarks", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' Challan number and book are bill-level fields from TrnPur. Only the detail-shaped
            ' and month-detail queries select them.
            If chkchallno.Checked = True Then
                If chkchallno.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ChnNo", "Challan No.", 10, 12, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("ChnNo", "Challan No.", 10, 12, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            If chkbook.Checked = True Then
                If chkbook.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("book", "Book", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("book", "Book", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' Added in every view. Only queries that select an AccountHead alias can fill it.
            If chkaccounthead.Checked = True Then
                ' The item-group query also selects MstLedger_1.LedNmE AS AccountHead. This column
                ' therefore fills in that query as well as in detail, month detail and head-wise.
                Call Inst_RSet1("AccountHead", "Account Head", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "AccountHead")
            End If
            ' Added in every view. Only the item-group queries select the ItemGroup alias.
            If chkitemgrp.Checked = True Then
                ' ItemGroup is the alias the item-group query gives MstGen_1.Name. It is also the
                ' field name given to gtot1 or gtot2 when the item-group subtotals are set below.
                Call Inst_RSet1("ItemGroup", "Item Group", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
            End If
            ' Itemcatecolumn holds the text of the current checked Clb1 item, which becomes the
            ' heading of that item's tax column.
            Dim Itemcatecolumn As String = ""
            Dim J1 As Integer
            Dim Ta() As String
            Dim z As Integer
            Dim Ai As Integer
            Dim gstr As String
            Dim grid1cnt As String
            grid1cnt = Clb1.Items.Count
            Dim totalcnt1 As Integer
            totalcnt1 = grid1cnt
            ' z indexes Clb1 and gstr names the matching tax field. Both start at the first item
            ' and at Ta1 and advance together on every pass.
            z = 0
            gstr = "Ta1"
            ' The list position is the only link to the tax field. Item 0 of Clb1 becomes column
            ' Ta1, item 2 becomes Ta3, and the item text becomes the caption. gstr advances on
            ' every pass, checked or not, so reordering Clb1's items changes which Ta field each
            ' caption labels. The loop runs Items.Count + 1 times, and the z guard keeps the extra
            ' pass from indexing past the list.
            For I = 0 To totalcnt1
                If z < totalcnt1 Then
                    If Clb1.GetItemChecked(z) = True Then
                        Itemcatecolumn = Clb1.Items(z).ToString()
                        ' Each checked item adds one numeric, right-aligned column with the 0.00
                        ' format, reading field gstr from the report query.
                        Call Inst_RSet1(gstr, Itemcatecolumn, 10, 14, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                    End If
                End If
                ' Splitting "Ta1" on the lowercase a gives "T" and "1", so Ta(1) is the number and
                ' gstr becomes "Ta2". The split only works while the name holds exactly one
                ' lowercase a, as every "Ta" & number does.
                Ta = gstr.Split(New Char() {"a"c})
                ' Ta(1) is a String, and under Option Strict Off it is converted to Integer
                ' implicitly when assigned to J1.
                J1 = Ta(1)
                Ai = J1 + 1
                ' The next name is rebuilt from the number, so two-digit names work too. "Ta9"
                ' splits into "T" and "9", Ai becomes 10 and gstr becomes "Ta10", which then
                ' splits into "T" and "10".
                gstr = "Ta" & Ai.ToString
                ' z advances with gstr on every pass. After the loop it equals the number of
                ' passes, one more than the item count.
                z = z + 1
            Next I
            ' Any checked register column adds the register name column, alongside the IN filter
            ' built earlier.
            If Clb.CheckedItems.Count > 0 Then
                ' Name is MstGen.Name, the register-column name that the detail-shaped and
                ' item-group queries select.
                Call Inst_RSet1("Name", "RegCol.", 20, 15, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
            End If

            ' The net amount names differ by query: Ta15 in detail and month detail, Netamount in
            ' the party, date and month summaries, and 'Net Amount' in head-wise. Item-wise has no
            ' branch because its query returns no net amount.
            If chkntamount.Checked = True Then
                If chkntamount.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' Detail rows show each bill's Ta15 value, taken from TrnPur.
                    Call Inst_RSet1("Ta15", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Ta15")
                ElseIf rdbtnparty.Checked = True Then
                    Call Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Call Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Ta15", "Netamount", 13, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Ta15")
                ElseIf rdbtnheadwise.Checked = True Then
                    ' The head-wise alias contains a space, 'Net Amount', so the column name
                    ' passed here must keep that space.
                    Call Inst_RSet1("Net Amount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Net Amount")
                End If
            End If

            ' The subtotal fields are set only in detail mode, using columns the detail query
            ' returns. The update touches only R_Set1 rows whose dtyp is 'N'.
            If chksummary.Checked <> True Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' With party and item ticked, every numeric layout row gets gtot1 ItemNme and
                    ' gtot2 partyname. This matches the ORDER BY, which sorts by item first and
                    ' then by party.
                    sql11 = " gtot1 ='ItemNme',gtot2='partyname'"
                    ' The update runs after every insert, so it also reaches the tax columns from
                    ' the Clb1 loop and the net amount column. A numeric column inserted after
                    ' this point would have no gtot fields set.
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='partyname',gtot2 ='AccountHead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    ' Party and item group use the ItemGroup alias, which only the item-group
                    ' query selects.
                    sql11 = " gtot1='partyname',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='ItemNme',gtot2 ='AccountHead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    sql11 = " gtot1='ItemNme',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    sql11 = " gtot1='AccountHead',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    ' Three or four ticked filters match none of the pair tests and none of these
                    ' single tests, so no gtot field is set. This matches the missing ORDER BY in
                    ' that case.
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='partyname'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='ItemNme'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='AccountHead'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        sql11 = " gtot1='ItemGroup'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    End If
                End If

            End If

        End If
        ' This is a separate If rather than an ElseIf of the English block, so the language radios
        ' must be exclusive. The Gujarati queries also select LedNmE, ItemNmE, Purchasehead,
        ' NameGuj and regcolguj for the Gujarati-side columns.
        If rbdtnprintguj.Checked = True Then
            ' The choice order matches the English block. The detail query runs when chksummary
            ' and chkitemgrp are clear, the item-group query whenever chkitemgrp is ticked, and
            ' the view radios otherwise.
            If chksummary.Checked = False And chkitemgrp.Checked = False Then
                ' Like the English detail query, this one needs hfqry to start with a WHERE before
                ' the fixed AND condition.
                gsql = "SELECT DISTINCT TrnPur.CdLed,MstItm.AutoNo,TrnPur.PartyNm,MstGen.NameGuj as regcolguj, MstLedger_1.LedNmE AS Purchasehead,MstItm.ItemNme, TrnPur.InvDT, TrnPur.InvNo, " _
                & "TrnPur.PurHead,MstLedger_1.LedNme, TrnPurL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNmE, TrnPurL.Entno,TrnPur.EntNo AS Expr2, " _
                & "TrnPurL.ItmDesc,Mstitm.itcate, TrnPurL.ItQty, TrnPurL.Rate, TrnPur.Remk, TrnPur.UserDT, TrnPurL.ItAmt,TrnPur.ChnNo,TrnPur.book ,TrnPur.Ta1, TrnPur.Ta2, " _
                & "TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5,TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13,TrnPur.Ta14, " _
                & "TrnPur.Ta15, MstGen.Name,MstCmp.GstNo FROM  MstItm INNER JOIN TrnPurL ON MstItm.CdItem = TrnPurL.CdItem " _
                & "INNER JOIN MstLedger INNER JOIN TrnPur ON MstLedger.CdLed = TrnPur.CdLed INNER JOIN MstLedger MstLedger_1 ON TrnPur.PurHead = MstLedger_1.CdLed ON " _
                & "TrnPurL.Entno = TrnPur.EntNo INNER JOIN MstGen ON TrnPur.RegCol = MstGen.MstID CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"
            ElseIf chkitemgrp.Checked = True Then
                ' Besides the English item-group columns, this query selects ItemNmE, Purchasehead
                ' from MstLedger_1 and regcolguj from MstGen.NameGuj, which are the names the
                ' Gujarati layout rows read.
                gsql = "SELECT DISTINCT dbo.TrnPur.CdLed,MstItm.AutoNo,dbo.TrnPur.PartyNm, dbo.TrnPur.InvDT, dbo.TrnPur.InvNo, dbo.TrnPur.PurHead, " _
                & "dbo.TrnPurL.CdItem,dbo.MstLedger.LedNmE AS Expr1, dbo.MstLedger.LedNmE, dbo.TrnPurL.Entno, dbo.TrnPur.EntNo AS Expr2, dbo.TrnPurL.ItmDesc,MstItm.ItCate, " _
                & "dbo.TrnPurL.ItQty,dbo.TrnPurL.Rate, dbo.TrnPur.Remk, dbo.TrnPur.UserDT, dbo.TrnPurL.ItAmt, dbo.TrnPur.ChnNo,TrnPur.book , dbo.TrnPur.Ta1, dbo.TrnPur.Ta2, dbo.TrnPur.Ta3,dbo.TrnPur.Ta4, dbo.TrnPur.Ta5, dbo.TrnPur.Ta6, dbo.TrnPur.Ta7, dbo.TrnPur.Ta8, dbo.TrnPur.Ta9, dbo.TrnPur.Ta10, " _
                & "dbo.TrnPur.Ta11,dbo.TrnPur.Ta12, dbo.TrnPur.Ta13, dbo.TrnPur.Ta14, dbo.TrnPur.Ta15, MstGen_1.Name AS ItemGroup, MstGen_1.NameGuj, dbo.TrnPur.RegCol,dbo.MstCmp.GstNo, dbo.MstItm.ItemNmE, " _
                & "MstLedger_1.LedNme AS Purchasehead, MstGen.NameGuj AS regcolguj FROM dbo.MstItm INNER JOIN dbo.TrnPurL ON dbo.MstItm.CdItem = dbo.TrnPurL.CdItem " _
                & "INNER JOIN dbo.MstLedger INNER JOIN dbo.TrnPur ON dbo.MstLedger.CdLed = dbo.TrnPur.CdLed INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPur.PurHead = MstLedger_1.CdLed ON " _
                & "dbo.TrnPurL.Entno = dbo.TrnPur.EntNo INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItGrCd = MstGen_1.MstID INNER JOIN dbo.MstGen MstGen ON dbo.TrnPur.RegCol = MstGen.MstID" _
                & " CROSS JOIN dbo.MstCmp" & hfqry

            ElseIf rdbtnparty.Checked = True Then
                ' Grouping on both name columns gives one row per party with both names available
                ' for display.
                gsql = "SELECT DISTINCT MstLedger.LedNme AS PartyNm,MstLedger.LedNmE, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS Amount," _
                & "SUM(DISTINCT TrnPur.Ta15) AS Netamount, SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, " _
                & "SUM(TrnPur.Ta3) AS Ta3,SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, SUM(TrnPur.Ta6) AS " _
                & "Ta6, SUM(TrnPur.Ta7) AS Ta7, SUM(TrnPur.Ta8) AS Ta8,SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS " _
                & "Ta10, SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, SUM(TrnPur.Ta14) " _
                & "AS Ta14 FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed " _
                & "INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY MstLedger.LedNme,MstLedger.LedNmE"
            ElseIf rdbtndtwise.Checked = True Then
                ' The date-wise view needs no second name column, so this query is the same as the
                ' English date-wise query.
                gsql = "SELECT DISTINCT TrnPur.InvDT, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS " _
                & "Amount, SUM(DISTINCT TrnPur.Ta15) AS Netamount," _
                & "SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, SUM(TrnPur.Ta3) AS Ta3, " _
                & "SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5,SUM(TrnPur.Ta6) AS Ta6, SUM(TrnPur.Ta7) AS Ta7, " _
                & "SUM(TrnPur.Ta8) AS Ta8, SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS Ta10, " _
                & "SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, " _
                & "SUM(TrnPur.Ta14) AS Ta14 FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed " _
                & "INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY TrnPur.InvDT"
            ElseIf rdbtnmonthsumm.Checked = True Then
                ' No month-name text here, so the month is shown by number with the year in its
                ' own column.
                gsql = "SELECT DISTINCT MONTH(TrnPur.InvDT) AS Month, YEAR(TrnPur.InvDT) AS Year, SUM(TrnPurL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnPur.NtWt) AS " _
                & "Amount, SUM(DISTINCT TrnPur.Ta15) AS Netamount, SUM(TrnPur.Ta1) AS Ta1, SUM(TrnPur.Ta2) AS Ta2, " _
                & "SUM(TrnPur.Ta3) AS Ta3,SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, SUM(TrnPur.Ta6) AS Ta6, SUM(TrnPur.Ta7) AS Ta7, " _
                & "SUM(TrnPur.Ta8) AS Ta8,SUM(TrnPur.Ta9) AS Ta9, SUM(TrnPur.Ta10) AS Ta10, SUM(TrnPur.Ta11) AS Ta11, " _
                & "SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, SUM(TrnPur.Ta14) AS Ta14 FROM TrnPur INNER " _
                & "JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno" & hfqry & " GROUP BY MONTH(TrnPur.InvDT), " _
                & "YEAR(TrnPur.InvDT)"
            ElseIf rdbtnmonthdetail.Checked = True Then
                ' The selected name columns are repeated in GROUP BY so that every selected
                ' non-aggregate column is grouped.
                gsql = "SELECT TOP 100 PERCENT TrnPur.InvDT,MstItm.ItemNmE,MstLedger.LedNmE, MstLedger_1.LedNmE AS Purchasehead, TrnPur.ChnNo,TrnPur.book , TrnPur.InvNo, MstLedger.LedNme AS PartyName, MstItm.ItemNme,TrnPurL.ItmDesc,MstItm.ItCate, MstLedger_1.LedNme AS AccountHead, TrnPur.Remk, TrnPurL.ItQty, TrnPurL.Rate, TrnPur.NtWt,TrnPur.Ta15, TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5, TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8,TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13, TrnPur.Ta14,MstCmp.GstNo" _
                & " FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno " _
                & "INNER JOIN MstItm ON TrnPurL.CdItem = MstItm.CdItem INNER JOIN MstLedger MstLedger_1 ON TrnPur.PurHead = MstLedger_1.CdLed CROSS JOIN MstCmp " & hfqry _
                & " GROUP BY MONTH(TrnPur.InvDT), TrnPurL.ItQty, MstLedger.LedNme, TrnPur.InvDT, TrnPur.ChnNo,TrnPur.book , TrnPur.InvNo, TrnPurL.CdItem,MstItm.ItemNme, TrnPurL.ItmDesc,MstItm.ItCate, TrnPurL.Rate, TrnPur.NtWt, TrnPur.Ta15, TrnPur.Remk, MstLedger_1.LedNme,TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5, TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9,TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13,MstItm.ItemNmE,MstLedger.LedNmE, MstLedger_1.LedNmE,TrnPur.Ta14,MstCmp.GstNo ORDER BY MONTH(TrnPur.InvDT)"
            ElseIf rdbtnheadwise.Checked = True Then
                ' Here Purchasehead comes from MstLedger.LedNmE, because the head-wise query joins
                ' MstLedger on PurHead and has no MstLedger_1. Both name columns are grouped.
                gsql = "SELECT MstLedger.LedNme AS AccountHead,MstLedger.LedNmE AS Purchasehead, SUM(dbo.TrnPurL.ItQty) AS TotalQty, SUM(DISTINCT TrnPur.NtWt) AS Amount," _
                & "SUM(DISTINCT TrnPur.Ta15) AS 'Net Amount', SUM(dbo.TrnPur.Ta1) AS Ta1, SUM(dbo.TrnPur.Ta2) AS Ta2, SUM(dbo.TrnPur.Ta3) AS Ta3," _
                & "SUM(dbo.TrnPur.Ta4) AS Ta4, SUM(dbo.TrnPur.Ta5) AS Ta5, SUM(dbo.TrnPur.Ta6) AS Ta6, SUM(dbo.TrnPur.Ta7) AS Ta7, SUM(dbo.TrnPur.Ta8) AS Ta8," _
                & "SUM(dbo.TrnPur.Ta9) AS Ta9, SUM(dbo.TrnPur.Ta10) AS Ta10, SUM(dbo.TrnPur.Ta11) AS Ta11, SUM(dbo.TrnPur.Ta12) AS Ta12, SUM(dbo.TrnPur.Ta13) AS Ta13, " _
                & "SUM(dbo.TrnPur.Ta14) AS Ta14 FROM TrnPur INNER JOIN TrnPurL ON " _
                & "TrnPur.EntNo =TrnPurL.Entno INNER JOIN MstLedger ON TrnPur.PurHead =MstLedger.CdLed" & hfqry & " GROUP BY MstLedger.LedNme,MstLedger.LedNmE"
            ElseIf rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                ' This branch is reached when chksummary is ticked, chkitemgrp is clear and no
                ' view radio is set. It adds Purchasehead and ItemNmE for the Gujarati layout.
                gsql = "SELECT DISTINCT TrnPur.CdLed, TrnPur.PartyNm, MstLedger_1.LedNmE AS Purchasehead,MstItm.ItemNmE, TrnPur.InvDT, TrnPur.InvNo, TrnPur.PurHead,MstLedger_1.LedNme, TrnPurL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNme, TrnPurL.Entno,TrnPur.EntNo AS Expr2, TrnPurL.ItmDesc,MstItm.ItCate, " _
                & "TrnPurL.ItQty, TrnPurL.Rate, TrnPur.Remk, TrnPur.UserDT, TrnPurL.ItAmt,TrnPur.ChnNo,TrnPur.book , TrnPur.Ta1, TrnPur.Ta2, TrnPur.Ta3, TrnPur.Ta4, TrnPur.Ta5," _
                & "TrnPur.Ta6, TrnPur.Ta7, TrnPur.Ta8, TrnPur.Ta9, TrnPur.Ta10, TrnPur.Ta11, TrnPur.Ta12, TrnPur.Ta13,TrnPur.Ta14, TrnPur.Ta15, MstGen.Name,MstCmp.GstNo FROM  MstItm INNER JOIN TrnPurL ON" _
                & " MstItm.CdItem = TrnPurL.CdItem INNER JOIN MstLedger INNER JOIN TrnPur ON MstLedger.CdLed = TrnPur.CdLed INNER JOIN MstLedger MstLedger_1 ON" _
                & " TrnPur.PurHead = MstLedger_1.CdLed ON TrnPurL.Entno = TrnPur.EntNo INNER JOIN MstGen ON TrnPur.RegCol = MstGen.MstID CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"
            Else
                ' Grouping on both item name columns gives one row per item, with both names
                ' available for display.
                gsql = "SELECT MstItm.ItemNme AS 'Item Name',MstItm.ItemNmE, SUM(TrnPurL.ItQty) AS TotalQty, SUM(TrnPurL.ItAmt) AS Amount, " _
                & "SUM(TrnPur.Ta1) AS Ta1,SUM(TrnPur.Ta2) AS Ta2, SUM(TrnPur.Ta3) AS Ta3, SUM(TrnPur.Ta4) AS Ta4, SUM(TrnPur.Ta5) AS Ta5, " _
                & "SUM(TrnPur.Ta6) AS Ta6,SUM(TrnPur.Ta7) AS Ta7, SUM(TrnPur.Ta8) AS Ta8, SUM(TrnPur.Ta9) AS Ta9, " _
                & "SUM(TrnPur.Ta10) AS Ta10, SUM(TrnPur.Ta11) AS Ta11, SUM(TrnPur.Ta12) AS Ta12, SUM(TrnPur.Ta13) AS Ta13, " _
                & "SUM(TrnPur.Ta14) AS Ta14 FROM TrnPur INNER JOIN TrnPurL " _
                & "ON TrnPur.EntNo = TrnPurL.Entno INNER JOIN MstLedger ON TrnPur.PurHead = MstLedger.CdLed INNER JOIN " _
                & "MstItm ON TrnPurL.CdItem = MstItm.CdItem" & hfqry & " GROUP BY MstItm.ItemNme,MstItm.ItemNmE"
            End If
            ' The sort keys follow the English pattern, using the Gujarati-side names. The
            ' item-group cases sort by MstGen_1.NameGuj.
            If chksummary.Checked <> True Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' Party and item ticked: rows sort by item first, then party, as in the
                    ' English block.
                    gsql = gsql & "order by MstItm.ItemNmE,MstLedger.LedNme,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    gsql = gsql & "order by MstLedger_1.Purchasehead,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    gsql = gsql & "order by MstGen_1.NameGuj,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    gsql = gsql & "order by MstLedger_1.Purchasehead,MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then

                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    gsql = gsql & "order by  MstGen_1.NameGuj,MstLedger_1.Purchasehead,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    ' As in the English block, three or four ticked filters reach this inner
                    ' chain, match none of its tests and add no ORDER BY.
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        gsql = gsql & "order by MstLedger.LedNme,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        gsql = gsql & "order by MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        gsql = gsql & "order by MstLedger_1.Purchasehead,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        gsql = gsql & "order by MstGen_1.NameGuj,InvDT,InvNo,MstItm.AutoNo"
                    End If
                End If
            End If

            ' As in the English block, the query runs before R_Set1 is cleared. An empty result
            ' leaves the old layout in place.
            rs.Open(gsql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
            cn1.Execute("Delete From R_Set1 ")
            If chkbillno.Checked = True Then
                If chkbillno.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' Every Gujarati heading call fills the fifteenth argument with one of two
                    ' fixed texts, where the English calls leave it empty. The Category, Remarks
                    ' and Book rows are the exceptions and leave it empty here too.
                    Call Inst_RSet1("InvNo", "(bl n>br", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvNo")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("InvNo", "(bl n>br", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvNo")
                End If
            End If
            ' Unlike the English block, this block is not entered by the date-wise summary. That
            ' view gets its date column from the party-name block or the qty block.
            If chkbilldt.Checked = True Then
                If chkbilldt.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvDt")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvDt")
                End If
            End If
            ' This column follows the party filter checkbox, not chkpartyname. Both branches
            ' insert the same PartyNm column, so the view choice has no effect here.
            If chkpartynm.Checked = True Then
                If rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' PartyNm is TrnPur.PartyNm in the detail-shaped queries and the party alias
                    ' in the party summary.
                    Call Inst_RSet1("PartyNm", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "Y", "PartyNm")
                Else
                    Call Inst_RSet1("PartyNm", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "Y", "PartyNm")
                End If
            End If
            ' Unlike the English block, this block is entered only when chkpartyname is ticked. A
            ' Gujarati summary therefore gets its key column only when that box is ticked.
            If chkpartyname.Checked = True Then
                If chkpartyname.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' The detail layout shows LedNmE, which the Gujarati detail and item-group
                    ' queries select alongside the aliased party name.
                    Call Inst_RSet1("LedNmE", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf rdbtnparty.Checked = True Then
                    Call Inst_RSet1("lednme", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("InvDT", "Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    ' In the Gujarati month summary, Month is the month number from MONTH(InvDT).
                    Call Inst_RSet1("Month", "Month Wise", 10, 2, "D", "R", 1, "DD-mmm-yyyy", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    ' Month detail selects MstLedger.LedNme AS PartyName in addition to LedNmE.
                    Call Inst_RSet1("PartyName", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If
            ' As in the English block, GstNo is available only in the detail-shaped and
            ' month-detail queries.
            If chkgst.Checked = True Then
                If chkgst.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("GstNo", "j)a[AT) n>br", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("GstNo", "j)a[AT) n>br", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                End If
            End If
            ' All three branches insert the same ItemNmE column whenever the item filter is
            ' ticked.
            If chkitmnm.Checked = True Then
                If rdbtnitemwise.Checked = True Then
                    Call Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf chksummary.Checked <> True Then
                    Call Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                Else
                    Call Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If
            If chkitemname.Checked = True Then
                If chkitemname.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If
            If chkitemdesc.Checked = True Then
                If chkitemdesc.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Itcate", "Category", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("itcate", "Category", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' The quantity arms follow the English ones, including the extra date and month
            ' columns in the date-wise and month-summary views.
            If chkqty.Checked = True Then
                If chkqty.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ItQty", "n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnparty.Checked = True Then
                    Call Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    Call Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Call Inst_RSet1("Month", "ti.", 10, 2, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    Call Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("ItQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnheadwise.Checked = True Then
                    Call Inst_RSet1("TotalQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    Call Inst_RSet1("TotalQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                End If
            End If
            If chkrate.Checked = True Then
                If chkrate.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Rate", "Biv", 10, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Rate", "Biv", 10, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                End If
            End If
            If chkamount.Checked = True Then
                If chkamount.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ItAmt", "(k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnparty.Checked = True Then
                    Call Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Call Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("NtWt", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnheadwise.Checked = True Then
                    Call Inst_RSet1("Amount", "k&l (k>mt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    Call Inst_RSet1("Amount", "k&l (k>mt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                End If
            End If
            If chkntamount.Checked = True Then
                If chkntamount.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    ' The Gujarati layout uses "N" where the English one uses "Y" in the
                    ' thirteenth argument for every numeric column.
                    Call Inst_RSet1("Ta15", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Ta15")
                ElseIf rdbtnparty.Checked = True Then
                    Call Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                ElseIf rdbtndtwise.Checked = True Then
                    Call Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Call Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Ta15", "k&l srviLi", 13, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Ta15")
                ElseIf rdbtnheadwise.Checked = True Then
                    Call Inst_RSet1("Net Amount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Net Amount")
                End If
            End If
            ' Remarks are left-aligned here, while the English layout right-aligns them.
            If chkremarks.Checked = True Then
                If chkremarks.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Remk", "Remarks", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Remk", "Remarks", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            If chkchallno.Checked = True Then
                If chkchallno.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("ChnNo", "clN n>br", 10, 13, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("ChnNo", "clN n>br", 10, 13, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                End If
            End If
            ' Book is left-aligned here and right-aligned in the English layout.
            If chkbook.Checked = True Then
                If chkbook.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("book", "Book", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("book", "Book", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                End If
            End If
            ' Unlike the English account-head column, which is added in every view, this one is
            ' added only in the detail layout and month detail, and it reads Purchasehead rather
            ' than AccountHead.
            If chkaccounthead.Checked = True Then
                If chkaccounthead.Checked = True And rdbtnparty.Checked <> True And rdbtndtwise.Checked <> True And rdbtnmonthsumm.Checked <> True And rdbtnmonthdetail.Checked <> True And rdbtnheadwise.Checked <> True And rdbtnitemwise.Checked <> True Then
                    Call Inst_RSet1("Purchasehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Call Inst_RSet1("Purchasehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If
            ' The account-head filter adds the Purchasehead column in every view. Both branches
            ' are the same.
            If chkacchead.Checked = True Then
                If rdbtnheadwise.Checked = True Then
                    Call Inst_RSet1("Purchasehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                Else
                    Call Inst_RSet1("Purchasehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If
            If chkitemgrp.Checked = True Then
                ' NameGuj is MstGen_1.NameGuj. Only the item-group queries select it, and one of
                ' them is always used when this box is ticked.
                Call Inst_RSet1("NameGuj", "VF>8D U]|5", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
            End If
            ' These names repeat the English block's declarations without clashing, because each
            ' If block has its own scope.
            Dim Itemcatecolumn As String = ""
            Dim J1 As Integer
            Dim Ta() As String
            Dim z As Integer
            Dim Ai As Integer
            Dim gstr As String
            Dim grid1cnt As String
            grid1cnt = Clb1.Items.Count
            Dim totalcnt1 As Integer
            totalcnt1 = grid1cnt
            z = 0
            ' Tax field naming starts again at Ta1 for the Gujarati loop, so the first Clb1 item
            ' again labels Ta1.
            gstr = "Ta1"
            ' Same position rule as the English loop: Clb1 item n, counted from 0, labels field
            ' Ta(n+1).
            For I = 0 To totalcnt1
                If z < totalcnt1 Then
                    If Clb1.GetItemChecked(z) = True Then
                        Itemcatecolumn = Clb1.Items(z).ToString()
                        ' Gujarati tax columns pass 15 as the fourth argument, where the English
                        ' loop passes 14.
                        Call Inst_RSet1(gstr, Itemcatecolumn, 10, 15, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    End If
                End If
                Ta = gstr.Split(New Char() {"a"c})
                J1 = Ta(1)
                Ai = J1 + 1
                gstr = "Ta" & Ai.ToString
                z = z + 1
            Next I
            ' The Gujarati subtotal fields name the Gujarati-side columns (LedNmE, ItemNmE,
            ' Purchasehead, NameGuj) instead of the English aliases.
            If chksummary.Checked <> True Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' With party and item ticked, the Gujarati pair is LedNmE then ItemNme, the
                    ' reverse order of the English ItemNme then partyname.
                    sql11 = " gtot1='LedNmE',gtot2 ='ItemNme'"
                    ' As in the English block, this update must come after all numeric inserts so
                    ' that it reaches the tax columns too.
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='LedNmE',gtot2 ='Purchasehead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    sql11 = " gtot1='LedNmE',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='ItemNmE',gtot2 ='Purchasehead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    sql11 = " gtot1='ItemNmE',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    sql11 = " gtot1='Purchasehead',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    ' Three or four ticked filters set no gtot field here either.
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='LedNmE'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='ItemNmE'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='Purchasehead'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        sql11 = " gtot1='NameGuj'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    End If
                End If
            End If
            ' The regcolguj alias is selected only by the two Gujarati detail queries.
            If Clb.CheckedItems.Count > 0 Then
                ' This row is inserted after the subtotal update. That does not matter, because
                ' the update touches only rows typed 'N' and this row is typed 'T'.
                Call Inst_RSet1("regcolguj", "ZlHA8Z", 20, 16, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
            End If

        End If
        ' autono order decides the order in which the layout rows are handed to Set_Repot_Format.
        gsql = "select * from R_Set1 Order By autono "
        ' rs1 is opened on the table just rebuilt, so it reads this run's layout rows.
        rs1.Open(gsql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' An empty R_Set1 stops the run before export, for example when no view produced a column.
        ' Both recordsets are closed first because rs is still open from the main query.
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        End If
        ' The layout is applied before export, so the exporters read rs using the R_Set1 column
        ' rows.
        ks002Lib.Set_Repot_Format(rs1)
        ' The same fixed paths under C:\temp1 are used on every run.
        iERepoFileName = "C:\temp1\2.html"
        ' ServerDate is called after the file name is set and before any exporter runs.
        ServerDate()
        ' Only the exact texts WIN, DOS and EXCEL produce output. Any other value skips export but
        ' still closes both recordsets.
        If ComboBox1.Text = "WIN" Then
            ' The HTML exporter writes to the same path stored in iERepoFileName. PL is set on
            ' FrmBrowser before Show, so the value is in place when the form opens.
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            ' Text_Rpt writes the text file, then Process.Start launches the program under
            ' C:\Temp1, passing the path and ",,,0" as one argument string. Process.Start does not
            ' wait for that program, so the method goes on to close the recordsets. The file has
            ' already been written by then.
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            ' The Excel export gets an empty file name, where the other two exporters get a path
            ' under C:\temp1.
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        ' rs stays open until here because each exporter reads from it.
        rs.Close()
        ' rs1 is closed last. R_Set1 keeps this run's rows until the next successful query deletes
        ' them.
        rs1.Close()
    End Sub
End Class
End Namespace
