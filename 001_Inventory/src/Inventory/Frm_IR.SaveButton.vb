' Saves an intimation record into TrnIntimation against an existing MIN entry, and switches the
' search filter controls of the same form on and off. The save handler opens ConCommit and begins
' Trans first. It then runs a fixed chain of checks: month close, account period, user rights,
' required fields, year and date format, MIN existence, grid rows, employee name and date order.
' Each failed check shows a message and exits. Lookups run on the separate connection cn, which is
' reopened and closed around each read, while writes go through CmdCommit on ConCommit inside
' Trans. Insert mode adds one row; edit mode marks the current entry's rows 'E' and inserts a
' replacement row, and one Commit covers both.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

#Region "Save"

    ''' <summary>
    ''' The transaction is begun before any validation. Every early Exit Sub below still passes
    ''' through the Finally block, which closes ConCommit and disposes Trans and CmdCommit, so a
    ''' rejected save writes nothing.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' ConCommit is only opened when it is closed, so a second click finds it usable even
        ' though Finally closes it each time.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try
            '++++++++checking for month end++++++++++++++++

            If IsDate(mtbirdate.Text) AndAlso ChkMonthEnd("Intimation", mtbirdate.Text) = True Then
                MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
                Exit Sub
            End If

            '++++++++++++++++++++++++++++++++++++++++++++++

            'Check that the (IR) Date is Falls With In Thi Account Period
            Dim trdate As Date = If(IsDate(mtbirdate.Text), CDate(mtbirdate.Text), stdate)
            ' The accepted range is stdate to enddate inclusive; a date one day outside either end
            ' is rejected.
            If trdate < stdate Then
                MsgBox("IR Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbirdate.Focus()
                Exit Sub
            End If
            If trdate > enddate Then
                MsgBox("IR Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbirdate.Focus()
                Exit Sub
            End If
            ' Rights are checked on every save, not only when the form opens. A user whose Add
            ' (insert) or Edit (update) right is 0 gets the button disabled and the form cleared.
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            If btnsave1.Enabled = False Then clear()
            If btnsave1.Enabled = False Then Exit Sub
            '+++++++++++++Seri No si=elected or Not+++++++++++++++++++++++++
            If gridtxtseries.TextBox1.Text = "" Then
                MsgBox("Please Enter The IR Series", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtseries.TextBox1.Focus()
                Exit Sub
            End If
            If txtirno.Text = "" Then
                MsgBox("Please Enter The IR No.", MsgBoxStyle.OkOnly, MsgTitle)
                txtirno.Focus()
                Exit Sub
            End If
            ' With an empty mask the text reads "  /  /", so the trimmed value "/  /" means no
            ' date was typed.
            If mtbirdate.Text.Trim = "/  /" Then
                MsgBox("Please Enter The Date", MsgBoxStyle.OkOnly, MsgTitle)
                mtbirdate.Focus()
                Exit Sub
            End If
            If mtbirdate.Text.Trim <> "/  /" Then
                Dim tempsplit As String()
                tempsplit = mtbirdate.Text.Split("/")
                ' This compares strings, not numbers, so it only works for a four-digit year part:
                ' "1945" and "1900" are rejected and "2001" passes. The index assumes the text
                ' contains two slashes.
                If tempsplit(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbirdate.Focus()
                    Exit Sub
                End If
            End If

            If IsDate(mtbirdate.Text) = False Then
                MsgBox("Please Enter The Date In Right Format", MsgBoxStyle.OkOnly, MsgTitle)
                mtbirdate.Focus()
                Exit Sub
            End If

            If gridtxtminno.TextBox1.Text = "" Then
                MsgBox("Please Enter The MIN No. And Series", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtminno.TextBox1.Focus()
                Exit Sub
            End If
            If gridtxtintimation.TextBox1.Text = "" Then
                MsgBox("Please Enter The Intimation By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtintimation.TextBox1.Focus()
                Exit Sub
            End If

            ' The MIN must match Series and number joined with a hyphen, for example series A and
            ' CdMINNo 12 give "A-12". LTRIM is needed because STR pads the number with leading
            ' spaces. Only current rows (IsEditDel 'C') of this branch count.
            If lblmode.Text = "INSERT MODE" Then
                cmd = New SqlCommand( _
                "SELECT Series + '-' + (Ltrim(str(CdMINNo))) as CdMinNo FROM TrnMIN where Series + '-' + (Ltrim(str(CdMINNo)))=@MinNo and  IsEditDel='C' and TrnMIN.Branchno=@Branchno", cn)
                cmd.Parameters.AddWithValue("@MinNo", gridtxtminno.TextBox1.Text)
                cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                ' The While loop body runs at most once because it ends in Exit Sub, so it behaves
                ' as an If on "no matching row".
                While dr.Read() = False
                    cn.Close()
                    MsgBox("Please Enter Valid MIN NO.", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtminno.TextBox1.Text = ""
                    Exit Sub
                End While
                cn.Close()
            End If

            Dim i As Integer

            'check min no. & min Entno & min Series are matched

            If MSF.Row < 2 Then
                MsgBox("Please Enter Atleast One MIN No. To Create Intimation", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If

            ' Rows 1 to Rows-2 are checked, skipping header row 0 and the last row. Column 16 of
            ' each checked row must hold the same MIN text as the MIN box, so all lines belong to
            ' one MIN.
            For i = 1 To MSF.Rows - 2
                If MSF.get_TextMatrix(i, 16) <> gridtxtminno.TextBox1.Text Then
                    MsgBox("MIN No. Is Not Matched Of Given Entry Please Enter Valid MIN No.", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtminno.TextBox1.Focus()
                    Exit Sub
                End If
            Next

            ' The Intimation By name must exactly match an employee name in MstEmp; the id for
            ' that name is looked up again just before writing.
            cmd = New SqlCommand("select empnm from MstEmp where empnm=@EmpNm", cn)
            cmd.Parameters.AddWithValue("@EmpNm", gridtxtintimation.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = False Then
                cn.Close()
                MsgBox("Please Enter Valid Name Of Intimation By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtintimation.TextBox1.Focus()

                Exit Sub
            End If
            cn.Close()
            '+++++++++++++++++++++++++++++++Date Checking++++++++++++++++++++++++++++++++++++++++++++++++
            IR_date_check()

            ' In edit mode an unchanged date forces datestate to 2, so the date-order check cannot
            ' reject a record the user did not re-date.
            If lblmode.Text = "EDIT MODE" Then
                If mtbirdate.Text = OriginalDate Then
                    datestate = 2
                End If
            End If
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If datestate = 2 Then


            ElseIf datestate = 0 Then

            ElseIf datestate < 0 Then
            Else
                mtbirdate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' Intimation Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If

            If lblmode.Text = "INSERT MODE" Then
                If MsgBox("Are You Sure Want To Insert Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' An intimation may exist only once per MIN number, series and branch among
                    ' current rows. st2no and st1series are used here as the form already holds
                    ' them, with Nothing sent as an empty string.
                    cmd = New SqlCommand("select MinNo,Minseries from TrnIntimation where MinNo=@MinNo and Minseries=@MinSeries and IsEditDel='C' and TrnIntimation.Branch=@Branch", cn)
                    cmd.Parameters.AddWithValue("@MinNo", If(st2no, ""))
                    cmd.Parameters.AddWithValue("@MinSeries", If(st1series, ""))
                    cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        MsgBox("Intimation Is Already Created of MIN No.=" & st2no & " and Series=" & st1series, MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()


                    '++++++++++++creating different entry no, if it is exist+++++++++++++

                    cmd = New SqlCommand("select EntNo from TrnIntimation where EntNo=@EntNo", cn)
                    ' If the entry number in txtentno is already in TrnIntimation, codegenerate is
                    ' called. The insert below then uses whatever txtentno holds afterwards.
                    cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        cn.Close()
                        codegenerate()
                    End If
                    cn.Close()

                    ' The IR series and number pair must be unique per branch among current rows.
                    ' The message reads CdIRNo as Int64 and IRSeries as a string, so those column
                    ' types are assumed.
                    cmd = New SqlCommand("select IRSeries,CdIRNo from TrnIntimation where IsEditDel='C' and IRSeries=@IRSeries and CdIRNo=@CdIRNo and TrnIntimation.Branch=@Branch", cn)
                    cmd.Parameters.AddWithValue("@IRSeries", gridtxtseries.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@CdIRNo", txtirno.Text)
                    cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        MsgBox("Intimation No. " & dr.GetInt64(1).ToString & " Of " & dr.GetString(0).ToString & " Is Already Exits", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        txtirno.Focus()
                        Exit Sub
                    End If
                    cn.Close()

                    ' Converts the employee name into its id for the IRBy column. A blank or null
                    ' id gives an empty string; if no row is found, cdinti keeps its previous
                    ' value.
                    cmd = New SqlCommand("select empid from MstEmp where empnm=@EmpNm", cn)
                    cmd.Parameters.AddWithValue("@EmpNm", gridtxtintimation.TextBox1.Text)
                    '++++++++++++++++++++++++++++++++++++++++++++
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            cdinti = dr.GetInt64(0)
                        Else
                            cdinti = ""
                        End If
                    End If
                    cn.Close()
                    ' VB6.Format writes the IR date as a two-digit day, abbreviated month name and
                    ' four-digit year, separated by slashes, before sending it as the @IRDate
                    ' string.
                    Dim urdate As String = VB6.Format(mtbirdate.Text, "dd/mmm/yyyy")
                    Dim entdt As String = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

                    ' Finds the entry number of the referenced MIN, using the same null and blank
                    ' handling as for the employee id. It is stored in MINEntno to link the
                    ' intimation to that MIN row.
                    cmd = New SqlCommand("select EntNo from TrnMIN where CdMINNo=@CdMINNo and Series=@Series and TrnMin.IsEditDel='C' and TrnMIN.Branchno=@Branchno", cn)
                    cmd.Parameters.AddWithValue("@CdMINNo", If(st2no, ""))
                    cmd.Parameters.AddWithValue("@Series", If(st1series, ""))
                    cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))

                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            minentno = dr.GetInt64(0)
                        Else
                            minentno = ""
                        End If
                    End If
                    cn.Close()
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    '+++++++++++insert Query++++++++++++++++++++++++++++++++

                    CmdCommit.Parameters.Clear()
                    ' The data and IsEditDel columns are filled with literals; 'C' marks the new
                    ' row as current, which is the state every lookup above filters on.
                    CmdCommit.CommandText = "insert into TrnIntimation(EntNo,MinNo,Minseries,CdIRNo,IRSeries,IRDate,IRRemks,IRBy,CdUser,Host,data,IsEditDel,MINEntno,Branch) values(@EntNo,@MinNo,@MinSeries,@CdIRNo,@IRSeries,@IRDate,@IRRemks,@IRBy,@CdUser,@Host,'IMA','C',@MINEntno,@Branch)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    CmdCommit.Parameters.AddWithValue("@MinNo", If(st2no, ""))
                    CmdCommit.Parameters.AddWithValue("@MinSeries", If(st1series, ""))
                    CmdCommit.Parameters.AddWithValue("@CdIRNo", txtirno.Text)
                    CmdCommit.Parameters.AddWithValue("@IRSeries", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@IRDate", If(urdate, ""))
                    CmdCommit.Parameters.AddWithValue("@IRRemks", txtremark.Text)
                    CmdCommit.Parameters.AddWithValue("@IRBy", If(cdinti, ""))
                    CmdCommit.Parameters.AddWithValue("@CdUser", If(Convert.ToString(UserCode), ""))
                    CmdCommit.Parameters.AddWithValue("@Host", If(Convert.ToString(host1), ""))
                    CmdCommit.Parameters.AddWithValue("@MINEntno", minentno.ToString)
                    CmdCommit.Parameters.AddWithValue("@Branch", If(branchno, ""))

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    CmdCommit.Connection = ConCommit
                    ' Only this insert runs inside Trans in insert mode, so the Commit right after
                    ' it makes the row permanent before any printing starts.
                    ins = CmdCommit.ExecuteNonQuery()
                    Trans.Commit()

                    ' Printing and clearing only happen when a row was actually inserted. Option
                    ' "1" calls printPeviewWin and "2" calls PRINTPREVIEW; any other value skips
                    ' printing but still clears.
                    If ins > 0 Then
                        MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        ' This inner Try keeps a printing error from reaching the outer Catch. The
                        ' data is already committed there, and the outer handler would otherwise
                        ' try to roll back and report it as not inserted.
                        Try
                            If chksaveprint.Checked = True Then
                                If cmbprint.Text = "1" Then

                                    printPeviewWin()
                                ElseIf cmbprint.Text = "2" Then
                                    PRINTPREVIEW()
                                End If

                            End If
                            clear()
                        Catch ex As Exception
                            MsgBox("Error While Generating Document " & vbCr & ex.ToString)
                        End Try
                    End If

                End If


            ElseIf lblmode.Text = "EDIT MODE" Then
                '+++++++++++++++++++++++++++++++Update Section+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Check referance in Inspection
                If MsgBox("Are You Sure Want To Update Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' An intimation that a current inspection row of this branch already refers to
                    ' by entry number cannot be edited.
                    cmd = New SqlCommand("select IntimationEntno from TrnInspection where  IntimationEntno=@EntNo and iseditdel='C' and TrnInspection.branch=@Branch", cn)
                    cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        MsgBox("Inspection Is Done of Intimation No=" & txtirno.Text & " and Series=" & gridtxtseries.TextBox1.Text & " So You Can't Update", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    cmd = New SqlCommand("select empid from MstEmp where empnm=@EmpNm", cn)
                    cmd.Parameters.AddWithValue("@EmpNm", gridtxtintimation.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            cdinti = dr.GetInt64(0)
                        Else
                            cdinti = ""
                        End If
                    End If
                    cn.Close()

                    '+++++++++++++++Code for update the IsEditDel of data for the current given entryno +++++++++++++++++++++++

                    CmdCommit.Parameters.Clear()
                    ' The old version is not deleted. Every row with this entry number is marked
                    ' 'E' and stamped with the deleting user, host and server time, and the branch
                    ' is not used in this filter. The change stays pending in Trans until the
                    ' Commit below.
                    CmdCommit.CommandText = "Update TrnIntimation set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where entno=@EntNo"
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    CmdCommit.Connection = ConCommit
                    upd = CmdCommit.ExecuteNonQuery

                    '+++++++++++++++++++++++++++++++++++Insert Code+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                    '++++++++++++creating different entry no, if it is exist+++++++++++++
                    codegenerate()
                    ' This lookup runs on cn, outside Trans. Read Uncommitted stops it from
                    ' waiting on rows locked by the pending update on ConCommit.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnIntimation where EntNo=@EntNo", cn)
                    cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        cn.Close()
                        codegenerate()
                    End If
                    cn.Close()
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    Dim temp2 As String()
                    ' The MIN text is split at the hyphen, so "A-12" gives series "A" and number
                    ' "12". Text without a hyphen makes temp2(1) fail and sends control to the
                    ' rollback handler.
                    temp2 = gridtxtminno.TextBox1.Text.Split("-")
                    st1series = temp2(0)
                    st2no = temp2(1)
                    Dim entdt As String
                    Dim urdate As String = VB6.Format(mtbirdate.Text, "dd/mmm/yyyy")
                    entdt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

                    ' Read Uncommitted is used here for the same reason as the entry-number lookup
                    ' above; the MIN entry number becomes MINEntno of the new row.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnMIN where CdMINNo=@CdMINNo and Series=@Series and TrnMin.IsEditDel='C' and trnmin.Branchno=@Branchno", cn)
                    cmd.Parameters.AddWithValue("@CdMINNo", If(st2no, ""))
                    cmd.Parameters.AddWithValue("@Series", If(st1series, ""))
                    cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            minentno = dr.GetInt64(0)
                        Else
                            minentno = ""
                        End If
                    End If
                    cn.Close()
                    '+++++++++++insert Query++++++++++++++++++++++++++++++++

                    CmdCommit.Parameters.Clear()
                    ' Unlike the insert-mode statement, this one also fills IsOldEnt with
                    ' intimationcd, linking the replacement row to the row it supersedes.
                    CmdCommit.CommandText = "insert into TrnIntimation(EntNo,MinNo,Minseries,CdIRNo,IRSeries,IRDate,IRRemks,IRBy,CdUser,Host,data,IsEditDel,IsOldEnt,MINEntno,Branch) values(@EntNo,@MinNo,@MinSeries,@CdIRNo,@IRSeries,@IRDate,@IRRemks,@IRBy,@CdUser,@Host,'IMA','C',@IsOldEnt,@MINEntno,@Branch)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtentno.Text)
                    CmdCommit.Parameters.AddWithValue("@MinNo", If(st2no, ""))
                    CmdCommit.Parameters.AddWithValue("@MinSeries", If(st1series, ""))
                    CmdCommit.Parameters.AddWithValue("@CdIRNo", txtirno.Text)
                    CmdCommit.Parameters.AddWithValue("@IRSeries", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@IRDate", If(urdate, ""))
                    CmdCommit.Parameters.AddWithValue("@IRRemks", txtremark.Text)
                    CmdCommit.Parameters.AddWithValue("@IRBy", If(cdinti, ""))
                    CmdCommit.Parameters.AddWithValue("@CdUser", If(Convert.ToString(UserCode), ""))
                    CmdCommit.Parameters.AddWithValue("@Host", If(Convert.ToString(host1), ""))
                    CmdCommit.Parameters.AddWithValue("@IsOldEnt", intimationcd.ToString)
                    CmdCommit.Parameters.AddWithValue("@MINEntno", minentno.ToString)
                    CmdCommit.Parameters.AddWithValue("@Branch", If(branchno, ""))

                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery()
                    ' The 'E' update and this insert are committed together, so after a failure
                    ' the old row stays current and no replacement is left behind.
                    Trans.Commit()

                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    If ins > 0 Then
                        MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    End If

                    ' In edit mode the print and clear block runs whatever ins holds, and it is
                    ' guarded separately so a printing error does not reach the outer rollback
                    ' after the Commit.
                    Try
                        If chksaveprint.Checked = True Then
                            If cmbprint.Text = "1" Then

                                printPeviewWin()
                            ElseIf cmbprint.Text = "2" Then
                                PRINTPREVIEW()
                            End If
                        End If
                        clear()
                    Catch ex As Exception
                        MsgBox("Error While Generating Document " & vbCr & ex.ToString)
                    End Try



                End If
            End If

        Catch ex As Exception
            Try
                ' After a Commit or a Rollback, Trans.Connection is Nothing. This test therefore
                ' only rolls back a transaction that is still open.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException

                ' A failed rollback only produces a message; the "Data Not Inserted" message below
                ' is shown in every case, including edit mode.
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
        Finally
            ' Runs on every path, including each early Exit Sub, so the next click always begins
            ' with a closed ConCommit and a new transaction.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Starts a new entry: the form is cleared, the date is set to the server time, and
    ''' OriginalDate gets the same value, the one edit mode compares against when saving.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
        gridtxtentno.Visible = False
        mtbirdate.Text = ServerDateTime
        OriginalDate = mtbirdate.Text
        ' The Save button follows the Add right here; the save handler checks the rights again
        ' before writing.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Ticking enables the series and IR number search boxes; unticking empties them and disables
    ''' them, so a hidden filter value cannot stay active.
    ''' </summary>
    Private Sub chkirno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkirno.CheckedChanged
        If chkirno.Checked = True Then
            txtsrchserise.Enabled = True
            txtsrchirno.Enabled = True
            txtsrchserise.Focus()

        Else
            txtsrchirno.Text = ""
            txtsrchserise.Text = ""
            txtsrchirno.Enabled = False
            txtsrchserise.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Unticking empties the department search text, calls gridvis on that control and disables it.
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
    ''' Handles the party name filter the same way as the department filter.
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
    ''' Unticking resets both date pickers to the server date before disabling them, so a later
    ''' search starts from today's date.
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

End Class
End Namespace
