' Builds the issue-item-by-machine report in TempDb.Dbo.Rpt_IssItmMachineWise and leaves the
' report's SELECT in sql for the print handler. First it copies issue lines that are tied to a
' machine through TrnIssue.MachineId. Then each row gets a required quantity from that machine's
' parts list, and a machine count equal to issued over required. Reads use the SqlClient
' connection cn and every write goes through cn1, so updates can run while a reader on cn is still
' open. The table is emptied first, so each run sees only its own rows.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_IssueReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Filter clause built by the print handler, starting with WHERE and the date range. sumcost
    ''' reads this field directly. issitmmachinewise takes a parameter of the same name, which hides
    ''' the field inside that method.
    ''' </summary>
    Dim hfqry$

    ''' <summary>
    ''' hfqry must start with WHERE, because every query here appends " AND ..." straight after it.
    ''' An empty Dis001 selects the header-line path, where the rate is Amt / IssueQty. Otherwise
    ''' Dis001 is the per-line rate expression and Dis001_Join is the join that expression needs.
    ''' </summary>
    Private Sub issitmmachinewise(ByVal hfqry$, Optional ByVal Dis001$ = "", Optional ByVal Dis001_Join$ = "")
        Dim iss_rs As New ADODB.Recordset
        Dim itmwise_machine_rs As New ADODB.Recordset
        Dim reqQty, no_of_machine As Double
        sql = "delete from TempDb.Dbo.Rpt_IssItmMachineWise"
        cn1.Execute(sql)

        If Dis001 = "" Then
            ' Department joins three parts: the department name (blank when NONE), the machine id
            ' and the finish-goods code (each blank when '0'). Department STORES, machine M-5 and
            ' finish goods '0' give 'STORESM-5'. The inner join to TrnEQP keeps only lines whose
            ' MachineId equals a Series-DocNo pair.
            sql = "insert into TempDb.Dbo.Rpt_IssItmMachineWise(Series,IssNo,IssDt,DeptName,CostHead,ItemNo,ItemName,Iss_Qty,Rate,Amount,MachineID,MachineName)SELECT TrnIssue.Series,LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, " & "TrnIssue.IssueDt, (SELECT abc1 = CASE WHEN MstGen.Name = 'NONE' THEN '' ELSE MstGen.Name END) + (SELECT abc2 = CASE WHEN TrnIssue.MachineId = '0' THEN '' ELSE TrnIssue.MachineId END) + (SELECT abc3 = CASE WHEN TrnIssue.CdFinishGoods = '0' THEN '' ELSE TrnIssue.CdFinishGoods END) AS Department, " & "MstGen_1.Name AS CostHead,  MstItm.ItemNo, MstItm.ItemNmE AS ItemName, TrnIssueL.IssueQty, TrnIssueL.Amt / TrnIssueL.IssueQty AS Rate, TrnIssueL.Amt AS Amount,  " & "TrnEQP.EntNo AS MachineID, MstItm_1.ItemNmE AS MachineName " & " FROM TrnIssue INNER JOIN  MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN " & "TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN " & "MstGen MstGen_1 ON TrnIssueL.CostHead = MstGen_1.MstID INNER JOIN " & "MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN " & "TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN " & "MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem " & hfqry & " AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & Replace(branchno.ToString, "'", "''") & "' AND " & " MstGen.MstName = 'DEPARTMENT' AND MstGen_1.MstName = 'COST HEAD' " & "ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt, TrnIssue.CdIssueNo, TrnIssue.AutoNo"
        Else
            ' Gives one row per TrnSubIssueL line, with Amount equal to Issue times the Dis001
            ' rate. Here Department is the plain department name.
            sql = "insert into TempDb.Dbo.Rpt_IssItmMachineWise (Series,IssNo,IssDt,DeptName,CostHead,ItemNo,ItemName,Iss_Qty,Rate,Amount,MachineID,MachineName) " & "SELECT TrnIssue.Series, LTRIM(STR(TrnIssue.CdIssueNo)) AS IssNo, TrnIssue.IssueDt, MstGen.Name AS Department, MstGen_2.Name AS CostHead, " & "MstItm.ItemNo, MstItm.ItemNmE AS ItemName, TrnSubIssueL.Issue IssueQty, " & Dis001 & ", " & "TrnSubIssueL.Issue * " & Dis001 & " AS Amount, TrnEQP.EntNo AS MachineID, MstItm_1.ItemNmE AS MachineName " & "FROM TrnSubIssueL " & "INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo " & "INNER JOIN MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem " & "INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID " & "INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem " & "INNER JOIN MstGen MstGen_2 ON TrnIssueL.CostHead = MstGen_2.MstID " & "INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) " & "INNER JOIN MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem " & Dis001_Join & " " & hfqry & " AND " & "(TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & Replace(branchno, "'", "''") & "') AND " & "(MstGen.MstName = 'DEPARTMENT') AND (MstGen_2.MstName = 'COST HEAD') ORDER BY MstItm.ItemNmE, TrnIssue.IssueDt, TrnIssue.CdIssueNo, TrnIssue.AutoNo "
        End If

        cn1.Execute(sql)

        'For calculateing (No of Machine)

        sql = "SELECT MstEQPL.CdItem, SUM(MstEQPL.Qty) AS Qty, MstEQPL.ItemCode, " & "MstItm_1.ItemNmE, MstItm_2.ItemNo, MstItm_2.ItemNmE AS ItemName " & "FROM MstEQPL RIGHT OUTER JOIN " & "MstItm MstItm_1 INNER JOIN TrnEQP ON " & "MstItm_1.CdItem = TrnEQP.EQPNm INNER JOIN TrnIssueL INNER JOIN " & "TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo INNER JOIN " & "MstItm MstItm_2 ON TrnIssueL.CdItem = MstItm_2.CdItem ON " & "TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) = TrnIssue.MachineId ON " & "MstEQPL.CdItem = MstItm_1.CdItem AND " & " MstEQPL.ItemCode = MstItm_2.CdItem " & hfqry & " AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & Replace(branchno.ToString, "'", "''") & "' " & " GROUP BY MstEQPL.ItemCode, MstItm_1.ItemNmE, MstItm_2.ItemNo, MstItm_2.ItemNmE, MstEQPL.CdItem"
        ' Sums the MstEQPL quantity for each machine item and issued part. The right outer join
        ' keeps issued items that are missing from the machine's list, and their Qty comes back
        ' NULL.
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read()
            ' A NULL or blank sum counts as a required quantity of 0.
            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                reqQty = dr.GetDouble(1)
            Else
                reqQty = 0
            End If
            ' Updates every temp row with this item number and machine name, across all issues.
            ' The invariant culture keeps the decimal point a dot in the SQL text.
            sql = "update TempDb.Dbo.Rpt_IssItmMachineWise set Req_Qty='" & reqQty.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'" & " where ItemNo='" & Replace(dr.GetString(4).ToString, "'", "''") & "'" & " and MachineName='" & Replace(dr.GetString(3).ToString, "'", "''") & "'"
            cn1.Execute(sql)
        End While
        cn.Close()
        'ENd of calculation (No of Machine)

        'For calculateing (No of Machine)

        sql = "Select Iss_Qty,Req_Qty,ItemNo from TempDb.Dbo.Rpt_IssItmMachineWise"
        cmd = New SqlCommand(sql, cn)
        cn.Close()

        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If

        dr = cmd.ExecuteReader

        While dr.Read()

            ' Both quantities must be non-zero and not NULL before the ratio is taken.
            If Convert.ToString(dr.GetValue(0)) <> "0" And Not IsDBNull(dr.GetValue(0)) And Convert.ToString(dr.GetValue(1)) <> "0" And Not IsDBNull(dr.GetValue(1)) Then

                ' The update below works out Iss_Qty / Req_Qty in SQL for every row of the item
                ' where both are non-zero. Issued 10 against required 4 gives 2.5.
                no_of_machine = dr.GetDouble(0) / dr.GetDouble(1)
                sql = "update TempDb.Dbo.Rpt_IssItmMachineWise set NoOfMachine=Iss_Qty/Req_Qty" & " where ItemNo='" & Replace(dr.GetString(2).ToString, "'", "''") & "'" & " and Iss_Qty<>0 and Req_Qty<>0"
                cn1.Execute(sql)


            Else

                ' This branch takes whichever column read as "0", so the value written is 0.
                If Convert.ToString(dr.GetValue(0)) <> "0" And Not IsDBNull(dr.GetValue(0)) Then
                    no_of_machine = dr.GetDouble(1)
                Else
                    no_of_machine = dr.GetDouble(0)
                End If

                sql = "update TempDb.Dbo.Rpt_IssItmMachineWise set NoOfMachine='" & no_of_machine.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'" & " where ItemNo='" & Replace(dr.GetString(2).ToString, "'", "''") & "'" & " and (ISNULL(Iss_Qty,0)=0 or ISNULL(Req_Qty,0)=0)"
                cn1.Execute(sql)

            End If

        End While
        cn.Close()
        ' These column names match the ItmIssMacRpt layout rows, and the caller opens this query
        ' as the report.
        sql = "Select Series + '-' + LTRIM(STR(IssNo)) As IssNo,IssDt,DeptName,CostHead,ItemNo,ItemName,Iss_Qty,Rate,Amount,MachineID,MachineName,NoOfMachine From TempDb.Dbo.Rpt_IssItmMachineWise"
        itmwise_machine_rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' The recordset is used only to test for rows and is closed on both paths.
        If itmwise_machine_rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            itmwise_machine_rs.Close()
            Exit Sub
        End If
        itmwise_machine_rs.Close()

    End Sub
End Class
End Namespace
