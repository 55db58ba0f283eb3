' Records an inspection clearance and lists existing clearances on this form. insertproc first
' checks, through reader queries on cn, that the entry number, IR and inspection number are free.
' It then writes the TrnInspection row and the approved quantities of each grid line to TrnMINL
' inside one transaction on ConCommit, commits, and only then rebuilds item stock. searching turns
' the search checkboxes and sort radio buttons into SQL text and parameters on the shared field
' cmd; findrecords must run after it, because it executes whatever cmd holds to fill DGV.
' Double-clicking a result row passes its entry number to filltextbox to load that record.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates and saves one inspection clearance. The duplicate checks run on cn outside the
    ''' transaction, and only the insert and the TrnMINL updates go through CmdCommit on ConCommit,
    ''' so a rejected entry writes nothing.
    ''' </summary>
    Public Sub insertproc()

        Dim Query As String
        ' The loop runs once and ends in Exit Sub, so it only wraps the body. Each early Exit Sub
        ' inside the Try still passes through Finally, which closes ConCommit and disposes the
        ' transaction begun below without committing it.
        For itirno = 1 To 1
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans
            Try

                ' If the entry number in txtentno already exists in TrnInspection, codegenerate is
                ' called. The insert below uses txtentno.Text as it stands after that call, and no
                ' second check is made.
                cmd = New SqlCommand("select EntNo from TrnInspection where EntNo=@entno", cn)
                cmd.Parameters.AddWithValue("@entno", txtentno.Text)
                ' cn is closed before it is reopened, so a reader still open on it from earlier
                ' code does not block this query; each check below closes cn again when it is
                ' done.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    cn.Close()
                    codegenerate()


                End If
                cn.Close()


                ' An active ('C') inspection for the same IR number and series in this branch
                ' means the IR has already been cleared, so the save stops with a message.
                cmd = New SqlCommand("select IRNo,IRSeries from TrnInspection where IRNo=@irno and IRSeries=@irseries and IsEditDel='C' and Branch=@branch", cn)
                cmd.Parameters.AddWithValue("@irno", If(st2no, ""))
                cmd.Parameters.AddWithValue("@irseries", If(st1series, ""))
                cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
                cn.Open()
                dr = cmd.ExecuteReader

                If dr.Read Then
                    MsgBox("Inspection Is Already Done of IR No.=" & st2no & " and Series=" & st1series, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    Exit Sub
                End If
                cn.Close()
                ' The inspection number must be unique per series and branch among active rows. On
                ' a match the message shows the stored number and series, and focus returns to
                ' txticno for a new number.
                cmd = New SqlCommand("select ICSeries,CdICNo from TrnInspection where IsEditDel='C' and ICSeries=@icseries and CdICNo=@icno and Branch=@branch", cn)
                cmd.Parameters.AddWithValue("@icseries", gridtxtseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@icno", txticno.Text)
                cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
                cn.Open()
                dr = cmd.ExecuteReader

                If dr.Read Then

                    MsgBox("Inspection No. " & dr.GetInt64(1).ToString & " Of " & dr.GetString(0).ToString & " Is Already Exits", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    txticno.Focus()
                    Exit Sub

                End If
                cn.Close()

                ' Resolves the inspector name typed in Gridtxticby to an employee id. If no
                ' employee matches, cdinti keeps whatever value it already had; a matched row with
                ' a null or single-space id sets it to an empty string.
                cmd = New SqlCommand("select empid from MstEmp where empnm=@empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", Gridtxticby.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    ' Convert.ToString of a DBNull gives an empty string, which passes the " "
                    ' test, so the IsDBNull check is what rejects nulls. And evaluates both sides.
                    If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                        cdinti = dr.GetInt64(0)


                    Else
                        cdinti = ""
                    End If
                End If
                cn.Close()

                Dim icDate As String
                ' The clearance date is sent as day/month-name/year text rather than as a date
                ' value.
                icDate = VB6.Format(mtbicdate.Text, "dd/mmm/yyyy")
                Query = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                CmdCommit.Parameters.Clear()
                ' Data is fixed to 'INS' and IsEditDel to 'C'. The 'C' marks the row active, which
                ' is what the duplicate checks above and the search filters below match on.
                CmdCommit.CommandText = "insert into TrnInspection(EntNo,IRNo,IRSeries,CdICNo,ICSeries,ICDate,ICRemks,ICBy,CdUser,Host,data,IsEditDel,IntimationEntno,MinEntNo,Branch) values(@entno,@irno,@irseries,@icno,@icseries,@icdate,@remks,@icby,@cduser,@host,'INS','C',@intimationentno,@minentno,@branch)"
                CmdCommit.Parameters.AddWithValue("@entno", txtentno.Text)
                CmdCommit.Parameters.AddWithValue("@irno", If(st2no, ""))
                CmdCommit.Parameters.AddWithValue("@irseries", If(st1series, ""))
                CmdCommit.Parameters.AddWithValue("@icno", txticno.Text)
                CmdCommit.Parameters.AddWithValue("@icseries", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@icdate", If(icDate, ""))
                CmdCommit.Parameters.AddWithValue("@remks", txtremark.Text)
                CmdCommit.Parameters.AddWithValue("@icby", If(cdinti, ""))
                CmdCommit.Parameters.AddWithValue("@cduser", If(Convert.ToString(UserCode), ""))
                CmdCommit.Parameters.AddWithValue("@host", If(Convert.ToString(host1), ""))
                CmdCommit.Parameters.AddWithValue("@intimationentno", intimatecd.ToString)
                CmdCommit.Parameters.AddWithValue("@minentno", mincd.ToString)
                CmdCommit.Parameters.AddWithValue("@branch", If(branchno, ""))
                CmdCommit.Connection = ConCommit
                ' ins keeps the affected-row count of the insert, and the success message further
                ' down depends on it being above zero.
                ins = CmdCommit.ExecuteNonQuery

                Dim row As Integer
                ' The grid's first row and its last row are left out. With MSF.Rows = 5, row
                ' becomes 3 and rows 1 to 3 are updated; with two rows or fewer the loop does not
                ' run.
                row = MSF.Rows
                row = row - 2
                Dim rowNo As Integer
                For rowNo = 1 To row
                    ' Parameters are cleared on each pass because the same CmdCommit object is
                    ' reused for every statement. Column 16 carries the approved quantity, 21 the
                    ' approved unit quantity and 18 the TrnMINL AutoNo key of that line.
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "update TrnMINL set Approvedqty = @approvedqty,AppUnitqty=@appunitqty where AutoNo=@autono"
                    CmdCommit.Parameters.AddWithValue("@approvedqty", If(MSF.TextMatrix(rowNo, 16), ""))
                    CmdCommit.Parameters.AddWithValue("@appunitqty", If(MSF.TextMatrix(rowNo, 21), ""))
                    CmdCommit.Parameters.AddWithValue("@autono", If(MSF.TextMatrix(rowNo, 18), ""))
                    CmdCommit.Connection = ConCommit
                    upd = CmdCommit.ExecuteNonQuery
                Next
                ' The insert and all line updates become permanent together here. An exception
                ' before this point rolls back every one of them.
                Trans.Commit()
                Try
                    GenerateItemStock()
                Catch exStock As Exception
                    MsgBox("Data Is Inserted, but the item stock was not rebuilt." & Chr(13) & "An exception of type " & exStock.GetType.ToString & " was encountered.", MsgBoxStyle.OkOnly, MsgTitle)
                End Try
                If ins > 0 Then
                    ' Stock is rebuilt only after the commit, outside the transaction. An
                    ' exception from the rebuild is reported on its own, and the message and
                    ' clear below still run.
                    MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    clear()
                End If
            Catch ex As Exception
                ' Once a transaction has been committed or rolled back its Connection is Nothing,
                ' so the rollback is attempted only while the transaction is still pending, for
                ' example after a failure before Commit.
                Try
                    ' Attempt to roll back the transaction. 
                    If Trans.Connection IsNot Nothing Then Trans.Rollback()
                Catch exRollback As SqlException
                    If Trans.Connection IsNot Nothing Then MsgBox("An exception of type " & exRollback.GetType.ToString & " was encountered while attempting to roll back the transaction.")
                End Try
                MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType.ToString & _
                           " was encountered while inserting the data.")


            Finally
                ' Runs on every path, including the early returns after the duplicate checks.
                ' ConCommit is reopened at the top of the next insertproc call when it is found
                ' closed.
                CmdCommit.Parameters.Clear()
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
            Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Shared by btnnew1 and Button3. Resets the form for a new entry, defaults the clearance date
    ''' to the server time and records it in OriginalDate; saving is allowed only when the user's
    ''' Add right is nonzero.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click, Button3.Click
        clear()
        gridtxtentno.Visible = False
        mtbicdate.Text = Convert.ToString(ServerDateTime)
        OriginalDate = mtbicdate.Text

        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub


    ''' <summary>
    ''' Enables the series and number search boxes only while the box is checked. Unchecking clears
    ''' them, so searching never filters on text from a filter that is switched off.
    ''' </summary>
    Private Sub chkicno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkicno.CheckedChanged

        If chkicno.Checked = True Then
            txtsrchserise.Enabled = True
            txtsrchicno.Enabled = True
            txtsrchserise.Focus()
        Else
            txtsrchicno.Text = ""
            txtsrchserise.Text = ""
            txtsrchicno.Enabled = False
            txtsrchserise.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the department filter. Unchecking clears the text before
    ''' disabling it, and also calls gridvis on the lookup control.
    ''' </summary>
    Private Sub chkdepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdepartment.CheckedChanged

        If chkdepartment.Checked = True Then
            Gridtxtserchdepartment.TextBox1.Enabled = True
            Gridtxtserchdepartment.TextBox1.Focus()
        Else
            Gridtxtserchdepartment.TextBox1.Text = ""
            Gridtxtserchdepartment.gridvis()
            Gridtxtserchdepartment.TextBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Party-name counterpart of chkdepartment_CheckedChanged: unchecking clears the text, calls
    ''' gridvis and disables the box.
    ''' </summary>
    Private Sub chkpartyname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartyname.CheckedChanged
        If chkpartyname.Checked = True Then
            Gridtxtsrchpartyname.TextBox1.Enabled = True
            Gridtxtsrchpartyname.TextBox1.Focus()
        Else
            Gridtxtsrchpartyname.TextBox1.Text = ""
            Gridtxtsrchpartyname.gridvis()
            Gridtxtsrchpartyname.TextBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking resets both pickers to the server date, so the next time the range is enabled it
    ''' starts from the current server date.
    ''' </summary>
    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged

        If chkdatewise.Checked = True Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            dtpickerfrom.Focus()
        Else
            dtpickerto.Value = CDate(ServerDateTime)
            dtpickerfrom.Value = CDate(ServerDateTime)
            dtpickerfrom.Enabled = False

            dtpickerto.Enabled = False

        End If

    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        searching()
    End Sub

    ''' <summary>
    ''' Builds the list query in three passes: filter conditions from the checkboxes, then an ORDER
    ''' BY from the sort radio buttons, then validation of the checked filters. The command is only
    ''' created and run when validation passes.
    ''' </summary>
    Public Sub searching()

        Dim whereclause, fromdate, todate As String
        whereclause = ""
        ' The picker texts are reformatted as day/month-name/year strings and bound as @fromdate
        ' and @todate for the BETWEEN test.
        fromdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        todate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Each filter repeats the department, active-status and branch conditions, so whichever
        ' filter comes first yields a complete WHERE and later ones are appended with "and".
        ' Example: series "A" with no number, plus department "Stores", gives " where
        ' ICSeries=@srchseries and ... and MstGen.Name=@department and ..." with the shared
        ' conditions twice.
        If chkicno.Checked = True Then
            If txtsrchserise.Text <> "" And txtsrchicno.Text = "" Then
                whereclause = " where dbo.TrnInspection.ICSeries=@srchseries and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"

            ElseIf txtsrchserise.Text = "" And txtsrchicno.Text <> "" Then
                whereclause = " where dbo.TrnInspection.CdICNo=@srchicno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"

            ElseIf txtsrchserise.Text <> "" And txtsrchicno.Text <> "" Then
                whereclause = " where dbo.TrnInspection.ICSeries=@srchseries and dbo.TrnInspection.CdICNo=@srchicno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"

            Else
                whereclause = ""

            End If

        End If
        If chkdepartment.Checked = True Then
            If Gridtxtserchdepartment.TextBox1.Text <> "" Then
                If whereclause = "" Then
                    whereclause = " where dbo.MstGen.Name=@department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"
                Else
                    whereclause = whereclause & " and dbo.MstGen.Name=@department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"
                End If
            End If

        End If
        If chkpartyname.Checked = True Then
            If Gridtxtsrchpartyname.TextBox1.Text <> "" Then
                If whereclause = "" Then
                    whereclause = " where dbo.MstLedger.LedNmE=@party and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"
                Else
                    whereclause = whereclause & " and dbo.MstLedger.LedNmE=@party and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"

                End If
            End If
        End If


        If chkdatewise.Checked = True Then
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                If whereclause = "" Then
                    whereclause = " where dbo.TrnInspection.ICDate between @fromdate and @todate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"
                Else
                    whereclause = whereclause & " and dbo.TrnInspection.ICDate between @fromdate and @todate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnInspection.branch=@branch"

                End If
            End If
        End If
        ' The sort key is appended last, after any filters. If no filter produced text, the clause
        ' is only " order by ..."; rbascending picks asc, and otherwise desc is used.
        If rbsrchicno.Checked = True Then
            If whereclause = "" Then
                If rbascending.Checked = True Then
                    whereclause = " order by dbo.TrnInspection.CdICNo asc"

                Else
                    whereclause = " order by dbo.TrnInspection.CdICNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    whereclause = whereclause & " order by dbo.TrnInspection.CdICNo asc"

                Else
                    whereclause = whereclause & " order by dbo.TrnInspection.CdICNo desc"
                End If
            End If
        End If
        If rbsrchdepartment.Checked = True Then
            If whereclause = "" Then
                If rbascending.Checked = True Then
                    whereclause = " order by dbo.MstGen.Name asc"

                Else
                    whereclause = " order by dbo.MstGen.Name desc"

                End If
            Else
                If rbascending.Checked = True Then
                    whereclause = whereclause & " order by dbo.MstGen.Name asc"

                Else
                    whereclause = whereclause & " order by dbo.MstGen.Name desc"

                End If
            End If
        End If
        If rbsrchpartyname.Checked = True Then
            If whereclause = "" Then
                If rbascending.Checked = True Then
                    whereclause = " order by dbo.MstLedger.LedNmE asc"

                Else
                    whereclause = " order by dbo.MstLedger.LedNmE desc"

                End If
            Else
                If rbascending.Checked = True Then
                    whereclause = whereclause & " order by dbo.MstLedger.LedNmE asc"

                Else
                    whereclause = whereclause & " order by dbo.MstLedger.LedNmE desc"

                End If
            End If
        End If
        ' Validation runs after the clause is built. A checked filter with empty input shows a
        ' message, moves focus to that input and leaves DGV unchanged.
        If chkicno.Checked = True And txtsrchserise.Text = "" And txtsrchicno.Text = "" Then
            MsgBox("Please Enter The IR Series.", MsgBoxStyle.OkOnly, MsgTitle)
            txtsrchserise.Focus()
        ElseIf chkicno.Checked = True And txtsrchicno.Text = "" And txtsrchserise.Text = "" Then
            MsgBox("Please Enter The IR No.", MsgBoxStyle.OkOnly, MsgTitle)
            txtsrchicno.Focus()
        ElseIf chkdepartment.Checked = True And Gridtxtserchdepartment.TextBox1.Text = "" Then
            MsgBox("Please Enter The Department Name", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtserchdepartment.Focus()
        ElseIf chkpartyname.Checked = True And Gridtxtsrchpartyname.TextBox1.Text = "" Then
            MsgBox("Please Enter The Party Name", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtsrchpartyname.TextBox1.Focus()
        Else

            Dim strquery As String
            ' With any filter checked, whereclause already begins with " where" and carries the
            ' branch condition for TrnInspection. With none checked, the base query supplies its
            ' own WHERE, including the branch on all three transaction tables, and whereclause
            ' holds at most an ORDER BY.
            If chkicno.Checked = True Or chkdepartment.Checked = True Or chkpartyname.Checked = True Or chkdatewise.Checked = True Then
                strquery = "SELECT dbo.TrnInspection.ICSeries, dbo.TrnInspection.CdICNo, dbo.TrnInspection.ICDate,dbo.MstGen.Name, dbo.MstLedger.LedNmE, dbo.TrnIntimation.Minseries,dbo.TrnIntimation.MinNo, dbo.TrnInspection.EntNo FROM dbo.MstEmp INNER JOIN dbo.TrnMIN ON dbo.MstEmp.empid = dbo.TrnMIN.CdReceivedBy INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno INNER JOIN dbo.TrnInspection ON dbo.TrnIntimation.EntNo = dbo.TrnInspection.IntimationEntno" & whereclause

            Else
                strquery = "SELECT dbo.TrnInspection.ICSeries, dbo.TrnInspection.CdICNo, dbo.TrnInspection.ICDate,dbo.MstGen.Name, dbo.MstLedger.LedNmE, dbo.TrnIntimation.Minseries,dbo.TrnIntimation.MinNo, dbo.TrnInspection.EntNo FROM dbo.MstEmp INNER JOIN dbo.TrnMIN ON dbo.MstEmp.empid = dbo.TrnMIN.CdReceivedBy INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno INNER JOIN dbo.TrnInspection ON dbo.TrnIntimation.EntNo = dbo.TrnInspection.IntimationEntno WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' AND dbo.TrnInspection.Branch = @branch AND dbo.TrnMIN.Branchno = @branch AND dbo.TrnIntimation.Branch = @branch" & whereclause
            End If

            ' All seven parameters are bound every time, whichever of them the built text
            ' references. findrecords then executes this cmd.
            cmd = New SqlCommand(strquery, cn)
            cmd.Parameters.AddWithValue("@srchseries", txtsrchserise.Text)
            cmd.Parameters.AddWithValue("@srchicno", txtsrchicno.Text)
            cmd.Parameters.AddWithValue("@department", Gridtxtserchdepartment.TextBox1.Text)
            cmd.Parameters.AddWithValue("@party", Gridtxtsrchpartyname.TextBox1.Text)
            cmd.Parameters.AddWithValue("@fromdate", If(fromdate, ""))
            cmd.Parameters.AddWithValue("@todate", If(todate, ""))
            cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
            findrecords()

        End If

    End Sub

    ''' <summary>
    ''' Executes the cmd prepared by searching and refills DGV from scratch, one grid row per result
    ''' row.
    ''' </summary>
    Public Sub findrecords()
        Dim count As Integer = 0
        Dim col As Integer = 0
        Dim sr_no As String
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        DGV.Rows.Clear()

        ' count is the grid row index. It matches the Rows.Add order because the grid was cleared
        ' before reading.
        While (dr.Read = True)

            DGV.Rows.Add()
            col = 0

            ' This local shadows the form field of the same name, so listing results never changes
            ' the IR series that insertproc inserts.
            Dim st1series As String
            ' A null or single-space value becomes an empty string; the same test is applied to
            ' every column below.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                st1series = dr.GetString(0)
            Else
                st1series = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                sr_no = dr.GetInt64(1)
            Else
                sr_no = ""

            End If
            ' Series and number are joined with two spaces, so series "A" and number 15 show as "A
            ' 15". Values go into every second column, 0, 2, 4, 6, 8 and 10, because col advances
            ' by 2 each time.
            DGV.Rows(count).Cells(col).Value = st1series & Space(2) & sr_no
            col = col + 2

            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                ' Only the date part is shown, in day/month-name/year form.
                DGV.Rows(count).Cells(col).Value = VB6.Format(dr.GetDateTime(2).Date, "dd/mmm/yyyy")
            Else
                DGV.Rows(count).Cells(col).Value = ""
            End If
            col = col + 2

            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                DGV.Rows(count).Cells(col).Value = dr.GetString(3)
            Else
                DGV.Rows(count).Cells(col).Value = ""
            End If
            col = col + 2

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                DGV.Rows(count).Cells(col).Value = dr.GetString(4)
            Else
                DGV.Rows(count).Cells(col).Value = ""
            End If
            col = col + 2

            Dim intimSeries As String
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                intimSeries = dr.GetString(5)
            Else
                intimSeries = ""
            End If

            Dim intimNo As String
            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                intimNo = dr.GetInt64(6)
            Else
                intimNo = ""
            End If
            ' The MIN series and number from TrnIntimation are combined in the same way as the
            ' inspection series and number.
            DGV.Rows(count).Cells(col).Value = intimSeries & Space(2) & intimNo
            col = col + 2

            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                ' The entry number lands in column 10, which DGV_DoubleClick reads to reload the
                ' record.
                DGV.Rows(count).Cells(col).Value = dr.GetInt64(7)
            Else
                DGV.Rows(count).Cells(col).Value = ""
            End If

            count = count + 1

        End While

        cn.Close()
        DGV.Focus()


    End Sub

    ''' <summary>
    ''' Loads the double-clicked result into the entry form, using the entry number that findrecords
    ''' stored for that row.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim count As String
        If DGV.CurrentRow Is Nothing Then Exit Sub
        count = DGV.CurrentRow.Index
        count = Convert.ToString(Convert.ToInt16(count))

        ' Column 10 holds the EntNo written by findrecords. An empty cell means there is nothing
        ' to load.
        entimi = DGV.Rows(count).Cells(10).Value

        If entimi = "" Then Exit Sub
        filltextbox(CInt(entimi))
        ' After filltextbox fills the record, the grid cursor is placed on the first item line at
        ' column 16. That is the approved-quantity column that insertproc saves, and it is set
        ' before SetTextBox runs and chknorej is shown.
        MSF.Row = 1
        MSF.Col = 16
        SetTextBox()
        chknorej.Show()

    End Sub

End Class
End Namespace
