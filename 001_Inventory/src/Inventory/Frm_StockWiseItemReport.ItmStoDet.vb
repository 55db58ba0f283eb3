' Builds a dated stock ledger for one item and sends it to an HTML, text or Excel report. An
' opening balance comes from four aggregate queries. The period's receipts, gate-pass receipts,
' department returns and department issues are then staged as rows in TempDb.Dbo.Rpt_TStock. Those
' rows are read back in date order, the table is emptied, and the rows are re-inserted with
' running opening and closing balances. The column layout is then written to R_Set1 under report
' name SWIR and passed to the ks002Lib exporters. The rbunitwise radio button chooses which
' quantity columns are summed, and sql, cn, cn1, cmd, dr and t1 to t5 are class-level members
' shared with the rest of the form.
Option Strict Off
Option Explicit On
Imports KS002
Imports excel = Microsoft.Office.Interop.Excel
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_StockWiseItemReport
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IteNm must equal MstItm.ItemNmE exactly. DT1 and DT2 bound the in-period movements
    ''' inclusively, while the opening balance counts only documents dated strictly before DT1. The
    ''' method shows "Record Not Found" and returns if the company header, the item, the staged rows
    ''' or the layout rows are missing.
    ''' </summary>
    Private Sub Itm_Sto_Det(ByVal IteNm As String, ByVal DT1 As Date, ByVal DT2 As Date)
        Dim CHK_STK As Double
        Dim L_Clo_Qty As Double
        Dim L_inw_iss_dt As String
        Dim L_Opn_Qty As Double
        Dim L_Inw_Qty As Double
        Dim L_Iss_Qty As Double
        Dim L_IssR_Qty As Double
        Dim L_GP_Qty As Double
        Dim L_ItmCd As Integer
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim DT1S As String
        Dim DT2S As String

        ' These strings are embedded as text literals in every date comparison below, so the
        ' comparisons depend on SQL Server converting the dd/mmm/yyyy text back to a date. They
        ' are also written into Inw_Iss_Dt and the heading t2.
        DT1S = VB6.Format(DT1, "dd/mmm/yyyy")
        DT2S = VB6.Format(DT2, "dd/mmm/yyyy")

        ' Of the selected columns, only CmpNme is read; it becomes the first heading line t1.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, 1, 1)
        t2 = "DATE : " & DT1S & " TO " & DT2S & ""

        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
            t4 = "Stock Statement Report"
            t5 = "Item Name :- " & IteNm
            ' The staging table is emptied only after the company check succeeds. If the item
            ' lookup then fails, the table is left empty.
            sql = "delete from TempDb.Dbo.Rpt_TStock "
            cn1.Execute(sql)
            L_ItmCd = 0

            ' Single quotes in the name are doubled so the name can sit inside the SQL literal.
            ' Only the first matching row's CdItem is used.
            sql = "select * from MstItm Where ItemNmE = '" & Replace(IteNm, "'", "''") & "' "
            rs.Open(sql, cn1, 1, 1)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            Else
                L_ItmCd = rs.Fields("CdItem").Value
                rs.Close()

            End If

            ' L_Clo_Qty collects the opening balance: three sums are added and the pre-period
            ' issue sum is subtracted.
            L_Clo_Qty = 0
            CHK_STK = 0
            ' With unit-wise checked the sum uses AppUnitqty, otherwise Approvedqty. PreYearReturn
            ' is added and PreYearIssue subtracted, with NULL treated as 0. This query has no date
            ' bound and matches the branch through EntNo divided by 1000000 and negated, compared
            ' against branch.
            If rbunitwise.Checked = True Then
                sql = " SELECT SUM(TrnMINL.AppUnitqty) + SUM(isNULL(TrnMINL.PreYearReturn,0))-SUM(isNULL(TrnMINL.PreYearIssue,0)) AS qty " & _
               "FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem AND TrnMINL.CdItem = MstItm.CdItem " & _
               "WHERE TrnMINL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = '" & L_ItmCd.ToString & "' AND TrnMINL.EntNo / 1000000 * - 1 = '" & branch.ToString & "'"

            Else
                sql = " SELECT SUM(TrnMINL.Approvedqty) + SUM(isNULL(TrnMINL.PreYearReturn,0))-SUM(isNULL(TrnMINL.PreYearIssue,0)) AS qty " & _
              "FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem AND TrnMINL.CdItem = MstItm.CdItem " & _
              "WHERE TrnMINL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = '" & L_ItmCd.ToString & "' AND TrnMINL.EntNo / 1000000 * - 1 = '" & branch.ToString & "'"

            End If

            rs.Open(sql, cn1, 1, 1)
            ' An aggregate query returns one row even when no line matches, and its sum is then
            ' NULL. IsDBNull turns that into 0 before Val converts it, so an item with no history
            ' adds nothing.
            If rs.AbsolutePosition <> -1 Then
                L_Clo_Qty = L_Clo_Qty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
            End If
            rs.Close()

            ' Receipt lines dated strictly before DT1 for BranchNo are added, using the same
            ' quantity column as above. Unlike the first query, no IsEditDel condition is applied.
            If rbunitwise.Checked = True Then

                sql = " SELECT Sum(TrnMINL.AppUnitqty)+sum(isNULL(PreYearReturn,0))-sum(isNULL(PreYearIssue,0))  AS qty" & _
               " FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " & _
               " Where TrnMIN.MINDt < '" & DT1S & "' And TrnMIN.BranchNo='" & BranchNo.ToString & "' " & _
               " and CdItem = " & L_ItmCd & ""
            Else
                sql = " SELECT Sum(TrnMINL.Approvedqty)+sum(isNULL(PreYearReturn,0))-sum(isNULL(PreYearIssue,0))  AS qty" & _
              " FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " & _
              " Where TrnMIN.MINDt < '" & DT1S & "' And TrnMIN.BranchNo='" & BranchNo.ToString & "' " & _
              " and CdItem = " & L_ItmCd & ""

            End If
            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                L_Clo_Qty = L_Clo_Qty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
            End If
            rs.Close()


            ' Return lines dated before DT1 are added. RetQty is used whatever the unit choice,
            ' and no department filter is applied here.
            sql = "SELECT SUM(TrnReturnL.RetQty) AS Qty " & _
            "FROM TrnReturn INNER JOIN  " & _
              "TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo INNER JOIN  " & _
              "MstItm ON TrnReturnL.CdItem = MstItm.CdItem  " & _
            "WHERE TrnReturn.RetDt < '" & DT1S & "' AND (TrnReturn.IsEditDel = 'c') and TrnReturnL.CdItem = " & L_ItmCd & " AND TrnReturn.Branch = '" & branchno.ToString & "'"
            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                L_Clo_Qty = L_Clo_Qty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
            End If
            rs.Close()

            ' Issue lines dated before DT1 are subtracted, using Issue when unit-wise is checked
            ' and PQty otherwise.
            If rbunitwise.Checked = True Then

                sql = " SELECT Sum(TrnSubIssueL.Issue) AS Qty " & _
                  " FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo " & _
                  " Where TrnIssue.IssueDt < '" & DT1S & "' And TrnIssue.BranchNo='" & BranchNo.ToString & "' " & _
                  "AND TrnIssue.IsEditDel = 'C' " & _
                  " and TrnSubIssueL.CdItem = " & L_ItmCd
            Else
                sql = " SELECT Sum(TrnSubIssueL.PQty) AS Qty " & _
                    " FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo " & _
                    " Where TrnIssue.IssueDt < '" & DT1S & "' And TrnIssue.BranchNo='" & BranchNo.ToString & "' " & _
                    "AND TrnIssue.IsEditDel = 'C' " & _
                    " and TrnSubIssueL.CdItem = " & L_ItmCd

            End If

            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                L_Clo_Qty = L_Clo_Qty - Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
            End If
            rs.Close()
            ' Worked example: receipt sums of 150, returns of 10 and issues of 60 give an opening
            ' of 100. L_Opn_Qty now starts as the running balance for the staging pass.
            L_Opn_Qty = L_Clo_Qty
            ' The Opening row is dated DT1 and inserted before any movement row. Its Opn_Qty and
            ' Clo_Qty both hold the opening balance.
            sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                "Values('Opening','" & DT1S & "','" & L_Clo_Qty.ToString & "','0','0','0','0','" & L_Clo_Qty.ToString & "')"

            cn1.Execute(sql)
            ' Receipts dated from DT1 to DT2 inclusive with a positive quantity and MinType other
            ' than 'G' are staged as inward quantity. The party name comes from MstLedger through
            ' CdSupplier.
            If rbunitwise.Checked = True Then
                sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, TrnMINL.AppUnitqty  AS MINQty " & _
               "FROM TrnMIN INNER JOIN " & _
                  "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " & _
                  "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo " & _
                  "where TrnMINL.CdItem = " & L_ItmCd & " And TrnMIN.MINDt >= '" & DT1S & "' And TrnMIN.MINDt <= '" & DT2S & "' " & _
                  "and TrnMINL.AppUnitqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' " & _
                  "And TrnMIN.IsEditDel='C' and TrnMin.MinType<>'G'"

            Else
                sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, TrnMINL.Approvedqty  AS MINQty " & _
              "FROM TrnMIN INNER JOIN " & _
                 "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " & _
                 "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo " & _
                 "where TrnMINL.CdItem = " & L_ItmCd & " And TrnMIN.MINDt >= '" & DT1S & "' And TrnMIN.MINDt <= '" & DT2S & "' " & _
                 "and TrnMINL.Approvedqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' " & _
                 "And TrnMIN.IsEditDel='C' and TrnMin.MinType<>'G'"

            End If
            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    ' This running total follows fetch order, not date order. The Clo_Qty it
                    ' writes is discarded when the table is rebuilt below, so only Inw_Qty and the
                    ' date matter from these rows.
                    L_Opn_Qty = L_Opn_Qty + (rs.Fields("MINQty").Value)

                    L_inw_iss_dt = Format(rs.Fields("MINDt").Value, "dd/MMM/yyyy")
                    ' Appending "" turns a NULL party name into an empty string before its quotes
                    ' are doubled. Opn_Qty is staged as 0 and is recomputed later.
                    sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                        "Values('" & Replace(rs.Fields("PartyName").Value & "", "'", "''") & "','" & L_inw_iss_dt & "','" & "0" & "','" & _
                        (rs.Fields("MINQty").Value).ToString & "','" & "0" & "','" & "0" & "','" & "0" & "','" & L_Opn_Qty.ToString & "')"
                    cn1.Execute(sql)
                    rs.MoveNext()
                Loop
            End If
            rs.Close()

            ' Receipts with MinType 'G' use the same filters but are staged in the GP_Qty column.
            ' The rebuild adds GP_Qty to the balance just like inward quantity.
            If rbunitwise.Checked = True Then
                sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, TrnMINL.AppUnitqty  AS MINQty " & _
            "FROM TrnMIN INNER JOIN " & _
                "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " & _
                "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo " & _
                "where TrnMINL.CdItem = " & L_ItmCd & " And TrnMIN.MINDt >= '" & DT1S & "' And TrnMIN.MINDt <= '" & DT2S & "' " & _
                "and TrnMINL.AppUnitqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' " & _
                "And TrnMIN.IsEditDel='C' and TrnMin.MinType='G'"

            Else
                sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, TrnMINL.Approvedqty  AS MINQty " & _
           "FROM TrnMIN INNER JOIN " & _
               "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " & _
               "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo " & _
               "where TrnMINL.CdItem = " & L_ItmCd & " And TrnMIN.MINDt >= '" & DT1S & "' And TrnMIN.MINDt <= '" & DT2S & "' " & _
               "and TrnMINL.Approvedqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' " & _
               "And TrnMIN.IsEditDel='C' and TrnMin.MinType='G'"

            End If

            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    L_Opn_Qty = L_Opn_Qty + (rs.Fields("MINQty").Value)

                    L_inw_iss_dt = Format(rs.Fields("MINDt").Value, "dd/MMM/yyyy")
                    sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                        "Values('" & Replace(rs.Fields("PartyName").Value & "", "'", "''") & "','" & L_inw_iss_dt & "','" & "0" & "','" & "0" & "','" & "0" & "','" & "0" & "','" & _
                        (rs.Fields("MINQty").Value).ToString & "','" & L_Opn_Qty.ToString & "')"

                    cn1.Execute(sql)
                    rs.MoveNext()
                Loop
            End If

            rs.Close()

            ' Both branches build the same query, so the unit choice does not affect returns.
            ' Department names come from MstGen rows whose MstName is 'DEPARTMENT', and each
            ' quantity is staged as IssR_Qty, which adds to the balance.
            If rbunitwise.Checked = True Then
                sql = "SELECT TrnReturn.Series + '-' + LTRIM(STR(TrnReturn.RetNo)) AS IssRetNo, TrnReturn.RetDt, MstGen.Name AS DeptName, TrnReturnL.RetQty AS IssRetQty " & _
               "FROM TrnReturn INNER JOIN " & _
                    "MstGen ON TrnReturn.Depid = MstGen.MstID INNER JOIN " & _
                    "TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo " & _
               "WHERE MstGen.MstName = 'DEPARTMENT' AND TrnReturnL.CdItem = " & L_ItmCd & " " & _
                    "AND TrnReturnL.RetQty > 0 AND TrnReturn.IsEditDel = 'C' AND TrnReturn.RetDt >= '" & DT1S & "' AND TrnReturn.RetDt <= '" & DT2S & "' AND TrnReturn.Branch = '" & branchno.ToString & "'"
            Else
                sql = "SELECT TrnReturn.Series + '-' + LTRIM(STR(TrnReturn.RetNo)) AS IssRetNo, TrnReturn.RetDt, MstGen.Name AS DeptName, TrnReturnL.RetQty AS IssRetQty " & _
              "FROM TrnReturn INNER JOIN " & _
                   "MstGen ON TrnReturn.Depid = MstGen.MstID INNER JOIN " & _
                   "TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo " & _
              "WHERE MstGen.MstName = 'DEPARTMENT' AND TrnReturnL.CdItem = " & L_ItmCd & " " & _
                   "AND TrnReturnL.RetQty > 0 AND TrnReturn.IsEditDel = 'C' AND TrnReturn.RetDt >= '" & DT1S & "' AND TrnReturn.RetDt <= '" & DT2S & "' AND TrnReturn.Branch = '" & branchno.ToString & "'"

            End If

            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    L_Opn_Qty = L_Opn_Qty + (rs.Fields("IssRetQty").Value)

                    L_inw_iss_dt = Format(rs.Fields("RetDt").Value, "dd/MMM/yyyy")
                    sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                        "Values('" & Replace(rs.Fields("DeptName").Value & "", "'", "''") & "','" & L_inw_iss_dt & "','" & "0" & "','" & "0" & "','" & "0" & "','" & (rs.Fields("IssRetQty").Value).ToString & "','" & "0" & "','" & L_Opn_Qty.ToString & "')"
                    cn1.Execute(sql)
                    rs.MoveNext()
                Loop
            End If

            rs.Close()

            ' Issues to departments within the range are staged as Iss_Qty. This query has no
            ' positive-quantity filter, so zero-quantity lines also produce rows.
            If rbunitwise.Checked = True Then
                sql = "SELECT TrnIssue.Series+ '-' + LTRIM(STR( TrnIssue.CdIssueNo)) As CdIssueNo, TrnIssue.IssueDt, MstGen.Name AS DeptName, TrnSubIssueL.Issue as issue FROM " & _
              "TrnIssue INNER JOIN " & _
              "TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN " & _
              "MstGen ON TrnIssue.CdDept = MstGen.MstID where TrnSubIssueL.CdItem = " & L_ItmCd & " And TrnIssue.IssueDt >= '" & DT1S & "' And TrnIssue.IssueDt <= '" & DT2S & "' And " & _
              " MstGen.MstName = 'DEPARTMENT'  And TrnIssue.BranchNo='" & branchno.ToString & "'  AND TrnIssue.IsEditDel = 'C'"
            Else
                sql = "SELECT TrnIssue.Series+ '-' + LTRIM(STR( TrnIssue.CdIssueNo)) As CdIssueNo, TrnIssue.IssueDt, MstGen.Name AS DeptName, TrnSubIssueL.PQty as issue FROM " & _
                  "TrnIssue INNER JOIN " & _
                  "TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN " & _
                  "MstGen ON TrnIssue.CdDept = MstGen.MstID where TrnSubIssueL.CdItem = " & L_ItmCd & " And TrnIssue.IssueDt >= '" & DT1S & "' And TrnIssue.IssueDt <= '" & DT2S & "' And " & _
                  " MstGen.MstName = 'DEPARTMENT'  And TrnIssue.BranchNo='" & branchno.ToString & "'  AND TrnIssue.IsEditDel = 'C'"

            End If
            rs.Open(sql, cn1, 1, 1)
            If rs.AbsolutePosition <> -1 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    ' Issues lower the running balance, mirroring the subtraction applied to
                    ' pre-period issues above.
                    L_Opn_Qty = L_Opn_Qty - (rs.Fields("issue").Value)
                    L_inw_iss_dt = Format(rs.Fields("IssueDt").Value, "dd/MMM/yyyy")
                    sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                        "Values('" & Replace(rs.Fields("DeptName").Value & "", "'", "''") & "','" & L_inw_iss_dt & "','" & "0" & "','" & _
                        "0" & "','" & (rs.Fields("Issue").Value).ToString & "','" & "0" & "','" & "0" & "','" & L_Opn_Qty.ToString & "')"
                    cn1.Execute(sql)
                    rs.MoveNext()
                Loop
            End If

            rs.Close()

            ' The staged rows are read back sorted by date and then autono over the SqlClient
            ' connection cn. Closing cn first means Open starts from a closed state whatever state
            ' earlier code left it in.
            sql = "select * from TempDb.Dbo.Rpt_TStock order by inw_iss_dt,autono"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' The table is emptied right after the reader is opened. The loop below then writes
            ' the rows back one by one in the order read, with recalculated balances.
            cn1.Execute("Delete from TempDb.Dbo.Rpt_TStock")
            ' This first Read positions the reader on the first row, which is consumed under
            ' HasRows. The loop after it starts from the second row.
            dr.Read()
            Dim TT_Date As String
            Dim DeptName As String
            DeptName = ""
            TT_Date = "  /  /    "
            ' The totals are reset so nothing from the staging pass carries into the rebuild. If
            ' no rows come back, nothing is re-inserted.
            L_Opn_Qty = 0
            L_Inw_Qty = 0
            L_Iss_Qty = 0
            L_IssR_Qty = 0
            L_GP_Qty = 0
            L_Clo_Qty = 0
            If dr.HasRows = True Then
                ' Only the first row's stored Opn_Qty is used, which is the Opening row when it
                ' sorts first. Every later row's stored Opn_Qty of 0 is ignored in favour of the
                ' previous row's closing balance.
                L_Opn_Qty = dr.Item("Opn_Qty")
                DeptName = dr.Item("Party_Dept_Nm")
                TT_Date = Format(dr.Item("Inw_Iss_Dt"), "dd/MMM/yyyy")
                L_Inw_Qty = dr.Item("Inw_Qty")
                L_Iss_Qty = dr.Item("Iss_Qty")
                L_IssR_Qty = dr.Item("Issr_Qty")
                L_GP_Qty = dr.Item("Gp_Qty")
                ' Closing = opening + inward - issued + returned + gate-pass. On the Opening row
                ' all movement columns are 0, so closing equals opening.
                L_Clo_Qty = L_Opn_Qty + L_Inw_Qty - L_Iss_Qty + L_IssR_Qty + L_GP_Qty

                sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                    "Values('" & Replace(DeptName, "'", "''") & "','" & TT_Date & "','" & L_Opn_Qty.ToString & "','" & L_Inw_Qty.ToString & "','" & L_Iss_Qty.ToString & "','" & L_IssR_Qty.ToString & "','" & L_GP_Qty.ToString & "','" & L_Clo_Qty.ToString & "')"
                cn1.Execute(sql)
                L_Opn_Qty = L_Clo_Qty

                ' Worked example: opening 100, inward 20 gives 100 to 120, issue 30 gives 120 to
                ' 90, return 5 gives 90 to 95, and gate-pass 10 gives 95 to 105.
                Do While dr.Read = True
                    DeptName = dr.Item("Party_Dept_Nm")
                    TT_Date = Format(dr.Item("Inw_Iss_Dt"), "dd/MMM/yyyy")
                    L_Inw_Qty = dr.Item("Inw_Qty")
                    L_Iss_Qty = dr.Item("Iss_Qty")
                    L_IssR_Qty = dr.Item("Issr_Qty")
                    L_GP_Qty = dr.Item("Gp_Qty")
                    L_Clo_Qty = L_Opn_Qty + L_Inw_Qty - L_Iss_Qty + L_IssR_Qty + L_GP_Qty
                    sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " & _
                        "Values('" & Replace(DeptName, "'", "''") & "','" & TT_Date & "','" & L_Opn_Qty.ToString & "','" & L_Inw_Qty.ToString & "','" & L_Iss_Qty.ToString & "','" & L_IssR_Qty.ToString & "','" & L_GP_Qty.ToString & "','" & L_Clo_Qty.ToString & "')"
                    cn1.Execute(sql)
                    L_Opn_Qty = L_Clo_Qty
                Loop
            End If
            ' Once every row has been read and re-inserted, the reader's connection is closed.
            cn.Close()
            ' Rows are read in autono order, which follows the re-insertion order above rather
            ' than the staging order.
            sql = "select * from TempDb.Dbo.Rpt_TStock order by autono"
            rs.Open(sql, cn1, 1, 1)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            Else
                ' The SWIR layout rows are replaced on every run. The eight calls add one entry
                ' per Rpt_TStock column, each naming the column and its heading.
                cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
                Call Inst_RSet1("Party_Dept_Nm", "Party/Dept Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                ' The date column gets the format string DD-mm-yy, while the numeric quantity
                ' columns below get 0.00. The thirteenth argument is "Y" only for the four
                ' movement columns.
                Call Inst_RSet1("Inw_Iss_Dt", "Inw/Iss Dt", 10, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Call Inst_RSet1("Opn_Qty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "SWIR", "N", "")
                Call Inst_RSet1("Inw_Qty", "INW QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Call Inst_RSet1("Iss_Qty", "ISS QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Call Inst_RSet1("IssR_Qty", "ISSR QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Call Inst_RSet1("GP_Qty", "GP QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Call Inst_RSet1("Clo_Qty", "CLO QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "SWIR", "N", "")


                ' The layout is read back in AutoNo order and must be passed to Set_Repot_Format
                ' before any export call uses rs.
                sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
                rs1.Open(sql, cn1, 1, 1)

                If rs1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs1.Close()
                    rs.Close()
                    Exit Sub
                End If
                ks002Lib.Set_Repot_Format(rs1)
                ' ServerDate() is called before ServerDateTime is read for the print-out line t3
                ' in each branch below.
                iERepoFileName = "C:\temp1\2.html"
                ServerDate()
                ' ComboBox1 picks the output. WIN writes HTML and shows it in frmBrowser, DOS
                ' writes a text file and passes it to dpnt.exe, and EXCEL exports through ks002Lib. Any
                ' other text produces no output, though the rows stay in Rpt_TStock.
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, Chr(0), vbLf, Nothing, Nothing, Nothing, 8, "L")
                    frmBrowser.PL = "L"
                    frmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    ' The text report and the printing tool both use fixed paths under C:\Temp1,
                    ' and the tool receives the text file path followed by its own extra
                    ' arguments.
                    System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ' No file name is given to the Excel export. The same t1 to t5 heading lines
                    ' are passed as in the other two outputs.
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                ' Both recordsets are closed after the export on this path, just as the
                ' empty-layout exit above closes both before returning.
                rs.Close()
                rs1.Close()
            End If
        End If
    End Sub


End Class
End Namespace
