' Handles the issue form's New, Exit, remarks Enter key and Delete actions. Delete starts in
' btndelete1_Click, which checks month closure, edit mode, confirmation and linked returns before
' calling Del_Iss. Del_Iss runs one SQL batch inside a transaction on ConCommit. The batch reduces
' issued quantities on the linked trnminl rows and marks the issue deleted. The transaction rolls
' back if any linked row ends up with more issued than approved. Otherwise it reverses stock for
' each grid row and commits.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new entry and enables Save only when the user's Add right is nonzero.
    ''' It then clears this host's issue rows from the tempdb duplicate-check table for the current
    ''' database and refills the issue header list.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
        mktissuedt.Text = ServerDateTime
        gridtxtentno.Visible = False
        mktissuedt.Text = ServerDateTime
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        cn.Close()
        ' host_name() limits the delete to rows written from this client machine, so other
        ' workstations' pending entries stay.
        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='issue' and host=host_name()"
        cmd.CommandText = sql
        cmd.Connection = cn
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@db", DbName)
        cn.Close()
        cn.Open()
        Dim a As Integer = cmd.ExecuteNonQuery
        FillCmbIssHd()

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        ' For types other than "Machine", Enter first enables Save. For "Machine", Save keeps its
        ' state, and focus moves only if Save is already enabled.
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = ""
            If cmbtype.Text = "Machine" Then
            Else
                btnsave1.Enabled = True
            End If
            If btnsave1.Enabled = False Then
            Else
                btnsave1.Focus()
            End If
        End If
    End Sub

    Private Sub Del_Iss()
        Try

            Dim recaff As Integer
            Dim sql As String
            Dim i, c As Integer
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans

            sql = ""
            sql = " declare @cditem bigint; "
            sql = sql & " declare @autoMinl int; "
            sql = sql & " declare @issentno int; "
            sql = sql & " declare @iss float;"
            sql = sql & " set @issentno=@entno; "
            sql = sql & "       begin"
            ' The cursor visits each sub-issue line of the entry and subtracts its issue from the
            ' linked trnminl row by autono. For example, issueunitqty 10 minus 4 gives 6. It then
            ' copies the new value to purchissueqty where cditem also matches.
            sql = sql & " declare minl cursor for "
            sql = sql & " select atonominl, issue, cditem from trnsubissuel where entno=@issentno "
            sql = sql & " open minl;"
            sql = sql & " fetch next from minl into @autoMinl ,@iss, @cditem; "
            sql = sql & " while @@fetch_status=0 "
            sql = sql & " Begin "
            sql = sql & " Update trnminl set issueunitqty = (issueunitqty - @iss) where autono=@autoMinl "
            sql = sql & " Update trnminl set purchissueqty=issueunitqty where autono=@autoMinl and cditem=@cditem "
            sql = sql & " fetch next from minl into @autoMinl ,@iss, @cditem; "
            sql = sql & "  End "
            sql = sql & " Close minl "
            sql = sql & " deallocate minl; "
            sql = sql & " update trnissue set iseditdel='D' where entno=@issentno "
            ' Both updates set 'D'. The second also records the deleting user, server time and
            ' host.
            sql = sql & " update TrnIssue set IsEditDel='D' ,DelCdUser=@delcduser,DelUserDt=GetDate(),DelHost=@delhost Where entno=@issentno "
            sql = sql & " End"

            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@entno", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@delcduser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@delhost", host1.ToString)
            ' recaff is the row count from the batch. Only a value above zero triggers the success
            ' message and form reset.
            recaff = CmdCommit.ExecuteNonQuery

            ' Reuses the @entno parameter still on the command. A linked trnminl row whose
            ' issueunitqty now exceeds approvedqty makes the whole transaction roll back.
            sql = "select entno from trnminl where approvedqty - issueunitqty <0 and autono in (select atonominl from trnsubissuel where entno=@entno)"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            dr = CmdCommit.ExecuteReader
            If dr.Read = True Then
                dr.Close()
                Trans.Rollback()
                MsgBox("Record Not Deleted..")
                Exit Sub
            End If
            dr.Close()

            ' Skips row 0 and the last grid row, so a runs from 1 to Rows-2. For example, Rows=5
            ' processes rows 1, 2 and 3.
            c = MSF1.Rows
            c = c - 2
            Dim a As Integer = 1

            While c > 0
                ' When columns 6 and 7 match, column 11 is passed as both quantity arguments.
                ' Otherwise column 17 is the fifth argument.
                If MSF1.TextMatrix(a, 6) = MSF1.TextMatrix(a, 7) Then
                    Call Stockcalculate("ISS", "D", MSF1.TextMatrix(a, 2), MSF1.TextMatrix(a, 11), MSF1.TextMatrix(a, 11), 0, 0)
                Else
                    Call Stockcalculate("ISS", "D", MSF1.TextMatrix(a, 2), MSF1.TextMatrix(a, 11), MSF1.TextMatrix(a, 17), 0, 0)
                End If
                a = a + 1
                c = c - 1
            End While
            Trans.Commit()
            If recaff > 0 Then
                MsgBox("Data Deleted Successfully..")
                Call clear()
                mktissuedt.Text = ServerDateTime
                Call fillseries()
            End If
        Catch ex As Exception
            ' Any failure in the batch, the check or the stock loop rolls back everything. The
            ' Finally block also runs after the earlier Exit Sub.
            Trans.Rollback()
            MsgBox("Record Not Deleted..")
        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click

        ' A closed month for the entry date blocks deletion before anything else.
        If ChkMonthEnd("Issue", mktissuedt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If


        If lblmode.Text = "EDIT MODE" Then

            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                ' Deletion is refused when a return in this branch references the issue number
                ' with status 'C' or 'D'.
                cmd = New SqlCommand("select IssNo from TrnReturn where IssNo=@issno AND TrnReturn.Iseditdel in('C','D') and TrnReturn.Branch=@branch", cn)
                cmd.Parameters.AddWithValue("@issno", txtcode.Text)
                cmd.Parameters.AddWithValue("@branch", branchno)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MsgBox("You Can't Delete Beacause Return Entry Was Done Of Given Issue No.", , MsgTitle)
                    cn.Close()
                    Exit Sub
                End If
                dr.Close()
                cn.Close()
                Call Del_Iss()
            End If
        End If
    End Sub

End Class
End Namespace
