' Saves one stock issue entered on the form. It writes a header row to TrnIssue, one TrnIssueL row
' per MSF1 grid line and one TrnSubIssueL row per MSF3 lot line, then adds the issued quantities
' to the matching TrnMINL rows. Every write goes through CmdCommit on ConCommit inside the single
' transaction Trans. Master-data lookups run on the separate connection cn, outside that
' transaction. Each stage is appended to the text file at Issfileloc through ks002Lib.Appendtxt.
' After the commit, Update_Min runs; on success the form can print, is cleared and its series list
' is refilled.
Imports System.Data.OleDb
Imports System.data.sqlclient
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System
Imports System.Data
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form
    Public Sub insertproc()
        Try
            '+++Added on 01/09/2011-------- TO LOG THE HISTORY OF USER TO OPEN THIS FORM.
            LogForIssue()
            '+++End of code--------------------------------------------------------------------
            ks002Lib.Appendtxt(Issfileloc, vbCrLf + vbCrLf)
            ' Writes a heading for this issue into the log file, built from the series box, the
            ' issue number and the issue date text, so the statements logged after it can be
            ' traced to this issue.
            ks002Lib.Appendtxt(Issfileloc, "ISSUE NO: " + gridtxtissueseries.TextBox1.Text.Trim() + "-" + txtissueno.Text.ToString() + " ISSUE DATE: " + mktissuedt.Text + vbCrLf)
            ' State 0 is ConnectionState.Closed, so ConCommit is opened only when needed. The
            ' transaction is attached to CmdCommit here, before any write, and every later insert
            ' and update reuses that one command so all of them commit or roll back together.
            If ConCommit.State = 0 Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans
            ' Checks whether the entry number in txtcode already exists in TrnIssue. This runs on
            ' cn, so it does not see the transaction. When a row is found, codegenerate and
            ' fillseries are called and the slip number is rebuilt as series-issue number. All of
            ' this happens before the header insert reads txtcode and txtissueno.
            cmd = New SqlCommand("select EntNo from TrnIssue where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ' Closing before opening keeps Open from failing when cn was left open. It also closes
            ' any reader still open from an earlier lookup, because cn can serve only one open
            ' reader at a time.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                cn.Close()
                Call codegenerate()
                Call fillseries()
                txtslipno.Text = gridtxtissueseries.TextBox1.Text.ToString + "-" + txtissueno.Text.ToString
            End If
            cn.Close()
            ' The issue target chosen in cmbtype decides what these strings hold. Machineid goes
            ' to the CdDept column and lstslno goes to the MachineId column. Assigning 0 stores
            ' the text "0".
            Dim Machineid As String = "", lstslno As String = "", departid As String = "", Issueby As String = "", Issueto As String = "", sng As String = ""
            Dim sp As String = "", a As String, finishgoodsid As String = ""
            finishgoodsid = ""
            ' Only these four type texts set the codes. Any other text leaves Machineid, lstslno
            ' and finishgoodsid as empty strings in the header insert.
            If cmbtype.Text = "Machine" Then
                lstslno = gridtxtmachineid.TextBox1.Text
                Machineid = 0
                finishgoodsid = 0
            ElseIf cmbtype.Text = "FinishGoods" Then
                finishgoodsid = gridtxtfinishgoodsid.TextBox1.Text
                Machineid = 0
                lstslno = 0
            ElseIf cmbtype.Text = "Department" Then
                ' Turns the department name into its mstgen id. If no row matches, Machineid stays
                ' an empty string while lstslno is still set to "0".
                cmd = New SqlCommand("select MstId from mstgen where name = @name and mstname='DEPARTMENT'", cn)
                cmd.Parameters.AddWithValue("@name", griddepart.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' A value counts as missing when it is DBNull or a single space. VB's And
                    ' evaluates both sides, so both tests always run. A missing value falls back
                    ' to 0.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        Machineid = dr.GetInt32(0)
                    Else
                        Machineid = 0
                        finishgoodsid = 0
                    End If
                End If
                lstslno = "0"
                cn.Close()
            ElseIf cmbtype.Text = "GatePass" Then
                Machineid = 0
                finishgoodsid = 0
                lstslno = 0
            End If
            ' Looks up the issuing employee's empid by name. If the name is not in MstEmp, Issueby
            ' stays an empty string rather than "0".
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    Issueby = dr.GetInt64(0)
                Else
                    Issueby = "0"
                End If
            End If
            cn.Close()
            ' The same name-to-empid lookup for the receiving employee, with the same empty-string
            ' result when no row matches.
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueto.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    Issueto = dr.GetInt64(0)
                Else
                    Issueto = "0"
                End If
            End If
            cn.Close()
            Dim issdt As String, n As Integer, x As Integer, slno As String, M As Integer, operation As String
            Dim N1 As Integer, N2 As Integer, M2 As Integer
            Dim oper As String, unit As String
            Dim I As Integer, K As Integer, P As Integer

            Dim pono As Integer
            ' The issue date is re-formatted as text in day/abbreviated-month/year order and
            ' passed as text to both the header and the line inserts.
            issdt = VB6.Format(mktissuedt.Text, "dd/mmm/yyyy")
            slno = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
            '---------------------Issue Total qty-------------------
            Dim allissueqty As Double = 0
            ' Rows run from 1 to Rows-2, skipping header row 0 and the final grid row. Val turns
            ' blank or non-numeric text into 0. Example: Rows = 5 sums rows 1 to 3, so values 10,
            ' "", 2.5 give 12.5. The total is sent as the header's Amount.
            For n = 1 To MSF1.Rows - 2
                allissueqty = allissueqty + Val(MSF1.TextMatrix(n, 15))
            Next
            '-----------Insert Main Table-------
            CmdCommit.CommandText = "insert into TrnIssue(" & _
                                           "EntNo,Series," & _
                                           "CdIssueNo," & _
                                           "IssueDt,SlipNo,CdDept," & _
                                           "IssueHead,FifoLifo," & _
                                           "MachineId," & _
                                           "Remks,IssueBy,IssuetoCd," & _
                                           "CdUser,Host,IsEditDel,data,Branchno,SysStatus,Amount,IssueTyp,CdFinishGoods)" & _
                                          " values(@EntNo,@Series,@CdIssueNo,@IssueDt,@SlipNo,@CdDept,@IssueHead,@FifoLifo,@MachineId," & _
                                          "@Remks,@IssueBy,@IssuetoCd," & _
                                          "@CdUser,@Host,'C','ISS',@Branchno,'N',@Amount,@IssueTyp,@CdFinishGoods)"
            ' CmdCommit is reused for every statement, so its parameters are cleared before each
            ' new command text. Otherwise stale parameters from the previous statement would stay
            ' on the command.
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtissueseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@CdIssueNo", txtissueno.Text)
            CmdCommit.Parameters.AddWithValue("@IssueDt", issdt)
            CmdCommit.Parameters.AddWithValue("@SlipNo", txtslipno.Text)
            ' Machineid holds the department id from the Department branch, or "0" for the other
            ' types.
            CmdCommit.Parameters.AddWithValue("@CdDept", Machineid.ToString)
            CmdCommit.Parameters.AddWithValue("@IssueHead", CmbIssHd.Text)
            CmdCommit.Parameters.AddWithValue("@FifoLifo", cmblifofifo.Text & " ")
            CmdCommit.Parameters.AddWithValue("@MachineId", lstslno.ToString)
            CmdCommit.Parameters.AddWithValue("@Remks", txtremarks.Text)
            CmdCommit.Parameters.AddWithValue("@IssueBy", Issueby.ToString)
            CmdCommit.Parameters.AddWithValue("@IssuetoCd", Issueto.ToString)
            CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode) & "")
            CmdCommit.Parameters.AddWithValue("@Host", Convert.ToString(host1) & "")
            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@Amount", allissueqty.ToString)
            CmdCommit.Parameters.AddWithValue("@IssueTyp", ty & "")
            CmdCommit.Parameters.AddWithValue("@CdFinishGoods", finishgoodsid.ToString)
            CmdCommit.Connection = ConCommit
            ' ins is overwritten by each later line insert. Its final value is the row count of
            ' whichever insert ran last.
            ins = CmdCommit.ExecuteNonQuery()
            '-------------Insert Issue Sub table---------------------------------------------------
            P = MSF1.Rows
            ' P counts the data rows still to write and M is the grid row being written. With Rows
            ' = 5, the loop writes rows 1, 2 and 3.
            P = P - 2
            M = 1
            While P > 0
                ' Turns this line's cost-head name in column 13 into its mstgen id.
                cmd = New SqlCommand("select MstID from mstgen where name= @name and mstname='COST HEAD'", cn)
                cmd.Parameters.AddWithValue("@name", MSF1.TextMatrix(M, 13))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' A cost head name not found in mstgen leaves operation empty for this row.
                operation = ""
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        operation = dr.GetInt32(0)
                    Else
                        operation = ""
                    End If
                End If
                cn.Close()
                ks002Lib.Appendtxt(Issfileloc, "Item Name: " & MSF1.TextMatrix(M, 4) + vbCrLf)
                a = "insert into TrnIssueL(EntNo,CdItem,Unit,Stock,IssueNo,IssueSeries,IssueQty,IssueDt,Amt,CostHead,Pqty) values(@EntNo,@CdItem,@Unit,@Stock,@IssueNo,@IssueSeries,@IssueQty,@IssueDt,@Amt,@CostHead,@Pqty)"
                CmdCommit.CommandText = a
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                ' Columns used from MSF1: 16 item code, 6 unit, 9 stock, 11 issue quantity and 15
                ' amount. The issue quantity is also stored as Pqty.
                CmdCommit.Parameters.AddWithValue("@CdItem", MSF1.TextMatrix(M, 16))
                CmdCommit.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(M, 6))
                CmdCommit.Parameters.AddWithValue("@Stock", MSF1.TextMatrix(M, 9))
                CmdCommit.Parameters.AddWithValue("@IssueNo", txtissueno.Text)
                CmdCommit.Parameters.AddWithValue("@IssueSeries", gridtxtissueseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@IssueQty", MSF1.TextMatrix(M, 11))
                CmdCommit.Parameters.AddWithValue("@IssueDt", issdt)
                CmdCommit.Parameters.AddWithValue("@Amt", MSF1.TextMatrix(M, 15))
                CmdCommit.Parameters.AddWithValue("@CostHead", operation.ToString())
                CmdCommit.Parameters.AddWithValue("@Pqty", MSF1.TextMatrix(M, 11))
                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery()
                ' Only the SQL text is logged, not the parameter values.
                ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
                If MSF1.TextMatrix(M, 6) = MSF1.TextMatrix(M, 7) Then
                    ' Called once per line, after that line's insert, with the item from column 2
                    ' and the issue quantity from column 11.
                    Stockcalculate("ISS", "I", MSF1.TextMatrix(M, 2), MSF1.TextMatrix(M, 11), MSF1.TextMatrix(M, 11), 0, 0)
                Else
                    Stockcalculate("ISS", "I", MSF1.TextMatrix(M, 2), MSF1.TextMatrix(M, 11), MSF1.TextMatrix(M, 11), 0, 0)
                End If
                P = P - 1
                M = M + 1
            End While

            '-----------------Insert Sub Details Table--------------------------------------------
            Dim I1 As Integer
            Dim minno As String = "", purchrate As Long
            n = MSF3.Rows
            n = n - 2
            ' VB names are not case-sensitive, so m is the same variable as M from the previous
            ' loop and is reset here to the first MSF3 row.
            m = 1
            Dim Contspec As String
            Dim minsrl As Integer, baseqty As String, cono As String, lastitemcd As Integer
            operation = ""
            minsrl = 0
            While n > 0
                ' MSF3 lot rows are taken to be grouped by item in the same order as the MSF1
                ' lines. Each change of item code in column 2 moves minsrl to the next MSF1 row,
                ' whose cost head is then used. Example: items 7, 7, 9 give minsrl 1, 1, 2.
                ' lastitemcd starts at 0, so the first row always counts as a change.
                If MSF3.TextMatrix(m, 2) <> lastitemcd Then
                    lastitemcd = MSF3.TextMatrix(m, 2)
                    minsrl = minsrl + 1
                    cmd = New SqlCommand("select MstID from mstgen where name= @name and mstname='COST HEAD'", cn)
                    cmd.Parameters.AddWithValue("@name", MSF1.TextMatrix(minsrl, 13))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' Unlike the first loop, operation is not reset before this lookup. A
                    ' cost-head name not found in mstgen leaves the previous item's value in
                    ' place.
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            operation = dr.GetInt32(0)
                        Else
                            operation = ""
                        End If
                    End If
                End If
                ' Columns used from MSF3: 2 item, 4 stock, 6 issue stock, 8 issued quantity, 10
                ' rate, 12 MIN date, 17 MIN entry number, 16 CrNo, 18 PO series, 20 PO entry
                ' number and 13 MIN line number (AtoNoMinl). Pqty and Prate repeat the quantity
                ' and rate.
                a = "insert into TrnSubIssueL(EntNo,CdItem,Stock,IssueStock,Issue,Rate,MINDt,MINNo,CrNo,FifoLifo,PONOSEREIS,Pqty,Prate,POENTNO,AtoNoMinl, CostHead) values(@EntNo,@CdItem,@Stock,@IssueStock,@Issue,@Rate,@MINDt,@MINNo,@CrNo,@FifoLifo,@PONOSEREIS,@Pqty,@Prate,@POENTNO,@AtoNoMinl,@CostHead)"
                CmdCommit.CommandText = a
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@CdItem", MSF3.TextMatrix(m, 2))
                CmdCommit.Parameters.AddWithValue("@Stock", MSF3.TextMatrix(m, 4))
                CmdCommit.Parameters.AddWithValue("@IssueStock", MSF3.TextMatrix(m, 6))
                CmdCommit.Parameters.AddWithValue("@Issue", MSF3.TextMatrix(m, 8))
                CmdCommit.Parameters.AddWithValue("@Rate", MSF3.TextMatrix(m, 10))
                CmdCommit.Parameters.AddWithValue("@MINDt", VB6.Format(MSF3.TextMatrix(m, 12), "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@MINNo", MSF3.TextMatrix(m, 17))
                CmdCommit.Parameters.AddWithValue("@CrNo", MSF3.TextMatrix(m, 16))
                CmdCommit.Parameters.AddWithValue("@FifoLifo", cmblifofifo.Text)
                CmdCommit.Parameters.AddWithValue("@PONOSEREIS", MSF3.TextMatrix(m, 18))
                CmdCommit.Parameters.AddWithValue("@Pqty", MSF3.TextMatrix(m, 8))
                CmdCommit.Parameters.AddWithValue("@Prate", MSF3.TextMatrix(m, 10))
                CmdCommit.Parameters.AddWithValue("@POENTNO", MSF3.TextMatrix(m, 20))
                CmdCommit.Parameters.AddWithValue("@AtoNoMinl", MSF3.TextMatrix(m, 13))
                CmdCommit.Parameters.AddWithValue("@CostHead", operation.ToString())
                ks002Lib.Appendtxt(Issfileloc, a.ToString() + vbCrLf)
                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery()
                n = n - 1
                m = m + 1
            End While
            '-----------------Integration with purchase------------------------------------------------
            a = "Set Transaction Isolation Level Read Uncommitted select entno from trnsubissuel where entno=@EntNo and atonominl=0 "
            cmd = New SqlCommand(a, cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString())
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("Data not Inserted...")
                ' Removes this host's 'issue' row for the current database from the tempdb table.
                ' host_name() is evaluated on the server for the cn session.
                sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='issue' and host=host_name()"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@db", DbName & "")
                cmd.Connection = cn
                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
                ' Exit Sub returns without committing. Closing ConCommit with the transaction
                ' still open discards every row written so far. The Finally block below still
                ' runs.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
                Exit Sub
            End If
            I1 = MSF3.Rows
            Dim Tkval As Double = 0
            I1 = I1 - 2
            I = 1
            ' A second pass over the same MSF3 rows adds each lot's issued quantity to its receipt
            ' line in TrnMINL.
            While I1 > 0

                ' Looks for the MIN line by MIN entry (column 17), item (column 2) and PO entry
                ' (column 20). Only headers whose iseditdel is 'C' are matched. When none matches,
                ' the Else branch retries without the PO and status conditions.
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT dbo.TrnMINL.AutoNo FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo where TrnMin.EntNo=@EntNo and TrnMinl.CdItem=@CdItem AND dbo.TrnMINL.POEntNo =@POEntNo   and TrnMin.iseditdel='C'", cn)
                cmd.Parameters.AddWithValue("@EntNo", MSF3.TextMatrix(I, 17))
                cmd.Parameters.AddWithValue("@CdItem", MSF3.TextMatrix(I, 2))
                cmd.Parameters.AddWithValue("@POEntNo", MSF3.TextMatrix(I, 20))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        ' The Int32 AutoNo is kept as text in minno and later passed as the
                        ' @AutoNo parameter.
                        minno = dr.GetInt32(0)
                    Else
                        minno = 0

                    End If
                    cn.Close()
                    Dim RecdQty As Double = 0, PurchIssueQty As Double = 0
                    ' Reads the line's current issued quantity, received quantity and
                    ' purchase-side issued quantity. Null or single-space values become 0, and a
                    ' missing row leaves all three at 0.
                    a = "Set Transaction Isolation Level Read Uncommitted select Issueunitqty,dbo.TrnMINL.RecdQty,Purchissueqty from  TrnMINL where autono=@autono"
                    cmd = New SqlCommand(a, cn)
                    cmd.Parameters.AddWithValue("@autono", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a.ToString() + vbCrLf)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            Tkval = dr.GetDouble(0)
                        Else
                            Tkval = 0
                        End If
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            RecdQty = dr.GetDouble(1)
                        Else
                            RecdQty = 0
                        End If
                        If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                            PurchIssueQty = dr.GetDouble(2)
                        Else
                            PurchIssueQty = 0
                        End If
                    End If
                    cn.Close()
                    Dim NewPurchIssueQty As Double = 0
                    ' The lot's issued quantity from column 8 is added to the line's running
                    ' total. Example: Issueunitqty 40 plus a lot issue of 5 stores 45.
                    Tkval = Tkval + Val(MSF3.TextMatrix(I, 8))
                    ks002Lib.Appendtxt(Issfileloc, "Tkval: " & Tkval.ToString + vbCrLf)
                    ' With no purchase-side figure yet, the new value starts from the received
                    ' quantity, otherwise from the stored figure. Column 21 is subtracted in both
                    ' cases. Example: RecdQty 100, column 21 = 10 gives 90, and a stored 60 gives
                    ' 50.
                    If PurchIssueQty = 0 Or PurchIssueQty = 0 Then
                        NewPurchIssueQty = RecdQty - Val(MSF3.TextMatrix(I, 21))
                    Else
                        NewPurchIssueQty = PurchIssueQty - Val(MSF3.TextMatrix(I, 21))
                    End If
                    a = "update TrnMINL set Issueunitqty=@Issueunitqty,Purchissueqty=@Purchissueqty where TrnMINL.AutoNo=@AutoNo"
                    CmdCommit.CommandText = a
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@Issueunitqty", Tkval.ToString())
                    CmdCommit.Parameters.AddWithValue("@Purchissueqty", NewPurchIssueQty.ToString())
                    CmdCommit.Parameters.AddWithValue("@AutoNo", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    ' For an item whose Unit name equals the name of its purchase unit in the UNIT
                    ' master, the purchase-side quantity is set equal to the issue quantity and
                    ' NewUrate is copied from NewRate. The value from the update just above is
                    ' then replaced.
                    a = "update  TrnMINL set  Purchissueqty = Issueunitqty ,  NewUrate = NewRate  FROM MstItm, MstGen, TrnMINL WHERE MstGen.MstName = 'UNIT' AND TrnMINL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name And TrnMINL.AutoNo=@AutoNo"
                    CmdCommit.CommandText = a
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@AutoNo", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                Else
                    cn.Close()
                    a = "Set Transaction Isolation Level Read Uncommitted SELECT AutoNo FROM dbo.TrnMINL WHERE CdItem = @CdItem AND EntNo = @EntNo"
                    cmd = New SqlCommand(a, cn)
                    cmd.Parameters.AddWithValue("@CdItem", MSF3.TextMatrix(I, 2))
                    cmd.Parameters.AddWithValue("@EntNo", MSF3.TextMatrix(I, 17))
                    ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
                    cn.Open()
                    ' Both values are reset so that a missing TrnMINL row sends AutoNo 0 and a
                    ' starting total of 0 to the updates below.
                    minno = 0
                    Tkval = 0
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            minno = dr.GetInt32(0)
                        Else
                            minno = 0
                        End If
                    End If
                    cn.Close()
                    Dim RecdQty As Double = 0, PurchIssueQty As Double = 0
                    a = "Set Transaction Isolation Level Read Uncommitted select Issueunitqty,dbo.TrnMINL.RecdQty,Purchissueqty from  TrnMINL where autono=@autono"
                    cmd = New SqlCommand(a, cn)
                    cmd.Parameters.AddWithValue("@autono", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a.ToString() + vbCrLf)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            Tkval = dr.GetDouble(0)
                        Else
                            Tkval = 0
                        End If
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            RecdQty = dr.GetDouble(1)
                        Else
                            RecdQty = 0
                        End If
                        If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                            PurchIssueQty = dr.GetDouble(2)
                        Else
                            PurchIssueQty = 0
                        End If
                    End If
                    cn.Close()
                    Dim NewPurchIssueQty As Double = 0
                    ' Same accumulation as the first branch: the stored issued quantity plus
                    ' column 8 of this lot row.
                    Tkval = Tkval + Val(MSF3.TextMatrix(I, 8))
                    ks002Lib.Appendtxt(Issfileloc, "tkval: " & Tkval.ToString + vbCrLf)
                    If PurchIssueQty = 0 Or PurchIssueQty = 0 Then
                        NewPurchIssueQty = RecdQty - Val(MSF3.TextMatrix(I, 21))
                    Else
                        NewPurchIssueQty = PurchIssueQty - Val(MSF3.TextMatrix(I, 21))
                    End If
                    a = "update TrnMINL set Issueunitqty=@Issueunitqty,Purchissueqty=@Purchissueqty where TrnMINL.AutoNo=@AutoNo"
                    CmdCommit.CommandText = a
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@Issueunitqty", Tkval.ToString())
                    CmdCommit.Parameters.AddWithValue("@Purchissueqty", NewPurchIssueQty.ToString())
                    CmdCommit.Parameters.AddWithValue("@AutoNo", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a.ToString() + vbCrLf)
                    CmdCommit.Connection = ConCommit
                    x = CmdCommit.ExecuteNonQuery()
                    a = "update  TrnMINL set  Purchissueqty = Issueunitqty ,  NewUrate = NewRate  FROM MstItm, MstGen, TrnMINL WHERE MstGen.MstName = 'UNIT' AND TrnMINL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name AND TrnMINL.AutoNo=@AutoNo"
                    CmdCommit.CommandText = a
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@AutoNo", minno.ToString())
                    ks002Lib.Appendtxt(Issfileloc, a)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                End If
                cn.Close()
                I1 = I1 - 1
                I = I + 1
            End While
            ' For this entry's lot rows whose item issue unit matches its purchase unit, Pqty is
            ' made equal to the issued quantity.
            a = "UPDATE TrnSubIssueL SET " & _
           " TrnSubIssueL.Pqty = TrnSubIssueL.Issue " & _
           "FROM MstItm, MstGen, TrnSubIssueL " & _
           "WHERE MstGen.MstName = 'UNIT' AND TrnSubIssueL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name and EntNo=@EntNo "
            CmdCommit.CommandText = a
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            '--Added on 12/03/2013--
            a = "UPDATE TrnIssueL SET " & _
           "TrnIssueL.Pqty = TrnIssueL.IssueQty " & _
           "FROM MstItm, MstGen, TrnIssueL " & _
           "WHERE MstGen.MstName = 'UNIT' AND TrnIssueL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name and EntNo=@EntNo "
            CmdCommit.CommandText = a
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ks002Lib.Appendtxt(Issfileloc, a + vbCrLf)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ' This text carries no parameters, so the collection is cleared first. The next delete
            ' reuses the empty collection.
            CmdCommit.CommandText = "Delete from TrnSubIssueL where Issue=0"
            CmdCommit.Parameters.Clear()
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            CmdCommit.CommandText = "Delete from TrnIssueL where Issueqty=0"
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ' Commit comes only after every insert, update and delete has succeeded. Update_Min
            ' runs afterwards, outside the transaction.
            Trans.Commit()
            ks002Lib.Appendtxt(Issfileloc, "Trans.Commit")
            Call Update_Min()
        Catch ex As Exception
            Try
                ' After a commit or rollback, Trans.Connection is Nothing. So an exception raised
                ' by Update_Min after the commit skips the rollback but still shows the failure
                ' message.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Exit Sub here skips the success message and the form reset. The Finally block still
            ' runs.
            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Exit Sub
        Finally
            ' Runs on every path, including success, the exception path and the early exit after
            ' the AtoNoMinl check, so CmdCommit, ConCommit and Trans are released each time.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        ' ins holds the row count of the last insert that ran: the final lot row if MSF3 had any,
        ' else the final line row, else the header.
        If ins > 0 Then
            MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
            Try
                ' issuecd is set from txtcode before PrintPreview so the preview refers to the
                ' entry just saved.
                If chkSavePrint.Checked = True Then
                    issuecd = txtcode.Text
                    PrintPreview()
                End If
                ' The form is cleared and the series list refilled only after a successful save.
                ' An error while printing skips both steps and shows the error text.
                clear()
                Call fillseries()
            Catch ex As Exception
                MsgBox("Error While Generating Document" & Chr(13) & ex.ToString)
            End Try
        End If

    End Sub

End Class
End Namespace
