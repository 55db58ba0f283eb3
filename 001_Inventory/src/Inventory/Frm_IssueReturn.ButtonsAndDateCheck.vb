' Holds the issue-return form's handlers for new, delete, print and exit, plus grid-cell entry,
' report date-range setup and a date-order check. Deleting an entry first marks the return header
' as deleted. It then goes through each grid row and subtracts that row's returned quantity from
' the matching material-issue line and sub-issue line. All writes go through ConCommit inside one
' transaction, while the lookups run on the shared cn connection with the shared cmd and dr,
' closing and reopening cn before each query. Grid columns act as the row layout: 1 is the
' sub-issue line AutoNo, 11 the issue quantity, 12 the return quantity, 18 the item, 26 the issue
' entry and 28 the PO entry.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new entry: clears inputs, reloads the series, hides the entry-number
    ''' lookup grid and stamps the server date, with Save enabled only when the user's Add right is
    ''' nonzero.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
        fillseries()
        gridtxtentno.Visible = False
        mktissuedt.Text = Convert.ToString(Module1.ServerDateTime)
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click

        Dim LookEntry As String
        Dim rowcnt, i, rowupd As Integer
        Dim totissueret, totissue, totissue1 As Double

        ' The month-end check runs before the mode test, so a closed month blocks the click even
        ' when no entry is loaded for editing.
        If ChkMonthEnd("Issue Return", mktissuedt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", 16, devlop)
            Return
        End If

        ' Outside edit mode, or if the user answers No, the click does nothing.
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                Try
                    If ConCommit.State = ConnectionState.Closed Then
                        ConCommit.Open()
                    End If
                    ' Every write below runs under this transaction, so the header mark and all
                    ' quantity reversals commit or roll back together; the reads use cn and are
                    ' outside it.
                    Trans = ConCommit.BeginTransaction()
                    CmdCommit.Transaction = Trans
                    CmdCommit.Parameters.Clear()
                    ' Marks the header as deleted instead of removing it, and records who and
                    ' where. Only a return still at 'C' is marked, so deleting it twice leaves upd
                    ' at 0, and then nothing else is changed.
                    CmdCommit.CommandText = "update TrnReturn set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo AND ISEDITDEL='C'"
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                    CmdCommit.Connection = ConCommit
                    upd = CmdCommit.ExecuteNonQuery()
                    ' Returning inside the Try still runs the Finally block, so the connection is
                    ' closed and the transaction disposed; upd stays 0, so no success message is
                    ' shown.
                    If upd = 0 Then
                        Trans.Rollback()
                        Return
                    End If
                    ' Row 0 holds headings and the loop stops at Rows - 2, so for a grid of 5 rows
                    ' only rows 1 to 3 are processed.
                    rowcnt = MSF1.Rows
                    totissueret = 0

                    For i = 1 To rowcnt - 2
                        rowupd = 0
                        ' The first lookup matches the issue line by issue entry, item and PO
                        ' entry, counting only active issue headers; Read Uncommitted lets it read
                        ' without waiting on locks.
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT dbo.TrnMINL.AutoNo FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo where TrnMin.EntNo=@EntNo and TrnMinl.CdItem=@CdItem AND dbo.TrnMINL.POEntNo =@POEntNo   and TrnMin.iseditdel='C'", cn)
                        cmd.Parameters.AddWithValue("@EntNo", MSF1.TextMatrix(i, 26))
                        cmd.Parameters.AddWithValue("@CdItem", MSF1.TextMatrix(i, 18))
                        cmd.Parameters.AddWithValue("@POEntNo", MSF1.TextMatrix(i, 28))
                        ' cn is closed and reopened before each query, because the shared reader
                        ' dr keeps the connection busy until it is released.
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            ' A value of a single space or DBNull falls back to an AutoNo of 0.
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                LookEntry = dr.GetInt32(0)
                            Else
                                LookEntry = 0
                            End If
                            cn.Close()
                            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted Select IssRQty from  TrnMINL where autono=@autono", cn)
                            cmd.Parameters.AddWithValue("@autono", LookEntry.ToString)
                            cn.Open()
                            dr = cmd.ExecuteReader()
                            If dr.Read Then
                                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                    totissueret = dr.GetDouble(0)
                                Else
                                    totissueret = 0
                                End If
                            End If
                            cn.Close()
                            ' Reverses the return on the issue line. For example, IssRQty 10 with
                            ' 4 in column 12 writes back 6.
                            totissueret = totissueret - Val(MSF1.TextMatrix(i, 12))
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = "update TrnMINL set IssRQty=@IssRQty where TrnMINL.AutoNo=@AutoNo"
                            CmdCommit.Parameters.AddWithValue("@IssRQty", totissueret.ToString)
                            CmdCommit.Parameters.AddWithValue("@AutoNo", LookEntry.ToString)
                            CmdCommit.Connection = ConCommit
                            rowupd = CmdCommit.ExecuteNonQuery()
                            totissue1 = 0
                            ' Retur issue quantity detact 
                            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select ISSRETURN from TrnSubIssueL where AutoNo=@AutoNo", cn)
                            cmd.Parameters.AddWithValue("@AutoNo", MSF1.TextMatrix(i, 1))
                            cn.Open()
                            dr = cmd.ExecuteReader()
                            If dr.Read Then
                                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                    totissue1 = dr.GetDouble(0)
                                Else
                                    totissue1 = 0
                                End If
                            End If
                            cn.Close()
                            ' The same subtraction is applied to the sub-issue line's returned
                            ' total, so ISSRETURN 4 less 4 in column 12 leaves 0.
                            totissue1 = totissue1 - Val(MSF1.TextMatrix(i, 12))
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = "update TrnSubIssueL set ISSRETURN=@ISSRETURN where TrnSubIssueL.AutoNo=@AutoNo"
                            CmdCommit.Parameters.AddWithValue("@ISSRETURN", totissue1.ToString)
                            CmdCommit.Parameters.AddWithValue("@AutoNo", MSF1.TextMatrix(i, 1))
                            CmdCommit.Connection = ConCommit
                            rowupd = CmdCommit.ExecuteNonQuery()
                        Else
                            cn.Close()
                            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted SELECT AutoNo FROM dbo.TrnMINL WHERE CdItem = @CdItem AND IsEditDel = 'C' AND EntNo = @EntNo", cn)
                            cmd.Parameters.AddWithValue("@CdItem", MSF1.TextMatrix(i, 18))
                            cmd.Parameters.AddWithValue("@EntNo", MSF1.TextMatrix(i, 26))
                            cn.Open()
                            dr = cmd.ExecuteReader()
                            If dr.Read Then
                                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                    LookEntry = dr.GetInt32(0)
                                Else
                                    LookEntry = 0
                                End If
                                cn.Close()
                                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select IssRQty from  TrnMINL where autono=@autono", cn)
                                cmd.Parameters.AddWithValue("@autono", LookEntry.ToString)
                                cn.Open()
                                dr = cmd.ExecuteReader()
                                If dr.Read Then
                                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                        totissueret = dr.GetDouble(0)
                                    Else
                                        totissueret = 0
                                    End If
                                End If
                                cn.Close()
                                ' Same issue-line and sub-issue-line reversal as the first branch,
                                ' now using the AutoNo found by the fallback lookup.
                                totissueret = totissueret - Val(MSF1.TextMatrix(i, 12))
                                CmdCommit.Parameters.Clear()
                                CmdCommit.CommandText = "update TrnMINL set IssRQty=@IssRQty where TrnMINL.AutoNo=@AutoNo"
                                CmdCommit.Parameters.AddWithValue("@IssRQty", totissueret.ToString)
                                CmdCommit.Parameters.AddWithValue("@AutoNo", LookEntry.ToString)
                                CmdCommit.Connection = ConCommit
                                rowupd = CmdCommit.ExecuteNonQuery()
                                totissue = 0
                                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select ISSRETURN from TrnSubIssueL where AutoNo=@AutoNo", cn)
                                cmd.Parameters.AddWithValue("@AutoNo", MSF1.TextMatrix(i, 1))
                                cn.Open()
                                dr = cmd.ExecuteReader()
                                If dr.Read Then
                                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                        totissue = dr.GetDouble(0)
                                    Else
                                        totissue = 0
                                    End If
                                End If
                                cn.Close()
                                totissue = totissue - Val(MSF1.TextMatrix(i, 12))
                                CmdCommit.Parameters.Clear()
                                CmdCommit.CommandText = "update TrnSubIssueL set ISSRETURN=@ISSRETURN where TrnSubIssueL.AutoNo=@AutoNo"
                                CmdCommit.Parameters.AddWithValue("@ISSRETURN", totissue.ToString)
                                CmdCommit.Parameters.AddWithValue("@AutoNo", MSF1.TextMatrix(i, 1))
                                CmdCommit.Connection = ConCommit
                                rowupd = CmdCommit.ExecuteNonQuery()
                            End If
                        End If
                    Next
                    ' The commit happens only after every row is processed; an exception anywhere
                    ' before it lands in Catch, which rolls back the header mark as well.
                    Trans.Commit()
                Catch ex As Exception
                    Try
                        ' Once a transaction has committed or rolled back, its Connection is
                        ' Nothing, so this test skips the rollback for a finished transaction.
                        If Not Trans.Connection Is Nothing Then
                            Trans.Rollback()
                        End If
                    Catch ex2 As SqlException
                        If Not Trans.Connection Is Nothing Then
                            MsgBox("An exception of type " & ex2.GetType().ToString() & _
                                     " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " & vbCr & "An exception of type " & ex.GetType.ToString & _
                               " was encountered while inserting the data.")
                    ' The Finally block still runs, and the form is not cleared, so the entry
                    ' stays loaded.
                    Return
                Finally
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try
                ' upd is positive only when the header was marked and the Try completed, so the
                ' form is cleared and the series refreshed only after a commit.
                If upd > 0 Then
                    MsgBox("Data Is Deleted Sucessfuly", , MsgTitle)
                    clear()
                    fillseries()
                End If
            End If
        End If
    End Sub

    Private Sub dtpickerissuedt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpickerissuedt.ValueChanged
        ' Keeps the typed date field in step with the picker, because the month-end check and
        ' ISSRTN_date_check both read mktissuedt.Text.
        mktissuedt.Text = dtpickerissuedt.Text
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub


    Private Sub txtmsf1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmsf1.TextChanged
        ' Only column 12, the return quantity, is edited through this box, and its text is copied
        ' into the current cell on every change.
        If MSF1.Col = 12 Then
            MSF1.Text = txtmsf1.Text
            If MSF1.TextMatrix(MSF1.Row, 12) = "" Then
                ' A blank cell becomes 0, so the comparison below and later reads of column 12 see
                ' a number.
                MSF1.TextMatrix(MSF1.Row, 12) = 0
            End If
            ' Caps the return quantity at the issue quantity in column 11. With issue 10, typing
            ' 15 shows the warning and blanks the box, which raises this event again and writes ""
            ' and then 0 into the cell.
            If Val(MSF1.TextMatrix(MSF1.Row, 12)) > Val(MSF1.TextMatrix(MSF1.Row, 11)) Then
                MsgBox("You Can't Enter More Than Issue Qty", , MsgTitle)
                txtmsf1.Text = ""
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtsrchretissueno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchretissueno.KeyPress
        ' Each typed character is replaced by the character whose code onlynum returns, so which
        ' keys get through is decided by onlynum.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' If the server date falls inside the account year, the range runs from the first of
    ''' sermon/seryear to today; otherwise it covers the whole year. accountye must split on spaces
    ''' into at least six parts, with parts 0 and 5 readable as dates.
    ''' </summary>
    Sub SetFromToDate()
        Dim ymdstr As String
        ' The date passes through a dd/mm/yyyy string and CDate, so the comparison depends on the
        ' current culture reading dates in that order.
        ymdstr = VB6.Format(Module1.ServerDateTime, "dd/mm/yyyy")
        Dim yrwithdayarr() As String = Module1.accountye.Split(" ")
        If CDate(ymdstr) >= CDate(yrwithdayarr(0)) And CDate(ymdstr) <= CDate(yrwithdayarr(5)) Then
            dtpickerfrom.Text = "01/" & Module1.sermon & "/" & seryear
            dtpickerto.Text = ymdstr
            Exit Sub
        End If
        dtpickerfrom.Text = yrwithdayarr(0)
        dtpickerto.Text = yrwithdayarr(5)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' A user whose Printing right is 0 has the button disabled by their first click.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If

    End Sub
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Enter (code 13) loads the typed entry number through filltextbox and hides the lookup
        ' grid; Save and Delete are then disabled.
        If Asc(e.KeyChar) = 13 Then
            filltextbox(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets datestate by comparing the newest active return date for this branch with the entered
    ''' date, but only when the check_date property for ISSRETURN is 1.
    ''' </summary>
    Sub ISSRTN_date_check()
        cn.Close()
        cn.Open()
        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'ISSRETURN')", cn)
        dr = cmd.ExecuteReader()
        Dim issnd As Integer

        If dr.Read Then
            ' Convert.ToInt32 throws on DBNull, so the property row must hold a value.
            issnd = Convert.ToInt32(dr.GetValue(0))
            If issnd = 1 Then
                cn.Close()
                cn.Open()
                cmd = New SqlCommand("SELECT TOP 1 RetDt FROM TrnReturn where IsEditDel='C' And Branch=@Branch ORDER BY RetDt DESC", cn)
                cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    Dim lastdate1, entdate As Date
                    lastdate1 = dr.GetDateTime(0)
                    lastdate1 = lastdate1.Date
                    ' Convert.ToDateTime throws if the date field does not parse.
                    entdate = Convert.ToDateTime(mktissuedt.Text)
                    entdate = entdate.Date
                    lastdate = dr.GetDateTime(0)
                    lastdate = lastdate.Date
                    ' Only the dates are compared: a last return on 05/03 against an entry on
                    ' 04/03 gives 1, equal dates give 0 and a later entry gives -1. lastdate keeps
                    ' the same date for other code.
                    datestate = Date.Compare(lastdate1, entdate) ' t1 < t2 Then Return - 1 Else If t1 > t2 Then Return 1 Else Return 0
                    Module1.cn.Close()
                Else
                    ' 2 means the branch has no active return to compare against.
                    datestate = 2
                End If
            Else
                ' 2 also means the check is switched off; if MstProperty has no matching row,
                ' datestate keeps whatever value it held before.
                datestate = 2
            End If

        End If

    End Sub

    Private Sub Frm_IssueReturn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Every paint of the form is handed to FormRePaint.
        FormRePaint(Me)
    End Sub

End Class
End Namespace
