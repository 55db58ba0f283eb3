' Works out an item's stock on the issue date and rebuilds its FIFO allocation of issues against
' receipt lines. Stock_Calculation sets the shared Final_Stock from receipt, issue and return
' totals up to the date in mktissuedt. GenerateItemFifo runs item_FIFo_ISS only when the item has
' no return entries. item_FIFo_ISS zeroes the receipt-line counters, walks issues by date, and
' spreads each over receipt lines in autono order, recording each portion in TrnSubIssueL. With
' "s" it then fills in the reference columns and deletes the old allocation rows.
Imports System.Data.SqlClient
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the shared Final_Stock to receipts minus issues plus returns, each counted up to the
    ''' issue date or with no date. For example, 100 approved, 30 issued and 5 returned gives 75.
    ''' </summary>
    Private Sub Stock_Calculation(ByVal cditem As Object)
        ' this sub. find our item stock in issueqty function all 
        ' transaction used
        Try
            ' Reset first because each later query adjusts the value. If a query throws, the total
            ' so far is kept and the error is shown.
            Final_Stock = 0
            ' Receipt lines add their approved quantity and prior-year returns and subtract
            ' prior-year issues.
            sql = "select SUM(Isnull(TrnMINL.Approvedqty,0)+Isnull(PreYearReturn,0)-isnull(TrnMINL.PreYearIssue,0)) from trnminl where iseditdel='c' and cditem=@cditem" & "  AND (MIN_dt <= @dt or MIN_dt is Null)"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", cditem.ToString)
            cmd.Parameters.AddWithValue("@dt", VB6.Format(mktissuedt.Text, "dd/mmm/yyyy"))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                Final_Stock = Val(dr(0))
            End If
            ' Issued quantity comes from the allocation rows in TrnSubIssueL, filtered by the
            ' parent issue's MINdt.
            sql = "select isnull(sum(TrnSubIssueL.PQty),0) from TrnSubIssueL Inner Join TrnIssue On TrnSubIssuel.Entno=TrnIssue.EntNo where cditem=@cditem and iseditdel='c'" & " AND (MINdt <= @dt or MINdt is Null)"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", cditem.ToString)
            cmd.Parameters.AddWithValue("@dt", VB6.Format(mktissuedt.Text, "dd/mmm/yyyy"))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                Final_Stock = Final_Stock - Val(dr(0))
            End If

            ' Returned quantity goes back into stock.
            sql = "select isnull(sum(TrnReturnL.RetQty),0)  from TrnReturnL inner  join TrnReturn on TrnReturnL.entno = TrnReturn.entno where TrnReturnL.cditem=@cditem" & " and iseditdel='c'" & " AND (Retdt <= @dt or Retdt is Null)"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", cditem.ToString)
            cmd.Parameters.AddWithValue("@dt", VB6.Format(mktissuedt.Text, "dd/mmm/yyyy"))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                Final_Stock = Final_Stock + Val(dr(0))
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Once an item cell gets focus, the date controls are disabled, so the date that
    ''' Stock_Calculation reads from mktissuedt stays fixed.
    ''' </summary>
    Private Sub gridtxtitemcode_TGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtitemcode.TGotFocus
        mktissuedt.Enabled = False
        dtpickerissuedt.Enabled = False
    End Sub
    Private Sub gridtxtitemname_TGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtitemname.TGotFocus
        mktissuedt.Enabled = False
        dtpickerissuedt.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the allocation only when the item has no return entries. Returns are counted from
    ''' its return lines whatever their date.
    ''' </summary>
    Private Sub GenerateItemFifo(ByVal CdItem As Integer)
        Dim i As Double = 0
        sql = "select isnull(sum(retqty),0) from trnreturnl inner join trnreturn on trnreturnl.entno=trnreturn.entno where cditem='" & CdItem.ToString & "' and iseditdel='c'       "
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            i = dr(0)
        End If
        ' Any returned quantity above zero blocks the rebuild. The user is told to issue the item
        ' again after a rebuild.
        If i > 0 Then
            MsgBox("Item Has Issue Return Entry , Can't Regenerate FIFO Entry")
            Exit Sub
        Else

            item_FIFo_ISS(CdItem, "s")
            MsgBox("Stock Generated... Please Try Again To Issue Same Item")
        End If

    End Sub
    ''' <summary>
    ''' A cditem of "0" means no item was chosen, and the prompt shows only in "s" mode. Only "s"
    ''' mode fills in the reference columns and removes the old rows.
    ''' </summary>
    Private Sub item_FIFo_ISS(Optional ByVal cditem As String = "0", Optional ByVal sm As String = "s")
        Dim newrt As Double
        If cditem = "0" Then
            If sm = "s" Then
                MsgBox("Please Select Item Name..")
            End If
        Else

            Me.Text = cditem
            ' Quotes are doubled because the code is joined straight into the SQL text below.
            cditem = cditem.Replace("'", "''")
            Dim i As Integer
            i = 0
            ' Zeroes the issued and reissued counters on every receipt line, so remaining stock is
            ' worked out again from scratch.
            sql = "Update trnminl set Issueunitqty=0, IssrQty=0 where cditem='" & cditem.ToString & "'"
            cn1.Execute(sql)
            ' Old allocation rows are marked tmp=0. New rows get tmp=1, which tells the two sets
            ' apart until the final delete.
            sql = "update trnsubissuel set atonominl=0, tmp=0 where cditem='" & cditem.ToString & "'"
            cn1.Execute(sql)

            ' Issues are taken in issue-date order, so earlier issues use up the oldest stock
            ' first.
            sql = "SELECT TrnIssueL.IssueQty AS PQTY,TrnIssueL.EntNo FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo"
            sql = sql + " WHERE  (TrnIssue.IsEditDel = 'c') AND (TrnIssueL.CdItem = '" & cditem.ToString & "') and TrnIssueL.IssueQty is not null order by TrnIssue.IssueDt"
            'Here a Pqty Variable Use , Collect Issue Qty for Every Entry
            If RsIss.State = 1 Then RsIss.Close()
            RsIss.Open(sql, cn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            ' qt sums every quantity allocated across all issues.
            qt = 0

            While (Not RsIss.EOF())
                Qty = (RsIss.Fields("pqty").Value).ToString
                '**** Issue Qty in a Variable Qty
                If Rs.State = 1 Then Rs.Close()
                ' Reopened for each issue so that Issueunitqty, raised by earlier issues, lowers
                ' each line's remaining stock. Only lines with stock left and an approved quantity
                ' are listed, oldest autono first.
                sql = "SELECT isnull(approvedqty,0) + isnull(IssRQty,0) + isnull(PreYearReturn,0) - isnull(Issueunitqty,0) - isnull(PreYearIssue,0) as stock, EntNo, AutoNo, newrate, rate FROM TrnMINL WHERE (CdItem = '" & cditem.ToString & "') AND (IsEditDel = 'c') and isnull(approvedqty,0) + isnull(IssRQty,0) + isnull(PreYearReturn,0) - isnull(Issueunitqty,0) - isnull(PreYearIssue,0)>0 and isnull(approvedqty,0)>0 ORDER BY autono "
                Rs.Open(sql, cn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                'Here is the Critical Problem is Description that below.

                'Total Stock >= qty that PPP 
                'if qty is less then total stock of smaller autono Then its Stock substract with issue qty and make Zero
                'Ex.PPP Qty is 100 , there are Three Stock Enries of PPP , Autono 1 is 25 , 2 is 10 , and 3 is 500
                'Now Here it is Assume that the Qty Less then 100 then in autono 1 stock , autono 1 stock Emply that 25 take issue and 
                'Next autono 2 Stock Take another Another Stock It seems it Enties continue until other 75 Issue Qty conplete.
                'If show it in Databaze it seems that Autono 1 totalstock=0 and issue =25 , Autono 2 Totalstock 0  , Issue = 10 Autono 3 total stock = 490 issue 75
                'Items Issue Link Any of Stock transaction like Min, Return , Issue , or other any stock edit function
                'Here a Rs recordset use fot Stock calculation. Two Sql. Use it

                While (Not Rs.EOF())
                    ' A newrate of 0 falls back to the line's original rate.
                    newrt = CDbl(IIf(Rs.Fields("newrate").Value = 0, Rs.Fields("rate").Value, Rs.Fields("newrate").Value))
                    ' The line covers what is left of the issue. It takes the whole remainder and
                    ' the search for this issue stops.
                    If Rs.Fields(0).Value >= Qty Then
                        sql = "Update trnminl set Issueunitqty=Issueunitqty+" & Qty.ToString & " where trnminl.autono='" & (Rs.Fields("AutoNo").Value).ToString & "'"
                        cn1.Execute(sql)
                        sql = "insert into TrnSubIssueL(EntNo,CdItem,IssueStock,Issue, Pqty,AtoNoMinl,tmp,rate,prate) values  ('" & (RsIss.Fields(1).Value).ToString & "','" & cditem.ToString & "','" & Qty.ToString & "','" & Qty.ToString & "','" & Qty.ToString & "','" & (Rs.Fields("autono").Value).ToString & "','" & "1" & "','" & newrt.ToString & "','" & newrt.ToString & "')"
                        cn1.Execute(sql)
                        qt = qt + Qty
                        Qty = 0
                        Rs.Close()
                        Exit While
                    Else
                        ' The line cannot cover the rest. All its remaining stock is taken and the
                        ' loop moves to the next line. For example, an issue of 40 against lines
                        ' holding 15 and 60 takes 15 here, then 25 from the second line.
                        cn1.Execute("Update trnminl set Issueunitqty=Issueunitqty+" & (Rs.Fields(0).Value).ToString & " where trnminl.autono='" & (Rs.Fields("AutoNo").Value).ToString & "'")
                        sql = "insert into TrnSubIssueL(EntNo,CdItem,IssueStock,Issue,pqty,AtoNoMinl,tmp,rate,prate) values  ('" & (RsIss.Fields(1).Value).ToString & "','" & cditem.ToString & "','" & (Rs.Fields(0).Value).ToString & "','" & (Rs.Fields(0).Value).ToString & "','" & (Rs.Fields(0).Value).ToString & "','" & (Rs.Fields("autono").Value).ToString & "','" & "1" & "','" & newrt.ToString & "','" & newrt.ToString & "')"
                        cn1.Execute(sql)
                        Qty = Qty - Rs.Fields(0).Value
                        qt = qt + Rs.Fields(0).Value
                        ' If the lines run out first, the loop ends with Qty still above zero, and
                        ' that part of the issue is left unallocated.
                        Rs.MoveNext()
                    End If
                End While
                RsIss.MoveNext()
            End While
            RsIss.Close()

            If sm = "s" Then
                ' The next queries copy details onto each new allocation row from the receipt line
                ' it was drawn from: purchase-order entry, receipt number and receipt date.
                sql = "update trnsubissuel set poentno=(select poentno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 and trnsubissuel.cditem='" & cditem.ToString & "') where trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)
                sql = "update trnsubissuel set minno=(select Entno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 and trnsubissuel.cditem='" & cditem.ToString & "')where trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)

                sql = "update trnsubissuel set mindt=(select trnmin.mindt from trnmin inner join trnminl on trnminl.entno=trnmin.entno where trnminl.autono=trnsubissuel.atonominl and trnsubissuel.tmp=1 and trnsubissuel.cditem='" & cditem.ToString & "') where trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)
                ' Marks the new rows as allocated FIFO.
                sql = "update trnsubissuel set fifolifo='FIFO' WHERE TMP=1 and trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)
                ' Builds the purchase-order label from its series and number.
                sql = " update trnsubissuel set PONOSEREIS=(SELECT TrnPurchaseOrder.Series + ' ' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS ponoseries"
                sql = sql & " from trnpurchaseorder where trnsubissuel.poentno=TrnPurchaseOrder.entno and trnsubissuel.tmp=1 and trnsubissuel.cditem='" & cditem.ToString & "') where trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)
                cn1.Execute("update trnsubissuel set ISSRETURN=0 WHERE TMP=1 and trnsubissuel.cditem='" & cditem.ToString & "'")

                ' Cost head comes from the matching issue line of the same entry and item.
                sql = "update trnsubissuel set CostHead=(select trnissuel.costhead from trnissuel where trnsubissuel.entno=trnissuel.entno and trnsubissuel.cditem=trnissuel.cditem ) where trnsubissuel.cditem='" & cditem.ToString & "'"
                cn1.Execute(sql)

                ' Drops the old allocation rows, leaving only those from this run.
                cn1.Execute("Delete from trnsubissuel where cditem='" & cditem.ToString & "' and tmp =0")
            End If
        End If
    End Sub
End Class
End Namespace
