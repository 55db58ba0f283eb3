' Saves, supersedes and searches physical dispatch entries for this form. InsertProc and
' UpdateProc follow one pattern. First they look up the equipment code for the typed dispatch
' number and the ledger code for the party, using the shared cn connection. Then they write a
' header row to TrnPhysicalDispatch and one TrnPhysicalDispatchL row per grid line through
' CmdCommit, inside a transaction on ConCommit. An update never edits an entry in place: it flags
' the old header 'E' and inserts a fresh 'C' header that carries the old entry number. fillpdpno
' and btnfind1_Click list only 'C' rows, and SetFromToDate seeds the date range the search uses.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The transaction is opened before any validation, so each early Exit Sub below leaves through
    ''' Finally, which closes ConCommit and disposes Trans without committing; Update_Status and the
    ''' success message are skipped as well.
    ''' </summary>
    Private Sub InsertProc()
        Dim a As Integer
        Dim b As Integer
        Dim i, j As Integer

        Try
            ' ConCommit is closed in Finally on each call, so it has to be reopened here every
            ' time.
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If

            Trans = ConCommit.BeginTransaction()
            ' SqlClient rejects a command on a connection with a pending transaction unless the
            ' command is enlisted, so CmdCommit must carry Trans before any write.
            CmdCommit.Transaction = Trans

            Dim strar() As String

            Dim strnew As String
            strnew = Gridtxtdispatchno.TextBox1.Text
            strar = strnew.Split(CType("-", Char))

            ' The typed text is compared with SERIES and DOCNO, each trimmed and joined with a
            ' hyphen, so "A-12" matches SERIES 'A ' with DOCNO ' 12'. This lookup runs on cn,
            ' outside the transaction.
            sql = "SELECT EQPNM FROM TRNEQP WHERE (LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) = @DispatchNo"
            ' cn is shared across the form and may still be open with an unread reader; closing it
            ' first lets Open and ExecuteReader succeed.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' EQPNM is converted implicitly to Integer and is saved later as CdDispatch.
                a = dr.GetValue(0)
            Else
                MsgBox("Please Check The Machine No.", MsgBoxStyle.Information, MsgTitle)
                Gridtxtdispatchno.TextBox1.Focus()
                Exit Sub
            End If

            ' An empty party name is allowed and is stored as party code 0.
            If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
                b = 0
            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme=@LedNme", cn)
                cmd.Parameters.AddWithValue("@LedNme", GridtxtdispatchPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                ' Read has already run, so HasRows shows whether the typed name exists in
                ' mstledger; an unknown name stops the save before anything is written.
                If dr.HasRows = True Then
                Else
                    MsgBox("Enter Valid Party Name", MsgBoxStyle.Information, MsgTitle)
                    GridtxtdispatchPartyNm.TextBox1.Focus()
                    cn.Close()
                    Exit Sub
                End If
                b = dr.GetInt64(0)
                cn.Close()
            End If

            ' Answering No skips every write. The empty transaction is still committed, i stays 0
            ' so no success message appears, but Update_Status still runs.
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' If the entry number on screen is already used in TrnPhysicalDispatch,
                ' codegenerate is called once before the insert; the number is not checked a
                ' second time.
                cmd = New SqlCommand("select EntNo from TrnPhysicalDispatch where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    cn.Close()
                    Call codegenerate()
                End If
                cn.Close()


                'insert into TrnPhysicalDispatch'
                sql = "insert into TrnPhysicalDispatch(EntNo,Series,PhysicalDispNo,physicalDispDt," & _
                "DispatchNo,CdDispatch,TranspoterNm,TruckNo,DriverName,ContactNo,CdUser,Host," & _
                "IsEditDel,Data,Branchno,CdParty) values(@EntNo,@Series,@PhysicalDispNo,@PhysicalDispDt," & _
                "@DispatchNo,@CdDispatch,@TranspoterNm,@TruckNo,@DriverName,@ContactNo,@CdUser,@Host," & _
                "'C','PDP',@Branchno,@CdParty)"

                ' The header is written with IsEditDel 'C' and Data 'PDP' as literals, which
                ' btnfind1_Click requires when listing rows. Every parameter is passed as a
                ' string, including the numeric codes a and b.
                CmdCommit.CommandText = sql
                CmdCommit.Connection() = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@Series", Gridtxtphysicaldispseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@PhysicalDispNo", txtphysicaldispno.Text)
                ' The masked date box shows "/  /" when nothing is typed, and that case stores
                ' NULL. Any other text is reformatted as day, abbreviated month and four-digit
                ' year, and the server converts it.
                CmdCommit.Parameters.AddWithValue("@PhysicalDispDt", IIf(mtbphysicaldispdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(CObj(mtbphysicaldispdate.Text), "dd/MMM/yyyy")))
                CmdCommit.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdDispatch", a.ToString())
                CmdCommit.Parameters.AddWithValue("@TranspoterNm", txttranspoternm.Text)
                CmdCommit.Parameters.AddWithValue("@TruckNo", txttruckno.Text)
                CmdCommit.Parameters.AddWithValue("@DriverName", txtdrivernm.Text)
                CmdCommit.Parameters.AddWithValue("@ContactNo", txtcontactno.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString())
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString())
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
                CmdCommit.Parameters.AddWithValue("@CdParty", b.ToString())
                i = CmdCommit.ExecuteNonQuery()

                ' Row 0 and the last row of MSF are not saved: with Rows = 5, rows 1 to 3 become
                ' lines, and with Rows = 2 no line is written. CmdCommit is reused for each line,
                ' so Parameters.Clear is needed before the parameters are added again.
                For j = 1 To MSF.Rows - 2
                    'insert into TrnPhysicalDispatchL'

                    sql = "insert into TrnPhysicalDispatchL(EntNo,CdItem,ReqQty,PendQty,Qty,DispStatus,Weight) " & _
                        "values(@EntNo,@CdItem,@ReqQty,@PendQty,@Qty,@DispStatus,@Weight)"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection() = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    ' Grid columns 1, 9, 11, 13, 15 and 17 supply item code, required, pending and
                    ' dispatched quantity, status and weight; their text goes to the server
                    ' without conversion.
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.get_TextMatrix(j, 1))
                    CmdCommit.Parameters.AddWithValue("@ReqQty", MSF.get_TextMatrix(j, 9))
                    CmdCommit.Parameters.AddWithValue("@PendQty", MSF.get_TextMatrix(j, 11))
                    CmdCommit.Parameters.AddWithValue("@Qty", MSF.get_TextMatrix(j, 13))
                    CmdCommit.Parameters.AddWithValue("@DispStatus", MSF.get_TextMatrix(j, 15))
                    CmdCommit.Parameters.AddWithValue("@Weight", MSF.get_TextMatrix(j, 17))
                    ' i is overwritten for each line, so after the loop it holds the count from
                    ' the last line insert, or from the header when no line was saved.
                    i = CmdCommit.ExecuteNonQuery()
                Next

            End If
            ' The header and all lines become visible together only here; an exception before this
            ' point undoes all of them.
            Trans.Commit()
        Catch ex As Exception
            Try

                ' Trans.Connection is Nothing once the transaction has completed, which keeps a
                ' finished transaction from being rolled back again.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch exp As SqlException
                ' A failed rollback is only reported; the general failure message below still
                ' follows.
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & exp.GetType().ToString() & _
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Inserted " & vbCr & _
            "An exception of type " & ex.GetType().ToString() & _
            " was encountered while inserting the data.")
            ' Exit Sub still runs Finally, so cleanup happens, but Update_Status and printing are
            ' skipped.
            Exit Sub
        Finally
            ' Runs on every exit from the Try, including the validation exits, releasing the
            ' command, connection and transaction this method opened.
            CmdCommit.Dispose()

            ConCommit.Close()

            Trans.Dispose()

        End Try


        ' Runs after any commit, whether or not the user confirmed the save.
        Call Update_Status()

        'Print Option.
        If i > 0 Then
            ' Reached only when the last insert reported rows. The data is already committed, so a
            ' print or NewData error below is shown on its own and does not undo the save.
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            Try
                If chksaveprint.Checked = True Then
                    ' cmbprint chooses the preview: "1" gives the HTML preview, "2" the other
                    ' preview, and any other value prints nothing.
                    If cmbprint.Text = "1" Then
                        PrintPreviewHtml()
                    ElseIf cmbprint.Text = "2" Then
                        PrintPreview()
                    End If
                End If
                ' NewData shares the Try with printing, so a print error skips it and the form
                ' keeps its values.
                NewData()
                cn.Close()
            Catch ex As Exception
                MsgBox("Error While Generating Document" & vbCr & ex.ToString())
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Saves an edit by superseding. The entry named by oldcode is flagged 'E' with the user, time
    ''' and host, and a new entry that points back through CdOldEnt is inserted, all in one
    ''' transaction on ConCommit. Lookups, confirmation and cleanup follow the same path as
    ''' InsertProc.
    ''' </summary>
    Private Sub UpdateProc()
        Dim i, j, k As Integer
        Dim a, b As Integer

        Try

            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If

            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans

            Dim strar() As String
            Dim strnew As String

            strnew = Gridtxtdispatchno.TextBox1.Text
            strar = strnew.Split(CType("-", Char))

            sql = "SELECT EQPNM FROM TRNEQP WHERE (LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) = @DispatchNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                a = dr.GetValue(0)
            Else
                MsgBox("Please Check The Machine No.", MsgBoxStyle.Information, MsgTitle)
                Gridtxtdispatchno.TextBox1.Focus()
                Exit Sub
            End If

            If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
                b = 0
            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme=@LedNme", cn)
                cmd.Parameters.AddWithValue("@LedNme", GridtxtdispatchPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                b = dr.GetInt64(0)
                cn.Close()
            End If

            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The old header is never changed beyond this flag, and its lines are left as they
                ' are; the lists that show only 'C' rows stop showing it.
                sql = "Update TrnPhysicalDispatch set IsEditDel='E' ,DelCdUser=@DelCdUser," & _
                "DelUserDt=getdate(),DelHost=@DelHost where EntNo=@EntNo"

                CmdCommit.CommandText = sql
                CmdCommit.Connection() = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
                CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
                ' If(oldcode, "") sends an empty string when oldcode is Nothing, which matches no
                ' row unless an entry has an empty EntNo.
                CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                k = CmdCommit.ExecuteNonQuery()

                ' Zero rows means the old entry was not found; Exit Sub leaves through Finally
                ' without committing, so nothing is saved.
                If k > 0 Then
                Else
                    MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If

                ' Unlike InsertProc, codegenerate is called before the duplicate check and called
                ' again if the resulting number is already taken.
                Call codegenerate()

                ' The old header was just updated inside the still-open transaction on ConCommit;
                ' reading uncommitted data keeps this query on the separate cn connection from
                ' waiting on that transaction's locks.
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnPhysicalDispatch where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    cn.Close()
                    Call codegenerate()
                End If
                cn.Close()


                'insert into TrnPhysicalDispatch'
                sql = "insert into TrnPhysicalDispatch(EntNo,Series,PhysicalDispNo,physicalDispDt," & _
                "DispatchNo,CdDispatch,TranspoterNm,TruckNo,DriverName,ContactNo,CdUser,Host," & _
                "IsEditDel,CdOldEnt,Data,Branchno,CdParty) values(@EntNo,@Series,@PhysicalDispNo,@PhysicalDispDt," & _
                "@DispatchNo,@CdDispatch,@TranspoterNm,@TruckNo,@DriverName,@ContactNo,@CdUser,@Host," & _
                "'C',@CdOldEnt,"

                sql &= "'PDP',@Branchno,@CdParty)"

                CmdCommit.CommandText = sql
                CmdCommit.Connection() = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@Series", Gridtxtphysicaldispseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@PhysicalDispNo", txtphysicaldispno.Text)
                CmdCommit.Parameters.AddWithValue("@PhysicalDispDt", IIf(mtbphysicaldispdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(CObj(mtbphysicaldispdate.Text), "dd/MMM/yyyy")))
                CmdCommit.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdDispatch", a.ToString())
                CmdCommit.Parameters.AddWithValue("@TranspoterNm", txttranspoternm.Text)
                CmdCommit.Parameters.AddWithValue("@TruckNo", txttruckno.Text)
                CmdCommit.Parameters.AddWithValue("@DriverName", txtdrivernm.Text)
                CmdCommit.Parameters.AddWithValue("@ContactNo", txtcontactno.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString())
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString())
                ' CdOldEnt links the new entry to the one it replaces, so the chain of edits can
                ' be followed back.
                CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString())
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
                CmdCommit.Parameters.AddWithValue("@CdParty", b.ToString())
                i = CmdCommit.ExecuteNonQuery()

                ' Same line layout as InsertProc: rows 1 to Rows - 2, with columns 1 to 17 at odd
                ' steps.
                For j = 1 To MSF.Rows - 2
                    'insert into TrnPhysicalDispatchL'

                    sql = "insert into TrnPhysicalDispatchL(EntNo,CdItem,ReqQty,PendQty,Qty,DispStatus,Weight) " & _
                        "values(@EntNo,@CdItem,@ReqQty,@PendQty,@Qty,@DispStatus,@Weight)"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection() = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.get_TextMatrix(j, 1))
                    CmdCommit.Parameters.AddWithValue("@ReqQty", MSF.get_TextMatrix(j, 9))
                    CmdCommit.Parameters.AddWithValue("@PendQty", MSF.get_TextMatrix(j, 11))
                    CmdCommit.Parameters.AddWithValue("@Qty", MSF.get_TextMatrix(j, 13))
                    CmdCommit.Parameters.AddWithValue("@DispStatus", MSF.get_TextMatrix(j, 15))
                    CmdCommit.Parameters.AddWithValue("@Weight", MSF.get_TextMatrix(j, 17))
                    i = CmdCommit.ExecuteNonQuery()
                Next

            End If
            ' The flag on the old entry and the new header and lines are committed together, so an
            ' error leaves the old entry still marked 'C'.
            Trans.Commit()
        Catch ex As Exception ' Handles any errors that may have occurred.

            Try

                If Not (Trans.Connection Is Nothing) Then

                    Trans.Rollback()

                End If

            Catch exp As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & exp.GetType().ToString() & _
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Updated " & vbCr & _
            "An exception of type " & ex.GetType().ToString() & _
            " was encountered while inserting the data.")
            Exit Sub

        Finally
            CmdCommit.Dispose()

            ConCommit.Close()

            Trans.Dispose()

        End Try

        Call Update_Status()
        'Print Option.
        If i > 0 Or k > 0 Then
            ' k > 0 keeps the success message when the flag update worked even if i is 0; when the
            ' user answers No, both stay 0 and nothing is shown.
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Try
                If chksaveprint.Checked = True Then
                    If cmbprint.Text = "1" Then
                        PrintPreviewHtml()
                    ElseIf cmbprint.Text = "2" Then
                        PrintPreview()
                    End If
                End If
                NewData()
                cn.Close()
            Catch ex As Exception
                MsgBox("Error While Generating Document" & vbCr & ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the search combo with the distinct numbers of current ('C') entries for this branch,
    ''' appending to whatever the combo already holds. GetInt64 is used, so PhysicalDispNo is
    ''' expected to be a bigint column.
    ''' </summary>
    Private Sub fillpdpno()
        sql = "SELECT dISTINCT PhysicalDispNo FROM TrnPhysicalDispatch where IsEditDel='C' And TrnPhysicalDispatch.BranchNo=@BranchNo Order By PhysicalDispNo "
        cmd = New SqlCommand(sql, cn)     'This cmd variable is used for most of the activity of the data handling
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            cmbpdpnosearch.Items.Add(dr.GetInt64(0))
        End While
    End Sub

    ''' <summary>
    ''' accountye is split on single spaces, and tokens 0 and 5 are read as the start and end dates
    ''' of the year, so it needs at least six tokens with dates at those positions. When the server
    ''' date lies inside that range, from is day 1 of month sermon in seryear and to is today;
    ''' otherwise both pickers show the year bounds.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim datestord As String
        ' In VB6 Format, "mm" that follows "dd" means month, so this gives day/month/year text,
        ' which CDate then parses with the current culture.
        datestord = VB6.Format(ServerDateTime, "dd/mm/yyyy")

        Dim str(), str1 As String
        str1 = accountye
        str = str1.Split(CType(" ", Char))
        Dim f As Integer
        If CDate(datestord) < CDate(str(0)) OrElse CDate(datestord) > CDate(str(5)) Then
            f = 0
        Else
            f = 1
        End If

        ''frompart
        If f <> 0 Then
            dtpfrom.Text = "01/" & sermon & "/" & seryear
            ''Topart
            dtpto.Text = datestord
        Else
            dtpfrom.Text = str(0)
            dtpto.Text = str(5)
        End If
    End Sub
    ''' <summary>
    ''' Builds a filtered search over current 'PDP' entries of this branch and hands the command to
    ''' findrecords. Each filter is a parameter appended after "WHERE 1 = 1", so every filter can
    ''' start with " And".
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Dim initdate As String = ""
        Dim startdate As String = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        Dim enddate As String = VB6.Format(dtpto.Value, "dd/mmm/yyyy")
        cmd = New SqlCommand()
        ' The inner join on Cdparty = CdLed drops entries saved with party code 0 unless MstLedger
        ' has a ledger with code 0.
        sql = "SELECT TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo, TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatch.TranspoterNm, TrnPhysicalDispatch.EntNo,TrnPhysicalDispatch.CdDispatch,MstLedger.LedNme FROM TrnPhysicalDispatch,MstLedger WHERE 1 = 1 AND TrnPhysicalDispatch.Cdparty=MstLedger.CdLed and TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = @BranchNo AND TrnPhysicalDispatch.Data = '" & "PDP" & "'"
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString())
        If chkpdpdate.Checked = True Then
            ' When both date texts are empty the user is warned, but the search still runs without
            ' a date filter.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql += " And TrnPhysicalDispatch.physicalDispDt BETWEEN @StartDate AND @EndDate"
                ' The dates are sent as formatted text for the server to convert; BETWEEN includes
                ' both end dates.
                cmd.Parameters.AddWithValue("@StartDate", startdate)
                cmd.Parameters.AddWithValue("@EndDate", enddate)
            End If
        End If

        If Not (cmbpdpnosearch.Text = "") Then
            ' Searching by number also matches the series in Gridtxtpdpnosearch, so an empty
            ' series box finds only entries with an empty series.
            sql += " And TrnPhysicalDispatch.Series = @SearchSeries and TrnPhysicalDispatch.PhysicalDispNo=@SearchPdpNo"
            cmd.Parameters.AddWithValue("@SearchSeries", Gridtxtpdpnosearch.TextBox1.Text)
            cmd.Parameters.AddWithValue("@SearchPdpNo", cmbpdpnosearch.Text)
        End If

        If Not (Gridtxtdspno.TextBox1.Text = "") Then
            sql += " And TrnPhysicalDispatch.DispatchNo = @SearchDispatchNo"
            cmd.Parameters.AddWithValue("@SearchDispatchNo", Gridtxtdspno.TextBox1.Text)
        End If

        If Not (txttranspoter.Text = "") Then
            sql += " And TrnPhysicalDispatch.TranspoterNm = @SearchTranspoterNm"
            cmd.Parameters.AddWithValue("@SearchTranspoterNm", txttranspoter.Text)
        End If
        If Not (GridtxtParty.TextBox1.Text = "") Then
            sql += " And MstLedger.LedNme = @SearchLedNme"
            cmd.Parameters.AddWithValue("@SearchLedNme", GridtxtParty.TextBox1.Text)
        End If
        ' The sort column comes from whichever of rbpdpno, rbdspno and rbpdpdt is checked, tested
        ' in that order; sorting is ascending unless rbdescending is checked.
        sql += " Order By "

        If rbpdpno.Checked = True Then
            sql += "TrnPhysicalDispatch.PhysicalDispNo"
        ElseIf rbdspno.Checked = True Then
            sql += "TrnPhysicalDispatch.DispatchNo"
        ElseIf rbpdpdt.Checked = True Then
            sql += "TrnPhysicalDispatch.physicalDispDt"
        End If

        If rbdescending.Checked = True Then
            sql &= " Desc"
        End If
        ' findrecords takes no arguments, so the built text and cn are stored on the shared cmd
        ' before the call.
        cmd.CommandText = sql     'This cmd variable is used for most of the activity of the data handling
        cmd.Connection = cn
        findrecords()

    End Sub

End Class
End Namespace
