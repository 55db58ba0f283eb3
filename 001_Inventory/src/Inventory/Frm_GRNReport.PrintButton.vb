' Builds one of several goods-receipt reports from a single button click, picking the query and
' the column layout from the active tab and from its check boxes and radio buttons. Every path
' runs in the same order. A connection built from cn1 reads the company name, and a SQL string is
' assembled with filters gathered in hfqry. The data recordset is opened and tested for rows, the
' layout rows for that report name in R_Set1 are deleted and inserted again through Inst_RSet1,
' and the layout is read back into Rs1 before rs reaches an exporter. The header strings t1, t2,
' t3 and t5, the filter string hfqry, iERepoFileName, cmd and dr are not locals, so their values
' outlive the click and are shared with the rest of the form; layout rows must exist before they
' are read back.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the report for the selected tab. Tab 1 gives GRN detail or summary, tab 3
    ''' indent-to-GRN, tab 0 the registers, pending, rejection, JV and month-wise reports, and tab 2
    ''' rate comparison. Each path reads data into rs through cnRep, rebuilds the column layout in
    ''' R_Set1, reads the layout into Rs1 for ks002Lib, and then outputs according to ComboBox1.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' rs carries the report rows that go to the exporter, and Rs1 carries the column layout
        ' read back from R_Set1. Both are created once and reused by whichever tab branch runs.
        Dim cnRep As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim Rs1 As ADODB.Recordset
        Dim Sqlstr As String
        Dim DtFstr As String
        Dim DtTstr As String
        Dim remarks As String
        ' j is reused. It is reset before the check-list loops, and on the indent-to-GRN tab it
        ' receives the row count returned by the stored procedure call.
        Dim j As Integer
        ' chqtot and countere hold the item count of a checked list box while its loop runs, and
        ' countere sets the loop's upper bound.
        Dim chqtot As Integer
        Dim i As Integer
        Dim countere As Integer
        ' ArrItem receives the parts of a SERIES-NUMBER indent number after it is split on the
        ' hyphen.
        Dim ArrItem() As String
        ' chkl holds the current tax column name in the form TaN. Chksplit holds its parts after
        ' splitting, and ia holds the number after Ta while the tax loop advances it.
        Dim chkl As String
        Dim Chksplit() As String
        Dim ia As Integer
        ' A new connection object is built on every click and is referenced only through this
        ' local.
        cnRep = New ADODB.Connection
        ' cnRep is a separate ADODB connection built from cn1's connection string. It reads the
        ' report data, while R_Set1 changes go through cn1 and cn.
        cnRep.ConnectionString = cn1.ConnectionString.ToString & ";Password=" & Sql_Password & ";"
        ' ADO timeouts are in seconds, so long report queries are allowed 100 seconds.
        cnRep.CommandTimeout = 100
        cnRep.ConnectionTimeout = 100
        ' The connection is opened before the print right is checked, so a click by a user without
        ' that right still opens one connection to the server.
        cnRep.Open()

        ' A user whose print right is No gets a disabled button, and nothing further runs.
        btnprint1.Enabled = IIf(URights.Printing = Permission.No, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        ' Both recordsets are new objects, so nothing from an earlier click is carried in them.
        rs = New ADODB.Recordset
        Rs1 = New ADODB.Recordset
        ' The month is written as a name, so the literal does not depend on whether the server
        ' reads day or month first. The tab 0 and tab 2 queries also reuse these strings.
        DtTstr = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        DtFstr = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        ' Of this row only CmpNme is copied, into t1, which every exporter call receives as its
        ' first header string.
        Sqlstr = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' A keyset cursor lets EOF be tested right after opening. The recordset is closed again as
        ' soon as the name is taken, so the same rs object can be reopened for the report query.
        rs.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' t2 is the date-range header line used by every report unless a branch overwrites it.
        t2 = "DATE : " & DtFstr & " TO " & DtTstr & ""
        ' With no company row the click ends here, before any tab branch builds a query or touches
        ' R_Set1.
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            MsgBox("test")
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
        End If

        ' Tab 1 is the configurable GRN report. Its columns follow the check boxes and grouping
        ' radios.
        If TabControl1.SelectedIndex = 1 Then
            ' t5 is the report title passed to the exporter together with t1 to t4.
            t5 = "Goods Receive Note Report"
            ' hfqry is cleared because it is not a local and may still hold the filters of a
            ' previous run.
            hfqry = ""
            ' hfqry collects the filters. Each condition starts with "where" if hfqry is still
            ' empty, otherwise with " and".
            If chksuppliernm.Checked = True Then
                ' The supplier filter is built first, so it assigns hfqry directly instead of
                ' appending to it. The ledger row must also carry the table name 'Ledger'.
                If gridtxtpartynm.TextBox1.Text <> "" Then
                    ' Single quotes are doubled so that a name such as A'B stays inside the SQL
                    ' literal.
                    hfqry = " where MstLedger.LedNmE ='" & Replace(gridtxtpartynm.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger' "
                Else
                    ' An empty supplier box adds no condition, even though the check box is
                    ' ticked.
                    hfqry = ""
                End If
            End If

            ' ItemNme is written without a table name, so SQL Server has to resolve it to a single
            ' column among the joined tables of whichever query receives hfqry.
            If chkitemnm.Checked = True Then
                If gridtxtitemnm.TextBox1.Text <> "" Then
                    If hfqry = "" Then
                        hfqry = " where ItemNme='" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "'"
                    Else
                        hfqry = hfqry & " and ItemNme='" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "'"
                    End If
                End If
            End If
            If chkBilltype.Checked = True Then
                ' The bill type text maps to a one-letter code stored in TrnGRN.BillType. Any
                ' other text adds no filter.
                If cmbbilltype.Text = "TAX" Then
                    If hfqry = "" Then
                        hfqry = " where TrnGRN.BillType='T'"
                    Else
                        hfqry = hfqry & " And TrnGRN.BillType='T'"
                    End If
                ElseIf cmbbilltype.Text = "RETAIL" Then
                    If hfqry = "" Then
                        hfqry = " where TrnGRN.BillType='R'"
                    Else
                        hfqry = hfqry & " And TrnGRN.BillType='R'"
                    End If
                ElseIf cmbbilltype.Text = "CST" Then
                    If hfqry = "" Then
                        hfqry = " where TrnGRN.BillType='C'"
                    Else
                        hfqry = hfqry & " And TrnGRN.BillType='C'"
                    End If
                ElseIf cmbbilltype.Text = "LABOUR" Then
                    If hfqry = "" Then
                        hfqry = " where TrnGRN.BillType='L'"
                    Else
                        hfqry = hfqry & " And TrnGRN.BillType='L'"
                    End If
                End If
            End If

            ' BETWEEN includes both end dates.
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                ' Once both pickers hold text, the range makes hfqry non-empty. The fixed
                ' conditions appended to the query later begin with AND and depend on a where
                ' already being present.
                If hfqry = "" Then
                    hfqry = " where TrnGRN.GRNDt between '" & DtFstr & "' and '" & DtTstr & "'"
                Else
                    hfqry = hfqry & " and TrnGRN.GRNDt between '" & DtFstr & "' and '" & DtTstr & "'"
                End If
            End If

            j = 0
            ' countere receives the item count through an implicit conversion from the string
            ' form.
            chqtot = Clb.Items.Count
            countere = chqtot.ToString
            i = 0
            ' The IN list opens with "where" only when no earlier filter exists; otherwise it is
            ' joined with "and".
            If chksummary.Checked = True Then
                If hfqry = "" Then
                    remarks = " where MstGen.Name in("
                Else
                    remarks = " and MstGen.Name in("
                End If
            Else
                If hfqry = "" Then
                    remarks = " where MstGen.Name in("
                Else
                    remarks = " and MstGen.Name in("
                End If
            End If


            ' Runs 0 to Count inclusive. The i < countere guard prevents GetItemChecked on the
            ' index one past the end.
            For i = 0 To countere
                If i < countere Then
                    ' Only checked entries contribute, and each one adds a trimmed, quote-doubled
                    ' name in single quotes followed by a comma.
                    If Clb.GetItemChecked(i) = True Then
                        ' genname is not declared in this method, so the last checked name stays
                        ' in it after the loop ends.
                        genname = Clb.Items.Item(i).ToString
                        If hfqry = "" Then
                            remarks = remarks & "'" & Replace(Trim(genname), "'", "''") & "',"
                        Else
                            remarks = remarks & "'" & Replace(Trim(genname), "'", "''") & "',"
                        End If
                    End If
                End If
            Next i
            If Clb.CheckedItems.Count > 0 Then
                ' Drops the trailing comma left by the loop, then closes the list. For example, "
                ' and MstGen.Name in('A','B'," becomes " and MstGen.Name in('A','B' )". With
                ' nothing checked the IN clause is never added, so every register column passes.
                remarks = Microsoft.VisualBasic.Left(remarks, Microsoft.VisualBasic.Len(remarks) - 1)
                remarks = remarks & " )"
                ' The IN list is appended after every other filter, so when present it is the last
                ' condition in hfqry.
                hfqry = hfqry & remarks
            End If

            If chksummary.Checked = False Then
                ' STR right-justifies a number in a 10-character field and LTRIM removes the
                ' padding, so series "A" and number 15 give "A-15". A number wider than 10 digits
                ' comes out as asterisks.
                Sqlstr = " SELECT     MstLedger.CdLed, MstLedger.LedNmE AS SupplierName, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS CdGRNNo, TrnGRN.GRNDt, TrnGRN.BillNo, "
                ' The select list holds every column that the layout code below may name. A layout
                ' row for a column that is not selected here points at a field that rs does not
                ' have.
                Sqlstr = Sqlstr & " TrnGRN.BillDt, TrnMINL.CdItem, MstItm.ItemNmE AS ItemName, MstItm.Unit, TrnMINL.EntNo, TrnInspection.MinEntNo AS MINCode, TrnMINL.RecdQty AS TotQty, "
                ' Ta1 to Ta14 are all selected, so the tax loop can point a layout row at
                ' whichever TaN its counter reaches within that range.
                Sqlstr = Sqlstr & " TrnMINL.Rate, TrnMINL.NewRate, TrnGRN.Remks AS Remarks, TrnGRN.UserDt, TrnMINL.Amount, TrnGRN.Ta1, TrnGRN.Ta2, TrnGRN.Ta3, TrnGRN.Ta4, TrnGRN.Ta5, "
                Sqlstr = Sqlstr & " TrnGRN.Ta6, TrnGRN.Ta7, TrnGRN.Ta8, TrnGRN.Ta9, TrnGRN.Ta10, TrnGRN.Ta11, TrnGRN.Ta12, TrnGRN.Ta13, TrnGRN.Ta14, TrnGRN.TotAmt AS NetAmount, "
                ' NewAmount is recomputed per line from the received quantity. For example, 12.5
                ' received at NewRate 40 gives 500.
                Sqlstr = Sqlstr & " MstEmp.empnm AS PreparedBy, MstGen.Name AS RegCol, TrnMINL.RecdQty * TrnMINL.NewRate AS NewAmount, TrnGRN.Expenses, "
                Sqlstr = Sqlstr & " TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS minno, TrnInspection.ICSeries + '-' + LTRIM(STR(TrnInspection.CdICNo)) AS icno, TrnMINL.Approvedqty, "
                Sqlstr = Sqlstr & " TrnMIN.MINDt"
                ' Every join in this query is an inner join. A GRN line appears only when its
                ' supplier, preparing employee, inspection, MIN line, item, register column and
                ' MIN header all exist.
                Sqlstr = Sqlstr & " FROM         MstLedger INNER JOIN"
                Sqlstr = Sqlstr & " TrnGRN ON MstLedger.CdLed = TrnGRN.CdSupplier INNER JOIN"
                Sqlstr = Sqlstr & " MstEmp ON TrnGRN.CdPreparedBy = MstEmp.empid INNER JOIN"
                Sqlstr = Sqlstr & " TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " MstItm INNER JOIN"
                Sqlstr = Sqlstr & " TrnInspection INNER JOIN"
                ' This is a nested join. The ON clauses bind innermost first: TrnMINL joins
                ' TrnInspection on MinEntNo, that result joins MstItm on CdItem, and then it joins
                ' TrnGRNL on ICENTNo.
                Sqlstr = Sqlstr & " TrnMINL ON TrnInspection.MinEntNo = TrnMINL.EntNo ON MstItm.CdItem = TrnMINL.CdItem ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " MstGen ON TrnGRN.RegCol = MstGen.MstID INNER JOIN"
                ' TrnMIN is joined on TrnMINL.EntNo, so the MIN header of each received line
                ' supplies the minno and MINDt columns.
                Sqlstr = Sqlstr & " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo"
                ' Only current rows (IsEditDel 'C') on both the GRN and the inspection are kept,
                ' the register column must come from MstGen rows named 'REGCOLOUM', and only the
                ' current branch is included.
                Sqlstr = Sqlstr & " " & hfqry & " AND TrnGRN.IsEditDel = 'C' And TrnInspection.IsEditDel='C' AND MstGen.MstName = 'REGCOLOUM' And TrnGrn.Branchno='" & branchno.ToString & "'"
            Else
                ' The summary groups by item name and unit and takes its amounts and taxes from
                ' TrnMIN rather than TrnGRN. The MIN reaches its GRN through the inspection, as in
                ' the detail query, so that the GRN, supplier and register filters apply.
                Sqlstr = "SELECT MstItm.ItemNmE AS ItemName,MstItm.Unit, SUM(TrnMINL.RecdQty) AS TotQty, SUM(DISTINCT TrnMIN.Amt) AS Amount, SUM(DISTINCT TrnMIN.TotAmt) AS NetAmount, SUM(TrnMIN.Ta1) AS Ta1, SUM(TrnMIN.Ta2) AS Ta2, SUM(TrnMIN.Ta3) AS Ta3, SUM(TrnMIN.Ta4) AS Ta4, SUM(TrnMIN.Ta5) AS Ta5, SUM(TrnMIN.Ta6) AS Ta6, SUM(TrnMIN.Ta7) AS Ta7, SUM(TrnMIN.Ta8) AS Ta8, SUM(TrnMIN.Ta9) AS Ta9, SUM(TrnMIN.Ta10) AS Ta10, SUM(TrnMIN.Ta11) AS Ta11, SUM(TrnMIN.Ta12) AS Ta12, SUM(TrnMIN.Ta13) AS Ta13, SUM(TrnMIN.Ta14) AS Ta14 FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN TrnInspection ON TrnMIN.EntNo = TrnInspection.MinEntNo INNER JOIN TrnGRNL ON TrnInspection.EntNo = TrnGRNL.ICENTNo INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN MstGen ON TrnGRN.RegCol = MstGen.MstID" & hfqry & " AND TrnGRN.IsEditDel = 'C' And TrnInspection.IsEditDel='C' AND MstGen.MstName = 'REGCOLOUM' And TrnGrn.Branchno='" & branchno.ToString & "' GROUP BY MstItm.ItemNmE, MstItm.Unit"
            End If
            ' Sorting puts supplier and/or item first when those filters are on, so rows for the
            ' same party or item are adjacent. The date and GRN number follow.
            If chksummary.Checked = False Then
                ' Only the detail query receives an ORDER BY. The grouped summary query is sent
                ' without one, so the order of its rows is left to the server.
                If chksuppliernm.Checked = True And chkitemnm.Checked = True Then
                    ' With both filters on, item name sorts first and supplier second, so one
                    ' item's receipts from several suppliers stay together.
                    Sqlstr = Sqlstr & "order by MstItm.ItemNmE,MstLedger.LedNmE,GRNDT,CdGRNNo,MstItm.AutoNo"
                ElseIf chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                    Sqlstr = Sqlstr & "order by MstLedger.LedNmE,GRNDT,CdGRNNo,MstItm.AutoNo"
                ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                    ' With only the item filter, rows for one item stay together and run by GRN
                    ' date and number within it.
                    Sqlstr = Sqlstr & "order by MstItm.ItemNmE,GRNDT,CdGRNNo,MstItm.AutoNo"
                ElseIf chkitemnm.Checked = False And chksuppliernm.Checked = False Then
                    ' Without either filter, rows run by GRN date and then GRN number, and
                    ' MstItm.AutoNo orders the items within one GRN.
                    Sqlstr = Sqlstr & "order by  GRNDT,CdGRNNo,MstItm.AutoNo"
                ElseIf chksuppliernm.Checked = True Or chkitemnm.Checked = True Then
                    If chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                        Sqlstr = Sqlstr & "order by MstLedger.LedNmE,GRNDT,CdGRNNo,MstItm.AutoNo"
                    ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                        Sqlstr = Sqlstr & "order by MstItm.ItemNmE,GRNDT,CdGRNNo,MstItm.AutoNo"
                    End If
                End If
            End If

            ' Opened forward-only and read-only. The same rs is passed unchanged to whichever
            ' exporter is chosen.
            rs.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            ' An empty result stops the run before R_Set1 is touched, so the previous layout for
            ' GRNRPT stays in place.
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                MsgBox("test1")
                rs.Close()
                Exit Sub
            End If

            ' The column layout in R_Set1 is keyed by report name. It is deleted and rebuilt on
            ' every run so that column choices from the previous run do not carry over. Rows are
            ' read back ordered by AutoNo at 488.
            cn1.Execute("Delete From R_Set1 where reportname='GRNRPT'")
            If chkgrnno.Checked = True Then
                ' Detail columns are added only when no grouping radio is chosen, or in
                ' month-detail mode. The other grouping modes leave them out.
                If chkgrnno.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Both arms insert the same GRN number row, so the entry does not change
                    ' between the ungrouped and month-detail cases.
                    Inst_RSet1("CdGRNNo", "GRNNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "CdGRNNo")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("CdGRNNo", "GRNNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "CdGRNNo")
                End If
            End If

            ' Date-wise grouping adds a GRN date row here whether or not chkgrndate is ticked. The
            ' chkgrndate branch below adds nothing in that mode, because it needs all radios clear
            ' or month-detail chosen.
            If rdbtndtwise.Checked = True Then '=========grnDt
                Inst_RSet1("GRNDt", "GRN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
            End If
            If chkgrndate.Checked = True Then
                If chkgrndate.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("GRNDt", "GRN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("GRNDt", "GRN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If

            ' Bill number follows the same rule as the GRN number: it is added when no grouping
            ' radio is chosen or when month-detail is chosen.
            If chkbillno.Checked = True Then
                If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("BillNo", "BillNo", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("BillNo", "BillNo", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If

            ' Bill date is added under the same rule and with the same date format as the GRN
            ' date.
            If chkbilldt.Checked = True Then
                If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("BillDt", "Bill Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("BillDt", "Bill Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If

            If Chkminno.Checked = True Then
                ' The MIN number column is added regardless of the grouping radios.
                Inst_RSet1("Minno", "MINNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "Minno")
            End If

            If Chkmindt.Checked = True Then
                ' The MIN date column is added regardless of the grouping radios, under the header
                ' "Bill Dt".
                Inst_RSet1("MinDt", "Bill Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
            End If

            If ChkIcNo.Checked = True Then
                ' The IC number column is added regardless of the grouping radios.
                Inst_RSet1("icno", "ICNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "Minno")
            End If
            ' The register column row reads the RegCol alias of the detail select, which comes
            ' from MstGen.Name.
            If chkregcol.Checked = True Then
                If chkregcol.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("RegCol", "RegCol", 8, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("RegCol", "RegCol", 8, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If

            ' In supplier-wise mode the supplier name comes from chksuppliernm rather than
            ' chksuppliername.
            If chksuppliernm.Checked = True Then
                If rdbtnsupplier.Checked = True Then
                    ' The column width comes from SupSZ.Text. Convert.ToInt64 throws
                    ' FormatException if that text is empty or not a number.
                    Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "CdGRNNo")
                End If
            End If

            ' chksuppliername controls the supplier column outside supplier-wise mode, and
            ' chksuppliernm controls it only in that mode. With both ticked in supplier-wise mode,
            ' only one supplier row is inserted.
            If chksuppliername.Checked = True Then
                If chksuppliername.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "CdGRNNo")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "Y", "CdGRNNo")
                End If
            End If
            ' In item-wise mode the item name column is tied to the item filter box chkitemnm.
            ' chkitemname below adds it only when no grouping radio is chosen or in month-detail
            ' mode.
            If rdbtnitemwise.Checked = True Then
                If chkitemnm.Checked = True Then
                    ' The width comes from ItmSZ.Text, which must hold a whole number or
                    ' Convert.ToInt64 throws.
                    Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If
            If chkitemname.Checked = True Then
                If chkitemname.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If
            ' Unit follows the same rule as the other detail columns: no grouping radio chosen, or
            ' month-detail.
            If chkunit.Checked = True Then
                If chkunit.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("Unit", "Unit", 5, 11, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("Unit", "Unit", 5, 11, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If
            If chkqty.Checked = True Then
                If chkqty.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    ' Without a supplier or item filter the column gets "Y" as its thirteenth
                    ' argument. With either filter that argument is empty. The supplier case
                    ' formats quantity to three decimals and the item case to two.
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("TotQty", "RecQty.", 8, 7, "N", "R", 1, "0.000", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("TotQty", "RecQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    Else
                        Inst_RSet1("TotQty", " RecQty.", 8, 7, "N", "R", 1, "0.000", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
                    End If
                ElseIf rdbtnsupplier.Checked = True Then
                    Inst_RSet1("TotQty", "TotQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtndtwise.Checked = True Then
                    ' Date-wise mode places the GRN date directly before the quantity column.
                    Inst_RSet1("GRNDT", "GRN Date", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("TotQty", "TotQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Inst_RSet1("SMonth", "Month", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("SYear", "Year", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("TotQty", "TotQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("SMonth", "Month", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("SYear", "Year", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("TotQty", "TotQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                Else
                    ' This Else is reached only when rdbtnitemwise is the chosen radio. Every
                    ' other combination is caught above, since the first branch requires all five
                    ' radios to be clear.
                    Inst_RSet1("SMonth", "Month", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("SYear", "Year", 5, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                    Inst_RSet1("TotQty", "TotQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                End If
            End If

            If ChkApqty.Checked = True Then
                ' The approved quantity column is added regardless of the grouping radios.
                Inst_RSet1("Approvedqty", "AppQty.", 8, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
            End If

            ' Rate is added only when no grouping radio is chosen or in month-detail mode.
            ' Supplier-wise, date-wise, month-summary and item-wise modes leave it out.
            If chkrate.Checked = True Then
                If chkrate.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("Rate", "Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("Rate", "Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    Else
                        ' This differs from the branches above only by "Y" in the thirteenth
                        ' argument, used when neither supplier nor item filtering is on.
                        Inst_RSet1("Rate", "Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
                    End If
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("Rate", "Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                End If
            End If

            ' Amount is headed Amount without grouping and TotAmt in every grouping mode. That
            ' includes item-wise mode, which falls to the final Else.
            If chkamount.Checked = True Then
                If chkamount.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    Else
                        Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
                    End If
                ElseIf rdbtnsupplier.Checked = True Then
                    ' Each grouping arm inserts the same TotAmt row. Only the ungrouped arm
                    ' varies, by the "Y" argument.
                    Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                Else
                    Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                End If
            End If
            ' NewRate follows the rate rule: it is added only when no grouping radio is chosen or
            ' in month-detail mode.
            If chknewrate.Checked = True Then
                If chknewrate.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("NewRate", "NewRate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("NewRate", "NewRate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    Else
                        Inst_RSet1("NewRate", "NewRate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
                    End If
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("NewRate", "NewRate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                End If
            End If

            ' NewAmount reads the computed RecdQty * NewRate column of the detail select. Like
            ' Amount, it takes the header TotAmt in every grouping mode.
            If chknewamount.Checked = True Then
                If chknewamount.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("NewAmount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("NewAmount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                    Else
                        Inst_RSet1("NewAmount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "N", "")
                    End If
                ElseIf rdbtnsupplier.Checked = True Then
                    Inst_RSet1("NewAmount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtndtwise.Checked = True Then
                    Inst_RSet1("NewAmount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Inst_RSet1("NewAmount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("NewAmount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                Else
                    Inst_RSet1("NewAmount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
                End If
            End If

            If ChkExpns.Checked = True Then
                ' The expenses column is added regardless of the grouping radios.
                Inst_RSet1("Expenses", "Expenses", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "N", "")
            End If
            ' The counters are reset for the second check list, Clb1, whose entries name the tax
            ' and charge columns.
            j = 0
            chqtot = Clb1.Items.Count
            countere = chqtot.ToString
            i = 0
            ' Tax columns start at Ta2. A checked item that is not one of the named cases takes
            ' whatever TaN the counter at 436 has reached for its position in Clb1.
            chkl = "Ta2"
            ' The loop runs one step past the last index. The i < countere guard skips the item
            ' lookup on that extra pass, but the Ta counter at 436 still advances.
            For i = 0 To countere
                ' A trace of the counter: chkl starts at Ta2. A checked "Cash Discount" at
                ' position 0 becomes column Ta2 headed Disc, and the counter then gives Ta3. An
                ' unchecked entry at position 1 moves it to Ta4. A checked "Vat" at position 2 is
                ' set to Ta7, and the next position starts from Ta8.
                If i < countere Then
                    ' Unchecked entries insert nothing, but the counter still moves on for them
                    ' after this If.
                    If Clb1.GetItemChecked(i) = True Then
                        If Clb1.Items.Item(i).ToString = "Cash Discount" Then
                            ' "Cash Discount" keeps the current chkl and only changes the header
                            ' to "Disc". Every other named item also sets its own fixed Ta column.
                            remarks = "Disc"
                        ElseIf Clb1.Items.Item(i).ToString = "Excise" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta3"
                        ElseIf Clb1.Items.Item(i).ToString = "Ed.Cess" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta5"
                        ElseIf Clb1.Items.Item(i).ToString = "H.Ed.Cess" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta6"
                        ElseIf Clb1.Items.Item(i).ToString = "CST" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta12"
                        ElseIf Clb1.Items.Item(i).ToString = "P & F" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta4"
                        ElseIf Clb1.Items.Item(i).ToString = "Vat" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta7"
                        ElseIf Clb1.Items.Item(i).ToString = "AVat" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta8"
                        ElseIf Clb1.Items.Item(i).ToString = "Transportation" Then
                            remarks = Clb1.Items.Item(i).ToString
                            chkl = "Ta9"
                        Else
                            ' Any other checked name is used as its own header and is bound to the
                            ' TaN the position counter has reached.
                            remarks = Clb1.Items.Item(i).ToString
                        End If
                        ' The tax column gets "Y" in the thirteenth argument only when neither
                        ' supplier nor item filtering is on, the same rule as the other amount
                        ' columns.
                        If chksuppliernm.Checked = True Then
                            ' In every filter case each tax row gets "Y" and "CdGRNNo" as its last
                            ' two arguments.
                            Inst_RSet1(chkl, remarks, 11, 14, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                        ElseIf chkitemnm.Checked = True Then
                            Inst_RSet1(chkl, remarks, 11, 14, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                        Else
                            Inst_RSet1(chkl, remarks, 11, 14, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "Y", "CdGRNNo")
                        End If
                    End If
                End If

                ' The tax column name advances by one on every pass of the loop, checked or not.
                ' Split("a") on "Ta12" gives {"T","12"}, so ia becomes 12, then 13, and the next
                ' position gets "Ta13". A named item jumps chkl to its fixed column, and the
                ' positions after it continue from there: after "Vat" (Ta7), an unnamed item in
                ' the next position maps to Ta8.
                Chksplit = chkl.Split("a")
                ' Assigning the split string to an Integer converts it implicitly. A chkl without
                ' a number after "a" would fail here.
                ia = Chksplit(1)
                ia = ia + 1
                chkl = "Ta" & ia.ToString
            Next i

            ' Net amount has no arm for item-wise grouping. With rdbtnitemwise chosen none of the
            ' branches matches, and no NetAmount row is inserted.
            If chkntamount.Checked = True Then
                If chkntamount.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    If chksuppliernm.Checked = True Then
                        Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                    ElseIf chkitemnm.Checked = True Then
                        Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                    Else
                        Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRPT", "Y", "CdGRNNo")
                    End If
                ElseIf rdbtnsupplier.Checked = True Then
                    Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                ElseIf rdbtndtwise.Checked = True Then
                    Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                ElseIf rdbtnmonthsumm.Checked = True Then
                    Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                ElseIf rdbtnmonthdetail.Checked = True Then
                    Inst_RSet1("NetAmount", "Netamt", 10, 10, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRPT", "Y", "CdGRNNo")
                End If
            End If
            ' Both arms insert the same row, so Prepared By is added in every grouping mode once
            ' its box is ticked.
            If chkPreparedBy.Checked = True Then
                If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                    Inst_RSet1("PreparedBy", "Prepared By", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                Else
                    Inst_RSet1("PreparedBy", "Prepared By", 20, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRPT", "N", "")
                End If
            End If
            ' The gtot1/gtot2 values written to numeric layout rows (dtyp='N') name the supplier
            ' and item columns. These are the same columns that lead the ORDER BY chosen at 169.
            If chksummary.Checked = False Then
                ' sql11 is not a local. It holds the SET list for the update that follows, and the
                ' update touches only rows whose dtyp is 'N'.
                If chksuppliernm.Checked = True And chkitemnm.Checked = True Then
                    sql11 = " gtot1='SupplierName',gtot2 ='ItemName'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                    sql11 = " gtot1='SupplierName'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                    sql11 = " gtot1='ItemName'"
                    cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                ElseIf chksuppliernm.Checked = True Or chkitemnm.Checked = True Then
                    If chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                        sql11 = " gtot1='SupplierName'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                        sql11 = " gtot1='ItemName'"
                        cn1.Execute("update r_set1 set" & sql11 & " where dtyp='N'")
                    End If
                End If
            End If
            ' The layout rows are read back in AutoNo order for Set_Repot_Format.
            Sqlstr = "select * from R_Set1 where reportname='GRNRPT' order By AutoNo"
            Rs1.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            ' If no check box produced a layout row, the layout is empty and the run stops here,
            ' after the old GRNRPT rows have already been deleted.
            If Rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rs1.Close()
                rs.Close()
                Exit Sub
            End If
            ' The layout is handed over before any exporter runs, so the export works from the
            ' column set just written.
            ks002Lib.Set_Repot_Format(Rs1)
            ' Output files go to fixed paths under C:\temp1, so that folder must exist on the
            ' machine running the report.
            iERepoFileName = "C:\temp1\2.html"
            ' t3 uses ServerDateTime, which is read after this call, so the print time comes from
            ' ServerDateTime rather than the local clock.
            Call ServerDate()
            ' WIN writes HTML and opens FrmBrowser. DOS writes a text file and hands it to
            ' dpnt.exe. EXCEL exports a spreadsheet. Any other ComboBox1 text produces no output.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ' rs is passed still open and on its first row, since the EOF test does not move
                ' the cursor.
                ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                ' PL is set on FrmBrowser before Show, so the form has the value when it is shown.
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                ' dpnt.exe receives a single argument string: the text file path followed by
                ' ",,,0".
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then

                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ' This tab passes a file path to Excel_Export. The other tabs pass an empty string
                ' in that position.
                ks002Lib.Excel_Export(rs, "C:\temp1\2.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If
            ' Both recordsets are closed here, after whichever export call ran has returned.
            rs.Close()
            Rs1.Close()
        ElseIf TabControl1.SelectedIndex = 3 Then
            ' The indent-to-GRN tab formats its dates as yyyy-mm-dd instead of the dd/mmm/yyyy
            ' used by the other tabs.
            DtFstr = VB6.Format(dtpickerfrom.Text, "yyyy-mm-dd")
            DtTstr = VB6.Format(dtpickerto.Text, "yyyy-mm-dd")
            ' The wait cursor is set before the stored procedure runs and is set back to the
            ' default only after the layout has been read back with rows.
            Me.Cursor = Cursors.WaitCursor
            ' condb is called before cn is used to run the procedure.
            condb()
            ' IND2GRN must run before the SELECT from TrnIndPo at 526. The report shows whatever
            ' that table holds once the procedure has run.
            cmd = New System.Data.SqlClient.SqlCommand("IND2GRN", cn)
            cmd.CommandTimeout = 100
            cmd.CommandType = CommandType.StoredProcedure
            ' cn is closed and reopened so that the procedure runs on a newly opened connection.
            cn.Close()
            cn.Open()
            ' ExecuteNonQuery runs IND2GRN and returns the number of rows it affected, which is
            ' stored in j.
            j = cmd.ExecuteNonQuery()
            ' DISTINCT removes repeated rows that come from joining indent, PO, MIN and GRN data
            ' in TrnIndPo.
            Sqlstr = " SELECT distinct IndSeries+'-'+ltrim(str(IndNo)) as indno, IndDate, dept, ItemName, Unit, IndQty, " & _
                "PoSeries +'-'+ltrim(str(PoNo)) as pono, PoDate, PoPartyNme, PoQty, " & _
                " PoRate, POAmount, POTotAmt, GatEntno, GateEntDt, MINSeries+'-'+ltrim(str(MINNo)) as minno, MINDate, MINQty, " & _
                "GrnSeries+'-'+ltrim(str(GrnNo)) as grnno, " & _
                " GrnDate, GrnQty, GrnRate, GrnAmt, BillNo, BillDt, DelData " & _
                "FROM TrnIndPo "
            ' The indent number is typed as SERIES-NUMBER. "AB-15" gives series "AB" and number
            ' 15. Text without a hyphen leaves no ArrItem(1), which throws. A non-numeric part
            ' after the hyphen becomes 0 through Val.
            If Chkindent.Checked = True And gridtxtIndNo.TextBox1.Text.Trim() <> "" Then
                ' Only the first two parts are used, so "AB-15-2" also gives series "AB" and
                ' number 15.
                ArrItem = gridtxtIndNo.TextBox1.Text.Split("-")
                Sqlstr = Sqlstr & "where indno=" & Val(ArrItem(1).ToString) & " and indseries='" & Replace(ArrItem(0).ToString, "'", "''") & "'"
            Else
                ' Without an indent number, indents are selected by indent date within the range.
                Sqlstr = Sqlstr & "where inddate BETWEEN '" & DtFstr & "' AND '" & DtTstr & "'"
            End If
            ' Rows are ordered by indent date only, so indents on the same date come in the order
            ' the server returns them.
            Sqlstr = Sqlstr & " order by IndDate"
            ' The keyset cursor is opened on cnRep, like the queries of the other tabs.
            rs.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
            ' The IndToGrn layout is rebuilt on every run, so this report's columns come only from
            ' the Inst_RSet1 calls below.
            cn1.Execute("Delete From R_Set1 where ReportName='IndToGrn'")
            Sqlstr = "select * from R_Set1 where ReportName='IndToGrn' order by autono "
            ' cn is closed and reopened before each command, so every layout check starts from a
            ' fresh open connection.
            cn.Close()
            ' The reader opens on the reopened cn, not on cn1, which performed the delete.
            cn.Open()
            ' cmd and dr are not locals, so this command and its reader stay referenced after the
            ' click.
            cmd = New SqlCommand(Sqlstr, cn)
            dr = cmd.ExecuteReader
            ' The rows for this report name were deleted at 545, so the reader finds nothing and
            ' the layout below is always inserted.
            If dr.Read Then
            Else
                ' One row is inserted per output column, from indent number to bill date. The
                ' read-back sorts them by autono.
                Inst_RSet1("Indno", "INDNO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "Y", "Indno")
                Inst_RSet1("inddate", "IND DATE", 25, 1, "T", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "Y", "Indno")
                Inst_RSet1("dept", "DEPT", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "Y", "Indno")
                Inst_RSet1("Itemname", "ITEM NAME", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("Unit", "UNIT.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("indqty", "IND QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("pono", "PONO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("podate", "PO DATE", 25, 1, "T", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("popartynme", "PARTYNAME", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("poqty", "PO QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("porate", "PO RATE.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("POTotAmt", " AMOUNT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("POAmount", "TOT AMOUNT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("GatEntno", "GAT ENTRY NO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("GateEntDt", "GATE ENTRY DATE", 25, 1, "T", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("minno", "MIN NO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("mindate", "MIN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("minqty", "MIN QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("grnno", "GRN NO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("grndate", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("GrnQty", "GRN QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("GrnRate", "GRN RATE.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("GrnAmt", "GRN AMOUNT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndToGrn", "N", "")
                Inst_RSet1("BillNo", "BILL NO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
                Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndToGrn", "N", "")
            End If

            ' Sqlstr still holds the layout query from 546, which orders by autono.
            Rs1.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rs1.Close()
                rs.Close()
                Exit Sub
            End If
            ' The cursor is restored only once both recordsets have been found to hold rows.
            Me.Cursor = Cursors.Default
            ks002Lib.Set_Repot_Format(Rs1)
            ' This tab, the register tab and the rate tab all use the same output names, GRN.html
            ' and GRN.txt, under C:\Temp1.
            iERepoFileName = "C:\Temp1\GRN.html"
            Call ServerDate()
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rs, "C:\Temp1\GRN.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\Temp1\GRN.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\GRN.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ' An empty file path is passed here, unlike on the GRN tab.
                ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If

        ElseIf TabControl1.SelectedIndex = 0 Then

            ' The month-wise query built here is kept through to 844 unless one of the register
            ' radios below is also checked and overwrites Sqlstr. It filters on MINDt, not GRNDt,
            ' and does not use hfqry.
            If RbMonthPur.Checked = True Then


                ' The dates are formatted again in the same dd/mmm/yyyy form used for t2.
                DtFstr = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
                DtTstr = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

                ' t5 and Sqlstr are set here only for the month-wise radio. A register radio that
                ' is also checked below replaces both.
                t5 = "Month Wise Purchase Report"

                ' GROUP BY without any aggregate collapses the one-row-per-GRN-line join, so each
                ' GRN appears once with its header amounts Amt and PassingAmt. TrnMIN is on the
                ' kept side of the right outer join, but the WHERE conditions on the IsEditDel
                ' columns of TrnGRN, TrnGRNL and TrnInspection reject rows where those columns are
                ' null. A MIN without a current GRN is therefore not listed.
                Sqlstr = "SELECT MstLedger.LedNmE, TrnGRN.Series + '-' + ltrim(str(TrnGRN.CdGRNNo)) as GrnNo, MstLedger_1.LedNmE AS GrnHead, " & _
                 "TrnGRN.BillNo AS GrnBillNo,TrnMIN.MINDt AS InvDt, TrnGRN.BillDt AS GrnBillDt, " & _
                 "TrnGRN.GRNDt, (TrnGRN.Amt) AS Amt,(TrnGRN.PassingAmt) AS PasAmt " & _
                 "FROM TrnInspection INNER JOIN TrnGRNL INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo " & _
                 "ON TrnInspection.EntNo = TrnGRNL.ICENTNo RIGHT OUTER JOIN MstLedger INNER JOIN TrnMIN ON " & _
                 "MstLedger.CdLed = TrnMIN.CdSupplier ON TrnInspection.MinEntNo = TrnMIN.EntNo LEFT OUTER JOIN " & _
                 "MstLedger MstLedger_1 ON TrnGRN.PurHead = MstLedger_1.CdLed " & _
                 "WHERE (TrnMIN.MINDt BETWEEN '" & DtFstr & "' AND '" & DtTstr & "') and (TrnGRNL.IsEditDel = 'C') " & _
                 "AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C'GROUP BY MstLedger.LedNmE, " & _
                 "TrnGRN.BillNo, TrnGRN.CdGRNNo, TrnGRN.GrnHead, TrnGRN.GRNDt, TrnMIN.MINDt, TrnGRN.BillDt, " & _
                 " TrnGRN.Series, TrnGRN.Amt,TrnGRN.PassingAmt, MstLedger_1.LedNmE ORDER BY TrnGRN.CdGRNNo"

            End If

            ' Tab 0 needs both dates. hfqry is reset here and always begins with "where", so the
            ' register queries can append " AND ..." directly.
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                ' hfqry is rebuilt here, so filters set on the GRN tab do not carry into the
                ' register queries.
                hfqry = ""
                ' DtFstr and DtTstr still hold the dd/mmm/yyyy strings formatted at the start of
                ' the click.
                hfqry = " where (dbo.TrnGRN.GRNDt BETWEEN '" & DtFstr & "' and '" & DtTstr & "')"
            Else
                ' Without both dates the click ends before any query runs, so R_Set1 is left
                ' unchanged.
                MsgBox("Give Proper Date Range.", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If

            ' When CmbPrtyWise is checked, the query groups on GRN header fields, giving one row
            ' per GRN. When it is unchecked, one row per received item line is returned, and lines
            ' with zero Amount are skipped.
            If rbgrnreg.Checked = True Then

                ' Each register radio sets its own title in t5 and its own query here. Its layout
                ' is chosen in a second If chain after rs has been opened.
                t5 = "GRN Register Report"

                ' The same header-only query is repeated for each register. Only the report title
                ' and column layout differ.
                If CmbPrtyWise.Checked = True Then

                    ' GROUP BY over header columns collapses the per-line join rows, returning one
                    ' row per GRN with its TotAmt.
                    Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, TrnGRN.GRNDt, " & _
                   "TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt " & _
                   "FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                   "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnInspection " & _
                   "ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & hfqry & " AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' " & _
                   "AND (TrnGRN.Branchno = '" & branchno & "') GROUP BY TrnGRN.GRNDt, " & _
                   "MstLedger.LedNmE,TrnGRN.TotAmt,TrnGRN.Series,TrnGRN.CdGRNNo, TrnGRN.BillNo, TrnGRN.BillDt " & _
                   "ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"
                Else

                    ' The left join to MstLedger_1 keeps GRNs with no purchase head. GrnHead is
                    ' then null rather than the row being dropped.
                    Sqlstr = "SELECT dbo.TrnGRN.Series + '-' + LTRIM(STR(dbo.TrnGRN.CdGRNNo)) AS GRNNo, " & _
                    "dbo.TrnGRN.GRNDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, MstItm.Unit, " & _
                    "MstLedger_1.LedNmE AS GrnHead, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, " & _
                    "dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount, dbo.TrnGRN.Amt, dbo.TrnGRN.TotAmt " & _
                    "FROM dbo.TrnGRN INNER JOIN dbo.TrnGRNL ON dbo.TrnGRN.EntNo = dbo.TrnGRNL.EntNo INNER JOIN dbo.MstLedger " & _
                    "ON dbo.TrnGRN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnGRNL.ICENTNo = " & _
                    "dbo.TrnInspection.EntNo INNER JOIN dbo.TrnMIN ON dbo.TrnInspection.MinEntNo = dbo.TrnMIN.EntNo " & _
                    "INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm " & _
                    "ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem LEFT OUTER JOIN MstLedger MstLedger_1 " & _
                    "ON TrnGRN.PurHead = MstLedger_1.CdLed " & hfqry & " AND (dbo.TrnGRN.IsEditDel = 'C') " & _
                    "And TrnInspection.IsEditDel='C' AND (dbo.TrnGRN.Branchno = '" & branchno & "') and dbo.TrnMINL.Amount<>0 ORDER  " & _
                    "BY TrnGRN.Series, TrnGRN.CdGRNNo"
                End If

            ElseIf rbpendgrnreg.Checked = True Then

                ' No date filter is applied to the pending query, so the header says all dates
                ' rather than the range set at 45.
                t2 = "DATE : ALL DATE"
                t5 = "Pending GRN Report"
                ' An inspection counts as pending when its series and number, joined with a space,
                ' are not among the icno values of current GRN lines. Series "IC" with number 7
                ' gives "IC 7", which must equal an icno value for the inspection to drop out. No
                ' branch or date condition is applied.
                Sqlstr = "SELECT MstLedger.LedNmE, TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS MinNo, " & _
                   "TrnMIN.MINDt, TrnMIN.MINType, TrnInspection.ICSeries + '-' + LTRIM(STR(TrnInspection.CdICNo)) AS InspNo, " & _
                   "TrnInspection.ICDate as IcDt FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN " & _
                   "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnInspection.IsEditDel = 'C') AND " & _
                   "(TrnInspection.ICSeries + ' ' + LTRIM(STR(TrnInspection.CdICNo))) NOT IN (SELECT icno FROM trngrnl WHERE iseditdel = " & _
                   "'C') ORDER BY MstLedger.LedNmE"
            ElseIf rbgrnregclr.Checked = True Then
                ' This option exits before any query or layout change.
                MsgBox("Report is Under Development.", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub

            ElseIf rbgrnregparty.Checked = True Then

                t5 = "GRN Register Party Wise Report"

                If CmbPrtyWise.Checked = True Then
                    Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, " & _
                             "TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt " & _
                             "FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                             "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnInspection " & _
                             "ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & hfqry & " AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' " & _
                             "AND (TrnGRN.Branchno = '" & branchno & "') GROUP BY TrnGRN.GRNDt, " & _
                             "MstLedger.LedNmE,TrnGRN.TotAmt,TrnGRN.Series,TrnGRN.CdGRNNo, TrnGRN.BillNo, TrnGRN.BillDt " & _
                             "ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"
                Else

                    Sqlstr = "SELECT dbo.TrnGRN.Series + '-' + LTRIM(STR(dbo.TrnGRN.CdGRNNo)) AS GRNNo, " & _
                    "dbo.TrnGRN.GRNDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, MstItm.Unit, " & _
                    "MstLedger_1.LedNmE AS GrnHead, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, " & _
                    "dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount, dbo.TrnGRN.Amt, dbo.TrnGRN.TotAmt " & _
                    "FROM dbo.TrnGRN INNER JOIN dbo.TrnGRNL ON dbo.TrnGRN.EntNo = dbo.TrnGRNL.EntNo INNER JOIN dbo.MstLedger " & _
                    "ON dbo.TrnGRN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnGRNL.ICENTNo = " & _
                    "dbo.TrnInspection.EntNo INNER JOIN dbo.TrnMIN ON dbo.TrnInspection.MinEntNo = dbo.TrnMIN.EntNo " & _
                    "INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm " & _
                    "ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem LEFT OUTER JOIN MstLedger MstLedger_1 " & _
                    "ON TrnGRN.PurHead = MstLedger_1.CdLed " & hfqry & " AND (dbo.TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' " & _
                    "AND (dbo.TrnGRN.Branchno = '" & branchno & "') And dbo.TrnMINL.Amount<>0 ORDER  " & _
                    "BY TrnGRN.Series, TrnGRN.CdGRNNo"

                End If


            ElseIf rbgrnregitem.Checked = True Then

                t5 = "GRN Register Item Wise Report"

                If CmbPrtyWise.Checked = True Then

                    Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, " & _
                             "TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt " & _
                             "FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                             "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnInspection " & _
                             "ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & hfqry & " AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' " & _
                             "AND (TrnGRN.Branchno = '" & branchno & "') GROUP BY TrnGRN.GRNDt, " & _
                             "MstLedger.LedNmE,TrnGRN.TotAmt,TrnGRN.Series,TrnGRN.CdGRNNo, TrnGRN.BillNo, TrnGRN.BillDt " & _
                             "ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"

                Else


                    Sqlstr = "SELECT dbo.TrnGRN.Series + '-' + LTRIM(STR(dbo.TrnGRN.CdGRNNo)) AS GRNNo, " & _
                    "dbo.TrnGRN.GRNDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, MstItm.Unit, " & _
                    "MstLedger_1.LedNmE AS GrnHead, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, " & _
                    "dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount, dbo.TrnGRN.Amt, dbo.TrnGRN.TotAmt " & _
                    "FROM dbo.TrnGRN INNER JOIN dbo.TrnGRNL ON dbo.TrnGRN.EntNo = dbo.TrnGRNL.EntNo INNER JOIN dbo.MstLedger " & _
                    "ON dbo.TrnGRN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnGRNL.ICENTNo = " & _
                    "dbo.TrnInspection.EntNo INNER JOIN dbo.TrnMIN ON dbo.TrnInspection.MinEntNo = dbo.TrnMIN.EntNo " & _
                    "INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm " & _
                    "ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem LEFT OUTER JOIN MstLedger MstLedger_1 " & _
                    "ON TrnGRN.PurHead = MstLedger_1.CdLed " & hfqry & " AND (dbo.TrnGRN.IsEditDel = 'C') " & _
                    "and TrnInspection.IsEditDel='C' AND (dbo.TrnGRN.Branchno = '" & branchno & "') " & _
                    " And dbo.TrnMINL.Amount<>0  ORDER  BY TrnGRN.Series, TrnGRN.CdGRNNo"

                End If


            ElseIf rbgrnregitemgroup.Checked = True Then

                t5 = "GRN Register Item Group Wise Report"

                If CmbPrtyWise.Checked = True Then

                    Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, " & _
                             "TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt " & _
                             "FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                             "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnInspection " & _
                             "ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & hfqry & " AND (TrnGRN.IsEditDel = 'C') And TrnInspection.IsEditDel='C' " & _
                             "AND (TrnGRN.Branchno = '" & branchno & "') GROUP BY TrnGRN.GRNDt, " & _
                             "MstLedger.LedNmE,TrnGRN.TotAmt,TrnGRN.Series,TrnGRN.CdGRNNo, TrnGRN.BillNo, TrnGRN.BillDt " & _
                             "ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"

                Else


                    ' The inner join to MstGen as Itgrp, restricted to MstName 'ITEM GROUP', drops
                    ' items that have no item group. Rows are sorted by group name first.
                    Sqlstr = "SELECT dbo.TrnGRN.Series + '-' + LTRIM(STR(dbo.TrnGRN.CdGRNNo)) AS GRNNo, " & _
                    "dbo.TrnGRN.GRNDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, ItGrp.Name,MstItm.Unit, " & _
                    "MstLedger_1.LedNmE AS GrnHead, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, " & _
                    "dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount, dbo.TrnGRN.Amt, dbo.TrnGRN.TotAmt " & _
                    "FROM dbo.TrnGRN INNER JOIN dbo.TrnGRNL ON dbo.TrnGRN.EntNo = dbo.TrnGRNL.EntNo INNER JOIN dbo.MstLedger " & _
                    "ON dbo.TrnGRN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnGRNL.ICENTNo = " & _
                    "dbo.TrnInspection.EntNo INNER JOIN dbo.TrnMIN ON dbo.TrnInspection.MinEntNo = dbo.TrnMIN.EntNo " & _
                    "INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm " & _
                    "ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem LEFT OUTER JOIN MstLedger MstLedger_1 " & _
                    "ON TrnGRN.PurHead = MstLedger_1.CdLed  Inner Join MstGen As Itgrp on Itgrp.MstId=MstItm.ItGrCd " & _
                    hfqry & " AND (dbo.TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' AND (dbo.TrnGRN.Branchno = '" & branchno & "') " & _
                    " and Itgrp.MstName='ITEM GROUP'  And dbo.TrnMINL.Amount<>0 " & _
                    "ORDER  BY ItGrp.Name,TrnGRN.Series, TrnGRN.CdGRNNo"

                End If


            ElseIf rbgrnregGRNHead.Checked = True Then

                ' The GRN head report uses the same line-level query as the item group report,
                ' including the item group join and the sort by group name.
                t5 = "GRN Register Item GRN Head Wise Report"

                If CmbPrtyWise.Checked = True Then

                    Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, " & _
                             "TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt " & _
                             "FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                             "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnInspection " & _
                             "ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & hfqry & " AND (TrnGRN.IsEditDel = 'C') And TrnInspection.IsEditDel='C' " & _
                             "AND (TrnGRN.Branchno = '" & branchno & "') GROUP BY TrnGRN.GRNDt, " & _
                             "MstLedger.LedNmE,TrnGRN.TotAmt,TrnGRN.Series,TrnGRN.CdGRNNo, TrnGRN.BillNo, TrnGRN.BillDt " & _
                             "ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"

                Else


                    Sqlstr = "SELECT dbo.TrnGRN.Series + '-' + LTRIM(STR(dbo.TrnGRN.CdGRNNo)) AS GRNNo, " & _
                    "dbo.TrnGRN.GRNDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, ItGrp.Name,MstItm.Unit, " & _
                    "MstLedger_1.LedNmE AS GrnHead, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, " & _
                    "dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount, dbo.TrnGRN.Amt, dbo.TrnGRN.TotAmt " & _
                    "FROM dbo.TrnGRN INNER JOIN dbo.TrnGRNL ON dbo.TrnGRN.EntNo = dbo.TrnGRNL.EntNo INNER JOIN dbo.MstLedger " & _
                    "ON dbo.TrnGRN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnGRNL.ICENTNo = " & _
                    "dbo.TrnInspection.EntNo INNER JOIN dbo.TrnMIN ON dbo.TrnInspection.MinEntNo = dbo.TrnMIN.EntNo " & _
                    "INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm " & _
                    "ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem LEFT OUTER JOIN MstLedger MstLedger_1 " & _
                    "ON TrnGRN.PurHead = MstLedger_1.CdLed  Inner Join MstGen As Itgrp on Itgrp.MstId=MstItm.ItGrCd " & _
                    hfqry & " AND (dbo.TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' AND (dbo.TrnGRN.Branchno = '" & branchno & "') " & _
                    " and Itgrp.MstName='ITEM GROUP'  And dbo.TrnMINL.Amount<>0 " & _
                    "ORDER  BY ItGrp.Name,TrnGRN.Series, TrnGRN.CdGRNNo"

                End If
            ElseIf rbgrnrejection.Checked = True Then

                ' The HAVING clause keeps only groups whose RejectionNo is not null and greater
                ' than '0'. ORDER BY names the bigint alias, so rejection 9 sorts before 10. No
                ' branch condition is applied to this query.
                t5 = "GRN Rejection Report"

                ' Rejected quantity is received minus approved. For example, 10 received and 7
                ' approved at rate 50 gives Quantity 3 and Amount 150. Only lines with a positive
                ' difference are kept.
                Sqlstr = "SELECT cast(TrnGRN.RejectionNo as bigint) as RejectionNo,TrnGRNL.ICNO, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, " & _
                         "TrnGRN.GRNDt,  MstLedger_1.LedNmE AS GrnHead, MstLedger.LedNmE, MstItm.ItemNmE, MstItm.Unit, TrnMINL.Rate, " & _
                         "TrnMINL.RecdQty - TrnMINL.Approvedqty AS Quantity, " & _
                         "(TrnMINL.RecdQty - TrnMINL.Approvedqty) * TrnMINL.Rate AS Amount " & _
                         "FROM TrnGRNL INNER JOIN TrnGRN INNER JOIN " & _
                             "MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed ON TrnGRNL.EntNo = TrnGRN.EntNo INNER JOIN " & _
                             "TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN " & _
                             "MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem ON TrnInspection.MinEntNo = TrnMINL.EntNo" & _
                             " LEFT OUTER JOIN MstLedger MstLedger_1 ON TrnGRN.PurHead = MstLedger_1.CdLed " & _
                             "" & hfqry & " AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' AND (TrnMINL.RecdQty - TrnMINL.Approvedqty > 0) " & _
                             " GROUP BY TrnGRN.RejectionNo, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)), TrnGRN.GRNDt, MstLedger.LedNmE, MstItm.ItemNmE, MstItm.Unit, " & _
                             "TrnMINL.Rate,TrnGRN.GrnHead, TrnMINL.RecdQty - TrnMINL.Approvedqty, (TrnMINL.RecdQty - TrnMINL.Approvedqty) * " & _
                             "TrnMINL.Rate, TrnGRNL.ICNO, MstLedger_1.LedNmE HAVING (TrnGRN.RejectionNo IS NOT NULL) AND " & _
                             "(TrnGRN.RejectionNo > '0') order by RejectionNo"

            ElseIf rbjvreport.Checked = True Then

                ' JV rows come from TrnGrnJv marked IsEditDel 'C', joined to their supplier ledger
                ' and to the GRN through Grn_EntNo.
                t5 = "JV Report"

                ' This lists every current JV entry. Neither hfqry nor the date range is applied.
                Sqlstr = "SELECT TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GrnNo, TrnGRN.GRNDt, " & _
                         "TrnGRN.BillNo, TrnGrnJv.Series + '-' + LTRIM(STR(TrnGrnJv.CdJvNo)) AS JvNo, " & _
                         "MstLedger.LedNmE AS ACHead, TrnGrnJv.DiffAmt, TrnGrnJv.Remks " & _
                         "FROM TrnGrnJv INNER JOIN MstLedger ON TrnGrnJv.CdSupplier = MstLedger.CdLed " & _
                         "INNER JOIN TrnGRN ON TrnGrnJv.Grn_EntNo = TrnGRN.EntNo WHERE (TrnGrnJv.IsEditDel = 'C')"
            End If

            ' Every tab 0 query is opened forward-only and read-only on cnRep, and the EOF test
            ' below does not move the cursor.
            rs.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            ' An empty result ends the click before the matching layout rows are deleted, so the
            ' earlier layout for that report stays in R_Set1.
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If


            ' Each report keeps its own layout under its own ReportName, so rebuilding one does
            ' not affect the others.
            If rbgrnreg.Checked = True Then

                ' The rows for this name have just been deleted, so the reader normally finds none
                ' and the Else arm inserts the layout.
                cn1.Execute("Delete From R_Set1 where ReportName='GRNReg'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNReg'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    ' GRNNo, GRNDt and LedNmE are inserted for both query shapes, because both
                    ' select lists carry them.
                    Inst_RSet1("GRNNo", "GRNNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "Y", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNReg", "Y", "GRNNo")
                    ' Bill number and date exist only in the header-level query, so they are added
                    ' only when CmbPrtyWise is checked.
                    If CmbPrtyWise.Checked = True Then
                        Inst_RSet1("BillNo", "BILL NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                    End If
                    Inst_RSet1("LedNmE", "PARTY NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "Y", "GRNNo")

                    ' Item and quantity columns exist only in the line-level query.
                    If CmbPrtyWise.Checked = False Then
                        ' The line-level columns follow the party name, so each GRN's identity
                        ' comes before its item detail.
                        Inst_RSet1("ItemNo", "ITEM NO.", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("Unit", "UNIT", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("grnhead", "GRN HEAD", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("POQty", "PO QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "N", "")
                        Inst_RSet1("ChlnQty", "CHA QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "N", "")
                        Inst_RSet1("RecdQty", "REC QTY.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "N", "")
                        Inst_RSet1("Rate", "RATE", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNReg", "N", "")
                        ' DisAmt gets "N" in the thirteenth argument, whereas the quantity and
                        ' amount rows around it get "Y".
                        Inst_RSet1("DisAmt", "DIS AMT", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "GRNReg", "N", "")
                        Inst_RSet1("Amount", "AMOUNT", 13, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "N", "")
                        ' Amt, the GRN header amount, carries "Y" and "GRNNo" as its last two
                        ' arguments, as the GRN number and date rows do.
                        Inst_RSet1("Amt", "TOT AMT", 13, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "Y", "GRNNo")
                    End If

                    ' TotAmt ends both layouts, since both the header-level and the line-level
                    ' queries select it.
                    Inst_RSet1("TotAmt", "NetAmt", 13, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNReg", "Y", "GRNNo")

                End If

            ElseIf rbpendgrnreg.Checked = True Then

                ' The pending layout is inserted directly after the delete, without the reader
                ' check used by the other reports.
                cn1.Execute("Delete From R_Set1 where ReportName='rbpendgrnreg'")
                ' The column names must match the aliases of the pending query: MinNo, MINDt,
                ' MINType, InspNo and IcDt.
                Inst_RSet1("LeDNmE", "PARTY NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")
                Inst_RSet1("MinNo", "MIN NO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")
                Inst_RSet1("MinDt", "MIN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")
                Inst_RSet1("MINType", "TYPE", 2, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")
                Inst_RSet1("InspNo", "INSPECTION NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")
                Inst_RSet1("IcDt", "INSPECTION DATE", 12, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "rbpendgrnreg", "N", "")

            ElseIf rbgrnregclr.Checked = True Then

            ElseIf rbgrnregparty.Checked = True Then

                ' The party-wise layout has the same columns as the plain register, with a
                ' narrower party column and LedNmE as the ninth argument on its summed columns.
                cn1.Execute("Delete From R_Set1 where ReportName='GRNRegParty'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegParty'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    Inst_RSet1("GRNNo", "GRNNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "Y", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegParty", "Y", "GRNNo")
                    If CmbPrtyWise.Checked = True Then
                        Inst_RSet1("BillNo", "BILL NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                    End If
                    Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "Y", "GRNNo")
                    If CmbPrtyWise.Checked = False Then
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("Unit", "UNIT", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("grnhead", "GRN HEAD", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        ' "LedNmE" in the ninth argument is set on the summed columns of the
                        ' party-wise layout.
                        Inst_RSet1("POQty", "POQty.", 7, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("ChlnQty", "ChaQty.", 7, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("RecdQty", "RecQty.", 7, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "N", "")
                        ' Rate and DisAmt have no ninth argument, unlike the summed quantity and
                        ' amount rows.
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("DisAmt", "DisAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "N", "")
                        Inst_RSet1("Amt", "TotAmt", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "Y", "GRNNo")
                    End If
                    ' Net amount carries LedNmE in both query shapes, so it is the only summed row
                    ' in the header-level layout.
                    Inst_RSet1("TotAmt", "NetAmt", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "GRNRegParty", "Y", "GRNNo")

                End If

            ElseIf rbgrnregitem.Checked = True Then

                cn1.Execute("Delete From R_Set1 where ReportName='GRNRegItm'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegItm'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    ' In the item-wise layout the party name comes after the GRN date in both
                    ' query shapes. In the header-level shape the net amount row closes the
                    ' layout.
                    Inst_RSet1("GRNNo", "GRN No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegItm", "Y", "GRNNo")
                    If CmbPrtyWise.Checked = True Then
                        Inst_RSet1("BillNo", "BILL NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "GRNNo")
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRegItm", "Y", "GRNNo")
                    End If

                    If CmbPrtyWise.Checked = False Then
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "GRNNo")
                        Inst_RSet1("ItemNo", "ITEM NO", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("Unit", "UNIT", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        ' "ItemNmE" in the ninth argument is set on the summed columns of the
                        ' item-wise layout.
                        Inst_RSet1("POQty", "PO QTY.", 7, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("ChlnQty", "CHA QTY.", 7, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("RecdQty", "REC QTY.", 7, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("Rate", "RATE", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("DisAmt", "DIS AMT.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("Amount", "AMOUNT", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "N", "")
                        Inst_RSet1("Amt", "TOT AMT.", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "Y", "GRNNo")
                        ' Net amount ends the line-level layout with ItemNmE as its ninth
                        ' argument, like the other summed rows.
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "GRNRegItm", "Y", "GRNNo")
                    End If
                End If

            ElseIf rbgrnregitemgroup.Checked = True Then

                cn1.Execute("Delete From R_Set1 where ReportName='GRNRegItmGrp'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegItmGrp'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    If ComboBox1.Text = "EXCEL" Then
                        ' The item group name is a separate column only for Excel output.
                        Inst_RSet1("Name", "ITEM GROUP NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                    End If
                    ' The GRN number follows the optional group name row, so in Excel output the
                    ' group name is the first column.
                    Inst_RSet1("GRNNo", "GRN No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegItmGrp", "Y", "GRNNo")
                    If CmbPrtyWise.Checked = True Then
                        Inst_RSet1("BillNo", "BILL NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "GRNNo")
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRegItmGrp", "Y", "GRNNo")
                    End If

                    If CmbPrtyWise.Checked = False Then
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "GRNNo")
                        Inst_RSet1("ItemNo", "ITEM NO", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("Unit", "UNIT", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        ' "Name", the item group alias, is set in the ninth argument of the summed
                        ' columns.
                        Inst_RSet1("POQty", "PO QTY.", 7, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("ChlnQty", "CHA QTY.", 7, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("RecdQty", "REC QTY.", 7, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("Rate", "RATE", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("DisAmt", "DIS AMT.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "GRNRegItmGrp", "N", "")
                        Inst_RSet1("Amount", "AMOUNT", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "N", "")
                        ' Amt and TotAmt both carry Name in the ninth argument and "GRNNo" in the
                        ' last.
                        Inst_RSet1("Amt", "TOT AMT.", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "Y", "GRNNo")
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "GRNRegItmGrp", "Y", "GRNNo")
                    End If
                End If

            ElseIf rbgrnregGRNHead.Checked = True Then

                ' The summed rows below carry "GRNHead" in the ninth argument, which matches the
                ' GrnHead alias of the query.
                cn1.Execute("Delete From R_Set1 where ReportName='GRNRegGRNHead'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegGRNHead'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    If ComboBox1.Text = "EXCEL" Then
                        ' The group name column is added only for Excel output.
                        Inst_RSet1("Name", "GRN Head", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                    End If

                    Inst_RSet1("GRNNo", "GRN No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegGRNHead", "Y", "GRNNo")
                    If CmbPrtyWise.Checked = True Then
                        Inst_RSet1("BillNo", "BILL NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("BillDt", "BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "GRNNo")
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRegGRNHead", "Y", "GRNNo")
                    End If
                    If CmbPrtyWise.Checked = False Then
                        Inst_RSet1("LedNmE", "PARTY NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "GRNNo")
                        Inst_RSet1("ItemNo", "ITEM NO", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("Unit", "UNIT", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("POQty", "PO QTY.", 7, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("ChlnQty", "CHA QTY.", 7, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("RecdQty", "REC QTY.", 7, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("Rate", "RATE", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("DisAmt", "DIS AMT.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("Amount", "AMOUNT", 10, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "N", "")
                        Inst_RSet1("Amt", "TOT AMT.", 10, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "Y", "GRNNo")
                        Inst_RSet1("TotAmt", "NET AMT", 10, 1, "N", "R", 1, "0.00", "GRNHead", "", "", "", "Y", "", "", "GRNRegGRNHead", "Y", "GRNNo")
                    End If

                End If

            ElseIf rbgrnrejection.Checked = True Then

                ' The rejection layout starts with RejectionNo and gives ICNo and GRNNo the values
                ' "ICNO" and "GRNNo" in their last argument.
                cn1.Execute("Delete From R_Set1 where ReportName='GRNRej'")
                Sqlstr = "select * from R_Set1 where ReportName='GRNRej'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else

                    ' RejectionNo is shown as right-aligned text even though the query casts it to
                    ' bigint.
                    Inst_RSet1("RejectionNo", "Rej No", 8, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "GRNRej", "Y", "RejectionNo")
                    Inst_RSet1("ICNo", "IC No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "Y", "ICNO")
                    Inst_RSet1("GRNNo", "GRNNo", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "Y", "GRNNo")
                    Inst_RSet1("GRNDt", "GRN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GRNRej", "Y", "GRNNo")
                    Inst_RSet1("grnhead", "GRN HEAD", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "N", "")
                    Inst_RSet1("LedNmE", "Party Name", 32, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "Y", "GRNNo")
                    Inst_RSet1("ItemNmE", "Item Name", 32, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "N", "")
                    Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GRNRej", "N", "")
                    ' Quantity is the computed RecdQty minus Approvedqty, and Amount is that
                    ' difference at Rate.
                    Inst_RSet1("Quantity", "Quantity", 9, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRej", "N", "")
                    Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "GRNRej", "N", "")
                    Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GRNRej", "N", "")

                End If

            ElseIf RbMonthPur.Checked = True Then
                ' The month-wise layout comes last in this chain, so when a register radio is also
                ' on, that register's layout is written instead, matching the query that overwrote
                ' Sqlstr.
                cn1.Execute("Delete From R_Set1 where ReportName='RbInwRpt'")

                Sqlstr = "select * from R_Set1 where ReportName='RbInwRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    Inst_RSet1("LedNme", "SUPPLIER NAME", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("GrnNo", "GRN NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("grnhead", "GRN HEAD", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("GrnBillNo", "GRN BILL NO", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    ' InvDt is the MIN date, aliased in the month-wise query.
                    Inst_RSet1("InvDt", "INWARD DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbInwRpt", "N", "GrnNo")
                    Inst_RSet1("GrnBillDt", "GRN BILL DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("GrnDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("Amt", "AMT", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbInwRpt", "Y", "GrnNo")
                    Inst_RSet1("PasAmt", "PASSING AMT", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbInwRpt", "Y", "GrnNo")
                End If

            ElseIf rbjvreport.Checked = True Then
                cn1.Execute("Delete From R_Set1 where ReportName='RbjvRpt'")

                Sqlstr = "select * from R_Set1 where ReportName='RbjvRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    ' The JV layout columns match the aliases of the JV query: GrnNo, GRNDt,
                    ' BillNo, JvNo, ACHead, DiffAmt and Remks.
                    Inst_RSet1("GrnNo", "GRN NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("BillNo", "GRN BILL NO", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("JvNo", "JV NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("ACHead", "SUPPLIER NAME", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("DiffAmt", "DIFF AMT", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "RbjvRpt", "N", "")
                    Inst_RSet1("Remks", "REMKS", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RbjvRpt", "N", "")
                End If

            End If

            ' The report name read here must match the one written above. A mismatch leaves Rs1
            ' empty, and the user gets "Record Not Found" although data exists.
            If RbMonthPur.Checked = True Then
                ' The read-back chain follows the same radio order as the layout chain, so the
                ' report name read matches the one just written.
                Sqlstr = "select * from R_Set1 where ReportName='RbInwRpt' order By AutoNo"
            ElseIf rbgrnreg.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNReg' order By AutoNo"
            ElseIf rbpendgrnreg.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='rbpendgrnreg' order By AutoNo"
            ElseIf rbgrnregclr.Checked = True Then
            ElseIf rbgrnregparty.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegParty' order By AutoNo"
            ElseIf rbgrnregitem.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegItm' order By AutoNo"
            ElseIf rbgrnregitemgroup.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegItmGrp' order By AutoNo"
            ElseIf rbgrnregGRNHead.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNRegGRNHead' order By AutoNo"
            ElseIf rbgrnrejection.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='GRNRej' order By AutoNo"

            ElseIf rbjvreport.Checked = True Then
                Sqlstr = "select * from R_Set1 where ReportName='RbjvRpt'order By AutoNo"
            End If

            ' Rs1 is opened on cnRep after the inserts made through Inst_RSet1, so those rows must
            ' be visible to that connection at this point.
            Rs1.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rs1.Close()
                rs.Close()
                Exit Sub
            End If


            ' From here the register path matches the other tabs: the layout is set first, then
            ' the server time is read, then one exporter is chosen by ComboBox1.
            ks002Lib.Set_Repot_Format(Rs1)
            iERepoFileName = "C:\Temp1\GRN.html"
            Call ServerDate()

            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rs, "C:\Temp1\GRN.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\Temp1\GRN.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\GRN.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If

        ElseIf TabControl1.SelectedIndex = 2 Then

            ' On this tab only the rate comparison builds a query.
            If rbRateCompare.Checked = True Then

                ' The rate comparison also needs both dates. hfqry begins with "where", so the
                ' party and item filters are added with " and".
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    ' hfqry is rebuilt from the date range, which drops any filters left from
                    ' another tab.
                    hfqry = ""
                    hfqry = " where (dbo.TrnGRN.GRNDt BETWEEN '" & DtFstr & "' and '" & DtTstr & "')"
                Else
                    MsgBox("Give Proper Date Range.", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If


                ' hfqry already starts with where, so the party filter is appended with and.
                If chkparty.Checked = True Then
                    If Gridtxtparty.TextBox1.Text <> "" Then
                        hfqry = hfqry & " and MstLedger.LedNmE ='" & Replace(Gridtxtparty.TextBox1.Text, "'", "''") & "' "
                    End If
                End If

                ' The item filter uses the same unqualified ItemNme column as the GRN tab.
                If chkitem.Checked = True Then
                    If Gridtxtitem.TextBox1.Text <> "" Then
                        If hfqry = "" Then
                            hfqry = " where ItemNme='" & Replace(Gridtxtitem.TextBox1.Text, "'", "''") & "'"
                        Else
                            hfqry = hfqry & " and ItemNme='" & Replace(Gridtxtitem.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                End If


                t5 = "Rate Comparetive Report"

                ' Rate and NewRate are shown side by side per received line. Sorting by item, then
                ' party, then date keeps each item's rates together across suppliers.
                Sqlstr = " SELECT     TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS GRNNo, TrnGRN.GRNDt, MstLedger.LedNmE, MstItm.ItemNmE, MstItm.Unit, "
                ' No amount or tax column is selected. The layout for this report uses exactly
                ' these eight fields.
                Sqlstr = Sqlstr & " TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.NewRate"
                Sqlstr = Sqlstr & " FROM         TrnGRN INNER JOIN"
                Sqlstr = Sqlstr & " TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN"
                Sqlstr = Sqlstr & " TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN"
                Sqlstr = Sqlstr & " MstItm ON TrnMINL.CdItem = MstItm.CdItem LEFT OUTER JOIN"
                Sqlstr = Sqlstr & " MstLedger MstLedger_1 ON TrnGRN.PurHead = MstLedger_1.CdLed"
                ' Only current GRN and inspection rows for the current branch are kept, as in the
                ' registers.
                Sqlstr = Sqlstr & " " & hfqry & " AND (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' AND (TrnGRN.Branchno = '" & branchno & "')"

                ' GRN series and number sort last, so the lines of one GRN stay together within
                ' the same item, party and date.
                Sqlstr = Sqlstr & " ORDER BY MstItm.ItemNmE,MstLedger.LedNmE, TrnGRN.GRNDt, TrnGRN.Series, TrnGRN.CdGRNNo"

            End If

            rs.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If

            If rbRateCompare.Checked = True Then
                ' The RateCompare layout is rebuilt on each run, with the same delete, reader
                ' check and insert steps as the registers.
                cn1.Execute("Delete From R_Set1 where ReportName='RateCompare'")
                Sqlstr = "select * from R_Set1 where ReportName='RateCompare'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(Sqlstr, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    ' Only LedNmE gets "Y" and "GRNNo" in its last two arguments. The other rate
                    ' rows get "N" and an empty string.
                    Inst_RSet1("GrnNo", "GRN NO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RateCompare", "N", "")
                    Inst_RSet1("GRNDt", "GRN DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "RateCompare", "N", "")
                    Inst_RSet1("LedNmE", "Party Name", 32, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RateCompare", "Y", "GRNNo")
                    Inst_RSet1("ItemNmE", "Item Name", 32, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RateCompare", "N", "")
                    Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "RateCompare", "N", "")
                    Inst_RSet1("RecdQty", "Quantity", 9, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "RateCompare", "N", "")
                    Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "RateCompare", "N", "")
                    Inst_RSet1("NewRate", "Net Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "RateCompare", "N", "")


                End If
            End If
            ' The layout is read for RateCompare, the only report this tab writes.
            Sqlstr = "select * from R_Set1 where ReportName='RateCompare'order By AutoNo"
            Rs1.Open(Sqlstr, cnRep, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rs1.Close()
                rs.Close()
                Exit Sub
            End If

            ' The rate report is exported to the same GRN.html and GRN.txt names as the registers.
            ks002Lib.Set_Repot_Format(Rs1)
            iERepoFileName = "C:\Temp1\GRN.html"
            Call ServerDate()

            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rs, "C:\Temp1\GRN.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\Temp1\GRN.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\GRN.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If
        End If
    End Sub



End Class
End Namespace
