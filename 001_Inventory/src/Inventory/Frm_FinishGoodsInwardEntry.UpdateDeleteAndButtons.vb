' Handles saving, editing, soft-deleting and searching finished-goods inward entries for the form.
' The save button validates the grid and header fields, then calls InsertData or UpdateData
' depending on the mode label. The delete button checks month-end closing and then calls
' DeleteData. Edits and deletes keep the existing TrnFGIInward header row and flag it 'E' or 'D'
' inside a transaction on ConCommit; an edit writes a new header and new detail lines under a
' fresh entry number linked back through CdOldEnt. Lookups run on a second connection, cn, outside
' that transaction, and share the form-level sql, cmd and dr fields, so findrecords runs whatever
' command the search buttons last stored in cmd.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text


Namespace Inventory
Partial Public Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

#Region "UpdateData"

    ''' <summary>
    ''' Replaces the entry loaded as oldcode with a new version inside one transaction: it validates
    ''' the equipment number and the Inward By name, flags the old header as edited, inserts a new
    ''' header, and rebuilds the detail lines. Any Exit Sub inside the Try still runs the Finally
    ''' block, which closes ConCommit with the transaction uncommitted, so a failed validation
    ''' leaves the database unchanged.
    ''' </summary>
    Private Sub UpdateData()
        Dim Sn() As String
        Dim Exc As Exception
        Dim idr As Integer
        Dim xin As Integer
        Dim xupd As Integer
        Dim xdr As Integer
        Dim IndBy As String = ""
        Dim oldind As String = ""


        Try
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            ' Every later write goes through CmdCommit on ConCommit under this transaction, while
            ' the lookups on cn run outside it.
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans

            ' The typed equipment number must equal Series and DocNo joined by a hyphen, with
            ' DocNo turned to text without padding; for series AB and DocNo 12 the match is
            ' 'AB-12'.
            sql = "select Series + '-' + LTRIM(STR(DocNo)) AS MacNo FROM TrnEQP where" & _
                  " Series + '-' + LTRIM(STR(DocNo))=@EqpNo"
            ' dr is not closed after reading, so closing and reopening cn before each query also
            ' drops the previous reader, which would otherwise block a new command on the same
            ' connection.
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EqpNo", gridtxtFGNo.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A value counts as present when it is not DBNull and is not a single space; a
                ' blank value and a missing row both lead to the same message and exit.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                Else
                    MsgBox("Equipment No Is Not In The DataBase, So Enter Correct Equipment No", MsgBoxStyle.Information, MsgTitle)
                    gridtxtFGNo.TextBox1.Focus()
                    gridtxtFGNo.gridvis()
                    Exit Sub
                End If
            Else
                MsgBox("Equipment No Is Not In The DataBase, So Enter Correct Equipment No", MsgBoxStyle.Information, MsgTitle)
                gridtxtFGNo.TextBox1.Focus()
                gridtxtFGNo.gridvis()
                Exit Sub
            End If

            sql = "SELECT empid FROM MstEmp where Status='Y' and EmpNm=@EmpNm"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EmpNm", GridtxtInwBy.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                    ' empid is read as a 64-bit integer and kept as text for the InwBy parameter;
                    ' another column type would throw and land in the Catch block, rolling back.
                    IndBy = dr.GetInt64(0)
                Else
                    IndBy = ""
                    MsgBox("IndBy Name Is Not In The DataBase, So Correct IndBy Name Enter", MsgBoxStyle.Information, MsgTitle)
                    GridtxtInwBy.TextBox1.Focus()
                    GridtxtInwBy.gridvis()
                    Exit Sub
                End If
            Else
                IndBy = ""
                MsgBox("IndBy Name Is Not In The DataBase, So Correct IndBy Name Enter", MsgBoxStyle.Information, MsgTitle)
                GridtxtInwBy.TextBox1.Focus()
                GridtxtInwBy.gridvis()
                Exit Sub
            End If

            ' The old version is not deleted: it is flagged 'E' with the user, the host and the
            ' server time, and searches list only 'C' rows. If no row matches, nothing has been
            ' written yet, and leaving through Finally discards the transaction.
            CmdCommit.CommandText = "Update TrnFGIInward set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
            xupd = CmdCommit.ExecuteNonQuery()
            If xupd > 0 Then
            Else
                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If


            ' The new header is written under txtfgicode.Text; after codegenerate runs, that
            ' number is looked up in TrnFGIInward, and if it is already taken codegenerate runs
            ' once more with no second check.
            Call codegenerate()

            ' Read uncommitted lets this query on cn read TrnFGIInward without waiting for locks,
            ' including the lock the open transaction on ConCommit holds on the row it just
            ' flagged.
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnFGIInward where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                Call codegenerate()
            End If
            cn.Close()

            'INSERT DATA IN THE TABLE 
            sql = "insert Into TrnFGIInward(Entno,EQPNo,InwDate,ChallanNo,PackingNo,InwBy,CdUser,Host,IsEditDel,CdOldEnt,Data,Branchno,remarks) values(@Entno,@EQPNo,@InwDate,@ChallanNo,@PackingNo,@InwBy,@CdUser,@Host,'C',@CdOldEnt,'INW',@Branchno,@remarks)"

            ' CdOldEnt links the new header to the entry it replaces, and IsEditDel 'C' makes it
            ' the current row that searches show.
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@Entno", txtfgicode.Text)
            CmdCommit.Parameters.AddWithValue("@EQPNo", gridtxtFGNo.TextBox1.Text)
            ' An untouched date mask trims to '/  /' and is stored as NULL; otherwise the date is
            ' sent as text with day, abbreviated month name and four-digit year, so day and month
            ' cannot be mistaken for each other.
            CmdCommit.Parameters.AddWithValue("@InwDate", IIf(mtbdate.Text.Trim().Equals("/  /"), DBNull.Value, VB6.Format(mtbdate.Text, "dd/mmm/yyyy")))
            CmdCommit.Parameters.AddWithValue("@ChallanNo", txtchlnno.Text)
            CmdCommit.Parameters.AddWithValue("@PackingNo", txtpackno.Text)
            CmdCommit.Parameters.AddWithValue("@InwBy", IndBy.ToString)
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@remarks", txtremarks.Text)
            ' idr holds the inserted row count only until the For loop below reuses it as its
            ' counter.
            idr = CmdCommit.ExecuteNonQuery()

            ' Splitting at the hyphen turns 'AB-12' into Sn(0) = 'AB' and Sn(1) = '12', which are
            ' matched to Series and DocNo.
            Sn = gridtxtFGNo.TextBox1.Text.Split("-")
            sql = "Set Transaction Isolation Level Read Uncommitted select EntNo from TrnEQP where Series=@Series and DocNo=@DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", Sn(0).ToString)
            cmd.Parameters.AddWithValue("@DocNo", Sn(1).ToString)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                    oldind = dr.GetInt64(0)
                End If
            End If
            
            'DELETE THE DATA FROM TRNFGIINWARDL. 
            CmdCommit.CommandText = "delete from TrnFGIInwardL where EntNo=@EntNo"
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            ' The old lines are keyed by oldcode, not the new txtfgicode, so none of them survive
            ' the edit; only the old header remains, as the 'E' row.
            CmdCommit.Parameters.AddWithValue("@EntNo", oldcode.ToString)
            xdr = CmdCommit.ExecuteNonQuery()


            ' Row 0 is the header and the last grid row is left out, so with MSF.Rows = 5 rows 1
            ' to 3 are saved. Only rows whose inward quantity in column 14 is filled and nonzero
            ' get a line, and text that CDbl cannot parse throws and rolls back the whole edit.
            For idr = 1 To MSF.Rows - 2

                If MSF.TextMatrix(idr, 14) <> "" AndAlso Not CDbl(MSF.TextMatrix(idr, 14)) = 0 Then
                    sql = "insert into TrnFGIInwardL(EntNo,CdItem,ReqQty,InwQty,YesOrNo) values(@EntNo,@CdItem,@ReqQty,@InwQty,@YesOrNo)"

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
                    ' Columns 12, 6 and 16 supply the item code, the required quantity and the
                    ' yes/no flag.
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(idr, 12))
                    CmdCommit.Parameters.AddWithValue("@ReqQty", MSF.TextMatrix(idr, 6))
                    CmdCommit.Parameters.AddWithValue("@InwQty", MSF.TextMatrix(idr, 14))
                    CmdCommit.Parameters.AddWithValue("@YesOrNo", MSF.TextMatrix(idr, 16))
                    xin = CmdCommit.ExecuteNonQuery()
                End If
            Next

            ' The commit comes only after the header flag, the new header, the line deletion and
            ' all line inserts have succeeded; an exception before this point rolls all of them
            ' back.
            Trans.Commit()

        Catch Exc
            ' Rollback runs only while the transaction still has a connection, and a SqlException
            ' thrown by Rollback itself is reported in a separate message.
            Dim Sqlexc As SqlException
            Try
                'Roll back the transaction. 
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch Sqlexc
                ' Handle any errors that may have occurred on the server that would cause the rollback to fail, such as a closed connection. 
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & Sqlexc.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Updated " & ControlChars.Cr & "An exception of type " & Exc.GetType().ToString() & _
                        " was encountered while inserting the data.")

            Exit Sub
        Finally
            ' Finally runs on success, on failure and on every early Exit Sub, so ConCommit is
            ' closed and the transaction disposed on all those paths; closing with an uncommitted
            ' transaction rolls it back.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        ' Reaching here means the edit was committed, also when no grid row had a nonzero inward
        ' quantity, so xin is not checked.
        If idr > 0 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            NewData()
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If

    End Sub

#End Region

#Region "DeleteData"

    ''' <summary>
    ''' Soft-deletes the loaded entry, and only in edit mode. It refuses when the matching TrnEQP
    ''' row has an end date, asks for confirmation, and then flags the TrnFGIInward header 'D' in a
    ''' transaction, leaving the detail lines in place.
    ''' </summary>
    Private Sub DeleteData()
        Dim Sn() As String
        Dim Exc As Exception
        Dim idr As Integer
        Dim endno As String
        Dim endby As String
        ' In any other mode the method does nothing and shows no message.
        If lblmode.Text.ToUpper = "EDIT MODE" Then
            Sn = gridtxtFGNo.TextBox1.Text.Split("-")
            sql = "select EntNo,EndDt from TrnEQP where Series=@Series and DocNo=@DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", Sn(0).ToString)
            cmd.Parameters.AddWithValue("@DocNo", Sn(1).ToString)
            dr = cmd.ExecuteReader
            ' If no TrnEQP row matches, the end-date check is skipped and the deletion can still
            ' go ahead.
            If dr.Read Then
                endby = IIf(dr.IsDBNull(1), "0", "1")

                If Not dr.IsDBNull(1) Then
                    MsgBox("Can't Delete !!, End Date Exist  !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            End If
            cn.Close()

            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    If ConCommit.State = ConnectionState.Closed Then
                        ConCommit.Open()
                    End If
                    Trans = ConCommit.BeginTransaction()
                    CmdCommit.Transaction = Trans

                    ' The TrnEQP row is read again on cn, outside the transaction, and its EntNo
                    ' is kept in endno.
                    sql = "select EntNo,EndDt from TrnEQP where Series=@Series and DocNo=@DocNo"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Series", Sn(0).ToString)
                    cmd.Parameters.AddWithValue("@DocNo", Sn(1).ToString)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            endno = dr.GetInt64(0)
                        End If
                    End If
                    cn.Close()

                    ' Deletion only sets IsEditDel to 'D' with the user, the host and the server
                    ' time; searches list only 'C' rows, so the entry disappears from them while
                    ' its row stays in the table.
                    sql = "Update TrnFGIInward set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                    ' The affected row count decides the message below, and it is 0 when oldcode
                    ' matches no header.
                    idr = CmdCommit.ExecuteNonQuery()
                    Trans.Commit()
                Catch Exc
                    Dim Sqlexc As SqlException
                    Try
                        'Roll back the transaction. 
                        If Not (Trans.Connection Is Nothing) Then
                            Trans.Rollback()
                        End If
                    Catch Sqlexc
                        ' Handle any errors that may have occurred on the server that would cause the rollback to fail, such as a closed connection. 
                        If Not (Trans.Connection Is Nothing) Then
                            MsgBox("An exception of type " & Sqlexc.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try

                    MsgBox("Data Is Not Deleted " & ControlChars.Cr & "An exception of type " & Exc.GetType().ToString() & _
                                " was encountered while Deleting the data.")

                    Exit Sub
                Finally
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try

                If idr > 0 Then
                    MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    NewData()
                Else
                    MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clears the form through NewData, then focuses the equipment number box and calls its
    ''' gridvis.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
        gridtxtFGNo.TextBox1.Focus()
        gridtxtFGNo.gridvis()
    End Sub

    ''' <summary>
    ''' The save checks run in a fixed order and stop at the first failure: date, equipment number,
    ''' inward quantities against pending quantities, at least one inward quantity, Inward By,
    ''' challan number and packing number. Only then does the mode label pick InsertData or
    ''' UpdateData, and any mode other than insert mode is treated as an update.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim IssYn As Integer = 0
        Dim cnt, cnt1 As Integer

        If mtbdate.Text.Trim.Equals("/  /") Then
            MsgBox("Please Enter the Date.", MsgBoxStyle.Information, MsgTitle)
            mtbdate.Focus()
            Exit Sub
        ElseIf gridtxtFGNo.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment No.", MsgBoxStyle.Information, MsgTitle)
            gridtxtFGNo.TextBox1.Focus()
            gridtxtFGNo.gridvis()
            Exit Sub
        End If

        cnt1 = 1
        While cnt1 <= MSF.Rows - 2
            ' Val turns blank or non-numeric text into 0, so only a numeric inward quantity above
            ' the pending quantity in column 10 fails. With pending 10 and inward 12, that row's
            ' column 14 cell is opened for editing.
            If Val(MSF.TextMatrix(cnt1, 14)) > Val(MSF.TextMatrix(cnt1, 10)) Then
                MsgBox("Please Enter Inward Qty. Is Less Then The Pending Qty.", MsgBoxStyle.Information, MsgTitle)
                MSF.Row = cnt1
                MSF.Col = 14
                SetTextBox()
                Exit Sub
            End If
            cnt1 = cnt1 + 1
        End While

        cnt = 1
        ' Any non-blank column 14 text counts here, including '0', even though UpdateData skips
        ' zero quantities when it writes lines.
        While cnt <= MSF.Rows - 2
            If MSF.TextMatrix(cnt, 14) = "" Then
                IssYn = 0
            Else
                IssYn = 1
                Exit While
            End If
            cnt = cnt + 1
        End While

        If IssYn = 0 Then
            MsgBox("Please At Least One Row Must Be Enter InwQty ", MsgBoxStyle.Information, MsgTitle)
            MSF.Row = 1
            MSF.Col = 14
            SetTextBox()
            Exit Sub
        End If

        If GridtxtInwBy.TextBox1.Text = "" Then
            MsgBox("Please Enter The Inward By.", MsgBoxStyle.Information, MsgTitle)
            GridtxtInwBy.TextBox1.Focus()
            GridtxtInwBy.gridvis()
            Exit Sub
        ElseIf txtchlnno.Text = "" Then
            MsgBox("Please Enter The Challan No.", MsgBoxStyle.Information, MsgTitle)
            txtchlnno.Focus()
            Exit Sub
        ElseIf txtpackno.Text = "" Then
            MsgBox("Please Enter The Packing No.", MsgBoxStyle.Information, MsgTitle)
            txtpackno.Focus()
            Exit Sub
        ElseIf lblmode.Text.ToUpper = "INSERT MODE" Then
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call InsertData()
            End If
        Else
            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call UpdateData()
            End If
        End If

    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' The month-end check uses the date in the form's date box; a closed month blocks the
        ' delete before DeleteData runs.
        If ChkMonthEnd("F.G.Inward Entry", mtbdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        Else
            Call DeleteData()
        End If
    End Sub

    ''' <summary>
    ''' Switches to the search panel, placed at the form's top-left corner, and lists all current
    ''' ('C') inward entries of this branch through findrecords. The WHERE 1 = 1 base lets btnfind1
    ''' append 'And' filters to the same text.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click

        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        MSF1.Visible = False
        txtremarks.Visible = False
        lblremarks.Visible = False
        Panel2.Top = -1
        Panel2.Left = -1
        Call SetFromToDate()

        sql = "SELECT  TrnFGIInward.EQPNo, TrnFGIInward.InwDate, TrnFGIInward.ChallanNo, TrnFGIInward.PackingNo, MstEmp.empnm, TrnFGIInward.Entno FROM TrnFGIInward INNER JOIN MstEmp ON TrnFGIInward.InwBy = MstEmp.empid WHERE 1 = 1 AND TrnFGIInward.IsEditDel = 'C' And TrnFGIInward.BranchNo=@BranchNo And TrnFGIInward.Data='INW'"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)

        findrecords()

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub GridtxtInwBy_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtInwBy.TKeyPress
        ' Keys.Enter has the value 13, the character code the Enter key produces.
        If Asc(e.KeyChar) = Keys.Enter Then

            ' Only an active employee (status 'Y') with exactly this name is accepted before
            ' InsertInward and IssueCheck run.
            cmd = New SqlClient.SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @EmpNm", cn)
            cmd.Parameters.AddWithValue("@EmpNm", GridtxtInwBy.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Name Of Inward By", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtInwBy.TextBox1.Focus()
                ' cn is closed here when the name fails; on success the reader stays open until
                ' the next query reopens cn.
                cn.Close()
                Exit Sub
            End If

            Call InsertInward()
            Call IssueCheck()

            ' When saving is enabled the focus moves to the remarks box; otherwise it moves to the
            ' first row's inward quantity cell.
            If btnsave1.Enabled = True Then
                MSF1.Visible = False
                txtremarks.Focus()
            Else
                MSF.Row = 1
                MSF.Col = 14
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a filtered form of the search query. It adds an inward date range when chkinwdate is
    ''' ticked and exact equipment and challan numbers when they are given, then sorts on one of
    ''' three columns, descending when that option is chosen.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click


        Dim frmdate, Todate As String
        frmdate = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        Todate = VB6.Format(dtpto.Value, "dd/mmm/yyyy")

        sql = "SELECT  TrnFGIInward.EQPNo, TrnFGIInward.InwDate, TrnFGIInward.ChallanNo, TrnFGIInward.PackingNo, MstEmp.empnm, TrnFGIInward.Entno FROM TrnFGIInward INNER JOIN MstEmp ON TrnFGIInward.InwBy = MstEmp.empid WHERE 1 = 1 AND TrnFGIInward.IsEditDel = 'C' And TrnFGIInward.BranchNo=@BranchNo And TrnFGIInward.Data='INW'"

        If chkinwdate.Checked = True Then
            ' When both picker texts are empty, only a message is shown and the search still runs
            ' without the date filter.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql & " And InwDate BETWEEN @FromDt AND @ToDt"
            End If
        End If

        If Not Gridtxtsrcheqpno.TextBox1.Text = "" Then
            sql = sql & " And TrnFGIInward.EQPNo = @EqpNo "
        End If

        If Not txtsrchchallanno.Text = "" Then
            sql = sql & " And TrnFGIInward.ChallanNo = @ChallanNo "
        End If

        sql = sql & " Order By "
        If rbEQPno.Checked = True Then
            sql = sql & "TrnFGIInward.EQPNo"
        ElseIf rbInwby.Checked = True Then
            sql = sql & "MstEmp.empnm"
        ElseIf rbInwDate.Checked = True Then
            sql = sql & "TrnFGIInward.InwDate"
        End If

        If rbdescending.Checked = True Then
            sql = sql & " Desc"
        End If

        ' All five parameters are added whether or not their clause was appended, and SQL Server
        ' ignores the ones the text does not reference.
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
        cmd.Parameters.AddWithValue("@FromDt", frmdate)
        cmd.Parameters.AddWithValue("@ToDt", Todate)
        cmd.Parameters.AddWithValue("@EqpNo", Gridtxtsrcheqpno.TextBox1.Text)
        cmd.Parameters.AddWithValue("@ChallanNo", txtsrchchallanno.Text)

        findrecords()

    End Sub

    ''' <summary>
    ''' Runs whatever command is in the shared cmd field, so callers must set cmd and its parameters
    ''' first. It fills MSF2 with one row per record, starting at row 1.
    ''' </summary>
    Public Sub findrecords()
        cn.Close()
        cn.Open()

        k = 1
        dr = cmd.ExecuteReader
        ' Setting Rows to 1 and then to 2 drops the previous results and leaves one empty data
        ' row. Each record then adds a row, so three records give Rows = 5 with rows 1 to 3 filled
        ' and row 4 blank.
        MSF2.Rows = 1
        MSF2.Rows = 2
        MSF2.ColWidth(4) = 0
        MSF2.ColWidth(5) = 0
        MSF2.ColWidth(6) = 0

        While dr.Read
            j = 1
            MSF2.Rows = MSF2.Rows + 1
            ' Column 0 holds the serial number k. Reader columns go to grid columns 1, 2, 3, 7 and
            ' 8 (equipment number, inward date, challan number, employee name, entry number), and
            ' reader column 3, the packing number, is not copied.
            MSF2.TextMatrix(k, 0) = k
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                Dim PONo As String = dr.GetString(0)
                MSF2.TextMatrix(k, j) = PONo.ToString
            End If
            j = 2
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                ' The inward date is shown in the current culture's short date format, without the
                ' time.
                Dim PoDt As Date = dr.GetDateTime(1)
                Dim PONo As String = PoDt.ToShortDateString
                MSF2.TextMatrix(k, j) = PONo.ToString
            End If
            j = 3
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                Dim PONo As String = dr.GetString(2)
                MSF2.TextMatrix(k, j) = PONo.ToString
            End If
            j = 7
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                Dim PONo As String = dr.GetString(4)
                MSF2.TextMatrix(k, j) = PONo.ToString
            End If
            j = 8
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                ' Entno is read as a 64-bit integer and turned into text for the grid.
                Dim PONo As String = dr.GetInt64(5)
                MSF2.TextMatrix(k, j) = PONo.ToString
            End If

            k = k + 1

        End While
    End Sub

End Class
End Namespace
