' Saves an edited issue return by marking the existing TrnReturn entry as edited and then
' inserting a new header and its grid lines, all inside one transaction on ConCommit. Master
' lookups for the department, the two employees and the source issue run on the separate
' connection cn, outside the transaction. After the lines are written, each grid row's return
' quantity is used to adjust IssRQty on the matching TrnMINL line. Success is judged afterwards
' from the insert count in ins, which resets the form; on any exception a rollback is attempted
' and a message shown.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

#Region "ue"

    ''' <summary>
    ''' Expects txtcode to hold the EntNo of the return being edited when called, because the first
    ''' update marks that entry before codegenerate runs.
    ''' </summary>
    Public Sub updateproc()
        Dim mstdeptno As String = ""
        Dim mstempno1, mstempno2 As String
        mstempno1 = ""
        mstempno2 = ""
        Dim dt As String = ""
        mstdeptno = ""
        Try
            ' The transaction needs an open connection, so ConCommit is opened only if it is
            ' closed.
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans
            ' The department id is found by the name in LBLEFTheadname; if no row matches,
            ' mstdeptno stays empty and an empty string is saved as Depid.
            cmd = New SqlCommand("select MstId from mstgen where name = @name and mstname='DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@name", Me.LBLEFTheadname.Text)
            ' cn is closed before it is opened, since SqlConnection.Open throws if the connection
            ' is already open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' And does not short-circuit, so both tests always run; the integer read is stored
                ' in the string variable as its text form.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    mstdeptno = dr.GetInt32(0)
                Else : mstdeptno = ""
                End If
            End If
            cn.Close()

            ' Looks up the employee named as returned-by, reading empid as a 64-bit integer; an
            ' unmatched name leaves mstempno1 empty.
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", Me.gridtxtissreturnby.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    mstempno1 = dr.GetInt64(0)
                Else : mstempno1 = ""
                End If
            End If
            cn.Close()

            ' Same lookup for the returned-to employee, kept in mstempno2.
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", Me.gridtxtissreturnto.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    mstempno2 = dr.GetInt64(0)
                Else : mstempno2 = ""
                End If
            End If
            cn.Close()

            Dim FlNoSplit() As String
            Dim EntNo, Series As String
            ' The issue number text is expected as series and number joined by a hyphen, so "A-15"
            ' gives Series "A" and EntNo "15"; text without a hyphen makes FlNoSplit(1) out of
            ' range and sends control to the rollback.
            FlNoSplit = Me.gridtxtissueno.TextBox1.Text.Split("-")
            Series = FlNoSplit(0)
            EntNo = FlNoSplit(1)
            Dim IssEntNo As String
            IssEntNo = ""
            ' Only a current issue (iseditdel 'C') in this branch is matched; If(branchno, "")
            ' passes an empty string when branchno is Nothing.
            cmd = New SqlCommand("select entno from TrnIssue where Series=@Series and CdIssueNo=@CdIssueNo and TrnIssue.iseditdel='C' and TrnIssue.branchno=@branchno", cn)
            cmd.Parameters.AddWithValue("@Series", Series.ToString())
            cmd.Parameters.AddWithValue("@CdIssueNo", EntNo.ToString())
            cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    IssEntNo = dr.GetInt64(0)
                Else : IssEntNo = ""
                End If
            End If
            cn.Close()

            ' The old return row is kept and flagged 'E' with the user, host and server time,
            ' inside the transaction.
            CmdCommit.Parameters.Clear()
            CmdCommit.CommandText = "update TrnReturn set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Connection = ConCommit
            upd = CmdCommit.ExecuteNonQuery()

            ' After codegenerate, a dirty read checks whether txtcode already exists in TrnReturn,
            ' which lets it see rows changed by the open transaction; on a hit codegenerate runs
            ' once more without a second check.
            codegenerate()
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnReturn where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", Me.txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            Dim gdate As String
            ' The return date is sent as text in dd/mmm/yyyy form, leaving SQL Server to convert
            ' it.
            dt = VB6.Format(Me.mktissuedt.Text, "dd/mmm/yyyy")
            gdate = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

            CmdCommit.Parameters.Clear()
            ' The new header is always written as current ('C') with Data 'ISR', and CdOldEnt
            ' carries issretentno.
            CmdCommit.CommandText = "insert into TrnReturn(EntNo,Series,RetNo,RetDt,IssNo,SlipNo,Remks,Depid,IssueRetBy,IssueToCd,CdUser,Host,IsEditDel,Data,Branch,CdOldEnt) values(@EntNo,@Series,@RetNo,@RetDt,@IssNo,@SlipNo,@Remks,@Depid,@IssueRetBy,@IssueToCd,@CdUser,@Host,'C','ISR',@Branch,@CdOldEnt)"
            CmdCommit.Parameters.AddWithValue("@EntNo", Me.txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", Me.gridtxtreturnseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@RetNo", Me.txtissreturn.Text)
            CmdCommit.Parameters.AddWithValue("@RetDt", dt)
            CmdCommit.Parameters.AddWithValue("@IssNo", IssEntNo.ToString())
            CmdCommit.Parameters.AddWithValue("@SlipNo", Me.txtslipno.Text)
            CmdCommit.Parameters.AddWithValue("@Remks", Me.txtremarks.Text)
            CmdCommit.Parameters.AddWithValue("@Depid", mstdeptno.ToString())
            CmdCommit.Parameters.AddWithValue("@IssueRetBy", mstempno1.ToString())
            CmdCommit.Parameters.AddWithValue("@IssueToCd", mstempno2.ToString())
            CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
            CmdCommit.Parameters.AddWithValue("@Host", Convert.ToString(host1))
            CmdCommit.Parameters.AddWithValue("@Branch", branchno.ToString())
            CmdCommit.Parameters.AddWithValue("@CdOldEnt", issretentno.ToString())
            CmdCommit.Connection = ConCommit
            ins = CmdCommit.ExecuteNonQuery()

            ' Grid row 0 is the header and the last row is left out, so with Rows = 5 the loop
            ' saves rows 1 to 3; columns 18, 12, 26 and 28 hold item, return quantity, MIN number
            ' and PO series.
            For i As Integer = 1 To Me.MSF1.Rows - 2
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "insert into TrnReturnL(EntNo,CdItem,Unit,CloseQty,RetQty,Amount,CostHead,Minno,poseries,Rate) values(@EntNo,@CdItem,@Unit,@CloseQty,@RetQty,@Amount,@CostHead,@Minno,@poseries,@Rate)"
                CmdCommit.Parameters.AddWithValue("@EntNo", Me.txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@CdItem", Me.MSF1.get_TextMatrix(i, 18))
                CmdCommit.Parameters.AddWithValue("@Unit", Me.MSF1.get_TextMatrix(i, 6))
                CmdCommit.Parameters.AddWithValue("@CloseQty", Me.MSF1.get_TextMatrix(i, 10))
                CmdCommit.Parameters.AddWithValue("@RetQty", Me.MSF1.get_TextMatrix(i, 12))
                CmdCommit.Parameters.AddWithValue("@Amount", Me.MSF1.get_TextMatrix(i, 24))
                CmdCommit.Parameters.AddWithValue("@CostHead", Me.MSF1.get_TextMatrix(i, 20))
                CmdCommit.Parameters.AddWithValue("@Minno", Me.MSF1.get_TextMatrix(i, 26))
                CmdCommit.Parameters.AddWithValue("@poseries", Me.MSF1.get_TextMatrix(i, 28))
                CmdCommit.Parameters.AddWithValue("@Rate", Me.MSF1.get_TextMatrix(i, 22))
                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery()
            Next
            CmdCommit.Parameters.Clear()
            ' Turns every NULL IssRQty in TrnMINL into 0 so the per-row read below returns a
            ' number.
            CmdCommit.CommandText = "update TrnMINL set IssRQty='0' where IssRQty is NULL"
            CmdCommit.Connection = ConCommit
            upd = CmdCommit.ExecuteNonQuery()

            Dim rows, tbrows As Integer
            Dim indentlistno As String = ""
            Dim existingissue, newissue As Double
            rows = 0
            existingissue = 0
            tbrows = Me.MSF1.Rows
            tbrows = tbrows - 2
            existingissue = 0
            For rows = 1 To tbrows
                indentlistno = ""
                ' Finds the TrnMINL line for the row's MIN entry, item and PO series, read
                ' uncommitted so it sees rows changed by the transaction.
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT dbo.TrnMINL.AutoNo FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo where TrnMin.EntNo=@EntNo and TrnMinl.CdItem=@CdItem AND dbo.TrnMINL.CdPONo =@CdPONo and TrnMin.iseditdel='C'", cn)
                cmd.Parameters.AddWithValue("@EntNo", MSF1.get_TextMatrix(rows, 26))
                cmd.Parameters.AddWithValue("@CdItem", MSF1.get_TextMatrix(rows, 18))
                cmd.Parameters.AddWithValue("@CdPONo", MSF1.get_TextMatrix(rows, 28))

                cn.Open()
                dr = cmd.ExecuteReader

                If dr.Read Then
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        ' The AutoNo is kept as text for the later parameter; a blank or null
                        ' value is stored as 0.
                        indentlistno = dr.GetInt32(0)
                    Else
                        indentlistno = 0
                    End If
                    cn.Close()
                End If
                cn.Close()

                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted Select IssRQty from  TrnMINL where autono=@autono", cn)
                cmd.Parameters.AddWithValue("@autono", indentlistno.ToString())
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        existingissue = dr.GetDouble(0)
                    Else : existingissue = 0
                    End If
                End If
                cn.Close()
                newissue = 0
                ' Removes the quantity in column 13 and adds the new return quantity in column 12:
                ' with IssRQty 10, column 13 at 4 and column 12 at 6, the result is 10 - 4 + 6 =
                ' 12.
                newissue = existingissue - Val(MSF1.get_TextMatrix(rows, 13))
                existingissue = newissue + Val(MSF1.get_TextMatrix(rows, 12))
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "update TrnMINL set IssRQty=@IssRQty where TrnMINL.AutoNo=@AutoNo"
                CmdCommit.Parameters.AddWithValue("@IssRQty", existingissue.ToString())
                CmdCommit.Parameters.AddWithValue("@AutoNo", indentlistno.ToString())
                CmdCommit.Connection = ConCommit
                ' The adjusted quantity is written through the transaction, so it is committed or
                ' rolled back with the header and lines.
                CmdCommit.ExecuteNonQuery()
            Next
            ' Commit happens only after every statement above has succeeded.
            Trans.Commit()
        Catch ex As Exception
            ' SqlTransaction clears its Connection once committed or rolled back, so the rollback
            ' is attempted only while the transaction is still live.
            Try
                ' Attempt to roll back the transaction. 
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Exit Sub skips the success message below, but the Finally block still runs first.
            MsgBox("Data Not Updated " + Chr(13) + "An exception of type " + ex.GetType.ToString() + " was encountered while inserting the data.")
            Exit Sub
        Finally
            ' Runs after both commit and failure, disposing the shared command and transaction and
            ' closing ConCommit.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        ' ins holds the count from the last insert, which is the final grid line or the header if
        ' the grid had no rows; clear and fillseries reset the form only when it is above zero.
        If ins > 0 Then
            MsgBox("Data Is updated Sucessfully", MsgBoxStyle.ApplicationModal, MsgTitle)
            Call clear()
            Call fillseries()
        End If

    End Sub
#End Region

End Class
End Namespace
