' Saves an issue return as one SQL transaction. It writes a TrnReturn header and one TrnReturnL
' line per grid row. For each row it then adds the returned quantity onto the running totals in
' TrnMINL and TrnSubIssueL, and marks the source TrnIssue with SysStatus 'Y' when every grid row
' passes the final column-9 versus column-10 check. All writes go through CmdCommit on ConCommit
' under Trans, while lookups run on the separate connection cn through the shared cmd and dr
' fields. Any exception rolls the writes back and shows a message; only a completed commit leads
' to the success message and the form reset.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
    Partial Public Class Frm_IssueReturn
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Turns Nothing into an empty string and passes any other text through unchanged, so every
        ''' parameter built from form text gets a string value.
        ''' </summary>
        Private Shared Function NzText(ByVal value As String) As String
            Return If(value, "")
        End Function

        ''' <summary>
        ''' Reads the form and its MSF1 grid, resolves names to ids, then inserts and updates in a
        ''' fixed order inside Trans; ins must end above zero for the success path at the end to
        ''' run.
        ''' </summary>
        Public Sub insertproc()
            ' Declare local variables.
            Dim vbentno, depid, empid1, cdissueretto As String
            Dim ans1() As String
            Dim vb1 As String
            Dim i, cntr, rowcount, nrows As Integer
            Dim ise, nsrn, srvdt, issueqty As String
            Dim s_issqty, s_closqty As Double
            Dim val1, val2, srtm, rowcont, updrows As Integer
            Dim issR As Double
            Dim ans As String
            Try
                ' An already open ConCommit is reused as it is; only a closed one is opened here.
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                ' Every CmdCommit statement below runs in this transaction, so nothing written
                ' becomes permanent until Trans.Commit near the end.
                Trans = ConCommit.BeginTransaction()
                CmdCommit.Transaction = Trans

                ' Checks on cn, outside the transaction, whether the entry number in txtcode is
                ' already used in TrnReturn.
                cmd = New System.Data.SqlClient.SqlCommand("select EntNo from TrnReturn where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", NzText(txtcode.Text))
                cn.Open()

                dr = cmd.ExecuteReader
                ' When the number exists, codegenerate is called; the inserts read txtcode.Text
                ' again afterwards, so they use whatever value it holds at that point.
                If dr.Read = True Then
                    cn.Close()
                    codegenerate()
                End If
                cn.Close()

                empid1 = ""
                cdissueretto = ""
                vb1 = ""
                depid = ""

                ' Resolves the department shown in LBLEFTheadname to its mstgen id; depid stays
                ' empty when no row matches.
                cmd = New System.Data.SqlClient.SqlCommand("select MstId from mstgen where name = @name and mstname='DEPARTMENT'", cn)
                cmd.Parameters.AddWithValue("@name", NzText(LBLEFTheadname.Text))
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then
                    ' Convert.ToString renders DBNull as empty, so the test rejects both DBNull
                    ' and a single space; VB's And evaluates both sides, and the Int32 is stored
                    ' as text in the String variable.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        depid = dr.GetInt32(0)
                    Else : depid = ""
                    End If
                End If
                cn.Close()

                ' Looks up the id of the employee returning the goods; GetInt64 expects the empid
                ' column to be read as a 64-bit value.
                cmd = New System.Data.SqlClient.SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", NzText(gridtxtissreturnby.TextBox1.Text))

                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() = True Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        empid1 = dr.GetInt64(0)
                    Else : empid1 = ""
                    End If
                End If
                cn.Close()
                ' Same query as above, applied to the recipient's name, and stored in
                ' cdissueretto.
                cmd = New System.Data.SqlClient.SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", NzText(gridtxtissreturnto.TextBox1.Text))

                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() = True Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        cdissueretto = dr.GetInt64(0)
                    Else : cdissueretto = ""
                    End If
                End If
                cn.Close()
                ' The issue number is split on '-', e.g. "A-15" gives series "A" and issue number
                ' "15"; text without '-' makes ans1(1) throw, and the Catch block then rolls back.
                ans = gridtxtissueno.TextBox1.Text
                ans1 = ans.Split("-")
                nsrn = ans1(0)
                ise = ans1(1)
                issueqty = ""
                ' Finds the entry number of the matching current ('C') issue in this branch; that
                ' value, or an empty string when none matches, is written as IssNo.
                cmd = New System.Data.SqlClient.SqlCommand("select entno from TrnIssue where Series=@Series and CdIssueNo=@CdIssueNo and TrnIssue.iseditdel='C' and TrnIssue.Branchno=@Branchno", cn)
                cmd.Parameters.AddWithValue("@Series", nsrn.ToString)
                cmd.Parameters.AddWithValue("@CdIssueNo", ise.ToString)
                cmd.Parameters.AddWithValue("@Branchno", NzText(branchno))
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() = True Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        issueqty = dr.GetInt64(0)
                    Else : issueqty = ""
                    End If
                End If
                cn.Close()

                ' RetDt is sent as this formatted text, so the server converts it to a date.
                vb1 = VB6.Format(mktissuedt.Text, "dd/mmm/yyyy")

                srvdt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")


                CmdCommit.Parameters.Clear()
                ' Writes the return header with IsEditDel fixed to 'C' and Data to 'ISR'; EntNo
                ' matches the value used for the line rows below.
                CmdCommit.CommandText = "insert into TrnReturn(EntNo,Series,RetNo,RetDt,IssNo,SlipNo,Remks,Depid,IssueRetBy,IssueToCd,CdUser,Host,IsEditDel,Data,Branch) values(@EntNo,@Series,@RetNo,@RetDt,@IssNo,@SlipNo,@Remks,@Depid,@IssueRetBy,@IssueToCd,@CdUser,@Host,'C','ISR',@Branch)"
                CmdCommit.Parameters.AddWithValue("@EntNo", NzText(txtcode.Text))
                CmdCommit.Parameters.AddWithValue("@Series", NzText(gridtxtreturnseries.TextBox1.Text))
                CmdCommit.Parameters.AddWithValue("@RetNo", NzText(txtissreturn.Text))
                CmdCommit.Parameters.AddWithValue("@RetDt", NzText(vb1))
                CmdCommit.Parameters.AddWithValue("@IssNo", issueqty.ToString)
                CmdCommit.Parameters.AddWithValue("@SlipNo", NzText(txtslipno.Text))
                CmdCommit.Parameters.AddWithValue("@Remks", NzText(txtremarks.Text))
                CmdCommit.Parameters.AddWithValue("@Depid", depid.ToString)
                CmdCommit.Parameters.AddWithValue("@IssueRetBy", empid1.ToString)
                CmdCommit.Parameters.AddWithValue("@IssueToCd", cdissueretto.ToString)
                CmdCommit.Parameters.AddWithValue("@CdUser", NzText(Convert.ToString(UserCode)))
                CmdCommit.Parameters.AddWithValue("@Host", NzText(Convert.ToString(host1)))
                CmdCommit.Parameters.AddWithValue("@Branch", branchno.ToString)
                CmdCommit.Connection = ConCommit
                ' ins keeps the row count of the last insert, so it ends above zero after a normal
                ' run with or without grid rows.
                ins = CmdCommit.ExecuteNonQuery()
                ' Grid rows 1 through Rows-2 are saved, skipping row 0 and the final row; with
                ' Rows = 5, rows 1, 2 and 3 are inserted.
                rowcount = MSF1.Rows
                rowcount = rowcount - 2
                i = 1
                Do While rowcount > 0
                    CmdCommit.Parameters.Clear()
                    ' Grid columns map to fields as follows: 18 item, 6 unit, 10 closing qty, 12
                    ' returned qty, 24 amount, 20 cost head, 26 MIN entry, 28 PO series and 22
                    ' rate.
                    CmdCommit.CommandText = "insert into TrnReturnL(EntNo,CdItem,Unit,CloseQty,RetQty,Amount,CostHead,Minno,poseries,Rate) values(@EntNo,@CdItem,@Unit,@CloseQty,@RetQty,@Amount,@CostHead,@Minno,@poseries,@Rate)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", NzText(txtcode.Text))
                    CmdCommit.Parameters.AddWithValue("@CdItem", NzText(MSF1.get_TextMatrix(i, 18)))
                    CmdCommit.Parameters.AddWithValue("@Unit", NzText(MSF1.get_TextMatrix(i, 6)))
                    CmdCommit.Parameters.AddWithValue("@CloseQty", NzText(MSF1.get_TextMatrix(i, 10)))
                    CmdCommit.Parameters.AddWithValue("@RetQty", NzText(MSF1.get_TextMatrix(i, 12)))
                    CmdCommit.Parameters.AddWithValue("@Amount", NzText(MSF1.get_TextMatrix(i, 24)))
                    CmdCommit.Parameters.AddWithValue("@CostHead", NzText(MSF1.get_TextMatrix(i, 20)))
                    CmdCommit.Parameters.AddWithValue("@Minno", NzText(MSF1.get_TextMatrix(i, 26)))
                    CmdCommit.Parameters.AddWithValue("@poseries", NzText(MSF1.get_TextMatrix(i, 28)))
                    CmdCommit.Parameters.AddWithValue("@Rate", NzText(MSF1.get_TextMatrix(i, 22)))

                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery()
                    rowcount = rowcount - 1
                    i = i + 1
                Loop
                CmdCommit.Parameters.Clear()
                ' Sets every null IssRQty in TrnMINL to zero before the per-row additions below
                ' read and increase it.
                CmdCommit.CommandText = "update TrnMINL set IssRQty='0' where IssRQty is NULL"
                CmdCommit.Connection = ConCommit
                upd = CmdCommit.ExecuteNonQuery()

                nrows = MSF1.Rows
                s_issqty = 0
                s_closqty = 0
                nrows = nrows - 2
                cntr = 1
                ' Walks the same grid rows again, adding each row's returned quantity onto its
                ' TrnMINL and TrnSubIssueL lines.
                Do While nrows > 0
                    updrows = 0
                    ' These reads run on cn, outside Trans, so the Read Uncommitted prefix lets
                    ' them see, without blocking, rows this transaction has already changed.
                    cmd = New System.Data.SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT dbo.TrnMINL.AutoNo FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo where TrnMin.EntNo=@EntNo and TrnMinl.CdItem=@CdItem AND dbo.TrnMINL.POEntNo =@POEntNo   and TrnMin.iseditdel='C'", cn)
                    cmd.Parameters.AddWithValue("@EntNo", NzText(MSF1.get_TextMatrix(cntr, 26)))
                    cmd.Parameters.AddWithValue("@CdItem", NzText(MSF1.get_TextMatrix(cntr, 18)))
                    cmd.Parameters.AddWithValue("@POEntNo", NzText(MSF1.get_TextMatrix(cntr, 28)))

                    ' When the fallback lookup below finds no row, cn is left open with its
                    ' reader, so closing first lets this Open succeed.
                    cn.Close()
                    cn.Open()

                    dr = cmd.ExecuteReader

                    If dr.Read = True Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            vbentno = dr.GetInt32(0)
                        Else : vbentno = 0
                        End If
                        cn.Close()

                        ' Reads the current IssRQty and Issueunitqty of the matched line; both
                        ' default to zero when null or blank.
                        cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select IssRQty,Issueunitqty from  TrnMINL where autono=@autono", cn)
                        cmd.Parameters.AddWithValue("@autono", vbentno.ToString)
                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                s_issqty = dr.GetDouble(0)
                            Else : s_issqty = 0
                            End If
                            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                                s_closqty = dr.GetDouble(1)
                            Else : s_closqty = 0
                            End If
                        End If
                        cn.Close()
                        updrows = 0
                        ' Val reads the leading number of the cell and gives 0 for empty text,
                        ' e.g. IssRQty 4 plus a cell of "3" gives 7.
                        s_issqty = s_issqty + Val(MSF1.get_TextMatrix(cntr, 12))
                        s_closqty = s_closqty - Val(MSF1.get_TextMatrix(cntr, 12))

                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnMINL set IssRQty=@IssRQty where TrnMINL.AutoNo=@AutoNo"
                        CmdCommit.Parameters.AddWithValue("@IssRQty", s_issqty.ToString)
                        CmdCommit.Parameters.AddWithValue("@AutoNo", vbentno.ToString)
                        CmdCommit.Connection = ConCommit

                        updrows = CmdCommit.ExecuteNonQuery()
                        ' An update that touches no row throws, and the Catch block undoes the
                        ' whole return.
                        If updrows = 0 Then
                            Throw New InvalidOperationException("No matching TrnMINL row was updated.")
                        End If

                        issR = 0
                        ' The sub-issue line is found by the AutoNo in grid column 1, and its
                        ' ISSRETURN total grows by the same returned quantity.
                        cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select ISSRETURN from TrnSubIssueL where AutoNo=@AutoNo", cn)
                        cmd.Parameters.AddWithValue("@AutoNo", NzText(MSF1.get_TextMatrix(cntr, 1)))
                        cn.Open()

                        dr = cmd.ExecuteReader

                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                issR = dr.GetDouble(0)
                            Else : issR = 0
                            End If
                        End If
                        cn.Close()
                        updrows = 0
                        issR = issR + Val(MSF1.get_TextMatrix(cntr, 12))
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnSubIssueL set ISSRETURN=@ISSRETURN where TrnSubIssueL.AutoNo=@AutoNo"
                        CmdCommit.Parameters.AddWithValue("@ISSRETURN", issR.ToString)
                        CmdCommit.Parameters.AddWithValue("@AutoNo", NzText(MSF1.get_TextMatrix(cntr, 1)))
                        CmdCommit.Connection = ConCommit

                        updrows = CmdCommit.ExecuteNonQuery()
                        If updrows = 0 Then
                            Throw New InvalidOperationException("No matching TrnSubIssueL row was updated.")
                        End If
                    Else
                        ' Fallback used when no line matches on PO: this lookup matches only item,
                        ' MIN entry number and IsEditDel 'C'; a row found by neither lookup gets
                        ' its TrnReturnL insert but no quantity updates.
                        cn.Close()

                        cmd = New System.Data.SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT AutoNo FROM dbo.TrnMINL WHERE CdItem = @CdItem AND IsEditDel = 'C' AND EntNo = @EntNo", cn)
                        cmd.Parameters.AddWithValue("@CdItem", NzText(MSF1.get_TextMatrix(cntr, 18)))
                        cmd.Parameters.AddWithValue("@EntNo", NzText(MSF1.get_TextMatrix(cntr, 26)))
                        cn.Open()

                        dr = cmd.ExecuteReader

                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                vbentno = dr.GetInt32(0)
                            Else : vbentno = 0
                            End If
                            cn.Close()

                            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted Select IssRQty,Issueunitqty from  TrnMINL where autono=@autono", cn)
                            cmd.Parameters.AddWithValue("@autono", vbentno.ToString)
                            cn.Open()
                            dr = cmd.ExecuteReader

                            If dr.Read = True Then
                                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                    s_issqty = dr.GetDouble(0)
                                Else : s_issqty = 0
                                End If
                                If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                                    s_closqty = dr.GetDouble(1)
                                Else : s_closqty = 0
                                End If
                            End If
                            cn.Close()
                            s_issqty = s_issqty + Val(MSF1.get_TextMatrix(cntr, 12))
                            s_closqty = s_closqty - Val(MSF1.get_TextMatrix(cntr, 12))

                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = "update TrnMINL set IssRQty=@IssRQty where TrnMINL.AutoNo=@AutoNo"
                            CmdCommit.Parameters.AddWithValue("@IssRQty", s_issqty.ToString)
                            CmdCommit.Parameters.AddWithValue("@AutoNo", vbentno.ToString)
                            CmdCommit.Connection = ConCommit
                            ' Unlike the branch above, a zero row count from these two updates
                            ' does not abort the save.
                            updrows = CmdCommit.ExecuteNonQuery()

                            issR = 0
                            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted Select ISSRETURN from TrnSubIssueL where AutoNo=@AutoNo", cn)
                            cmd.Parameters.AddWithValue("@AutoNo", NzText(MSF1.get_TextMatrix(cntr, 1)))
                            cn.Open()

                            dr = cmd.ExecuteReader

                            If dr.Read = True Then
                                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                    issR = dr.GetDouble(0)
                                Else : issR = 0
                                End If
                            End If
                            cn.Close()

                            issR = issR + Val(MSF1.get_TextMatrix(cntr, 12))
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = "update TrnSubIssueL set ISSRETURN=@ISSRETURN where TrnSubIssueL.AutoNo=@AutoNo"
                            CmdCommit.Parameters.AddWithValue("@ISSRETURN", issR.ToString)
                            CmdCommit.Parameters.AddWithValue("@AutoNo", NzText(MSF1.get_TextMatrix(cntr, 1)))
                            CmdCommit.Connection = ConCommit
                            updrows = CmdCommit.ExecuteNonQuery()
                        End If

                    End If
                    nrows = nrows - 1
                    cntr = cntr + 1
                Loop
                ' Counts the grid rows whose column 9 equals column 10 (closing qty); rowcont
                ' stays 1, so val2 is a plain count.
                srtm = 1
                rowcont = 1
                val1 = MSF1.Rows - 2
                val2 = 0
                For srtm = 1 To MSF1.Rows - 2
                    If Val(MSF1.get_TextMatrix(srtm, 9)) = Val(MSF1.get_TextMatrix(srtm, 10)) Then
                        val2 = val2 + rowcont
                    End If
                Next
                ' The issue is marked only when every row matched; with Rows = 5, val1 is 3 and
                ' two matching rows leave it unmarked, while an empty grid gives 0 = 0 and still
                ' marks it.
                If val1 = val2 Then
                    ans = gridtxtissueno.TextBox1.Text
                    ans1 = ans.Split("-")
                    nsrn = ans1(0)
                    ise = ans1(1)
                    CmdCommit.Parameters.Clear()
                    ' Flags the source issue with SysStatus 'Y', using the series and number split
                    ' from the same issue text as before.
                    CmdCommit.CommandText = "Update TrnIssue set SysStatus='Y' where Series=@Series and CdIssueNo=@CdIssueNo and TrnIssue.IsEditdel='C' and TrnIssue.branchno=@branchno"
                    CmdCommit.Parameters.AddWithValue("@Series", nsrn.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdIssueNo", ise.ToString)
                    CmdCommit.Parameters.AddWithValue("@branchno", NzText(branchno))
                    CmdCommit.Connection = ConCommit
                    upd = CmdCommit.ExecuteNonQuery()
                End If

                ' Makes every insert and update above permanent together.
                Trans.Commit()

            Catch ex As Exception
                Try
                    ' Trans.Connection is checked before rolling back; a rollback failure of type
                    ' SqlException is reported in its own message box.
                    If Not (Trans.Connection Is Nothing) Then
                        Trans.Rollback()
                    End If
                Catch exrollback As SqlException
                    If Not (Trans.Connection Is Nothing) Then
                        MsgBox("An exception of type " & exrollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try

                ' Return skips the success message, but the Finally block still runs first.
                MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
                Return
            Finally
                ' Runs on both paths: disposes CmdCommit and Trans and closes both connections,
                ' including cn if a loop iteration left it open.
                CmdCommit.Parameters.Clear()
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
                cn.Close()
            End Try
            ' Reached only after a commit, since the Catch block returns; clear and fillseries
            ' then run to reset the form.
            If ins > 0 Then
                MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                Call clear()
                Call fillseries()
            End If
        End Sub

        ''' <summary>
        ''' The find button passes straight to searching.
        ''' </summary>
        Private Sub btnfind1_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnfind1.Click
            searching()
        End Sub

    End Class
End Namespace
