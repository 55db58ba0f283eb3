' Builds a sales report from the form's filter controls and sends it to a browser form, a text
' printing program or Excel. On a btnshow click the handler reads the company heading from MstCmp
' into t1 to t3, collects a WHERE fragment in hfqry from the ticked filters, the date pickers and
' the registers checked in Clb, and splices it into one SELECT chosen by the English or Gujarati
' radio button and the summary mode. The chosen query is opened into rs11, which stays open until
' the export. R_Set1 is emptied and refilled through Inst_RSet1 with one row per report column,
' including a Ta column for each checked Clb1 item, and detail reports also get gtot1 and gtot2 on
' rows whose dtyp is 'N'. R_Set1 is then read back in DisplayOrd order, passed to
' ks002Lib.Set_Repot_Format, and rs11 is exported by ks002Lib in the format named by ComboBox1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.compatibility

Namespace Inventory
Partial Public Class Frm_Salereport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when btnshow is clicked. It reads the company heading, builds the WHERE clause from the
    ''' filter boxes and picks one query by language and summary mode. It then rebuilds the column
    ''' layout in R_Set1 and exports rs11 in the format chosen in ComboBox1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnshow.Click
        ' Holds the register restriction while it is built. It starts as the IN prefix, gains one
        ' quoted name per checked Clb item, and is appended to hfqry only when Clb has at least
        ' one checked item.
        Dim genWhere As String
        ' clbcnt holds the item count of Clb and later of Clb1, and ICnt walks those items. Both
        ' are reused for each list, so each loop sets them again before it runs.
        Dim clbcnt, ICnt, i1 As Integer
        ' rs12 is opened only at the end, on the R_Set1 layout rows, and is the recordset handed
        ' to Set_Repot_Format.
        Dim rs12 As New ADODB.Recordset
        ' rs11 serves twice: first for the MstCmp heading row, then, after being closed, for the
        ' report query. The report rows it holds are what every export call reads.
        Dim rs11 As New ADODB.Recordset

        ' mq holds each SQL text in turn (heading query, report query, layout query). sql4 names
        ' the current Ta column in the Clb1 loops, and pstr receives the split of that name.
        Dim mq, hftodt, hffrmdt, sql4, pstr() As String
        ' j1 and k1 hold the numeric part of sql4 and its successor while the next Ta column name
        ' is worked out.
        Dim j1, k1 As Integer
        ' Text of the current checked Clb1 item, used as the caption of the Ta column it labels.
        Dim regcd As String

        ' The English and Gujarati layouts read different MstCmp columns (CmpNme/Add1/... against
        ' CmpNmg/OAdd1/...). t1, t2 and t3 become the three heading lines passed to every export
        ' call at the end.
        If rbdtnprinteng.Checked = True Then
            ' Only the six heading columns are fetched, and t1 to t3 read them by name, so
            ' renaming any of them in MstCmp makes the Fields lookups below fail.
            mq = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
            ' cn1 is the connection used by every Open and Execute in this handler. The recordset
            ' is only read here, so a read-only lock is enough.
            rs11.Open(mq, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs11.EOF Then
                ' t1, the first heading line, is the company name from the current MstCmp row.
                ' Only that first row is read before the recordset is closed, so any later MstCmp
                ' rows have no effect.
                t1 = rs11.Fields("CmpNme").Value
                ' t2 joins the two address lines and the city with " , " separators: Add1 X, Add2
                ' Y and City Z give "X , Y , Z". The trailing empty string adds nothing.
                t2 = rs11.Fields("Add1").Value + " , " + rs11.Fields("Add2").Value + " , " + rs11.Fields("City").Value + ""
                ' t3 labels both numbers: phone p and mobile m give "Phone No : p , Mobile No :
                ' m".
                t3 = "Phone No : " + rs11.Fields("Phone").Value + " , " + "Mobile No : " + rs11.Fields("mobile").Value
            End If
        Else
            ' Every column is selected here because this layout reads CmpNmg and the O-prefixed
            ' address, phone and mobile columns rather than the ones the English branch lists.
            mq = "SELECT * FROM MstCmp "
            rs11.Open(mq, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs11.EOF Then
                ' The company name for this layout comes from CmpNmg.
                t1 = rs11.Fields("CmpNmg").Value

                ' The Gujarati t2 ends with a space after the city, where the English t2 adds an
                ' empty string. Otherwise both headings have the same shape.
                t2 = rs11.Fields("OAdd1").Value + " , " + rs11.Fields("OAdd2").Value + " , " + rs11.Fields("OCity").Value + " "
                t3 = "Phone No : " + rs11.Fields("OPhone").Value + " , " + "Mobile No : " + rs11.Fields("Omobile").Value
            End If
        End If

        ' Without a MstCmp row there is no heading, so nothing further is built.
        If rs11.EOF = True Then
            ' Reached when MstCmp returns no row. R_Set1 and any earlier export files are left as
            ' they were.
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            ' rs11 is closed before leaving, so a later click can open it again.
            rs11.Close()
            Exit Sub
        Else
            ' Closing here lets rs11 be opened again with the report query; an ADO Recordset
            ' cannot be opened while it is already open. t1 to t3 now hold the heading.
            rs11.Close()
        End If

        ' hfqry collects the WHERE clause. The first filter that applies opens it with " where"
        ' and each later one joins with " and". A ticked filter whose text box is empty adds no
        ' condition of its own.
        hfqry = ""
        ' Both bounds become day/abbreviated-month-name/year text compared with InvDT as string
        ' literals. BETWEEN includes both end dates, so a one-day range needs the same date in
        ' both pickers.
        hftodt = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' The from date is the lower bound of BETWEEN. A from date later than the to date selects
        ' no rows, which ends in the Record Not Found message once the report query opens.
        hffrmdt = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        ' The party filter is tested first, so it assigns hfqry outright and opens the clause with
        ' " where". Each later filter checks whether hfqry is still empty to choose between "
        ' where" and " and".
        If chkpartynm.Checked = True Then
            If gridpartynm.TextBox1.Text <> "" Then
                ' Single quotes in the typed name are doubled so the name stays one SQL string
                ' literal: A'B becomes 'A''B'. Every filter below follows the same rule.
                hfqry = " where MstLedger.LedNme ='" & Replace(gridpartynm.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger'"
            Else
                ' A ticked party filter with an empty name leaves hfqry empty, so the next filter
                ' that applies opens the clause instead.
                hfqry = ""
            End If
        End If
        ' With party A and item B both ticked, hfqry becomes " where MstLedger.LedNme ='A' AND
        ' MstLedger.tablename = 'Ledger' and ItemNme='B'".
        If chkitmnm.Checked = True Then
            If griditemnm.TextBox1.Text <> "" Then
                If hfqry = "" Then
                    hfqry = " where ItemNme='" & Replace(griditemnm.TextBox1.Text, "'", "''") & "'"
                Else
                    ' The item condition is joined with " and" after whatever the party filter
                    ' wrote.
                    hfqry = hfqry & " and ItemNme='" & Replace(griditemnm.TextBox1.Text, "'", "''") & "'"
                End If
            End If
        End If
        If chkacchead.Checked = True Then
            If gridacchead.TextBox1.Text <> "" Then
                ' The head-wise query joins MstLedger on SALHead, so there the account head is
                ' matched through MstLedger. Every other query reaches the sales head through the
                ' MstLedger_1 alias.
                If hfqry = "" And rdbtnheadwise.Checked = False Then
                    ' With no earlier filter and head name H, hfqry becomes " where
                    ' MstLedger_1.LedNme ='H' AND MstLedger_1.tablename = 'Ledger'".
                    hfqry = " where MstLedger_1.LedNme ='" & Replace(gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger_1.tablename = 'Ledger'"
                Else
                    If rdbtnheadwise.Checked = True Then
                        hfqry = hfqry & " and MstLedger.LedNme ='" & Replace(gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger'"
                    Else
                        hfqry = hfqry & " and MstLedger_1.LedNme ='" & Replace(gridacchead.TextBox1.Text, "'", "''") & "' AND MstLedger_1.tablename = 'Ledger'"
                    End If
                End If
            End If
        End If
        If chkitemgrp.Checked = True Then
            If griditemgroup.TextBox1.Text <> "" Then
                ' With group G and no earlier filter, hfqry becomes " where MstGen_1.Name='G' and
                ' MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'".
                If hfqry = "" Then
                    ' MstGen is joined twice in the item-group query: MstGen_1 through
                    ' MstItm.ItGrCd for the group and MstGen through TrnSale.RegCol for the
                    ' register. Each alias is therefore pinned to its own master type here,
                    ' because that query adds no REGCOLOUM test itself.
                    hfqry = " where MstGen_1.Name='" & Replace(griditemgroup.TextBox1.Text, "'", "''") & "' and MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
                Else
                    ' After earlier filters the same three group tests are joined with " and", so
                    ' the group name and both master-type tests always travel together.
                    hfqry = hfqry & " and MstGen_1.Name='" & Replace(griditemgroup.TextBox1.Text, "'", "''") & "' and MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
                End If
            Else
                hfqry = " where MstGen_1.mstName = 'ITEM GROUP' and MstGen.mstname='REGCOLOUM'"
            End If
        End If
        ' The date range is added only when both pickers have text, and always after the other
        ' filters.
        If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
            If hfqry = "" Then
                ' With no other filter, formatted dates F and T give " where InvDT between 'F' and
                ' 'T'".
                hfqry = " where InvDT between '" & hffrmdt & "' and '" & hftodt & "'"
            Else
                ' After other filters the range is appended as " and InvDT between 'F' and 'T'",
                ' so it follows the party, item, head and group conditions.
                hfqry = hfqry & " and InvDT between '" & hffrmdt & "' and '" & hftodt & "'"
            End If
        End If
        ' Items.Count goes to a string and back into the Integer clbcnt through implicit
        ' conversion, which Option Strict Off allows.
        Dim newobj = Clb.Items.Count
        clbcnt = newobj.ToString
        ' ICnt and i1 start at zero here; the For statement below sets ICnt to its start value as
        ' well.
        ICnt = 0
        i1 = 0
        ' Both branches pick the same prefix. Only whether an earlier filter has already opened
        ' the WHERE clause decides between " where" and " and".
        If chksummary.Checked = True Then
            If hfqry = "" Then
                ' Reached when no filter or date added a condition, so the register list itself
                ' opens the WHERE clause.
                genWhere = " where MstGen.Name in("
            Else
                ' An earlier condition exists, so the register list is joined with " and".
                genWhere = " and MstGen.Name in("
            End If
        Else

            If hfqry = "" Then
                genWhere = " where MstGen.Name in("
            Else
                genWhere = " and MstGen.Name in("
            End If

        End If

        ' Runs one pass beyond the last index. The guard on the next line keeps GetItemChecked
        ' from being called with an index equal to the item count.
        For ICnt = 0 To clbcnt
            If ICnt < clbcnt Then
                If Clb.GetItemChecked(ICnt) = True Then
                    ' genname keeps the text of the last checked Clb item after the loop ends.
                    ' Each name is trimmed and its single quotes doubled before it is quoted into
                    ' the list.
                    genname = Clb.Items(ICnt).ToString
                    If hfqry = "" Then
                        ' With Clb items R1 and R2 checked and no earlier filter, genWhere grows
                        ' from " where MstGen.Name in(" to " where MstGen.Name in('R1','R2',".
                        ' Both branches append the same text.
                        genWhere = genWhere & "'" & Replace(Trim(genname), "'", "''") & "',"
                    Else
                        genWhere = genWhere & "'" & Replace(Trim(genname), "'", "''") & "',"

                    End If
                End If
            End If
        Next
        ' Each checked name was added with a trailing comma. The last comma is cut and the list
        ' closed, so checked names A and B give " and MstGen.Name in('A','B' )". With nothing
        ' checked, no register restriction is added.
        If Clb.CheckedItems.Count > 0 Then
            genWhere = VB.Left(genWhere, Len(genWhere) - 1)
            genWhere = genWhere & " )"
            ' The register list is appended after the date range, so it is the last condition in
            ' hfqry. Queries that add their own test after hfqry place it behind this list.
            hfqry = hfqry & genWhere
        End If


        ' Query choice: with summary and item group both off, the per-line detail query is used;
        ' item group has its own detail query carrying the group name; otherwise the summary radio
        ' button picks one grouped query. Each column alias selected here must match the first
        ' argument of the Inst_RSet1 calls below for the same mode.
        If rbdtnprinteng.Checked = True Then
            ' Both boxes off gives the per-line detail query. A ticked chkitemgrp picks the
            ' item-group query even when chksummary is also ticked, because that test comes before
            ' any summary radio button is read.
            If chksummary.Checked = False And chkitemgrp.Checked = False Then
                ' One row per sale line. TrnSaleL joins TrnSale on EntNo, MstLedger gives the
                ' party, MstLedger_1 the sales head and MstGen the register. CROSS JOIN MstCmp
                ' puts GstNo on every row for the GST column. The trailing MstName test keeps
                ' MstGen to register rows.
                mq = "SELECT DISTINCT TrnSale.CdLed,MstItm.AutoNo, TrnSale.PartyNm, TrnSale.InvDT, TrnSale.InvNo," _
                      & " TrnSale.SALHead,MstLedger_1.LedNme As AccountHead, TrnSaleL.CdItem," _
                      & " MstItm.ItemNme, MstLedger.LedNme AS partyname, MstLedger.LedNmE, TrnSaleL.Entno," _
                      & "TrnSale.EntNo AS Expr2, TrnSaleL.ItmDesc, TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.Remk, TrnSale.UserDT, TrnSaleL.ItAmt," _
                       & "TrnSale.ChnNo, TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5,TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8," _
                      & " TrnSale.Ta9, TrnSale.Ta10, TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13,TrnSale.Ta14, TrnSale.Ta15, MstGen.Name,MstCmp.GstNo" _
                      & " FROM  MstItm INNER JOIN TrnSaleL ON MstItm.CdItem = TrnSaleL.CdItem INNER JOIN" _
                      & " MstLedger INNER JOIN TrnSale ON MstLedger.CdLed = TrnSale.CdLed INNER JOIN" _
                      & " MstLedger MstLedger_1 ON TrnSale.SALHead = MstLedger_1.CdLed ON TrnSaleL.Entno = TrnSale.EntNo INNER JOIN MstGen ON TrnSale.RegCol = MstGen.MstID" _
                      & " CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"


            Else
                ' Item-group detail. MstGen_1, reached through ItGrCd, supplies the group as
                ' ItemGroup and NameGuj. This query ends with hfqry, whose item-group filter
                ' supplies the ITEM GROUP and REGCOLOUM tests.
                If chkitemgrp.Checked = True Then
                    ' Compared with the plain detail query, this one returns the item AutoNo as
                    ' itauto and also returns TrnSale.AutoNo, RegCol, ItemGroup and NameGuj. Its
                    ' MstGen_1 alias is what the item-group sort keys below refer to.
                    mq = "SELECT DISTINCT dbo.TrnSale.CdLed,MstItm.AutoNo AS itauto,dbo.TrnSale.PartyNm, dbo.TrnSale.InvDT, dbo.TrnSale.InvNo, " _
                        & "dbo.TrnSale.SALHead, MstLedger_1.LedNmE As AccountHead, dbo.TrnSaleL.CdItem,dbo.MstItm.ItemNmE, dbo.MstLedger.LedNmE AS partyname," _
                        & " dbo.MstLedger.LedNmE, dbo.TrnSaleL.Entno, dbo.TrnSale.EntNo AS Expr2,dbo.TrnSaleL.ItmDesc, dbo.TrnSaleL.ItQty, dbo.TrnSaleL.Rate," _
                        & " dbo.TrnSale.Remk, dbo.TrnSale.UserDT, dbo.TrnSaleL.ItAmt, dbo.TrnSale.ChnNo,dbo.TrnSale.Ta1, dbo.TrnSale.Ta2, dbo.TrnSale.Ta3," _
                        & " dbo.TrnSale.Ta4, dbo.TrnSale.Ta5, dbo.TrnSale.Ta6, dbo.TrnSale.Ta7, dbo.TrnSale.Ta8, dbo.TrnSale.Ta9,dbo.TrnSale.Ta10," _
                        & " dbo.TrnSale.Ta11, dbo.TrnSale.Ta12, dbo.TrnSale.Ta13, dbo.TrnSale.Ta14, dbo.TrnSale.Ta15, MstGen_1.Name AS ItemGroup,MstGen_1.NameGuj," _
                        & " dbo.TrnSale.RegCol, dbo.TrnSale.AutoNo, MstGen.Name,MstCmp.GstNo" _
                        & " FROM dbo.MstItm INNER JOIN dbo.TrnSaleL ON dbo.MstItm.CdItem = dbo.TrnSaleL.CdItem INNER JOIN dbo.MstLedger INNER JOIN" _
                        & " dbo.TrnSale ON dbo.MstLedger.CdLed = dbo.TrnSale.CdLed INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnSale.SALHead = MstLedger_1.CdLed ON" _
                        & " dbo.TrnSaleL.Entno = dbo.TrnSale.EntNo INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItGrCd = MstGen_1.MstID INNER JOIN dbo.MstGen MstGen ON dbo.TrnSale.RegCol = MstGen.MstID CROSS JOIN MstCmp" & hfqry

                Else
                    ' Party summary gives one row per MstLedger.LedNme, returned under the alias
                    ' PartyNm, which is the first argument of the party column row added when
                    ' rdbtnparty is checked.
                    If rdbtnparty.Checked = True Then
                        ' Header values such as NtWt and Ta15 repeat once per TrnSaleL line after
                        ' the join. SUM(DISTINCT ...) adds each distinct value once, so an invoice
                        ' of 500 with three lines contributes 500, not 1500. Ta1 to Ta14 use a
                        ' plain SUM.
                        mq = "SELECT DISTINCT MstLedger.LedNme AS PartyNm, SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount," _
                              & "SUM(DISTINCT TrnSale.Ta15) AS Netamount, SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3," _
                              & "SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5, SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8," _
                              & "SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10, SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13," _
                              & " SUM(TrnSale.Ta14) AS Ta14" _
                              & " FROM         TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed INNER JOIN" _
                              & " TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN " _
                              & " MstGen ON TrnSale.RegCol = MstGen.MstID" & hfqry & " GROUP BY MstLedger.LedNme"


                    Else
                        If rdbtndtwise.Checked = True Then
                            ' Date summary groups by InvDT only, one row per bill date, with the
                            ' same totals as the party summary. Its key column in R_Set1 is InvDT.
                            mq = "SELECT DISTINCT TrnSale.InvDT, SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount, SUM(DISTINCT TrnSale.Ta15) AS Netamount," _
                               & "SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3, SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5," _
                               & "SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8, SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10," _
                               & " SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13, SUM(TrnSale.Ta14) AS Ta14" _
                               & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed" _
                               & " INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno" & hfqry & " GROUP BY TrnSale.InvDT"

                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                ' STR pads the year to ten characters, so LTRIM is needed to get a
                                ' label of the month name, " - " and the four-digit year. The
                                ' GROUP BY repeats the label expression exactly, and MONTH and
                                ' YEAR are kept for the separate Month and Year columns.
                                mq = "SELECT DISTINCT DATENAME(month, TrnSale.InvDT) + ' - ' + LTRIM(STR(YEAR(TrnSale.InvDT))) As CMonth,MONTH(TrnSale.InvDT) AS Month, YEAR(TrnSale.InvDT) AS Year," _
                                   & " SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount, SUM(DISTINCT TrnSale.Ta15) AS Netamount," _
                                   & " SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3,SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5," _
                                   & " SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8,SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10," _
                                   & " SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13, SUM(TrnSale.Ta14) AS Ta14" _
                                   & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed" _
                                   & " INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno" & hfqry _
                                   & " GROUP BY DATENAME(month, TrnSale.InvDT) + ' - ' + LTRIM(STR(YEAR(TrnSale.InvDT))),MONTH(TrnSale.InvDT), YEAR(TrnSale.InvDT)"

                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    ' Every selected column is listed in the GROUP BY, together
                                    ' with CdItem and the month number, so identical lines
                                    ' collapse into one row. Rows sort by month number.
                                    mq = "SELECT TOP 100 PERCENT TrnSale.InvDT, TrnSale.ChnNo, TrnSale.InvNo, MstLedger.LedNme AS PartyName," _
                                          & " MstItm.ItemNme,TrnSaleL.ItmDesc, MstLedger_1.LedNme AS AccountHead, TrnSale.Remk," _
                                          & " TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.NtWt,TrnSale.Ta15, TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3," _
                                          & " TrnSale.Ta4, TrnSale.Ta5, TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8,TrnSale.Ta9, TrnSale.Ta10," _
                                          & " TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13, TrnSale.Ta14,MstCmp.GstNo" _
                                          & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed INNER JOIN" _
                                          & " TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN" _
                                          & " MstItm ON TrnSaleL.CdItem = MstItm.CdItem INNER JOIN MstLedger MstLedger_1 ON" _
                                          & " TrnSale.SALHead = MstLedger_1.CdLed CROSS JOIN MstCmp " & hfqry _
                                          & " GROUP BY MONTH(TrnSale.InvDT), TrnSaleL.ItQty, MstLedger.LedNme, TrnSale.InvDT, TrnSale.ChnNo," _
                                          & " TrnSale.InvNo, TrnSaleL.CdItem,MstItm.ItemNme, TrnSaleL.ItmDesc, TrnSaleL.Rate," _
                                          & " TrnSale.NtWt, TrnSale.Ta15, TrnSale.Remk, MstLedger_1.LedNme,TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5," _
                                          & " TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8, TrnSale.Ta9,TrnSale.Ta10, TrnSale.Ta11," _
                                          & " TrnSale.Ta12, TrnSale.Ta13, TrnSale.Ta14,MstCmp.GstNo ORDER BY MONTH(TrnSale.InvDT)"
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        ' Here MstLedger is joined on SALHead, not CdLed, so
                                        ' LedNme is the sales account head and there is one row
                                        ' per head.
                                        mq = "SELECT MstLedger.LedNme AS AccountHead, SUM(dbo.TrnSaleL.ItQty) AS TotalQty, SUM(DISTINCT TrnSale.NtWt) AS Amount," _
                                               & "SUM(DISTINCT TrnSale.Ta15) AS 'Net Amount', SUM(dbo.TrnSale.Ta1) AS Ta1, SUM(dbo.TrnSale.Ta2) AS Ta2, SUM(dbo.TrnSale.Ta3) AS Ta3," _
                                               & "SUM(dbo.TrnSale.Ta4) AS Ta4, SUM(dbo.TrnSale.Ta5) AS Ta5, SUM(dbo.TrnSale.Ta6) AS Ta6, SUM(dbo.TrnSale.Ta7) AS Ta7, SUM(dbo.TrnSale.Ta8) AS Ta8," _
                                               & "SUM(dbo.TrnSale.Ta9) AS Ta9, SUM(dbo.TrnSale.Ta10) AS Ta10, SUM(dbo.TrnSale.Ta11) AS Ta11, SUM(dbo.TrnSale.Ta12) AS Ta12, SUM(dbo.TrnSale.Ta13) AS Ta13," _
                                               & " SUM(dbo.TrnSale.Ta14) AS Ta14" _
                                               & " FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo =TrnSaleL.Entno INNER JOIN MstLedger ON TrnSale.SALHead =MstLedger.CdLed" _
                                               & hfqry & " GROUP BY MstLedger.LedNme"

                                    Else
                                        ' This test is true only when no summary radio button is
                                        ' checked. When it fails here, item-wise is the only mode
                                        ' left.
                                        If rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                                            ' Reached when chksummary is ticked but no summary
                                            ' radio button is. Unlike the first detail query, the
                                            ' party ledger name comes back as Expr1 and the sales
                                            ' head as plain LedNme with no AccountHead alias.
                                            mq = "SELECT DISTINCT TrnSale.CdLed, TrnSale.PartyNm, TrnSale.InvDT, TrnSale.InvNo, TrnSale.SALHead,MstLedger_1.LedNme," _
                                          & " TrnSaleL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNmE, TrnSaleL.Entno,TrnSale.EntNo AS Expr2," _
                                          & " TrnSaleL.ItmDesc, TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.Remk, TrnSale.UserDT, TrnSaleL.ItAmt,TrnSale.ChnNo," _
                                          & " TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5,TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8, TrnSale.Ta9," _
                                          & " TrnSale.Ta10, TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13,TrnSale.Ta14, TrnSale.Ta15, MstGen.Name,MstCmp.GstNo" _
                                          & " FROM  MstItm INNER JOIN TrnSaleL ON MstItm.CdItem = TrnSaleL.CdItem INNER JOIN" _
                                          & " MstLedger INNER JOIN TrnSale ON MstLedger.CdLed = TrnSale.CdLed INNER JOIN" _
                                          & " MstLedger MstLedger_1 ON TrnSale.SALHead = MstLedger_1.CdLed ON TrnSaleL.Entno = TrnSale.EntNo INNER JOIN MstGen ON TrnSale.RegCol = MstGen.MstID" _
                                            & " CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"

                                        Else


                                            ' Item-wise sums the line amounts (ItAmt) rather than
                                            ' the header NtWt, so no DISTINCT is used. This query
                                            ' has no net-amount column.
                                            mq = "SELECT MstItm.ItemNme AS 'Item Name', SUM(TrnSaleL.ItQty) AS TotalQty, SUM(TrnSaleL.ItAmt) AS Amount," _
                                                    & " SUM(TrnSale.Ta1) AS Ta1,SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3, SUM(TrnSale.Ta4) AS Ta4," _
                                                    & " SUM(TrnSale.Ta5) AS Ta5, SUM(TrnSale.Ta6) AS Ta6,SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8," _
                                                    & " SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10, SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12," _
                                                    & " SUM(TrnSale.Ta13) AS Ta13, SUM(TrnSale.Ta14) AS Ta14" _
                                                    & " FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN" _
                                                    & " MstLedger ON TrnSale.SALHead = MstLedger.CdLed INNER JOIN MstItm ON TrnSaleL.CdItem = MstItm.CdItem" _
                                                    & hfqry & " GROUP BY MstItm.ItemNme"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Detail reports only. The sort keys follow the ticked grouping filters so rows of the
            ' same party, item, head or group stay together. The gtot1/gtot2 block further down
            ' covers the same filter combinations and must change with this one.
            If chksummary.Checked = False Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' Party plus item sorts by item name first and party second, then by bill
                    ' date, bill number and item AutoNo, so each party's lines sit together under
                    ' each item.
                    mq = mq & "order by MstItm.ItemNmE,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"

                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    ' Party plus account head sorts by the sales head from MstLedger_1 first, then
                    ' by party.
                    mq = mq & "order by MstLedger_1.LedNmE,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    ' MstGen_1 exists only in the item-group query, and that query is picked
                    ' whenever chkitemgrp is ticked, so the MstGen_1.Name sort keys appear only in
                    ' branches that require chkitemgrp.
                    mq = mq & "order by MstGen_1.Name,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    ' Item plus account head sorts by sales head, then item, then date, bill
                    ' number and AutoNo.
                    mq = mq & "order by MstLedger_1.LedNmE,MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    ' Item plus item group adds no ORDER BY; the jump goes straight to opening the
                    ' query.
                    GoTo AUTONO
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    ' Account head plus item group sorts by group name, then sales head.
                    mq = mq & "order by  MstGen_1.Name,MstLedger_1.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        ' With exactly one grouping filter ticked, that filter's column is the
                        ' only key ahead of date, bill number and AutoNo. Three or four ticked
                        ' filters match none of the inner tests, so no ORDER BY is added for them.
                        mq = mq & "order by MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        mq = mq & "order by MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        mq = mq & "order by MstLedger_1.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        mq = mq & "order by MstGen_1.Name,InvDT,InvNo,MstItm.AutoNo"
                    End If
                Else
                    ' No grouping filter ticked: rows sort by bill date, bill number and then item
                    ' AutoNo.
                    mq = mq & "order by InvDT,InvNo,MstItm.AutoNo"

                End If
            End If
' Reached by falling through the ORDER BY block, by the jump for item plus item group, or directly
' in summary mode, where no ORDER BY was added here.
AUTONO:
            ' rs11 stays open as the report data until the export at the end.
            rs11.Open(mq, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            ' An empty result stops here, after hfqry and mq are built but before R_Set1 is
            ' touched, so the previous layout rows stay in the table.
            If rs11.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs11.Close()
                Exit Sub
            End If

            ' R_Set1 holds the column layout for this run only. It is emptied before each build,
            ' and each Inst_RSet1 call below adds one report column.
            cn1.Execute("Delete From R_Set1")
            ' Line-level columns are added only in the plain detail mode (no summary radio button)
            ' or in month detail, whose query also returns line fields. The grouped summaries
            ' never get them.
            If chkbillno.Checked = True Then
                ' Besides chkbillno, the test needs every summary radio button off. That covers
                ' the plain detail query, the item-group query and the chksummary case with no
                ' radio button checked.
                If chkbillno.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' The first argument must name a field of rs11. InvNo is selected by every
                    ' query that can reach this call.
                    Inst_RSet1("InvNo", "Bill No", 15, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "Y", "InvNo")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("InvNo", "Bill No", 15, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "Y", "InvNo")
                    End If
                End If
            End If
            ' And binds tighter than Or, so this reads chkbilldt Or (chksummary And rdbtndtwise).
            If chkbilldt.Checked = True Or chksummary.Checked = True And rdbtndtwise.Checked = True Then
                ' In date-wise summary the outer test passes even with chkbilldt clear, yet
                ' neither inner branch adds a row for date-wise. That mode gets its InvDT column
                ' from the party-name and quantity blocks below.
                If chkbilldt.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                    End If
                End If
            End If
            ' chksummary forces this block, so every summary mode gets its key column: party,
            ' account head, date, month label, item, or party name for month detail.
            If chkpartyname.Checked = True Or chksummary.Checked = True Then
                If chkpartyname.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Detail reports show the partyname alias selected by the first English detail
                    ' query.
                    Inst_RSet1("partyname", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "PartyName")

                Else
                    If rdbtnparty.Checked = True Then
                        ' The party summary aliases the ledger name as PartyNm, so this row names
                        ' that field rather than partyname.
                        Inst_RSet1("PartyNm", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "PartyNm")
                    Else
                        If rdbtnheadwise.Checked = True Then
                            ' Head-wise returns the head under AccountHead, and this row passes an
                            ' empty last argument where the party rows pass their field name.
                            Inst_RSet1("AccountHead", "Account Head Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "")
                        Else
                            If rdbtndtwise.Checked = True Then
                                ' Date-wise puts InvDT in as its key column here; the quantity
                                ' block adds a second InvDT row when chkqty is also ticked.
                                Inst_RSet1("InvDT", "Date", 10, 2, "D", "L", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "Y", "InvDt")
                            Else
                                If rdbtnmonthsumm.Checked = True Then
                                    ' CMonth is the month-and-year label built in the English
                                    ' month-summary query.
                                    Inst_RSet1("CMonth", "Month Wise", 10, 2, "D", "L", 1, "mmm-yyyy", "", "", "", "", "N", "", "", "", "", "")
                                Else
                                    If rdbtnitemwise.Checked = True Then
                                        ' Item-wise returns its key under the quoted alias 'Item
                                        ' Name', with a space, and this row names it exactly so.
                                        Inst_RSet1("Item Name", "Item Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "")
                                    Else
                                        If rdbtnmonthdetail.Checked = True Then
                                            ' Month detail aliases the party as PartyName.
                                            Inst_RSet1("PartyName", "Party Name", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            End If

            ' GstNo comes from the CROSS JOIN with MstCmp and is selected by the detail,
            ' item-group and month-detail queries, so the column is offered only when no summary
            ' radio button is checked or month detail is.
            If chkgst.Checked = True Then
                If chkgst.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("GstNo", "GstNo.", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("GstNo", "GstNo.", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            ' ItemNme is added for the same two cases; the summary modes return no per-line item
            ' name.
            If chkitemname.Checked = True Then
                If chkitemname.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItemNme", "Item Name", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("ItemNme", "Item Name", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            ' Item description is a line-level field, so it too is added only with no summary
            ' radio button checked or with month detail.
            If chkitemdesc.Checked = True Then
                If chkitemdesc.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItmDesc", "Item Desc.", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then

                        Inst_RSet1("ItmDesc", "Item Desc.", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If


            If chkqty.Checked = True Then
                If chkqty.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' The detail quantity row formats with three decimals ("0.000"); every other
                    ' quantity row in this handler uses "0.00".
                    Inst_RSet1("ItQty", "Qty.", 10, 7, "N", "R", 1, "0.000", "", "", "", "", "Y", "", "", "", "", "")
                Else
                    ' The quantity alias differs by query: 'Total Qty' for party, date and month
                    ' summary, ItQty for month detail, and TotalQty for head-wise and item-wise.
                    If rdbtnparty.Checked = True Then
                        ' Party summary: the summed quantity is aliased with a space as 'Total
                        ' Qty'.
                        Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                    Else
                        If rdbtndtwise.Checked = True Then
                            ' Date-wise adds InvDT here as well as its total quantity.
                            Inst_RSet1("InvDT", "Bill Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "", "", "", "")
                            Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                ' Month is the numeric MONTH(InvDT) column of the month-summary
                                ' query.
                                Inst_RSet1("Month", "Month", 10, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                                ' Month summary adds the numeric Month column and then the
                                ' quantity total, both inside the chkqty block.
                                Inst_RSet1("Total Qty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                            ElseIf rdbtnmonthdetail.Checked = True Then
                                ' Month detail keeps one row per sale line, so its quantity is the
                                ' raw ItQty rather than a sum.
                                Inst_RSet1("ItQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                            Else
                                If rdbtnheadwise.Checked = True Then
                                    ' Head-wise and item-wise both alias the summed quantity
                                    ' TotalQty, so the two branches insert the same row.
                                    Inst_RSet1("TotalQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                                Else
                                    Inst_RSet1("TotalQty", "Total Qty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If chkrate.Checked = True Then
                If chkrate.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Rate belongs to a single line, so it is added only with no summary radio
                    ' button checked or with month detail.
                    Inst_RSet1("Rate", "Rate", 13, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("Rate", "Rate", 13, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            If chkamount.Checked = True Then
                If chkamount.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Detail reports show the line amount ItAmt. The summaries show a summed
                    ' Amount, which is NtWt added once per distinct value in the party, date,
                    ' month and head modes, and summed ItAmt in item-wise.
                    Inst_RSet1("ItAmt", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                Else
                    If rdbtnparty.Checked = True Then
                        ' Party, date and month summaries all alias the total as Amount, so their
                        ' three rows are identical.
                        Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                    Else
                        If rdbtndtwise.Checked = True Then
                            Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    ' Month detail returns the header NtWt on each row rather than
                                    ' an Amount alias.
                                    Inst_RSet1("NtWt", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        ' Head-wise and item-wise also alias their total as
                                        ' Amount, so these two rows are identical.
                                        Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                                    Else
                                        Inst_RSet1("Amount", "Total Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "", "")
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            End If

            ' Item-wise has no branch below; its query selects no net-amount column.
            If chkntamount.Checked = True Then
                If chkntamount.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Ta15 is the bill's net amount from TrnSale. In detail reports it repeats on
                    ' every line of the same bill.
                    Inst_RSet1("Ta15", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Ta15")
                Else
                    If rdbtnparty.Checked = True Then
                        ' Party, date and month summaries return the distinct-summed Ta15 as
                        ' Netamount.
                        Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                    Else
                        If rdbtndtwise.Checked = True Then
                            Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Netamount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "NetAmount")
                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    ' Month detail shows the raw Ta15 with width 13, where the
                                    ' other net-amount rows pass 10 as the third argument.
                                    Inst_RSet1("Ta15", "Netamount", 13, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Ta15")
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        ' Head-wise aliases its net total as 'Net Amount' with a
                                        ' space, unlike the Netamount alias of the party, date and
                                        ' month summaries.
                                        Inst_RSet1("Net Amount", "Netamount", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "", "Y", "Net Amount")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If


            If chkremarks.Checked = True Then
                If chkremarks.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Remarks come from the TrnSale header and are added only with no summary
                    ' radio button checked or with month detail.
                    Inst_RSet1("Remk", "Remarks", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("Remk", "Remarks", 20, 11, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            If chkchallno.Checked = True Then
                If chkchallno.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Challan number is a header field as well, limited to the same two cases as
                    ' remarks.
                    Inst_RSet1("ChnNo", "Challan No.", 10, 12, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("ChnNo", "Challan No.", 10, 12, "T", "R", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            If chkaccounthead.Checked = True Then
                ' Added in every mode. AccountHead is selected only by the detail, item-group,
                ' month-detail and head-wise queries.
                Inst_RSet1("AccountHead", "Account Head", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "Y", "AccountHead")

            End If

            If chkitemgrp.Checked = True Then
                ' Passes 13 as the fourth argument, the same value as the Account Head column.
                Inst_RSet1("ItemGroup", "Item Group", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
            End If


            ' The Clb1 pass reuses newobj and clbcnt. With 14 items clbcnt becomes 14 and the loop
            ' runs ICnt from 0 to 14.
            newobj = Clb1.Items.Count
            clbcnt = newobj.ToString
            ICnt = 0
            ' Numbering restarts at Ta1 for each pass, which is what ties each Clb1 item position
            ' to a column number.
            sql4 = "Ta1"
            ' Runs Items.Count + 1 times. The ICnt < clbcnt test skips the extra pass, which then
            ' only advances sql4 past the last column.
            For ICnt = 0 To clbcnt
                If ICnt < clbcnt Then
                    If Clb1.GetItemChecked(ICnt) = True Then
                        regcd = Clb1.Items(ICnt).ToString
                        ' Each checked item becomes a numeric column with fourth argument 14 and
                        ' format "0.00". The field name is the current sql4 and the caption is the
                        ' item text.
                        Inst_RSet1(sql4, regcd, 10, 14, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If

                ' sql4 advances on every pass, checked or not, so the item at index i of Clb1
                ' always maps to TrnSale column Ta(i+1). Ticking only the third item inserts Ta3
                ' with that item's text as its header. Inserting or reordering items in Clb1
                ' changes which column each caption labels.
                Dim qry1 As String
                qry1 = sql4
                ' The next column name comes from splitting on the letter "a": "Ta12".Split("a")
                ' gives {"T", "12"}, so pstr(1) is 12 and sql4 becomes "Ta13". Option Strict Off
                ' lets the string element go straight into the Integer j1.
                pstr = qry1.Split("a")
                j1 = pstr(1)
                k1 = j1 + 1
                ' With 14 items the final pass leaves sql4 at Ta16. The summary queries sum only
                ' Ta1 to Ta14, so only the first fourteen Clb1 items have a matching field there;
                ' the detail queries also select Ta15.
                sql4 = "Ta" + k1.ToString

            Next



            ' The register name column appears only when the query was limited to checked
            ' registers.
            If Clb.CheckedItems.Count > 0 Then
                ' Name is MstGen.Name, selected by the detail and item-group queries that join
                ' MstGen for the register.
                Inst_RSet1("Name", "RegCol.", 20, 15, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
            End If

            ' Detail reports only. Every R_Set1 row whose dtyp is 'N' gets the column names stored
            ' in gtot1 and gtot2, chosen by the same filter combinations as the ORDER BY above.
            ' For example, party plus item sorts by item and then party, and sets gtot1 to ItemNme
            ' and gtot2 to partyname.
            If chksummary.Checked = False Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' gtot1 and gtot2 receive column names as text. sql11 begins with a space so
                    ' it follows "set" directly, giving "update r_set1 set gtot1
                    ' ='ItemNme',gtot2='partyname' where dtyp='N'".
                    sql11 = " gtot1 ='ItemNme',gtot2='partyname'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")

                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    ' Party plus account head stores partyname in gtot1 and AccountHead in gtot2,
                    ' while the matching ORDER BY sorts by head first.
                    sql11 = " gtot1='partyname',gtot2 ='AccountHead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    ' Party plus item group pairs partyname with ItemGroup, the alias the
                    ' item-group query gives MstGen_1.Name.
                    sql11 = " gtot1='partyname',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='ItemNme',gtot2 ='AccountHead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    ' Item plus item group sets both columns here even though its ORDER BY branch
                    ' adds no sort.
                    sql11 = " gtot1='ItemNme',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    ' Account head plus item group stores AccountHead first and ItemGroup second.
                    sql11 = " gtot1='AccountHead',gtot2 ='ItemGroup'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        ' With one grouping filter only gtot1 is set; gtot2 is not touched by this
                        ' update.
                        sql11 = " gtot1='partyname'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='ItemNme'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='AccountHead'"
                        ' The head alone stores AccountHead, the alias the detail queries give
                        ' MstLedger_1.LedNme.
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        sql11 = " gtot1='ItemGroup'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    End If
                End If
            End If
        End If
        ' Gujarati layout. It uses the same query modes as the English branch, but each query also
        ' selects the LedNmE, ItemNmE, Salehead, NameGuj and regcolguj columns that the Gujarati
        ' column rows refer to.
        If rbdtnprintguj.Checked = True Then
            ' Same choice as the English branch: no summary and no item group gives the per-line
            ' detail query.
            If chksummary.Checked = False And chkitemgrp.Checked = False Then
                ' This detail query adds regcolguj from MstGen.NameGuj and Salehead from
                ' MstLedger_1.LedNmE, and returns the party ledger name as Expr1 alongside
                ' MstLedger.LedNmE.
                mq = "SELECT DISTINCT TrnSale.CdLed,MstItm.AutoNo,TrnSale.PartyNm,MstGen.NameGuj as regcolguj, MstLedger_1.LedNmE AS Salehead,MstItm.ItemNme, TrnSale.InvDT, TrnSale.InvNo, TrnSale.SALHead,MstLedger_1.LedNme," _
                       & " TrnSaleL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNmE, TrnSaleL.Entno,TrnSale.EntNo AS Expr2," _
                       & " TrnSaleL.ItmDesc, TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.Remk, TrnSale.UserDT, TrnSaleL.ItAmt,TrnSale.ChnNo," _
                       & " TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5,TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8, TrnSale.Ta9," _
                       & " TrnSale.Ta10, TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13,TrnSale.Ta14, TrnSale.Ta15, MstGen.Name,MstCmp.GstNo" _
                       & " FROM  MstItm INNER JOIN TrnSaleL ON MstItm.CdItem = TrnSaleL.CdItem INNER JOIN" _
                       & " MstLedger INNER JOIN TrnSale ON MstLedger.CdLed = TrnSale.CdLed INNER JOIN" _
                       & " MstLedger MstLedger_1 ON TrnSale.SALHead = MstLedger_1.CdLed ON TrnSaleL.Entno = TrnSale.EntNo INNER JOIN MstGen ON TrnSale.RegCol = MstGen.MstID" _
                       & " CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"

            Else
                If chkitemgrp.Checked = True Then
                    ' The Gujarati item-group query adds ItemNmE, Salehead and regcolguj to the
                    ' columns of the English one, and selects MstGen_1.NameGuj for the group
                    ' column.
                    mq = "SELECT DISTINCT dbo.TrnSale.CdLed,MstItm.AutoNo,dbo.TrnSale.PartyNm, dbo.TrnSale.InvDT, dbo.TrnSale.InvNo, " _
                         & "dbo.TrnSale.SALHead, dbo.TrnSaleL.CdItem,dbo.MstLedger.LedNmE AS Expr1, dbo.MstLedger.LedNmE, dbo.TrnSaleL.Entno, dbo.TrnSale.EntNo AS Expr2," _
                         & " dbo.TrnSaleL.ItmDesc, dbo.TrnSaleL.ItQty,dbo.TrnSaleL.Rate, dbo.TrnSale.Remk, dbo.TrnSale.UserDT, dbo.TrnSaleL.ItAmt," _
                         & " dbo.TrnSale.ChnNo, dbo.TrnSale.Ta1, dbo.TrnSale.Ta2, dbo.TrnSale.Ta3,dbo.TrnSale.Ta4, dbo.TrnSale.Ta5, dbo.TrnSale.Ta6," _
                         & " dbo.TrnSale.Ta7, dbo.TrnSale.Ta8, dbo.TrnSale.Ta9, dbo.TrnSale.Ta10, dbo.TrnSale.Ta11,dbo.TrnSale.Ta12, dbo.TrnSale.Ta13," _
                         & " dbo.TrnSale.Ta14, dbo.TrnSale.Ta15, MstGen_1.Name AS ItemGroup, MstGen_1.NameGuj, dbo.TrnSale.RegCol,dbo.MstCmp.GstNo," _
                         & " dbo.MstItm.ItemNmE, MstLedger_1.LedNme AS Salehead, MstGen.NameGuj AS regcolguj" _
                         & " FROM dbo.MstItm INNER JOIN dbo.TrnSaleL ON dbo.MstItm.CdItem = dbo.TrnSaleL.CdItem INNER JOIN dbo.MstLedger INNER JOIN" _
                         & " dbo.TrnSale ON dbo.MstLedger.CdLed = dbo.TrnSale.CdLed INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnSale.SALHead = MstLedger_1.CdLed ON" _
                         & " dbo.TrnSaleL.Entno = dbo.TrnSale.EntNo INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItGrCd = MstGen_1.MstID INNER JOIN dbo.MstGen MstGen ON dbo.TrnSale.RegCol = MstGen.MstID CROSS JOIN dbo.MstCmp" & hfqry

                Else
                    If rdbtnparty.Checked = True Then
                        ' LedNme and LedNmE both appear in the GROUP BY because both are selected.
                        mq = "SELECT DISTINCT MstLedger.LedNme AS PartyNm,MstLedger.LedNmE, SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount," _
                              & "SUM(DISTINCT TrnSale.Ta15) AS Netamount, SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3," _
                              & "SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5, SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8," _
                              & "SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10, SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13," _
                              & " SUM(TrnSale.Ta14) AS Ta14" _
                              & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed INNER JOIN" _
                              & " TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno" _
                               & hfqry & " GROUP BY MstLedger.LedNme,MstLedger.LedNmE"

                    Else
                        If rdbtndtwise.Checked = True Then
                            ' Identical to the English date-wise summary.
                            mq = "SELECT DISTINCT TrnSale.InvDT, SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount, SUM(DISTINCT TrnSale.Ta15) AS Netamount," _
                               & "SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3, SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5," _
                               & "SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8, SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10," _
                               & " SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13, SUM(TrnSale.Ta14) AS Ta14" _
                               & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed" _
                               & " INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno" & hfqry & " GROUP BY TrnSale.InvDT"

                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                ' This Gujarati month summary has no CMonth label; the layout uses
                                ' the numeric Month column.
                                mq = "SELECT DISTINCT MONTH(TrnSale.InvDT) AS Month, YEAR(TrnSale.InvDT) AS Year," _
                                       & " SUM(TrnSaleL.ItQty) AS 'Total Qty', SUM(DISTINCT TrnSale.NtWt) AS Amount, SUM(DISTINCT TrnSale.Ta15) AS Netamount," _
                                       & " SUM(TrnSale.Ta1) AS Ta1, SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3," _
                                       & "SUM(TrnSale.Ta4) AS Ta4, SUM(TrnSale.Ta5) AS Ta5, SUM(TrnSale.Ta6) AS Ta6, SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8," _
                                       & "SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10, SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12, SUM(TrnSale.Ta13) AS Ta13," _
                                       & " SUM(TrnSale.Ta14) AS Ta14" _
                                       & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed" _
                                       & " INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno" & hfqry _
                                       & " GROUP BY MONTH(TrnSale.InvDT), YEAR(TrnSale.InvDT)"

                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    ' Month detail also returns ItemNmE, LedNmE and Salehead, and
                                    ' each is added to the GROUP BY because every selected column
                                    ' has to be grouped.
                                    mq = "SELECT TOP 100 PERCENT TrnSale.InvDT,MstItm.ItemNmE,MstLedger.LedNmE, MstLedger_1.LedNmE AS Salehead, TrnSale.ChnNo, TrnSale.InvNo, MstLedger.LedNme AS PartyName," _
                                          & " MstItm.ItemNme,TrnSaleL.ItmDesc, MstLedger_1.LedNme AS AccountHead, TrnSale.Remk," _
                                          & " TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.NtWt,TrnSale.Ta15, TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3," _
                                          & " TrnSale.Ta4, TrnSale.Ta5, TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8,TrnSale.Ta9, TrnSale.Ta10," _
                                          & " TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13, TrnSale.Ta14,MstCmp.GstNo" _
                                          & " FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed INNER JOIN" _
                                          & " TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN" _
                                          & " MstItm ON TrnSaleL.CdItem = MstItm.CdItem INNER JOIN MstLedger MstLedger_1 ON" _
                                          & " TrnSale.SALHead = MstLedger_1.CdLed CROSS JOIN MstCmp " & hfqry _
                                          & " GROUP BY MONTH(TrnSale.InvDT), TrnSaleL.ItQty, MstLedger.LedNme, TrnSale.InvDT, TrnSale.ChnNo," _
                                          & " TrnSale.InvNo, TrnSaleL.CdItem,MstItm.ItemNme, TrnSaleL.ItmDesc, TrnSaleL.Rate," _
                                          & " TrnSale.NtWt, TrnSale.Ta15, TrnSale.Remk, MstLedger_1.LedNme,TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5," _
                                          & " TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8, TrnSale.Ta9,TrnSale.Ta10, TrnSale.Ta11," _
                                          & " TrnSale.Ta12, TrnSale.Ta13,MstItm.ItemNmE,MstLedger.LedNmE, MstLedger_1.LedNmE,TrnSale.Ta14,MstCmp.GstNo ORDER BY MONTH(TrnSale.InvDT)"
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        ' Head-wise returns the head twice, as AccountHead from
                                        ' LedNme and as Salehead from LedNmE, and groups by both.
                                        mq = "SELECT MstLedger.LedNme AS AccountHead,MstLedger.LedNmE AS Salehead, SUM(dbo.TrnSaleL.ItQty) AS TotalQty, SUM(DISTINCT TrnSale.NtWt) AS Amount," _
                                               & "SUM(DISTINCT TrnSale.Ta15) AS 'Net Amount', SUM(dbo.TrnSale.Ta1) AS Ta1, SUM(dbo.TrnSale.Ta2) AS Ta2, SUM(dbo.TrnSale.Ta3) AS Ta3," _
                                               & "SUM(dbo.TrnSale.Ta4) AS Ta4, SUM(dbo.TrnSale.Ta5) AS Ta5, SUM(dbo.TrnSale.Ta6) AS Ta6, SUM(dbo.TrnSale.Ta7) AS Ta7, SUM(dbo.TrnSale.Ta8) AS Ta8," _
                                               & "SUM(dbo.TrnSale.Ta9) AS Ta9, SUM(dbo.TrnSale.Ta10) AS Ta10, SUM(dbo.TrnSale.Ta11) AS Ta11, SUM(dbo.TrnSale.Ta12) AS Ta12, SUM(dbo.TrnSale.Ta13) AS Ta13," _
                                               & " SUM(dbo.TrnSale.Ta14) AS Ta14" _
                                               & " FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo =TrnSaleL.Entno INNER JOIN MstLedger ON TrnSale.SALHead =MstLedger.CdLed" _
                                               & hfqry & " GROUP BY MstLedger.LedNme,MstLedger.LedNmE"

                                    Else
                                        ' Reached only with chksummary ticked and no summary radio
                                        ' button checked, as in the English branch.
                                        If rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                                            ' This fallback detail query carries Salehead and
                                            ' ItemNmE but not regcolguj, unlike the first Gujarati
                                            ' detail query.
                                            mq = "SELECT DISTINCT TrnSale.CdLed, TrnSale.PartyNm, MstLedger_1.LedNmE AS Salehead,MstItm.ItemNmE, TrnSale.InvDT, TrnSale.InvNo, TrnSale.SALHead,MstLedger_1.LedNme," _
                                          & " TrnSaleL.CdItem, MstItm.ItemNme, MstLedger.LedNme AS Expr1, MstLedger.LedNme, TrnSaleL.Entno,TrnSale.EntNo AS Expr2," _
                                          & " TrnSaleL.ItmDesc, TrnSaleL.ItQty, TrnSaleL.Rate, TrnSale.Remk, TrnSale.UserDT, TrnSaleL.ItAmt,TrnSale.ChnNo," _
                                          & " TrnSale.Ta1, TrnSale.Ta2, TrnSale.Ta3, TrnSale.Ta4, TrnSale.Ta5,TrnSale.Ta6, TrnSale.Ta7, TrnSale.Ta8, TrnSale.Ta9," _
                                          & " TrnSale.Ta10, TrnSale.Ta11, TrnSale.Ta12, TrnSale.Ta13,TrnSale.Ta14, TrnSale.Ta15, MstGen.Name,MstCmp.GstNo" _
                                          & " FROM  MstItm INNER JOIN TrnSaleL ON MstItm.CdItem = TrnSaleL.CdItem INNER JOIN" _
                                          & " MstLedger INNER JOIN TrnSale ON MstLedger.CdLed = TrnSale.CdLed INNER JOIN" _
                                          & " MstLedger MstLedger_1 ON TrnSale.SALHead = MstLedger_1.CdLed ON TrnSaleL.Entno = TrnSale.EntNo INNER JOIN MstGen ON TrnSale.RegCol = MstGen.MstID CROSS JOIN MstCmp " & hfqry & " AND (MstGen.MstName = 'REGCOLOUM')"
                                        Else
                                            ' Item-wise groups by both item name columns and so
                                            ' returns ItemNmE for the Gujarati item row.
                                            mq = "SELECT MstItm.ItemNme AS 'Item Name',MstItm.ItemNmE, SUM(TrnSaleL.ItQty) AS TotalQty, SUM(TrnSaleL.ItAmt) AS Amount," _
                                                  & " SUM(TrnSale.Ta1) AS Ta1,SUM(TrnSale.Ta2) AS Ta2, SUM(TrnSale.Ta3) AS Ta3, SUM(TrnSale.Ta4) AS Ta4," _
                                                  & " SUM(TrnSale.Ta5) AS Ta5, SUM(TrnSale.Ta6) AS Ta6,SUM(TrnSale.Ta7) AS Ta7, SUM(TrnSale.Ta8) AS Ta8," _
                                                  & " SUM(TrnSale.Ta9) AS Ta9, SUM(TrnSale.Ta10) AS Ta10, SUM(TrnSale.Ta11) AS Ta11, SUM(TrnSale.Ta12) AS Ta12," _
                                                  & " SUM(TrnSale.Ta13) AS Ta13, SUM(TrnSale.Ta14) AS Ta14" _
                                                  & " FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN" _
                                                  & " MstLedger ON TrnSale.SALHead = MstLedger.CdLed INNER JOIN MstItm ON TrnSaleL.CdItem = MstItm.CdItem" _
                                                  & hfqry & " GROUP BY MstItm.ItemNme,MstItm.ItemNmE"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Same filter combinations as the English ORDER BY, with the Gujarati-side names
            ' substituted for group and head.
            If chksummary.Checked = False Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' Party plus item again sorts by item first, then party, then date, bill
                    ' number and AutoNo.
                    mq = mq & "order by MstItm.ItemNmE,MstLedger.LedNme,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    mq = mq & "order by MstLedger_1.Salehead,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    ' Sort keys on the item group use MstGen_1.NameGuj here in place of
                    ' MstGen_1.Name.
                    mq = mq & "order by MstGen_1.NameGuj,MstLedger.LedNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    mq = mq & "order by MstLedger_1.Salehead,MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    ' Item plus item group adds no ORDER BY here either.
                    GoTo autono1
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    mq = mq & "order by  MstGen_1.NameGuj,MstLedger_1.Salehead,InvDT,InvNo,MstItm.AutoNo"
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        ' A single grouping filter again gives one key ahead of date, bill number
                        ' and AutoNo; three or four ticked filters add no ORDER BY.
                        mq = mq & "order by MstLedger.LedNme,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        mq = mq & "order by MstItm.ItemNmE,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        mq = mq & "order by MstLedger_1.Salehead,InvDT,InvNo,MstItm.AutoNo"
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        mq = mq & "order by MstGen_1.NameGuj,InvDT,InvNo,MstItm.AutoNo"
                    End If
                Else
                    ' No grouping filter: date, bill number and AutoNo only.
                    mq = mq & "order by InvDT,InvNo,MstItm.AutoNo"
                End If
            End If
' Target of the jump for item plus item group, and the point every Gujarati path passes before the
' report query is opened.
autono1:
            ' Opened with the same connection and cursor settings as in the English branch; rs11
            ' stays open for the export.
            rs11.Open(mq, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs11.EOF = True Then
                ' As in English, an empty result stops before R_Set1 is cleared.
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs11.Close()
                Exit Sub
            End If

            ' Emptied again; only the Gujarati rows are inserted on this path.
            cn1.Execute("Delete From R_Set1 ")
            If chkbillno.Checked = True Then
                If chkbillno.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Gujarati bill-number rows pass 10 as the third argument where the English
                    ' row passes 15.
                    Inst_RSet1("InvNo", "(bl n>br", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvNo")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("InvNo", "(bl n>br", 10, 1, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvNo")
                    End If
                End If
            End If
            ' Unlike the English bill-date test, this one is not triggered by date-wise summary;
            ' that mode gets InvDT from the party-name and quantity blocks.
            If chkbilldt.Checked = True Then
                If chkbilldt.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvDt")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "InvDt")
                    End If
                End If
            End If
            ' Ticking the party filter adds the PartyNm column in every mode; both branches insert
            ' the same row.
            If chkpartynm.Checked = True Then
                If rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("PartyNm", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "Y", "PartyNm")
                Else
                    Inst_RSet1("PartyNm", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "Y", "PartyNm")

                End If
            End If
            ' Unlike the English block, chksummary does not force this one, so a summary key
            ' column is added here only when chkpartyname is ticked.
            If chkpartyname.Checked = True Then
                If chkpartyname.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Detail reports show LedNmE, which the Gujarati detail and item-group queries
                    ' select from MstLedger.
                    Inst_RSet1("LedNmE", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")

                Else
                    If rdbtnparty.Checked = True Then
                        Inst_RSet1("lednme", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                    Else
                        If rdbtndtwise.Checked = True Then
                            ' Date-wise adds InvDT here; the quantity block adds another InvDT row
                            ' when chkqty is ticked.
                            Inst_RSet1("InvDT", "Date", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Month", "Month Wise", 10, 2, "D", "R", 1, "DD-mmm-yyyy", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    ' Month detail names the PartyName alias, as in English.
                                    Inst_RSet1("PartyName", "GFD", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                                End If
                            End If
                        End If

                    End If
                End If
            End If

            If chkgst.Checked = True Then
                If chkgst.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' GstNo is again tied to the no-summary-radio or month-detail cases, with 4 as
                    ' the fourth argument.
                    Inst_RSet1("GstNo", "j)a[AT) n>br", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("GstNo", "j)a[AT) n>br", 15, 4, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    End If
                End If
            End If



            ' Ticking the item filter adds the ItemNmE column in every mode; all three branches
            ' insert the same row.
            If chkitmnm.Checked = True Then
                If rdbtnitemwise.Checked = True Then
                    Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                Else
                    If chksummary.Checked = False Then
                        Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")

                    Else
                        Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                    End If
                End If
            End If

            ' If chkitmnm and chkitemname are both ticked in a detail report, two ItemNmE rows are
            ' inserted, one from each block.
            If chkitemname.Checked = True Then
                If chkitemname.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")

                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("ItemNmE", "pt5FNG", 20, 5, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                    End If
                End If
            End If

            If chkitemdesc.Checked = True Then
                If chkitemdesc.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' The item description row matches the English one in every argument.
                    Inst_RSet1("ItmDesc", "Item Desc.", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then

                        Inst_RSet1("ItmDesc", "Item Desc.", 20, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If


            ' Gujarati quantity rows pass "N" as the thirteenth argument and "0.00" as format,
            ' where the English rows pass "Y" and, for detail, "0.000".
            If chkqty.Checked = True Then
                If chkqty.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItQty", "n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    If rdbtnparty.Checked = True Then
                        Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    Else
                        If rdbtndtwise.Checked = True Then
                            ' Date-wise again inserts InvDT together with its quantity total.
                            Inst_RSet1("InvDT", "ti.", 10, 2, "D", "R", 1, "DD-mm-yyyy", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                            Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                ' The month summary's numeric Month column is added ahead of the
                                ' total, as in English.
                                Inst_RSet1("Month", "ti.", 10, 2, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                Inst_RSet1("Total Qty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                            ElseIf rdbtnmonthdetail.Checked = True Then

                                Inst_RSet1("ItQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                            Else
                                If rdbtnheadwise.Checked = True Then
                                    ' Head-wise and item-wise share the TotalQty alias, so these
                                    ' two rows match.
                                    Inst_RSet1("TotalQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                Else
                                    Inst_RSet1("TotalQty", "k&l n>g", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If chkrate.Checked = True Then
                If chkrate.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Rate, for no summary radio or month detail only, as in English, with 10 as
                    ' the third argument instead of 13.
                    Inst_RSet1("Rate", "Biv", 10, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("Rate", "Biv", 10, 8, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    End If
                End If
            End If

            ' Head-wise and item-wise amount rows pass 10 as the fourth argument; the other amount
            ' rows pass 9.
            If chkamount.Checked = True Then
                If chkamount.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItAmt", "(k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    If rdbtnparty.Checked = True Then
                        Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    Else
                        If rdbtndtwise.Checked = True Then
                            Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Amount", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    Inst_RSet1("NtWt", "k&l (k>mt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        Inst_RSet1("Amount", "k&l (k>mt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                    Else
                                        Inst_RSet1("Amount", "k&l (k>mt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            End If
            If chkntamount.Checked = True Then
                If chkntamount.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Net amount rows pass 11 as the fourth argument, except month detail, which
                    ' passes 10 and width 13.
                    Inst_RSet1("Ta15", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Ta15")
                Else
                    If rdbtnparty.Checked = True Then
                        Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                    Else
                        If rdbtndtwise.Checked = True Then
                            Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                        Else
                            If rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Netamount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "NetAmount")
                            Else
                                If rdbtnmonthdetail.Checked = True Then
                                    Inst_RSet1("Ta15", "k&l srviLi", 13, 10, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Ta15")
                                Else
                                    If rdbtnheadwise.Checked = True Then
                                        ' Head-wise again names the 'Net Amount' alias with its
                                        ' space.
                                        Inst_RSet1("Net Amount", "k&l srviLi", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "Y", "Net Amount")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If


            If chkremarks.Checked = True Then
                If chkremarks.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' The Gujarati remarks row is left-aligned ("L"), where the English remarks
                    ' row passes "R".
                    Inst_RSet1("Remk", "Remarks", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("Remk", "Remarks", 20, 12, "T", "L", 1, "", "", "", "", "", "N", "", "", "", "", "")
                    End If
                End If
            End If

            If chkchallno.Checked = True Then
                If chkchallno.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Challan number rows pass 13 as the fourth argument here; the English row
                    ' passes 12.
                    Inst_RSet1("ChnNo", "clN n>br", 10, 13, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("ChnNo", "clN n>br", 10, 13, "T", "R", 1, "", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    End If
                End If
            End If

            If chkaccounthead.Checked = True Then
                If chkaccounthead.Checked = True And rdbtnparty.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnheadwise.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Unlike English, chkaccounthead adds the column only with no summary radio
                    ' button checked or with month detail, and names Salehead rather than
                    ' AccountHead.
                    Inst_RSet1("Salehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                Else
                    If rdbtnmonthdetail.Checked = True Then
                        Inst_RSet1("Salehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                    End If
                End If
            End If

            ' Ticking the account-head filter adds the Salehead column in every mode; both
            ' branches insert the same row.
            If chkacchead.Checked = True Then
                If rdbtnheadwise.Checked = True Then
                    Inst_RSet1("Salehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                Else
                    Inst_RSet1("Salehead", "5ZR[X C[0", 20, 14, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
                End If
            End If

            If chkitemgrp.Checked = True Then
                ' NameGuj is selected only by the Gujarati item-group query, which is the one
                ' picked whenever chkitemgrp is ticked.
                Inst_RSet1("NameGuj", "VF>8D U]|5", 20, 13, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")
            End If

            ' Same numbering rule as the English loop: index i of Clb1 maps to Ta(i+1), and the
            ' extra pass only advances sql4.
            newobj = Clb1.Items.Count
            ' Clb1 is counted again; the English loop left sql4 past its last column, so sql4 is
            ' reset below.
            clbcnt = newobj.ToString
            ICnt = 0
            sql4 = "Ta1"
            For ICnt = 0 To clbcnt
                If ICnt < clbcnt Then
                    If Clb1.GetItemChecked(ICnt) = True Then
                        regcd = Clb1.Items(ICnt).ToString
                        ' Gujarati Ta rows pass 15 as the fourth argument where the English loop
                        ' passes 14.
                        Inst_RSet1(sql4, regcd, 10, 15, "N", "R", 1, "0.00", "", "", "", "", "N", "", "HARIKRISHNA", "", "", "")
                    End If
                End If

                Dim qry As String
                qry = sql4
                pstr = qry.Split("a")
                j1 = pstr(1)
                k1 = j1 + 1
                ' As in the English loop, sql4 ends one past the last item after the extra pass
                ' and is not read again.
                sql4 = "Ta" + k1.ToString

            Next


            ' Gujarati break columns use LedNmE, Salehead and NameGuj. They follow the same filter
            ' combinations as the Gujarati ORDER BY, and only rows whose dtyp is 'N' are updated.
            If chksummary.Checked = False Then
                If chkpartynm.Checked = True And chkitmnm.Checked = True And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                    ' For party plus item, gtot1 holds the party (LedNmE) and gtot2 the item, the
                    ' reverse of the English pair.
                    sql11 = " gtot1='LedNmE',gtot2 ='ItemNme'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")

                ElseIf chkpartynm.Checked = True And chkacchead.Checked = True And chkitmnm.Checked = False And chkitemgrp.Checked = False Then
                    ' Party plus account head stores LedNmE and Salehead.
                    sql11 = " gtot1='LedNmE',gtot2 ='Salehead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False Then
                    sql11 = " gtot1='LedNmE',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkacchead.Checked = True And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                    sql11 = " gtot1='ItemNmE',gtot2 ='Salehead'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitmnm.Checked = True And chkitemgrp.Checked = True And chkacchead.Checked = False And chkpartynm.Checked = False Then
                    sql11 = " gtot1='ItemNmE',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkacchead.Checked = True And chkitemgrp.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                    ' Account head plus item group stores Salehead first and NameGuj second.
                    sql11 = " gtot1='Salehead',gtot2 ='NameGuj'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkpartynm.Checked = True Or chkitmnm.Checked = True Or chkacchead.Checked = True Or chkitemgrp.Checked = True Then
                    If chkpartynm.Checked = True And chkitmnm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        ' With one grouping filter only gtot1 is set, using the Gujarati-side name
                        ' for that filter.
                        sql11 = " gtot1='LedNmE'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitmnm.Checked = True And chkpartynm.Checked = False And chkacchead.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='ItemNmE'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkacchead.Checked = True And chkitmnm.Checked = False And chkpartynm.Checked = False And chkitemgrp.Checked = False Then
                        sql11 = " gtot1='Salehead'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitemgrp.Checked = True And chkacchead.Checked = False And chkitmnm.Checked = False And chkpartynm.Checked = False Then
                        sql11 = " gtot1='NameGuj'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    End If
                End If
            End If
            ' regcolguj is the NameGuj of the register row, selected by the Gujarati detail and
            ' item-group queries.
            If Clb.CheckedItems.Count > 0 Then

                ' regcolguj takes 16 as the fourth argument, one above the Gujarati Ta rows.
                Inst_RSet1("regcolguj", "ZlHA8Z", 20, 16, "T", "L", 1, "", "", "", "", "", "N", "", "GujratiLys 030 Wide", "", "", "")

            End If


        End If



        ' Reads the layout back in DisplayOrd order. An empty R_Set1 means no column was chosen,
        ' so nothing is exported.
        mq = "select * from R_Set1 Order By DisplayOrd"
        ' The layout rows come back sorted by DisplayOrd, whichever order the Inst_RSet1 calls ran
        ' in.
        rs12.Open(mq, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If rs12.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            ' With no layout rows both recordsets are closed before leaving, because rs11 is still
            ' open from the report query.
            rs12.Close()
            rs11.Close()

            Exit Sub
        End If

        ' The layout is applied before any export call, each of which then reads rs11.
        ks002Lib.Set_Repot_Format(rs12)

        ' iERepoFileName is set to the HTML path whatever format ComboBox1 names.
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        ' ComboBox1 must read exactly WIN, DOS or EXCEL to produce output; the HTML and text
        ' outputs go to fixed paths under C:\temp1.
        If ComboBox1.Text = "WIN" Then
            ' t4 and t5 are not assigned in this handler, so they carry whatever values they
            ' already hold into the heading.
            ks002Lib.HTML_Export(rs11, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            ' FrmBrowser.PL is set before the form is shown.
            FrmBrowser.PL = "L"
            FrmBrowser.Show()

        ElseIf ComboBox1.Text = "DOS" Then
            ' The text file is passed to dpnt.exe in the same folder, with the file path as the
            ' first comma-separated part of its argument.
            ks002Lib.Text_Rpt(rs11, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' Process.Start returns without waiting, so the handler goes on and closes rs11 while
            ' dpnt.exe runs; the text file was fully written before the call.
            Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")


        ElseIf ComboBox1.Text = "EXCEL" Then
            ' The Excel export gets an empty string as its second argument, where the other two
            ' exports get a file path.
            ks002Lib.Excel_Export(rs11, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

        End If

        ' Runs after every branch, including DOS, EXCEL and a ComboBox1 value that matches none of
        ' the three.
        FrmBrowser.Show()

        ' Only this path closes both recordsets. The early exits above close only what was open at
        ' that point.
        rs11.Close()
        ' rs12 is closed last; the layout it held has already been applied by Set_Repot_Format.
        rs12.Close()

    End Sub

End Class
End Namespace
