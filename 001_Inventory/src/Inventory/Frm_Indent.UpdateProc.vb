' Saves an indent, a header row plus item lines, by flagging the entry identified by cdno as
' edited and writing a fresh copy under a newly generated entry number, inside one SQL transaction
' on ConCommit. updateproc1 and updateproc both first resolve the department id and the indenting
' employee id from the master tables through the separate connection cn, and keep them in the
' shared fields depid and depid1. Inside the transaction they flag the old TrnIndent row, insert
' the new header with CdOldEnt pointing back to it, and insert one TrnIndentL row per grid line.
' appindoff decides whether the header is written as approved ('A', with approval columns filled)
' or pending ('P'). After a commit that reports affected rows, the form is optionally printed,
' then cleared and given the next code.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each header variant as its own full insert, keeps the old entry's TrnIndentL lines,
    ''' and on the pending path stores only quantity, days, date, rate and amount per line. Both
    ''' lookups run before the Try, so if one fails the exception reaches the caller before any
    ''' transaction is opened.
    ''' </summary>
    Public Sub updateproc1()
        'WHEN INSERTION CODE POSTED DATA 
        cmd1 = New SqlCommand("select mstid from mstgen where name=@name " & _
            "and mstname='DEPARTMENT' and name<>'NONE'", cn)
        cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
        ' cn is opened and closed around each reader because the open reader holds the connection.
        ' Closing cn also closes dr, so the next ExecuteReader on cn can start without an
        ' open-reader conflict.
        cn.Open()
        dr = cmd1.ExecuteReader

        ' If no department matches the name, or the name is 'NONE', dr.Read is False and depid
        ' keeps whatever value it held before this call.
        If dr.Read Then
            ' Both tests are evaluated because And does not short-circuit. Convert.ToString turns
            ' DBNull into an empty string, so the first test does not throw. GetInt32 requires
            ' mstid to be read as an int, otherwise it throws.
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                depid = dr.GetInt32(0)
            Else
                depid = ""
            End If
        End If
        cn.Close()

        ' The employee is matched on both name and the department just found, so the same name in
        ' two departments resolves only to the one in the selected department.
        cmd1 = New SqlCommand("select empid from mstemp where empnm=@empnm and depid=@depid", cn)
        cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text)
        cmd1.Parameters.AddWithValue("@depid", If(depid, ""))
        cn.Open()
        dr = cmd1.ExecuteReader

        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                ' GetInt64 requires empid to be read as a bigint. As with depid, when no row
                ' matches, depid1 keeps its previous value.
                depid1 = dr.GetInt64(0)
            Else
                depid1 = ""
            End If
        End If
        cn.Close()

        'OPEN AND START A NEW TRANSACTION
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        ' The transaction covers only commands run through CmdCommit on ConCommit. The cn reads
        ' inside the Try below run outside it.
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try
            ' The picker text is reformatted to day, abbreviated month name and four-digit year,
            ' and is passed to SQL as a string.
            indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
            ' After codegenerate, the value in txtcodeno is checked against existing TrnIndent
            ' entries. If a row already has it, codegenerate is called once more, with no second
            ' check.
            Call codegenerate()
            cmd1 = New SqlCommand("select EntNo from TrnIndent where EntNo=@EntNo", cn)
            cmd1.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                ' cn is closed before regenerating so that the open reader does not hold the
                ' connection while codegenerate runs.
                cn.Close()
                Call codegenerate()
            End If
            cn.Close()

            'Delete Entry in Edit and delete Case
            CmdCommit.Parameters.Clear()
            ' The old entry is not deleted but flagged IsEditDel='E', with the deleting user, host
            ' and server time. Matching on both Entno and Branchno limits the change to the
            ' current branch. The count goes to u and is not checked, so when nothing matches, the
            ' save still goes on.
            CmdCommit.CommandText = "update TrnIndent set IsEditDel='E' ,DelCdUser=@DelCdUser" _
            & ",DelUserDt=GetDate(),DelHost=@DelHost " _
            & "where Entno=@Entno and Branchno=@Branchno"
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@Entno", If(cdno, ""))
            CmdCommit.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            CmdCommit.Connection = ConCommit
            u = CmdCommit.ExecuteNonQuery()

            'Start a new Entry in Process Mode
            Dim aa As String
            aa = "N"
            ' aa is "Y" only when the close-indent box is both visible and checked. A hidden box
            ' always gives "N", whatever its checked state.
            If chkcloseindent.Visible = True Then
                If chkcloseindent.Checked = True Then
                    aa = "Y"
                Else
                    aa = "N"
                End If
            End If


            ' With appindoff = 1, the header is stored as approved (Status 'A') and the approval
            ' columns are filled at once. Appdt comes from the approved-date picker, AppBy reuses
            ' the employee id in @IndBy, AppCdUser reuses @CdUser, and AppUserDt takes the server
            ' time. Otherwise Status is 'P' and the approval columns are left out.
            If appindoff = 1 Then
                indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
                Dim pp, qq As String
                pp = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                CmdCommit.Parameters.Clear()
                ' Both header inserts set IsEditDel 'C' and data 'Ind' as literals, and set
                ' CdOldEnt to cdno, which links the new entry to the one just flagged 'E'.
                CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status,CdUser,Host,IsEditDel,data,Branchno,CloseIndent,Appdt,AppBy,AppCdUser,AppUserDt,AppHost,CdOldEnt,IndentHead) values(" _
                & "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk,@IndBy" _
                & ",'A',@CdUser,@Host,'C','Ind',@Branchno,@CloseIndent,@Appdt,@IndBy,@CdUser,GetDate(),@Host,@CdOldEnt,@IndentHead)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                CmdCommit.Parameters.AddWithValue("@IndDate", If(indentdt, ""))
                CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
                CmdCommit.Parameters.AddWithValue("@CdUser", If(Convert.ToString(UserCode), ""))
                CmdCommit.Parameters.AddWithValue("@Host", If(Convert.ToString(host1), ""))
                CmdCommit.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                CmdCommit.Parameters.AddWithValue("@CloseIndent", aa.ToString)
                CmdCommit.Parameters.AddWithValue("@Appdt", VB6.Format(dtpickerapproveddt.Text, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@CdOldEnt", If(cdno, ""))
                ' SelectedItem is Nothing when no head is chosen, and Convert.ToString then yields
                ' an empty string rather than throwing.
                CmdCommit.Parameters.AddWithValue("@IndentHead", Convert.ToString(cmbIndentHead.SelectedItem))
                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery()
            Else
                Dim pp, qq As String
                pp = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status,CdUser,Host,IsEditDel,data,Branchno,CdOldEnt,CloseIndent,IndentHead) values(" _
                & "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk,@IndBy" _
                & ",'P',@CdUser,@Host,'C','Ind',@Branchno,@CdOldEnt,@CloseIndent,@IndentHead)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                CmdCommit.Parameters.AddWithValue("@IndDate", If(indentdt, ""))
                CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
                CmdCommit.Parameters.AddWithValue("@CdUser", If(Convert.ToString(UserCode), ""))
                CmdCommit.Parameters.AddWithValue("@Host", If(Convert.ToString(host1), ""))
                CmdCommit.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                CmdCommit.Parameters.AddWithValue("@CdOldEnt", If(cdno, ""))
                CmdCommit.Parameters.AddWithValue("@CloseIndent", aa.ToString)
                CmdCommit.Parameters.AddWithValue("@IndentHead", Convert.ToString(cmbIndentHead.SelectedItem))
                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery()
            End If

            'update TrnIndentL
            Dim k, c As Integer
            ' Grid rows 1 through Rows-2 are saved: row 0 is skipped, and c = Rows-2 also leaves
            ' the last row out. Example: Rows = 5 gives c = 3, so k takes 1, 2 and 3 and three
            ' lines are inserted. With Rows of 2 or less, no lines are inserted.
            c = MSF.Rows
            c = c - 2
            k = 1
            While c > 0
                If appindoff = 1 Then
                    Dim sp, tp As String
                    ' Every line insert uses the same grid columns: 22 item code, 13 quantity, 18
                    ' days, 20 required date, 14 rate and 15 amount. The values are passed as
                    ' text, and the server converts them to the column types.
                    sp = VB6.Format(MSF.TextMatrix(k, 20), "dd/mmm/yyyy")
                    tp = MSF.TextMatrix(k, 22).ToString
                    CmdCommit.Parameters.Clear()
                    ' On the approved path, AppQty and AppqtyPo both receive the requested
                    ' quantity, because @IQty is reused for them.
                    CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,IQty,days,ReqDate,AppQty,AppqtyPo,Rate,Amount) Values(@EntNo,@CdItem,@IQty,@days,@ReqDate,@IQty,@IQty,@Rate,@Amount)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdItem", tp)
                    CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(k, 13))
                    CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(k, 18).ToString)
                    CmdCommit.Parameters.AddWithValue("@ReqDate", sp)
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(k, 14))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(k, 15))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                Else
                    Dim sp, tp As String
                    sp = VB6.Format(MSF.TextMatrix(k, 20), "dd/mmm/yyyy")
                    tp = MSF.TextMatrix(k, 22).ToString
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,IQty,days,ReqDate,Rate,Amount) Values(@EntNo,@CdItem,@IQty,@days,@ReqDate,@Rate,@Amount)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdItem", tp)
                    CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(k, 13))
                    CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(k, 18).ToString)
                    CmdCommit.Parameters.AddWithValue("@ReqDate", sp)
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(k, 14))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(k, 15))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                End If
                c = c - 1
                k = k + 1
            End While
            ' Commit is reached only after every line insert has succeeded. Any exception before
            ' this point jumps to the Catch, where the whole save is rolled back, including the
            ' 'E' flag on the old entry.
            Trans.Commit()
            'Transaction Closed

            If i > 0 Then
                MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                ' Printing, clearing and generating the next code share one Try here, so a print
                ' error also skips clear and codegenerate. updateproc catches these steps
                ' separately.
                Try
                    If chksaveprint.Checked = True Then
                        Call PrintPeview()
                    End If
                    Call clear()
                    cn.Close()
                    codegenerate()

                Catch ex As Exception
                    MsgBox("Error in Document Printing " & vbCr & ex.ToString)
                End Try

            End If

        Catch ex As Exception
            'Handle errors here. No need to call Rollback in most cases. 
            'A rollback will occur if you dont call commit. 
            ' Don't try to write error-handling code inside the Catch 
            ' block to deal with a Rollback that fails. 
            Try
                ' Connection is Nothing once the transaction has completed, so Rollback is
                ' attempted only while it is still pending.
                If Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection. 
                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & _
                        " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Only the exception type is shown, not its message, and the form keeps its entries so
            ' the user can retry.
            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType().ToString() & _
                " was encountered while Updating the data.")
        Finally
            ' Runs on success and on failure alike. ConCommit is closed here, so the next save
            ' reopens it at the State check before BeginTransaction.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Follows the same save sequence as updateproc1, but the header uses one shared parameter list
    ''' with Status passed as a value, and the old entry's lines are removed from TrnIndentL before
    ''' the new lines are written. Here cn is opened only if it is closed, so an already open cn
    ''' does not throw on the first lookup.
    ''' </summary>
    Public Sub updateproc()
        'WHEN UPDATE  CODE POSTED DATA
        cmd1 = New SqlCommand("select mstid from mstgen where name=@name " & _
         "and mstname='DEPARTMENT' and name<>'NONE'", cn)
        cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)

        If cn.State = ConnectionState.Closed Then cn.Open()
        dr = cmd1.ExecuteReader

        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                depid = dr.GetInt32(0)
            Else
                depid = ""
            End If
        End If
        cn.Close()
        cmd1 = New SqlCommand("select empid from mstemp where empnm=@empnm and depid=@depid", cn)
        cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text)
        cmd1.Parameters.AddWithValue("@depid", If(depid, ""))
        cn.Open()
        dr = cmd1.ExecuteReader

        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                depid1 = dr.GetInt64(0)
            Else
                depid1 = ""
            End If
        End If
        cn.Close()

        'OPEN AND START A NEW TRANSACTION
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try

            indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
            Call codegenerate()
            cmd1 = New SqlCommand("select EntNo from TrnIndent where EntNo=@EntNo", cn)
            cmd1.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                cn.Close()
                Call codegenerate()
            End If
            cn.Close()

            'Delete Entry in Edit and delete Case
            CmdCommit.Parameters.Clear()
            CmdCommit.CommandText = "update TrnIndent set IsEditDel='E' ,DelCdUser=@DelCdUser" _
            & ",DelUserDt=Getdate(),DelHost=@DelHost " _
            & "where Entno=@Entno and Branchno=@Branchno"
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@Entno", If(cdno, ""))
            CmdCommit.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            CmdCommit.Connection = ConCommit
            u = CmdCommit.ExecuteNonQuery()

            'Start a new Entry in Process Mode

            Dim aa As String
            aa = "N"
            If chkcloseindent.Visible = True Then
                If chkcloseindent.Checked = True Then
                    aa = "Y"
                Else
                    aa = "N"
                End If
            End If

            ' appoff supplies the header Status, "A" when appindoff = 1 and "P" otherwise, and it
            ' also selects which insert text is used.
            Dim appoff As String
            If appindoff = 1 Then
                appoff = "A"
            Else
                appoff = "P"
            End If

            CmdCommit.Parameters.Clear()
            ' The pending text writes explicit Nulls to the five approval columns and so takes no
            ' @Appdt; only the approved text adds that parameter. Adding it ahead of the others is
            ' fine, because SqlClient binds parameters by name.
            If appoff = "P" Then
                CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status,CdUser,Host,IsEditDel,data,Branchno,CloseIndent,Appdt,AppBy,AppCdUser,AppUserDt,AppHost,CdOldEnt,IndentHead) values(" _
                 & "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk,@IndBy" _
                 & ",@Status,@CdUser,@Host,'C','Ind',@Branchno" _
                 & ",@CloseIndent,Null,Null,Null,Null,Null,@CdOldEnt,@IndentHead)"
            Else
                CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status,CdUser,Host,IsEditDel,data,Branchno,CloseIndent,Appdt,AppBy,AppCdUser,AppUserDt,AppHost,CdOldEnt,IndentHead) values(" _
                & "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk,@IndBy" _
                & ",@Status,@CdUser,@Host,'C','Ind',@Branchno" _
                & ",@CloseIndent,@Appdt,@IndBy,@CdUser,GetDate(),@Host,@CdOldEnt,@IndentHead)"
                CmdCommit.Parameters.AddWithValue("@Appdt", VB6.Format(dtpickerapproveddt.Text, "dd/mmm/yyyy"))
            End If
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
            CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
            CmdCommit.Parameters.AddWithValue("@IndDate", If(indentdt, ""))
            CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
            CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
            CmdCommit.Parameters.AddWithValue("@Status", appoff)
            CmdCommit.Parameters.AddWithValue("@CdUser", If(Convert.ToString(UserCode), ""))
            CmdCommit.Parameters.AddWithValue("@Host", If(Convert.ToString(host1), ""))
            CmdCommit.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            CmdCommit.Parameters.AddWithValue("@CloseIndent", aa.ToString)
            CmdCommit.Parameters.AddWithValue("@CdOldEnt", If(cdno, ""))
            CmdCommit.Parameters.AddWithValue("@IndentHead", Convert.ToString(cmbIndentHead.SelectedItem))

            CmdCommit.Connection = ConCommit
            i = CmdCommit.ExecuteNonQuery()

            'update TrnIndentL
            Dim k, c As Integer
            c = MSF.Rows
            c = c - 2
            k = 1
            While c > 0
                CmdCommit.Parameters.Clear()
                ' This delete runs once per grid line, before that line's insert, and removes
                ' every TrnIndentL row under cdno. When there are no grid lines to save, it does
                ' not run and the old lines remain.
                CmdCommit.CommandText = "delete from TrnIndentL where EntNo=@EntNo"
                CmdCommit.Parameters.AddWithValue("@EntNo", If(cdno, ""))
                CmdCommit.Connection = ConCommit
                d = CmdCommit.ExecuteNonQuery()
                If appindoff = 1 Then
                    Dim sp, tp As String
                    sp = VB6.Format(MSF.TextMatrix(k, 20), "dd/mmm/yyyy")
                    tp = MSF.TextMatrix(k, 22).ToString
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,IQty,days,ReqDate,AppQty,AppqtyPo,Rate,Amount) Values(@EntNo,@CdItem,@IQty,@days,@ReqDate,@IQty,@IQty,@Rate,@Amount)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdItem", tp)
                    CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(k, 13))
                    CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(k, 18).ToString)
                    CmdCommit.Parameters.AddWithValue("@ReqDate", sp)
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(k, 14))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(k, 15))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                Else
                    Dim sp, tp As String
                    sp = VB6.Format(MSF.TextMatrix(k, 20), "dd/mmm/yyyy")
                    tp = MSF.TextMatrix(k, 22).ToString
                    CmdCommit.Parameters.Clear()
                    ' On the pending path, this method also stores the pending PO quantity from
                    ' column 8, PIQty from column 12 and the approved quantity from column 16,
                    ' none of which updateproc1 writes.
                    CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,PendPOQty,PIQty,IQty,AppQty,days,ReqDate,Rate,Amount) Values(@EntNo,@CdItem,@PendPOQty,@PIQty,@IQty,@AppQty,@days,@ReqDate,@Rate,@Amount)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdItem", tp)
                    CmdCommit.Parameters.AddWithValue("@PendPOQty", MSF.TextMatrix(k, 8))
                    CmdCommit.Parameters.AddWithValue("@PIQty", MSF.TextMatrix(k, 12))
                    CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(k, 13))
                    CmdCommit.Parameters.AddWithValue("@AppQty", MSF.TextMatrix(k, 16))
                    CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(k, 18).ToString)
                    CmdCommit.Parameters.AddWithValue("@ReqDate", sp)
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(k, 14))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(k, 15))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                End If

                c = c - 1
                k = k + 1

            End While
            Trans.Commit()
            'Transaction Closed
            If i > 0 Then
                MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                ' Print errors and clear or code-generation errors are caught separately, so a
                ' failed print still clears the form and generates the next code.
                Try
                    If chksaveprint.Checked = True Then
                        Call PrintPeview()
                    End If
                Catch ex As Exception
                    MsgBox("Error While Generating Document" & vbCr & ex.ToString)

                End Try
                Try
                    Call clear()
                    cn.Close()
                    codegenerate()

                Catch ex As Exception
                    MsgBox("Error in New Code Generation " & vbCr & ex.ToString)
                End Try

            End If

        Catch ex As Exception
            'Handle errors here. No need to call Rollback in most cases. 
            'A rollback will occur if you dont call commit. 
            ' Don't try to write error-handling code inside the Catch 
            ' block to deal with a Rollback that fails. 
            Try
                ' As in updateproc1, Rollback is attempted only while the transaction still has a
                ' connection, that is, before it has been committed or rolled back.
                If Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection. 
                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & _
                        " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType().ToString() & _
                " was encountered while inserting the data.")
        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub


End Class
End Namespace
