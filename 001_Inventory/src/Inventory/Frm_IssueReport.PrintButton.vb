' Produces the stock-issue reports of an inventory form from one click handler. It checks the
' options and the user's print right, rewrites some issue rates and codes in the database, builds
' one SQL query from the selected tab, radio button and check boxes, and opens it through ADODB on
' cn1. For the same choice it then deletes and re-inserts column layout rows in R_Set1 under a
' report key and reads them back in AutoNo order. Both recordsets then go to ks002Lib for HTML,
' text or Excel output. The query text, str01, hfqry and the heading strings t1 to t5 are declared
' outside this method, and some reports take their query from sumcost or issitmmachinewise.
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_IssueReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Works in a fixed order: moving-issue limit check, print-right check, company-name read,
    ''' data-normalizing UPDATEs, report query, layout rows, export. Every early Return comes after
    ''' a MsgBox. Those that come after the UPDATE statements leave those database changes in place,
    ''' because nothing in this handler undoes them.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Only the moving-issue report uses the slow-moving range, so the check runs only for that
        ' option. Val reads the leading number of each box and gives 0 for text with no number.
        ' Two empty boxes therefore compare 0 <= 0 and are rejected. Limits of 2 and 5 pass, while
        ' 5 and 5 stop the click with focus on the upper box.
        If rbtMovingIssue.Checked Then
            If Val(txtSlow2.Text) <= Val(txtSlow1.Text) Then
                MsgBox("Slow Moving Value Wrong ! ! ! ", MsgBoxStyle.OkOnly, MsgTitle)
                txtSlow2.Focus()
                Exit Sub
            End If
        End If
        ' The button's Enabled state is reset from the user's Printing right on every click. A
        ' zero right disables it and the next line leaves before any query or update runs. Any
        ' non-zero value keeps it enabled.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        ' rs is opened twice: first for the company row, then for the report query. It is closed
        ' in between, after CmpNme is read, and the second Open depends on that close.
        Dim rs As Recordset = New Recordset

        ' rs1 holds the layout rows read back from R_Set1. It is opened only after rs has returned
        ' data.
        Dim rs1 As Recordset = New Recordset
        Dim Amtfld As String = ""
        Dim fld As Object = ""
        Dim discount As Object = ""
        Dim monthnm1 As String
        Dim grpfld As String
        Dim rrno As String
        Dim dFrom As String
        Dim dTo As String
        Dim strQry As String
        hfqry = ""
        ' Both pickers' text is reformatted as day, abbreviated month name and four-digit year
        ' separated by slashes. These strings are pasted into SQL literals below, so the server
        ' reads the dates in that text form rather than as typed parameters.
        dTo = (VB6.Format(dtpickerto.Text, "dd/mmm/yyyy"))
        dFrom = (VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy"))

        ' Only the first MstCmp row is read, and only its CmpNme, which becomes the first heading.
        ' An empty MstCmp table stops the report here, before any UPDATE below has run. The date
        ' heading line is assigned even on that path.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & dFrom & " TO " & dTo & ""
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Return
        End If
        t1 = rs.Fields("CmpNme").Value
        rs.Close()
        ' Null and empty finish-goods codes are both rewritten to '0' on every print, for all
        ' issues regardless of the chosen dates. The cost-head report below groups by
        ' TrnIssue.CdFinishGoods. After this step, null, empty and '0' codes fall into one group
        ' there instead of up to three.
        sql = "Update TrnIssue Set CdFinishGoods='0' where CdFinishGoods is null"
        cn1.Execute(sql)
        sql = "Update TrnIssue Set CdFinishGoods='0' where CdFinishGoods =''"
        cn1.Execute(sql)
        ' Lines with Rate 0 take NewRate from the confirmed TrnMINL row with the same AutoNo and
        ' item. The subquery must return at most one row per line, or the UPDATE fails. Where none
        ' matches, Rate stays 0.
        sql = "update trnsubissuel set rate="
        sql &= "isnull((select newrate from trnminl where iseditdel='c' and trnsubissuel.atonominl=trnminl.autono "
        sql &= " and trnminl.cditem=trnsubissuel.cditem),0) where trnsubissuel.rate=0 "
        cn1.Execute(sql)
        ' Runs after the rate backfill above. A line whose Rate was just filled from TrnMINL
        ' therefore also gets that value as PRate, while a line still at Rate 0 keeps PRate 0.
        ' Rows whose PRate is null do not match '= 0' and stay unchanged.
        cn1.Execute("update trnsubissuel set prate=rate where prate =0")
        ' Amtfld is the rate expression pasted into the tab-0 queries, fld an optional TrnMINL
        ' join, and discount a heading suffix. With discounts applied on tab 0, a line with Rate
        ' 12 and Chips_Disc 1.5 is priced 13.5. A line with no TrnMINL match keeps 12, because
        ' ISNULL turns the missing discount into 0. Any query using the discounted Amtfld must
        ' also contain fld, since the expression names TrnMINL.
        If ChkAplDisc.Checked = True Then
            If TabControl1.SelectedIndex = 1 Then
                Amtfld = " TrnSubIssueL.Rate "
            Else
                ' ROUND applies to the sum, not to each part. A rate of 12.004 with a discount of
                ' 0.003 gives 12.007, which prices at 12.01.
                Amtfld = " ROUND(TrnSubIssueL.Rate + ISNULL(TrnMINL.Chips_Disc, 0),2) "
            End If
            fld = " LEFT OUTER JOIN TrnMINL ON TrnSubIssueL.AtoNoMinl = TrnMINL.AutoNo "
            discount = "(Discounted)"
        Else
            ' Without discounts the rate is plain Rate on either tab. fld and discount stay empty
            ' strings, so no TrnMINL join is pasted and headings get no suffix.
            If TabControl1.SelectedIndex = 1 Then
                Amtfld = " TrnSubIssueL.Rate "
            Else
                Amtfld = " TrnSubIssueL.Rate "
            End If
        End If

        ' hfqry is built as a complete WHERE clause, because the tab-0 queries append their own '
        ' AND ...' conditions right after it. The filter is added only when both pickers have
        ' text, and BETWEEN includes both end dates.
        If (dtpickerto.Text <> "") And (dtpickerfrom.Text <> "") Then
            If hfqry = "" Then
                hfqry = " where TrnIssue.IssueDt between '" & dFrom & "' and '" & dTo & "'"
            Else
                hfqry = hfqry & " and TrnIssue.IssueDt between '" & dFrom & "' and '" & dTo & "'"
            End If
        End If
        ' strQry collects the ORDER BY list for tab 1, and monthnm1 holds the alias of the first
        ' grouping column checked. Both start empty on each click, so earlier choices do not carry
        ' over.
        strQry = ""
        monthnm1 = ""


        ' Tab 1 builds a free-form summary in str01 and keeps three lists in step: the SELECT
        ' columns, grpfld for GROUP BY and strQry for ORDER BY. Every non-aggregated column added
        ' to str01 must also go into grpfld, or the server rejects the query. Item number and item
        ' name always lead the SELECT and the GROUP BY.
        If TabControl1.SelectedIndex = 1 Then
            grpfld = "MstItm.ItemNo, MstItm.ItemNmE"
            ' The issue type is added to GROUP BY here and to SELECT a few lines below, so the two
            ' checks must stay paired.
            If chkIssueTyp.Checked = True Then
                grpfld = grpfld & ", TrnIssue.IssueTyp"
            End If

            ' Detail mode also groups by entry number and rate. Each issue entry and each distinct
            ' rate then becomes its own row, and the Rate column can show the rounded rate itself.
            ' Summary adds nothing here. With neither mode chosen, the click ends with no report
            ' and no message.
            If Rbdetail.Checked = True Then
                grpfld = grpfld & ", trnsubissuel.entno, TrnSubIssueL.Rate"

            ElseIf RbSummary.Checked = False Then
                Exit Sub
            End If

            t5 = "Issue Report of Item No, Item Name"
            ' str01 restarts with the two item columns here, so any tab-1 query left from an
            ' earlier click is discarded. The heading set just above grows in step with the
            ' columns added below.
            str01 = "SELECT MstItm.ItemNo, MstItm.ItemNmE "

            If chkIssueTyp.Checked = True Then
                str01 = str01 & ", TrnIssue.IssueTyp "
            End If

            ' Department, item group, category, cost head and issue head follow one pattern. Each
            ' adds its column with an alias, adds its source to grpfld and strQry, and records its
            ' alias in monthnm1 only if no earlier box did. With only item group and category
            ' checked, monthnm1 becomes 'group1' and strQry becomes ' MstGen_1.Name,
            ' MstItm.ItCate'. The order of these checks decides which alias lands in monthnm1.
            If ChkDept.Checked = True Then
                t5 &= ", Item Department "
                str01 = str01 & ", MstGen.Name AS dept "
                grpfld = grpfld & ", MstGen.Name"
                If strQry = "" Then
                    strQry = " MstGen.Name"
                Else
                    strQry = strQry & ", MstGen.Name"
                End If
                If monthnm1 = "" Then
                    monthnm1 = "dept"
                End If
            End If
            If chkitemgroup.Checked = True Then
                t5 &= ", Item Group "
                str01 = str01 & ", MstGen_1.Name AS group1 "
                grpfld = grpfld & ", MstGen_1.Name"
                If strQry = "" Then
                    strQry = " MstGen_1.Name"
                Else
                    strQry = strQry & ", MstGen_1.Name"
                End If
                If monthnm1 = "" Then
                    monthnm1 = "group1"
                End If
            End If
            If chkitemcate.Checked = True Then
                t5 &= ", Item Category "
                str01 = str01 & ", MstItm.ItCate "
                grpfld = grpfld & ", MstItm.ItCate"
                If strQry = "" Then
                    strQry = " MstItm.ItCate"
                Else
                    strQry = strQry & ", MstItm.ItCate"
                End If
                If monthnm1 = "" Then
                    monthnm1 = "ItCate"
                End If
            End If

            If ChkCostHd.Checked = True Then
                t5 &= ", Item Cost Head "
                str01 = str01 & ", MstGen_2.Name AS CostHead "
                grpfld = grpfld & ", MstGen_2.Name"
                If strQry = "" Then
                    strQry = " MstGen_2.Name"
                Else
                    strQry = strQry & ", MstGen_2.Name"
                End If
                If monthnm1 = "" Then
                    monthnm1 = "CostHead"
                End If
            End If
            ' The issue-head column comes from TrnIssue itself, so unlike the MstGen-based columns
            ' it needs no MstName condition in the WHERE clause.
            If ChkIssHd.Checked = True Then
                t5 &= ", Item Issue Head "
                str01 = str01 & ", TrnIssue.IssueHead "
                grpfld = grpfld & ", TrnIssue.IssueHead "
                If strQry = "" Then
                    strQry = " TrnIssue.IssueHead"
                Else
                    strQry = strQry & ", TrnIssue.IssueHead"
                End If
                If monthnm1 = "" Then
                    monthnm1 = "IssueHead"
                End If
            End If
            ' Quantities are sums over all lines in a group. With returns shown, RtnQty sums
            ' ISSRETURN and IssQty sums the net of each line. A line issuing 10 with 2 returned
            ' adds 2 to RtnQty and 8 to IssQty.
            If ChkQty.Checked = True Then str01 = str01 & ", sum(TrnSubIssueL.Issue) as Qty "
            If ChkIssRtn.Checked = True Then str01 = str01 & ", isnull(SUM(TrnSubIssueL.ISSRETURN),0) as RtnQty, SUM(TrnSubIssueL.Issue-TrnSubIssueL.ISSRETURN) as IssQty "

            ' In summary mode Rate is a plain average of the line rates, not weighted by quantity.
            ' One line at rate 10 for 1 unit and one at rate 20 for 9 units show Rate 15, while
            ' Amt divided by Qty gives 190 / 10 = 19. Detail mode shows the rounded rate itself,
            ' which works because the rate is in grpfld.
            If ChkRate.Checked = True Then
                If Rbdetail.Checked = True Then
                    str01 = str01 & ", round((" & Amtfld & "),2) AS Rate "
                Else
                    str01 = str01 & ", round(AVG((" & Amtfld & ")),2) AS Rate "
                End If
            End If
            ' The discount column reads TrnMINL, which is joined only through fld or the IIf join
            ' further down, so ChkDisc depends on those joins. In detail mode Chips_Disc goes into
            ' grpfld so it can appear unaggregated. Summary averages it instead and shows 0 for a
            ' group with no discounts at all.
            If ChkDisc.Checked = True Then
                If Rbdetail.Checked = True Then
                    str01 = str01 & ", ISNULL(TrnMINL.Chips_Disc, 0) AS Disc "
                    grpfld = grpfld & ", TrnMINL.Chips_Disc "
                Else
                    str01 = str01 & ", ISNULL(AVG(TrnMINL.Chips_Disc), 0) AS Disc "
                End If
            End If
            ' Amt always starts from TrnSubIssueL.Rate, not Amtfld. It adds Chips_Disc only when
            ' the discount column is requested, and uses quantity net of returns when returns are
            ' shown. For example, 10 issued, 2 returned, rate 5 and discount 0.5 give (10 - 2) *
            ' 5.5 = 44. Without returns the same line gives 10 * 5.5 = 55.
            If ChkAmt.Checked = True Then
                If ChkIssRtn.Checked = True Then
                    If ChkDisc.Checked = True Then
                        str01 = str01 & ", sum((TrnSubIssueL.Issue-TrnSubIssueL.ISSRETURN) *  (TrnSubIssueL.Rate+ISNUll(TrnMINL.Chips_Disc,0)) ) AS Amt "
                    Else
                        str01 = str01 & ", sum((TrnSubIssueL.Issue-TrnSubIssueL.ISSRETURN) *  TrnSubIssueL.Rate ) AS Amt "
                    End If
                Else
                    If ChkDisc.Checked = True Then
                        str01 = str01 & " ,SUM(TrnSubIssueL.Issue *( TrnSubIssueL.Rate+Isnull(TrnMINL.Chips_Disc,0))) AS Amt "
                    Else
                        str01 = str01 & " ,SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt "
                    End If
                End If
            End If
            ' Item name is the last sort key, after any grouping columns, so rows within each
            ' group come out in name order.
            If strQry = "" Then
                strQry = "MstItm.ItemNmE"
            Else
                strQry = strQry & ", MstItm.ItemNmE"
            End If

            ' In summary mode a choice from cmbItems replaces the whole ORDER BY list with one
            ' column or alias. A choice not listed, or no choice, keeps the list built above.
            ' Sorting by Qty, Rate or Amt names the alias, so that column must also be selected
            ' through its check box or the server cannot resolve it.
            If RbSummary.Checked = True Then
                Select Case cmbItems.SelectedItem
                    Case "Item No"
                        strQry = "MstItm.ItemNo "
                    Case "Item Name"
                        strQry = "MstItm.ItemNmE "
                    Case "Quantity"
                        strQry = "Qty "
                    Case "Rate"
                        strQry = "Rate "
                    Case "Amount"
                        strQry = "Amt "
                End Select
                Select Case cmbAsc.SelectedItem
                    Case "Asc"
                        ' TrimEnd drops the trailing space of the Case value before the direction
                        ' is added, so 'Amt ' with Desc becomes 'Amt Desc '. With no item choice,
                        ' the direction attaches to the last column of the built list.
                        strQry = strQry.TrimEnd() & " Asc "
                    Case "Desc"
                        strQry = strQry.TrimEnd() & " Desc "

                End Select
            End If

            ' The two branches differ only in the TrnMINL join. The inner joins with MstName filters leave out
            ' any line whose department, item group or cost head has no matching MstGen row. The
            ' date range is written inline here rather than taken from hfqry. The clause ends with
            ' a space for the filters that follow.
            If ChkAplDisc.Checked = True Then
                str01 = "" & str01 & "FROM TrnSubIssueL INNER JOIN " & _
                       " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                       " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                       " MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & _
                       " MstGen AS MstGen_1 ON MstItm.ItGrCd = MstGen_1.MstID INNER JOIN " & _
                       " MstGen AS MstGen_2 ON TrnSubIssueL.CostHead = MstGen_2.MstID " & _
                       "" & fld & " WHERE (MstGen.MstName = 'department') AND (MstGen_1.MstName = 'ITEM GROUP') AND " & _
                        "(TrnIssue.IsEditDel = 'C') and (MstGen_2.MstName = 'COST HEAD') and TrnIssue.issuedt between '" & dFrom & "' and '" & dTo & "' "
            Else
                ' Without the apply-discount option, TrnMINL is joined only when the discount
                ' column is requested, because only then do the Disc and Amt expressions above
                ' refer to it.
                str01 = "" & str01 & "FROM TrnSubIssueL INNER JOIN " & _
                       " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                       " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                       " MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & _
                       " MstGen AS MstGen_1 ON MstItm.ItGrCd = MstGen_1.MstID INNER JOIN " & _
                       " MstGen AS MstGen_2 ON TrnSubIssueL.CostHead = MstGen_2.MstID " & _
                       IIf(ChkDisc.Checked = True, " LEFT OUTER JOIN TrnMINL ON TrnSubIssueL.AtoNoMinl = TrnMINL.AutoNo ", "") & _
                       " WHERE (MstGen.MstName = 'department') AND (MstGen_1.MstName = 'ITEM GROUP') AND " & _
                       "(TrnIssue.IsEditDel = 'C') and (MstGen_2.MstName = 'COST HEAD') and TrnIssue.issuedt between '" & dFrom & "' and '" & dTo & "' "
            End If


            ' Each optional filter applies only when its box is checked and its text is not blank.
            ' It matches the stored name exactly, after doubling single quotes so a value
            ' containing an apostrophe stays one SQL literal. The pieces start with 'AND' and no
            ' space, so they rely on the preceding text ending in a space or in the previous
            ' filter's closing quote. The item-name filter narrows rows without adding a column.
            If chkitemNm.Checked = True And Len(Trim(gridtxtitemnm.TextBox1.Text)) <> 0 Then
                str01 = str01 & "AND MstItm.ItemNmE='" & gridtxtitemnm.TextBox1.Text.Replace("'", "''") & "'"
            End If
            If ChkDept.Checked = True And Len(Trim(GridtxtDept.TextBox1.Text)) > 0 Then
                str01 = str01 & "AND MstGen.Name='" & GridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
            End If
            If chkitemgroup.Checked = True And Len(Trim(GridtxtitemGroup.TextBox1.Text)) > 0 Then
                str01 = str01 & "AND MstGen_1.Name='" & GridtxtitemGroup.TextBox1.Text.Replace("'", "''") & "'"
            End If

            If chkitemcate.Checked = True And Len(Trim(GridtxtitemCate.TextBox1.Text)) > 0 Then
                str01 = str01 & "AND MstItm.ItCate ='" & GridtxtitemCate.TextBox1.Text.Replace("'", "''") & "'"
            End If

            If ChkCostHd.Checked = True And Len(Trim(GridtxtCostHd.TextBox1.Text)) > 0 Then
                str01 = str01 & "AND MstGen_2.Name='" & GridtxtCostHd.TextBox1.Text.Replace("'", "''") & "'"
            End If

            If ChkIssHd.Checked = True And Len(Trim(GridtxtIssHd.TextBox1.Text)) > 0 Then
                str01 = str01 & "AND TrnIssue.IssueHead ='" & GridtxtIssHd.TextBox1.Text.Replace("'", "''") & "'"
            End If

            ' GROUP BY and ORDER BY are appended last so every filter above stays inside the WHERE
            ' clause. With summary sorting, strQry may name an alias such as Amt, which SQL Server
            ' accepts in ORDER BY but not in WHERE or GROUP BY.
            str01 = str01 & " GROUP BY " & grpfld & " order by " & strQry & ""

            ' The '(Discounted)' suffix is added to the item-list heading only when discounts are
            ' applied; otherwise discount is an empty string and the heading is unchanged.
            t5 += discount

        ElseIf TabControl1.SelectedIndex = 0 Then
            ' Tab 0 has one radio option per report. Each branch sets the heading and either
            ' assigns sql itself or calls a helper, and the same options choose the layout further
            ' down.
            If RbIssQtyMisMatch.Checked = True Then
                t5 = "Issue Transation Mismatch Issue Report " & discount & ""
                ' Compares each header line's issued quantity with the total of its sub-issue
                ' lines for the same entry and item, both rounded to whole units. ISNULL shows '0'
                ' for header values with no match. A header of 10 against sub-lines of 4 and 5 is
                ' listed (10 against 9). A header of 10.4 against 9.6 is not, since both round to
                ' 10. No date or branch filter applies, and groups whose sub-issue total is 1 or
                ' less are left out.
                sql = "SELECT trnsubissuel.entno as SubIssEntno, isnull(TrnIssueL.EntNo,'0') AS IssEntno, isnull(TrnIssueL.CdItem,'0') AS Isscditem, " & _
                    "round(isnull(TrnIssueL.IssueQty,'0'),0) as IssueQty," & _
                    " round(SUM(TrnSubIssueL.Issue),0) AS SubIssueQty, TrnIssueL.IssueSeries + '_' + ltrim(str(TrnIssueL.IssueNo)) AS IssueNo" & _
                    " FROM TrnIssueL TrnIssueL INNER JOIN" & _
                    " TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo RIGHT OUTER JOIN" & _
                    " TrnSubIssueL ON TrnIssueL.EntNo = TrnSubIssueL.EntNo AND TrnIssueL.CdItem = TrnSubIssueL.CdItem" & _
                    " GROUP BY TrnIssueL.IssueSeries,TrnIssueL.EntNo, TrnIssueL.CdItem, TrnIssueL.IssueQty, TrnIssueL.IssueNo,trnsubissuel.entno, TrnIssue.IsEditDel" & _
                    " having round(isnull(TrnIssueL.IssueQty,'0'),0) <> round(SUM(TrnSubIssueL.Issue),0) AND (SUM(TrnSubIssueL.Issue) > 1) AND (TrnIssue.IsEditDel = 'C')" & _
                    " ORDER BY TrnIssueL.EntNo"

            ElseIf rbissheader.Checked = True Then
                t5 = "Issue Report" & discount & ""
                ' Gives one row per confirmed issue in the branch, with its total value. The joins
                ' are nested, so their ON conditions are read innermost first: TrnIssue to MstGen,
                ' then sub-lines to the issue, then MstGen_1 to the cost head. Amount uses the
                ' plain line Rate. The discount option therefore changes the heading and adds
                ' fld's join but not the Amount formula. hfqry supplies the WHERE keyword the
                ' following AND conditions need.
                sql = "SELECT " & _
                    "    TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, " & _
                    "TrnIssue.IssueDt, MstGen.Name AS Department, " & _
                    "MstGen_1.Name AS CostHead, " & _
                    "  SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amount " & _
                    " FROM MstGen AS MstGen_1 INNER JOIN " & _
                    " TrnSubIssueL INNER JOIN " & _
                    " TrnIssue INNER JOIN " & _
                    " MstGen ON TrnIssue.CdDept = MstGen.MstID ON " & _
                    "TrnSubIssueL.EntNo = TrnIssue.EntNo ON MstGen_1.MstID = TrnSubIssueL.CostHead " & _
                    "" & fld & " " & _
                    "" & "" & hfqry & " AND (MstGen.MstName = 'DEPARTMENT') AND (MstGen_1.MstName = 'COST HEAD') AND  " & _
                    " (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno.ToString() & "') " & _
                    " GROUP BY TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)), TrnIssue.IssueDt, MstGen.Name, MstGen_1.Name, TrnIssue.CdIssueNo, TrnIssue.AutoNo " & _
                    " ORDER BY TrnIssue.IssueDt, TrnIssue.CdIssueNo, TrnIssue.AutoNo "
            ElseIf RbDeptWisCat.Checked = True Then
                t5 = "Department Wise Items Category Issue Report " & discount & ""
                ' Totals issued quantity and value per department, category and item. TrnIssueL is
                ' joined on entry and item so its cost head can be checked. The GROUP BY also
                ' holds TrnIssueL.CdItem, IssueQty and Amt, which are not shown, so one item can
                ' appear on more than one row when its header lines differ in those values.
                sql = "SELECT MstGen.Name, MstItm.ItCate, MstItm.ItemNmE as Item, SUM(TrnSubIssueL.Issue) AS IssueQty, SUM(TrnSubIssueL.Issue * " & Amtfld & ") AS Amt " & _
                "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept " & _
                    "= MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID " & fld & "" & "" & hfqry & " AND (MstGen.MstName = 'DEPARTMENT') AND (TrnIssue.IsEditDel = 'C') AND " & _
                    "(TrnIssue.Branchno = '" & branchno & "') " & _
                   "" & "AND (MstGen_2.MstName = 'COST HEAD')" & _
                   "" & "GROUP BY TrnIssueL.CdItem, TrnIssueL.IssueQty, TrnIssueL.Amt, MstItm.ItemNmE, " & _
                   "" & "MstItm.ItCate, MstGen.Name, MstGen.MstName ORDER BY MstGen.Name,MstItm.ItCate,MstItm.ItemNmE"

            ElseIf RbGrpWiseAllTran.Checked = True Then
                t5 = "Group Wise All Transation Issue Report " & discount & ""
                ' Lists each sub-issue line without aggregation, with department, item group and
                ' value. The value is quantity times Amtfld, so 3 units at a rate of 13.5 show
                ' 40.5. Each MstGen alias carries its own MstName condition, since the joins match
                ' only on MstID and those conditions decide which kind of MstGen row fits.
                sql = "SELECT MstGen.Name, TrnSubIssueL.Issue, MstGen_1.Name AS GroupW, TrnSubIssueL.Issue * " & Amtfld & " AS Amt, MstItm.ItemNmE AS Item, MstItm.Unit " & _
                    "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept = " & _
                    "MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID INNER JOIN MstGen MstGen_1 ON MstItm.ItGrCd = MstGen_1.MstID " & _
                    "" & fld & "" & hfqry & " AND (MstGen.MstName = 'Department') AND (MstGen_1.MstName = 'ITEM GROUP') " & _
                    "AND (TrnIssue.IsEditDel = 'C') AND (MstGen_2.MstName = 'COST HEAD') AND (TrnIssue.Branchno = '" & branchno & "') " & _
                    "ORDER BY MstGen.Name, MstGen_1.Name"

            ElseIf RbDeptWiseAllTran.Checked = True Then
                t5 = "Department Wise All Transation Issue Report " & discount & ""
                ' Gives the same lines as the group-wise report without the item group, ordered by
                ' department. The date range is written inline here instead of coming from hfqry,
                ' so this report always carries a date condition.
                sql = "SELECT MstGen.Name, TrnSubIssueL.Issue, TrnSubIssueL.Issue * " & Amtfld & " AS Amt, MstItm.ItemNmE AS Item, MstItm.Unit " & _
                    "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept = " & _
                    "MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID " & fld & " " & "WHERE TrnIssue.IssueDt between '" & dFrom & "' and '" & dTo & "' AND (TrnIssue.IsEditDel = 'C') " & _
                    "AND (MstGen_2.MstName = 'COST HEAD') AND (MstGen.MstName = 'DEPARTMENT') AND (TrnIssue.Branchno = '" & branchno & "')" & _
                    "ORDER BY MstGen.Name"

            ElseIf RbDeptDtWiseAllTran.Checked = True Then
                t5 = "Department-Date Wise All Transation Issue Report " & discount & ""
                ' The date-wise, date-item-wise and cost-head-wise reports share this FROM and
                ' WHERE and differ only in one extra column and the ORDER BY. A change to their
                ' joins or filters should be made in all three to keep them alike.
                sql = "SELECT MstGen.Name, TrnSubIssueL.Issue, TrnIssue.IssueDt, TrnSubIssueL.Issue * " & Amtfld & " " & _
                    "AS Amt, MstItm.ItemNmE AS Item, MstItm.Unit " & _
                    "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept = " & _
                    "MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID " & fld & " " & "" & hfqry & " AND (MstGen.MstName = 'Department') AND (TrnIssue.IsEditDel = 'C') " & _
                    "AND (MstGen_2.MstName = 'COST HEAD') AND (TrnIssue.Branchno = '" & branchno & "') " & _
                    "ORDER BY TrnIssue.IssueDt, MstGen.Name"
            ElseIf RbDeptDtItmWiseAllTran.Checked = True Then
                t5 = "Department-Date-Item Wise All Transation Issue Report " & discount & ""
                ' Sorted by item first, then date and department, so all of an item's lines sit
                ' together in date order.
                sql = "SELECT MstGen.Name, TrnSubIssueL.Issue, TrnIssue.IssueDt, TrnSubIssueL.Issue * " & Amtfld & " " & _
                    "AS Amt, MstItm.ItemNmE AS Item, MstItm.Unit " & _
                    "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept = " & _
                    "MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID " & fld & " " & "" & hfqry & " AND (MstGen.MstName = 'Department') AND (TrnIssue.IsEditDel = 'C') " & _
                    "AND (MstGen_2.MstName = 'COST HEAD') AND (TrnIssue.Branchno = '" & branchno & "') " & _
                    "ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt, MstGen.Name"

            ElseIf RbDeptCHWiseAllTran.Checked = True Then
                t5 = "Cost Head-Department Wise All Transation " & discount & ""
                ' Shows the cost-head name as a column and sorts by cost head and then department,
                ' so lines of one cost head are grouped.
                sql = "SELECT MstGen.Name, TrnSubIssueL.Issue, MstGen_2.Name AS CostHead, TrnSubIssueL.Issue * " & Amtfld & " AS Amt, MstItm.ItemNmE AS Item, MstItm.Unit " & _
                    "FROM TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                    "MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnIssue.CdDept = " & _
                    "MstGen.MstID INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND " & _
                    "TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead " & _
                    "= MstGen_2.MstID " & fld & " " & "" & hfqry & " AND (MstGen.MstName = 'Department') AND (TrnIssue.IsEditDel = 'C') " & _
                    "AND (MstGen_2.MstName = 'COST HEAD') AND (TrnIssue.Branchno = '" & branchno & "') " & _
                    "ORDER BY MstGen_2.Name,MstGen.Name"

            ElseIf RbZero.Checked = True Then
                t5 = "Zero Amount Issue Report"
                ' Finds issue lines whose quantity times rate is zero, using the plain Rate, an
                ' inline date range and no branch condition. The product itself is a GROUP BY key,
                ' so HAVING can test it per group. SUM(Issue) then adds the quantities of
                ' same-item, zero-value lines within one issue. A line of 5 units at rate 0 shows
                ' issue 5 and Amt 0.
                sql = " SELECT MstItm.ItemNo, MstItm.ItemNmE, SUM(TrnSubIssueL.Issue) AS issue, SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt, "
                sql &= " TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, TrnIssue.IssueDt"
                sql &= " FROM TrnIssue INNER JOIN"
                sql &= " TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN"
                sql &= " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem"
                sql &= " WHERE     (TrnIssue.IsEditDel = 'c') AND (TrnIssue.IssueDt BETWEEN '" & dFrom & "' and '" & dTo & "')"
                sql &= " GROUP BY MstItm.ItemNo, MstItm.ItemNmE, TrnSubIssueL.Issue * TrnSubIssueL.Rate, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)), TrnIssue.IssueDt"
                sql &= " HAVING(TrnSubIssueL.Issue * TrnSubIssueL.Rate = 0)"

            ElseIf rbissitemwise.Checked = True Then 'ITEMWISE
                t5 = "ItemWise Issue Report" & discount & ""
                ' Gives one row per sub-issue line, with the rate from Amtfld and a value rounded
                ' to two places; 2.5 units at 4.2 give 10.5. Sorting by item name, date, issue
                ' number and AutoNo keeps each item's lines in issue order.
                sql = "SELECT TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, TrnIssue.IssueDt, " & _
                      " MstGen.Name AS Department, MstItm.ItemNo, MstItm.ItemNmE AS  ItemName, ROUND(TrnSubIssueL.Issue, 2) AS IssueQty, " & Amtfld & " AS Rate, " & _
                      " ROUND(TrnSubIssueL.Issue * " & Amtfld & ", 2) AS Amount " & _
                      " FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo " & _
                      " INNER JOIN  MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN" & _
                      " MstGen ON TrnIssue.CdDept = MstGen.MstID " & _
                      fld & "" & "" & hfqry & " AND (MstGen.MstName = 'DEPARTMENT') " & _
                      " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "')  " & _
                      " ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt, TrnIssue.CdIssueNo, TrnIssue.AutoNo"
            ElseIf rbissitmsummary.Checked = True Then
                t5 = "Issue Item Summary Report " & discount & ""
                ' Totals per item, department and cost head. TrnIssue.IssueTyp is in the GROUP BY
                ' but not the SELECT. An item issued under two issue types to the same department
                ' and cost head therefore shows as two rows with the same visible keys.
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE as ItemName, MstGen.Name AS Department, MstGen_2.Name AS CostHead, " & _
                      "SUM(TrnSubIssueL.Issue) AS IssueQty, SUM(TrnSubIssueL.Issue * " & Amtfld & ") AS Amount " & _
                      " FROM TrnSubIssueL INNER JOIN " & _
                      " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                      " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                      " MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & _
                      " MstGen AS MstGen_2 ON TrnSubIssueL.CostHead = MstGen_2.MstID" & _
                      fld & " " & "" & hfqry & " AND (MstGen_2.MstName = 'COST HEAD') AND (TrnIssue.IsEditDel = 'C') AND " & _
                      "(MstGen_2.MstName = 'COST HEAD') AND (MstGen.MstName = 'DEPARTMENT') AND (TrnIssue.Branchno = '" & branchno & "') " & _
                      "GROUP BY MstItm.ItemNo, MstItm.ItemNmE, TrnIssue.IssueTyp, MstGen_2.Name, MstGen.Name ORDER BY MstItm.ItemNmE"

            ElseIf rbcostheaddeptwisecon.Checked = True Then
                t5 = "Cost Head & Department Wise Consumption Report " & discount & ""
                ' The three consumption reports and the machine-wise report do not assign sql in
                ' this handler. The query opened below is whatever sql holds when the call
                ' returns, and the layout rows later in this handler expect that query's column
                ' names.
                sumcost(Amtfld, fld)
            ElseIf rbdeptwisecon.Checked = True Then
                t5 = "Department Wise Consumption Report " & discount & ""
                sumcost(Amtfld, fld)
            ElseIf rbcostheadwisecon.Checked = True Then
                t5 = "Cost Head Wise Consumption Report " & discount & ""
                sumcost(Amtfld, fld)
            ElseIf rbissitemmachinewise.Checked = True Then
                t5 = "Issue Item MachineWise Report " & discount & ""
                ' Unlike the sumcost calls, this call also receives hfqry, the date WHERE clause,
                ' along with the rate expression and the optional join.
                issitmmachinewise(hfqry, Amtfld, fld)

            ElseIf RadioButton1.Checked = True Then
                t5 = "Cost Head Wise Issue Report " & discount & ""
                ' A cost-head name narrows hfqry before either query is built. The condition names
                ' MstGen_2, which both queries below join as the cost-head alias, and single
                ' quotes in the name are doubled.
                If GridtxtcostHead.TextBox1.Text <> "" Then
                    hfqry = hfqry & " AND MstGen_2.Name='" & GridtxtcostHead.TextBox1.Text.Replace("'", "''") & "'"
                End If
                If chkBasicRate.Checked = True Then
                    ' Basic-rate mode takes the rate from TrnMINL matched on MINNO and item. The inner
                    ' join leaves out lines with no match.
                    sql = " SELECT TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, TrnIssue.IssueDt, " & _
                      " TrnIssue.SlipNo, MstGen.Name AS Department, MstGen_2.Name AS CostHead, MstItm.ItemNo, " & _
                      " MstItm.ItemNmE AS ItemName, SUM(TrnSubIssueL.Issue) AS IssueQty, AVG(TrnMINL_1.Rate)  AS Rate, " & _
                      "SUM(TrnSubIssueL.Issue * TrnMINL_1.Rate ) AS Amount " & _
                      " FROM         TrnSubIssueL INNER JOIN " & _
                     " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                     " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                     " MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & _
                     " MstGen AS MstGen_2 ON TrnSubIssueL.CostHead = MstGen_2.MstID " & _
                     fld & "" & _
                     " INNER JOIN TRNMINL AS TrnMINL_1 ON TRNSUBISSUEL.MINNO=TrnMINL_1.ENTNO AND TrnMINL_1.CDITEM=TRNSUBISSUEL.CDITEM " & _
                     "" & hfqry & " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') AND " & _
                     "(TrnsubIssueL.Issue <> 0) AND (MstGen.MstName = 'DEPARTMENT') AND (MstGen_2.MstName = 'COST HEAD') " & _
                     "GROUP BY MstItm.ItemNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, MstGen.Name, " & _
                     "TrnIssue.MachineId, TrnIssue.CdFinishGoods, MstGen_2.Name, MstItm.ItemNmE, TrnIssue.SlipNo, MstGen.Name " & _
                     "ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt"
                Else
                    ' Both cost-head queries group by MachineId and CdFinishGoods without showing
                    ' them. One item on one issue can therefore split into rows per machine or
                    ' finish-goods code, and the earlier '0' rewrite keeps null and empty codes in
                    ' one row. Rate is an unweighted average of Amtfld over the grouped lines, and
                    ' lines with zero quantity are left out.
                    sql = " SELECT TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, TrnIssue.IssueDt, " & _
                      " TrnIssue.SlipNo, MstGen.Name AS Department, MstGen_2.Name AS CostHead, MstItm.ItemNo, " & _
                      " MstItm.ItemNmE AS ItemName, SUM(TrnSubIssueL.Issue) AS IssueQty, AVG(" & Amtfld & ") " & _
                      " AS Rate, SUM(TrnSubIssueL.Issue * " & Amtfld & ") AS Amount " & _
                      " FROM         TrnSubIssueL INNER JOIN " & _
                     " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & _
                     " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                     " MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & _
                     " MstGen AS MstGen_2 ON TrnSubIssueL.CostHead = MstGen_2.MstID " & _
                     fld & "" & "" & hfqry & " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') AND " & _
                     "(TrnsubIssueL.Issue <> 0) AND (MstGen.MstName = 'DEPARTMENT') AND (MstGen_2.MstName = 'COST HEAD') " & _
                     "GROUP BY MstItm.ItemNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, MstGen.Name, " & _
                     "TrnIssue.MachineId, TrnIssue.CdFinishGoods, MstGen_2.Name, MstItm.ItemNmE, TrnIssue.SlipNo, MstGen.Name " & _
                     "ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt"
                End If

            ElseIf rbtMovingIssue.Checked = True Then
                t5 = "Moving Issue Report " & discount & ""
                ' IssueCount is recomputed for every item on each print, from all confirmed
                ' sub-issue lines and regardless of the chosen dates. An item with no such lines
                ' gets NULL from the empty subquery, and the select below reads that as 0.
                sql = "Update MstItm Set IssueCount = ( SELECT COUNT(CDITEM) " & _
             " FROM TRNSUBISSUEL WHERE TrnSubIssuel.Cditem=MstItm.Cditem And ENTNO IN (SELECT ENTNO FROM TRNISSUE WHERE ISEDITDEL='C') GROUP BY CDITEM)"
                ' Executed before the select is built, so the classification reads counts from
                ' this print rather than from an earlier one.
                cn1.Execute(sql)
                ' The CASE takes the first matching WHEN. The labels begin with 1, 2 and 3, so
                ' ORDER BY Status lists fast, slow and then non-moving items. With limits of 0 for
                ' non-moving, 0 and 5 for slow, and 5 for fast, counts 0, 3 and 7 come out as
                ' non-moving, slow and fast. The limits are pasted in as numbers through Val.
                sql = "select ItemNme, PurUnitStock, Isnull(IssueCount,0) [IssueCount] ,Status = case " & _
    " When Isnull(IssueCount,0)<=" & Val(txtNon1.Text) & " Then '3. Non Moving'" & _
    " When Isnull(IssueCount,0)> " & Val(txtSlow1.Text) & " and Isnull(IssueCount,0)< " & Val(txtSlow2.Text) & " Then '2. Slow Moving'" & _
    " When  Isnull(IssueCount,0)>= " & Val(txtFast1.Text) & " Then '1. Fast Moving' End from MstItm Order by Status,ItemNme"
            End If
        End If

        ' Tab 1 keeps its query in str01, and it replaces sql here because none of the tab-0
        ' branches ran.
        If TabControl1.SelectedIndex = 1 Then
            sql = str01

        End If
        ' The report recordset is opened before any layout is built. An empty result ends the
        ' click with a message after the UPDATE statements above have already run.
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Return

        End If

        ' Each tab-0 report has its layout rebuilt on every print. Rows under its report key are
        ' deleted from R_Set1 through cn1, cn is closed and reopened, and the same key is queried.
        ' When no row is found, Inst_RSet1 adds one row per report column. The first argument
        ' names a column of the report query and must match its alias, such as IssueQty or
        ' SubIssueQty here.
        If TabControl1.SelectedIndex = 0 Then
            If RbIssQtyMisMatch.Checked = True Then
                cn1.Execute("Delete From R_Set1 where ReportName='RbIssQtyMisMatch'")
                sql = "select * from R_Set1 where ReportName='RbIssQtyMisMatch'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                ' Read returns true only if rows for the key are still present after the Delete
                ' just run on cn1. In that case the existing rows are kept and nothing is
                ' inserted.
                If dr.Read Then
                Else
                    ' The report key appears again as the sixteenth argument of every Inst_RSet1
                    ' call. The same string is used in the Delete, the existence query and the
                    ' AutoNo-ordered select further down. A layout read back under a different key
                    ' returns no rows, and the click then stops with 'Record Not Found'.
                    Inst_RSet1("SubIssEntNo", "SUB ISSUE ENTNO", 15, 1, "N", "L", 1, "0", "", "", "", "", "N", "", "", "RbIssQtyMisMatch", "N", "")
                    Inst_RSet1("IssEntNo", "ISSUE ENTNO", 10, 2, "N", "L", 1, "0", "", "", "", "", "N", "", "", "RbIssQtyMisMatch", "N", "")
                    Inst_RSet1("Isscditem", "ISSUE ITEM CODE", 10, 3, "N", "L", 1, "0", "", "", "", "", "N", "", "", "RbIssQtyMisMatch", "N", "")
                    Inst_RSet1("IssueQty", "ISSUE QTY", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbIssQtyMisMatch", "N", "")
                    Inst_RSet1("SubIssueQty", "SUB ISSUE QTY", 12, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbIssQtyMisMatch", "N", "")
                    Inst_RSet1("IssueNo", "ISSUE No.", 10, 6, "N", "L", 1, "0", "", "", "", "", "N", "", "", "RbIssQtyMisMatch", "N", "")

                End If
            Else

                If RbDeptWiseAllTran.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='RbDeptWiseAllTran'")
                    sql = "select * from R_Set1 where ReportName='RbDeptWiseAllTran'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                    Else
                        Inst_RSet1("Name", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptWiseAllTran", "N", "")
                        ' The quantity and value rows pass Name, the alias of the department
                        ' column inserted first, as the ninth argument, with 'Y' in the eleventh
                        ' and thirteenth. The group-wise layout uses the same pattern with GroupW.
                        Inst_RSet1("Issue", "ITEM QTY", 8, 1, "N", "R", 1, "0.00", "Name", "", "Y", "", "Y", "", "", "RbDeptWiseAllTran", "N", "")
                        Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "Name", "", "Y", "", "Y", "", "", "RbDeptWiseAllTran", "N", "")
                        Inst_RSet1("Item", "Item Name", 25, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptWiseAllTran", "N", "")
                        Inst_RSet1("Unit", "U/M", 5, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptWiseAllTran", "N", "")

                    End If
                Else
                    If RbGrpWiseAllTran.Checked = True Then
                        cn1.Execute("Delete From R_Set1 where ReportName='RbGrpWiseAllTran'")
                        sql = "select * from R_Set1 where ReportName='RbGrpWiseAllTran'"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlCommand(sql, cn)
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            'do nothing
                        Else
                            ' GroupW is inserted first, with 1 as the third argument, and the
                            ' quantity and value rows name GroupW in the ninth. The cost-head-wise
                            ' issue layout repeats this pattern with CostHead.
                            Inst_RSet1("GroupW", "GROUP NAME", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbGrpWiseAllTran", "N", "")
                            Inst_RSet1("Name", "DEPARTMENT NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbGrpWiseAllTran", "N", "")
                            Inst_RSet1("Issue", "QNTY", 8, 1, "N", "R", 1, "0.00", "GroupW", "", "Y", "", "Y", "", "", "RbGrpWiseAllTran", "N", "")
                            Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "GroupW", "", "Y", "", "Y", "", "", "RbGrpWiseAllTran", "N", "")
                            Inst_RSet1("Item", "Item Name", 25, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbGrpWiseAllTran", "N", "")
                            Inst_RSet1("Unit", "U/M", 5, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "RbGrpWiseAllTran", "N", "")
                        End If
                    Else
                        If RbDeptWisCat.Checked = True Then
                            cn1.Execute("Delete From R_Set1 where ReportName='DeptWisCat'")
                            sql = "select * from R_Set1 where ReportName='DeptWisCat'"
                            cn.Close()
                            cn.Open()
                            cmd = New SqlCommand(sql, cn)
                            dr = cmd.ExecuteReader
                            If dr.Read Then
                            Else
                                ' The key 'DeptWisCat' differs from the radio button's name. Only
                                ' the key string ties these rows to the select read back later.
                                Inst_RSet1("Name", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "DeptWisCat", "N", "")
                                Inst_RSet1("ItCate", "Category", 25, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "DeptWisCat", "N", "")
                                Inst_RSet1("Item", "Item Name", 25, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "DeptWisCat", "N", "")
                                Inst_RSet1("IssueQty", "Issue Qty", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DeptWisCat", "N", "")
                                Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DeptWisCat", "N", "")
                            End If

                        Else
                            If RbDeptDtWiseAllTran.Checked = True Then
                                cn1.Execute("Delete From R_Set1 where ReportName='RbDeptDtWiseAllTran'")
                                sql = "select * from R_Set1 where ReportName='RbDeptDtWiseAllTran'"
                                cn.Close()
                                cn.Open()
                                cmd = New SqlCommand(sql, cn)
                                dr = cmd.ExecuteReader
                                If dr.Read Then
                                    'do nothing
                                Else
                                    Inst_RSet1("Name", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptDtWiseAllTran", "N", "")
                                    ' Here the date alias IssueDt is passed as the tenth argument
                                    ' rather than the ninth, next to 'Y' in the eleventh.
                                    Inst_RSet1("Issue", "QNTY", 8, 1, "N", "R", 1, "0.00", "", "IssueDt", "Y", "", "Y", "", "", "RbDeptDtWiseAllTran", "N", "")
                                    Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "", "IssueDt", "Y", "", "Y", "", "", "RbDeptDtWiseAllTran", "N", "")
                                    Inst_RSet1("Item", "Item Name", 25, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptDtWiseAllTran", "N", "")
                                    Inst_RSet1("Unit", "U/M", 5, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptDtWiseAllTran", "N", "")
                                End If
                            Else
                                If RbDeptDtItmWiseAllTran.Checked = True Then
                                    cn1.Execute("Delete From R_Set1 where ReportName='RbDeptDtItmWiseAllTran'")
                                    sql = "select * from R_Set1 where ReportName='RbDeptDtItmWiseAllTran'"
                                    cn.Close()
                                    cn.Open()
                                    cmd = New SqlCommand(sql, cn)
                                    dr = cmd.ExecuteReader
                                    If dr.Read Then
                                        'do nothing
                                    Else
                                        Inst_RSet1("Name", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptDtItmWiseAllTran", "N", "")
                                        Inst_RSet1("Issue", "QNTY", 12, 1, "N", "R", 1, "0.00", "", "Item", "Y", "", "Y", "", "", "RbDeptDtItmWiseAllTran", "N", "")
                                        ' This layout has an IssueDt row of type 'D' with format
                                        ' 'DD-mm-yy', while its quantity and value rows pass Item
                                        ' as the tenth argument.
                                        Inst_RSet1("IssueDt", "DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbDeptDtItmWiseAllTran", "N", "")
                                        Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "", "Item", "Y", "", "Y", "", "", "RbDeptDtItmWiseAllTran", "N", "")
                                        Inst_RSet1("Unit", "U/M", 5, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptDtItmWiseAllTran", "N", "")
                                    End If
                                Else
                                    If RbDeptCHWiseAllTran.Checked = True Then
                                        cn1.Execute("Delete From R_Set1 where ReportName='RbDeptCHWiseAllTran'")
                                        sql = "select * from R_Set1 where ReportName='RbDeptCHWiseAllTran'"
                                        cn.Close()
                                        cn.Open()
                                        cmd = New SqlCommand(sql, cn)
                                        dr = cmd.ExecuteReader
                                        If dr.Read Then
                                            'do nothing
                                        Else
                                            Inst_RSet1("Name", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptCHWiseAllTran", "N", "")
                                            ' CostHead, the alias added by the cost-head query, is
                                            ' passed as the tenth argument of the quantity and
                                            ' value rows.
                                            Inst_RSet1("Issue", "QNTY", 12, 1, "N", "R", 1, "0.00", "", "CostHead", "Y", "", "Y", "", "", "RbDeptCHWiseAllTran", "N", "")
                                            Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "", "CostHead", "Y", "", "Y", "", "", "RbDeptCHWiseAllTran", "N", "")
                                            Inst_RSet1("Item", "Item Name", 25, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptCHWiseAllTran", "N", "")
                                            Inst_RSet1("Unit", "U/M", 5, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "RbDeptCHWiseAllTran", "N", "")
                                        End If
                                    Else
                                        If RbZero.Checked = True Then
                                            cn1.Execute("Delete From R_Set1 where ReportName='RbZero'")
                                            sql = "select * from R_Set1 where ReportName='RbZero'"
                                            cn.Close()
                                            cn.Open()
                                            cmd = New SqlCommand(sql, cn)
                                            dr = cmd.ExecuteReader
                                            If dr.Read Then
                                            Else
                                                ' IssNo is inserted with 'Y' and 'IssNo' in the last
                                                ' two arguments. The issue-header layout uses the
                                                ' same pair for its IssNo and Department rows.
                                                Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbZero", "Y", "IssNo")
                                                Inst_RSet1("IssueDt", "Iss Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbZero", "N", "")
                                                Inst_RSet1("ItemNo", "ITEM NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbZero", "N", "")
                                                Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbZero", "N", "")
                                                Inst_RSet1("Issue", "QNTY", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbZero", "N", "")
                                                Inst_RSet1("Amt", "Value", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbZero", "N", "")
                                            End If
                                        Else
                                            If rbissheader.Checked = True Then
                                                cn1.Execute("Delete From R_Set1 where ReportName='IssHdr'")
                                                sql = "select * from R_Set1 where ReportName='IssHdr'"
                                                cn.Close()
                                                cn.Open()
                                                cmd = New SqlCommand(sql, cn)
                                                dr = cmd.ExecuteReader
                                                If dr.Read Then
                                                Else
                                                    Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssHdr", "Y", "IssNo")
                                                    Inst_RSet1("IssueDt", "Iss Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IssHdr", "N", "")
                                                    Inst_RSet1("Department", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssHdr", "Y", "IssNo")
                                                    Inst_RSet1("CostHead", "CostHead", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssHdr", "N", "")
                                                    Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IssHdr", "N", "")
                                                End If
                                            Else
                                                If rbissitemwise.Checked = True Then
                                                    cn1.Execute("Delete From R_Set1 where ReportName='ItmIssRpt'")
                                                    sql = "select * from R_Set1 where ReportName='ItmIssRpt'"
                                                    cn.Close()
                                                    cn.Open()
                                                    cmd = New SqlCommand(sql, cn)
                                                    dr = cmd.ExecuteReader
                                                    If dr.Read Then
                                                    Else
                                                        Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("IssueDt", "Iss Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("Department", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("IssueQty", "IssQty.", 8, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("Rate", "Rate", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "ItmIssRpt", "N", "")
                                                        Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "ItmIssRpt", "N", "")
                                                    End If
                                                Else
                                                    If rbissitmsummary.Checked = True Then
                                                        cn1.Execute("Delete From R_Set1 where ReportName='IssItmSumRpt'")
                                                        sql = "select * from R_Set1 where ReportName='IssItmSumRpt'"
                                                        cn.Close()
                                                        cn.Open()
                                                        cmd = New SqlCommand(sql, cn)
                                                        dr = cmd.ExecuteReader
                                                        If dr.Read Then

                                                        Else
                                                            Inst_RSet1("ItemNo", "ItemNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssItmSumRpt", "N", "")
                                                            Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssItmSumRpt", "N", "")
                                                            Inst_RSet1("Department", "Dept/Equip/FinishGoods Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssItmSumRpt", "N", "")
                                                            Inst_RSet1("CostHead", "CostHead", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssItmSumRpt", "N", "")
                                                            Inst_RSet1("IssueQty", "IssQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IssItmSumRpt", "N", "")
                                                            Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IssItmSumRpt", "N", "")
                                                        End If
                                                    Else
                                                        If rbcostheaddeptwisecon.Checked = True Then
                                                            cn1.Execute("Delete From R_Set1 where ReportName='CostDeptCon'")
                                                            sql = "select * from R_Set1 where ReportName='CostDeptCon'"
                                                            cn.Close()
                                                            cn.Open()
                                                            cmd = New SqlCommand(sql, cn)
                                                            dr = cmd.ExecuteReader
                                                            If dr.Read Then

                                                            Else
                                                                ' The consumption layouts expect Department,
                                                                ' CostHead, Amount and Per columns from the query
                                                                ' left in sql by sumcost. The aliases there and here
                                                                ' must match.
                                                                Inst_RSet1("Department", "Dept Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostDeptCon", "N", "")
                                                                Inst_RSet1("CostHead", "CostHead", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostDeptCon", "N", "")
                                                                Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "CostDeptCon", "N", "")
                                                                Inst_RSet1("Per", "%", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "CostDeptCon", "N", "")
                                                            End If
                                                        Else
                                                            If rbdeptwisecon.Checked = True Then
                                                                cn1.Execute("Delete From R_Set1 where ReportName='DeptCon'")
                                                                sql = "select * from R_Set1 where ReportName='DeptCon'"
                                                                cn.Close()
                                                                cn.Open()
                                                                cmd = New SqlCommand(sql, cn)
                                                                dr = cmd.ExecuteReader
                                                                If dr.Read Then

                                                                Else
                                                                    Inst_RSet1("Department", "Dept Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "DeptCon", "N", "")
                                                                    Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DeptCon", "N", "")
                                                                    Inst_RSet1("Per", "%", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DeptCon", "N", "")
                                                                End If
                                                            Else
                                                                If rbcostheadwisecon.Checked = True Then
                                                                    cn1.Execute("Delete From R_Set1 where ReportName='CostCon'")
                                                                    sql = "select * from R_Set1 where ReportName='CostCon'"
                                                                    cn.Close()
                                                                    cn.Open()
                                                                    cmd = New SqlCommand(sql, cn)
                                                                    dr = cmd.ExecuteReader
                                                                    If dr.Read Then

                                                                    Else
                                                                        Inst_RSet1("CostHead", "CostHead", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostCon", "N", "")
                                                                        Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "CostCon", "N", "")
                                                                        Inst_RSet1("Per", "%", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "CostCon", "N", "")
                                                                    End If
                                                                Else
                                                                    If rbissitemmachinewise.Checked = True Then
                                                                        cn1.Execute("Delete From R_Set1 where ReportName='ItmIssMacRpt'")

                                                                        sql = "select * from R_Set1 where ReportName='ItmIssMacRpt'"
                                                                        cn.Close()
                                                                        cn.Open()
                                                                        cmd = New SqlCommand(sql, cn)
                                                                        dr = cmd.ExecuteReader
                                                                        If dr.Read Then

                                                                        Else
                                                                            ' These names, including IssDt, DeptName, Iss_Qty,
                                                                            ' MachineName and NoOfMachine, must match the
                                                                            ' aliases of the query left in sql by
                                                                            ' issitmmachinewise. The Amount row names
                                                                            ' MachineName in the ninth argument.
                                                                            Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("IssDt", "Iss Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("DeptName", "Dept Name", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("CostHead", "CostHead", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("Iss_Qty", "IssQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("Rate", "Rate", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "MachineName", "", "Y", "", "Y", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("MachineID", "Machine ID", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("MachineName", "Machine Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ItmIssMacRpt", "N", "")
                                                                            Inst_RSet1("NoOfMachine", "NoOfMachine", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "ItmIssMacRpt", "N", "")

                                                                        End If

                                                                    Else
                                                                        If RadioButton1.Checked = True Then
                                                                            cn1.Execute("Delete From R_Set1 where ReportName='CostHeadwiseIssue'")
                                                                            sql = "select * from R_Set1 where ReportName='CostHeadwiseIssue'"
                                                                            cn.Close()
                                                                            cn.Open()
                                                                            cmd = New SqlCommand(sql, cn)
                                                                            dr = cmd.ExecuteReader
                                                                            If dr.Read Then

                                                                            Else
                                                                                ' CostHead goes first, with 1 as the third argument,
                                                                                ' and the Amount row names it in the ninth argument.
                                                                                Inst_RSet1("CostHead", "CostHead", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("SlipNo", "SlipNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("IssueDt", "Iss Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("Department", "Dept Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("ItemNo", "ItemNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("IssueQty", "IssQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("Rate", "Rate", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "CostHeadwiseIssue", "N", "")
                                                                                Inst_RSet1("Amount", "Amount", 12, 1, "N", "R", 1, "0.00", "CostHead", "", "Y", "", "Y", "", "", "CostHeadwiseIssue", "N", "")
                                                                            End If
                                                                        Else
                                                                            If rbtMovingIssue.Checked = True Then
                                                                                cn1.Execute("Delete From R_Set1 where ReportName='MovingIssue'")
                                                                                sql = "select * from R_Set1 where ReportName='MovingIssue'"
                                                                                cn.Close()
                                                                                cn.Open()
                                                                                cmd = New SqlCommand(sql, cn)
                                                                                dr = cmd.ExecuteReader
                                                                                If dr.Read Then

                                                                                Else
                                                                                    ' ItemNme passes Status, the CASE alias of the
                                                                                    ' moving-issue query, as its ninth argument. Status
                                                                                    ' itself gets no layout row.
                                                                                    Inst_RSet1("ItemNme", "Item Name", 50, 1, "T", "L", 1, "", "Status", "", "", "", "N", "", "", "MovingIssue", "N", "")
                                                                                    Inst_RSet1("IssueCount", "Count", 8, 1, "N", "R", 1, "", "", "", "", "", "N", "", "", "MovingIssue", "N", "")
                                                                                    Inst_RSet1("PurUnitStock", "Stock", 8, 1, "N", "R", 1, "", "", "", "", "", "N", "", "", "MovingIssue", "N", "")
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            End If
            ' The layout is read back under the key chosen above, ordered by AutoNo, and this
            ' chain tests the same radio buttons as the insert chain. A new tab-0 report needs a
            ' branch in the query chain, the insert chain and this one.
            If RbIssQtyMisMatch.Checked = True Then
                sql = "select * from R_Set1 where ReportName='RbIssQtyMisMatch' order by AutoNo"

            Else
                If rbissheader.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='IssHdr' order By AutoNo"

                Else
                    If RbDeptWiseAllTran.Checked = True Then
                        sql = "select * from R_Set1 where ReportName='RbDeptWiseAllTran' order By AutoNo"

                    Else
                        If RbGrpWiseAllTran.Checked = True Then
                            sql = "select * from R_Set1 where ReportName='RbGrpWiseAllTran' order By AutoNo"

                        Else
                            If RbDeptWisCat.Checked = True Then
                                sql = "select * from R_Set1 where ReportName='DeptWisCat' order By AutoNo"

                            Else
                                If RbDeptDtWiseAllTran.Checked = True Then
                                    sql = "select * from R_Set1 where ReportName='RbDeptDtWiseAllTran' order By AutoNo"
                                Else

                                    If RbDeptDtItmWiseAllTran.Checked = True Then
                                        sql = "select * from R_Set1 where ReportName='RbDeptDtItmWiseAllTran' order By AutoNo"
                                    Else
                                        If RbDeptCHWiseAllTran.Checked = True Then
                                            sql = "select * from R_Set1 where ReportName='RbDeptCHWiseAllTran' order By AutoNo"
                                        Else
                                            If RbZero.Checked = True Then
                                                sql = "select * from R_Set1 where ReportName='RbZero' order By AutoNo"
                                            Else
                                                If rbissitemwise.Checked = True Then
                                                    sql = "select * from R_Set1 where ReportName='ItmIssRpt' order By AutoNo"
                                                Else
                                                    If rbissitmsummary.Checked = True Then
                                                        sql = "select * from R_Set1 where ReportName='IssItmSumRpt' order By AutoNo"
                                                    Else
                                                        If rbcostheaddeptwisecon.Checked = True Then
                                                            sql = "select * from R_Set1 where ReportName='CostDeptCon' order By AutoNo"
                                                        Else
                                                            If rbdeptwisecon.Checked = True Then
                                                                sql = "select * from R_Set1 where ReportName='DeptCon' order By AutoNo"
                                                            Else

                                                                If rbcostheadwisecon.Checked = True Then
                                                                    sql = "select * from R_Set1 where ReportName='CostCon' order By AutoNo"
                                                                Else
                                                                    If rbissitemmachinewise.Checked = True Then
                                                                        sql = "select * from R_Set1 where ReportName='ItmIssMacRpt' order By AutoNo"
                                                                    Else
                                                                        If RadioButton1.Checked = True Then
                                                                            sql = "select * from R_Set1 where ReportName='CostHeadwiseIssue' order By AutoNo "
                                                                        Else
                                                                            If rbtMovingIssue.Checked = True Then
                                                                                sql = "select * from R_Set1 where ReportName='MovingIssue' order By AutoNo "
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Else
            ' Summary and detail share the RbSummary key, so the Delete clears the rows of either
            ' mode. The rows are rebuilt from the same check boxes that shaped str01.
            If TabControl1.SelectedIndex = 1 Then
                If RbSummary.Checked = True Or Rbdetail.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='RbSummary'")
                    sql = "select * from R_Set1 where ReportName='RbSummary'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                    Else
                        ' For Excel output, the grouping alias recorded in monthnm1 becomes the
                        ' first layout row, and the later checks skip that alias so it is not
                        ' added twice. With item group and category checked, group1 comes first,
                        ' then ItemNo and ItemNmE, then ItCate. For other outputs the alias in
                        ' monthnm1 gets no row, and only the grouping columns after it are laid
                        ' out.
                        If ComboBox1.Text = "EXCEL" Then
                            Select Case monthnm1
                                Case "dept"
                                    Inst_RSet1("dept", "Department", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                                Case "group1"
                                    Inst_RSet1("group1", "GROUP", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                                Case "ItCate"
                                    Inst_RSet1("ItCate", "ITEM CATEGORY", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                                Case "IssueHead"
                                    Inst_RSet1("IssueHead", "ISSUE HEAD", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                                Case "CostHead"
                                    Inst_RSet1("CostHead", "COST HEAD", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End Select
                        End If
                        ' ItemNo and ItemNmE are always laid out, matching the two columns every
                        ' tab-1 query starts with.
                        Inst_RSet1("ItemNo", "ITEM NO", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                        Inst_RSet1("ItemNmE", "ITEM NAME", 25, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                        If chkIssueTyp.Checked = True Then
                            Inst_RSet1("IssueTyp", "ISSUE TYPE", 5, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                        End If
                        If ChkDept.Checked = True Then
                            If monthnm1 = "dept" Then
                            Else
                                ' rrno is a String, so the widths 15 and 17 are converted to text
                                ' on assignment and passed on in that form.
                                rrno = 15
                                Inst_RSet1("dept", "DEPARTMENT", rrno, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End If
                        End If
                        If chkitemgroup.Checked = True Then
                            If monthnm1 = "group1" Then
                            Else
                                rrno = 17
                                Inst_RSet1("group1", "GROUP", rrno, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End If
                        End If
                        If chkitemcate.Checked = True Then
                            If monthnm1 = "ItCate" Then
                            Else
                                rrno = 15
                                Inst_RSet1("ItCate", "ITEM CATEGORY", rrno, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End If
                        End If
                        If ChkIssHd.Checked = True Then
                            If monthnm1 = "IssueHead" Then
                            Else
                                rrno = 15
                                Inst_RSet1("IssueHead", "ISSUE HEAD", rrno, 7, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End If
                        End If
                        If ChkCostHd.Checked = True Then
                            If monthnm1 = "CostHead" Then
                            Else
                                rrno = 15
                                Inst_RSet1("CostHead", "COST HEAD", rrno, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                            End If
                        End If
                        ' Qty, RtnQty and Amt pass monthnm1 as the ninth argument, the position
                        ' other layouts use for the alias of their first column. When no grouping
                        ' box is checked, monthnm1 is an empty string there.
                        If ChkQty.Checked = True Then Inst_RSet1("Qty", "QUANTITY", 12, 6, "N", "R", 1, "0.00", monthnm1, "", "", "", "Y", "", "", "RbSummary", "N", "")

                        If ChkIssRtn.Checked = True Then Inst_RSet1("RtnQty", "RETURN QTY", 12, 6, "N", "R", 1, "0.00", monthnm1, "", "", "", "Y", "", "", "RbSummary", "N", "")

                        If ChkRate.Checked = True Then Inst_RSet1("Rate", "RATE", 12, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                        If ChkDisc.Checked = True Then Inst_RSet1("Disc", "DISCOUNT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "RbSummary", "N", "")
                        If ChkAmt.Checked = True Then Inst_RSet1("Amt", "AMOUNT", 12, 7, "N", "R", 1, "0.00", "" & monthnm1 & "", "", "", "", "Y", "", "", "RbSummary", "N", "")
                    End If
                End If

                If RbSummary.Checked = True Or Rbdetail.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='RbSummary' order By AutoNo "
                End If

            End If
        End If
        ' The layout recordset is opened on cn1 for either tab. An empty layout closes both
        ' recordsets and stops, so nothing is exported.
        rs1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Return
        End If

        ' ks002Lib receives the layout before any export call. Every output branch below then
        ' passes the report recordset rs together with the heading strings.
        ks002Lib.Set_Repot_Format(rs1)

        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        ' The output kind comes from ComboBox1's text. WIN writes HTML to the same fixed path
        ' stored in iERepoFileName and shows FrmBrowser with PL set to 'L'. DOS writes a text file
        ' and starts dpnt.exe with that path followed by ',,,0'. EXCEL exports with an empty file
        ' name. Any other text produces no output, though both recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")

        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        ' Both recordsets stay open until the chosen export call returns, and they are closed on
        ' every path that reaches here.
        rs.Close()
        rs1.Close()

    End Sub

End Class
End Namespace
