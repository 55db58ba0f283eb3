' Saves, revises and deletes enclosure entries that group goods-received (GRN) rows under one ENC
' number per series and branch. Insert writes a TrnGRNENC header, then in one transaction on
' ConCommit marks each checked GRN in CheckedListBox1 as enclosed under that header's EntNo and
' resets the status of unchecked ones. Update keeps history: the header loaded as oldcode is
' marked 'E', and a new header with a fresh EntNo and CdOldEnt pointing back is inserted before
' the same GRN pass. Delete unflags the checked GRNs and marks the header 'D' through cn, with no
' transaction. The methods share the form-level sql, cmd, dr, cn, f, Trans, CmdCommit and
' ConCommit objects, and cn is closed and reopened around each command.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only in EDIT MODE, after a Yes confirmation and when the month of the entered date is
    ''' still open. Each list item's text is read as series and GRN number split on a space, so "A
    ''' 15" gives series A and GRN 15.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click

        Dim UpDt As Integer
        Dim I, J, k As Integer
        Dim strparam As String = ""
        Dim strglarr() As String
        Dim UpDt1 As Integer
        Dim UpDt2 As Integer
        Dim i1 As String = ""
        Dim icnt As Integer
        Dim j1 As Integer
        ' The month-end test comes before the mode check, so a closed month blocks deletion even
        ' before any confirmation is asked.
        If ChkMonthEnd("GRN Encloser", mtbencdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                icnt = CheckedListBox1.Items.Count
                j = (icnt.ToString)
                i1 = DBNull.Value.ToString
                For j1 = 0 To j - 1
                    If CheckedListBox1.GetItemChecked(j1) = True Then
                        strparam = CheckedListBox1.Items(j1).ToString
                        strglarr = strparam.Split(" ")
                        ' Both IIf branches give "NULL", so ENCENTNO is cleared whatever i1 holds.
                        ' Status '0' releases the GRN, and only current ('C') rows of this branch
                        ' match.
                        sql = "update TrnGRN set GRNEncloseStatus='0', ENCENTNO=" & IIf(i1.Equals(""), "NULL", "NULL") & " where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and TrnGRN.Branchno=@Branchno"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@Series", strglarr(0))
                        cmd.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        cmd.Parameters.AddWithValue("@Branchno", Branchno.ToString)
                        ' Closing before opening lets the command start even if an earlier method
                        ' left cn open.
                        cn.Close()
                        cn.Open()
                        k = cmd.ExecuteNonQuery
                        cn.Close()
                    End If
                Next
                ' The header is soft-deleted: its row stays and is marked 'D' with the user, host
                ' and server time. A Nothing oldcode is passed as an empty string.
                sql = "Update TrnGRNENC set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
                cmd.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                cn.Close()
                cn.Open()
                UpDt = cmd.ExecuteNonQuery()
                cn.Close()
                ' This count covers only the header update. The GRN resets above are separate
                ' commands and are already applied when it is zero.
                If UpDt > 0 Then
                    MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    clearform()
                Else
                    MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            End If
        End If

    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        ' Sending the series grid to the back keeps it from showing through Panel2, which is moved
        ' to -1,-1 to cover the form.
        gridtxtseries.SendToBack()
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        Panel2.Top = -1
        Panel2.Left = -1


        FillEncNo()

        SetFromToDate()
        chkencno.Focus()
        ' A width of zero hides grid column 4 from the user while keeping its data in the grid.
        MSF1.set_ColWidth(4, 0)
        ' Any nonzero right enables the button. Search re-applies the Edit and Delete rights
        ' because a loaded entry can be saved or deleted.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Without the printing right the button disables itself, so later clicks do nothing.
        ' cmbprint "1" picks the HTML preview, "2" the other one, and any other value prints
        ' nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Not btnprint1.Enabled Then Exit Sub
        If cmbprint.Text = "1" Then
            PrintPreviewHtml()

        ElseIf cmbprint.Text = "2" Then
            PrintPreview()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the form to a blank new entry: a fresh code, the default series, server date, empty
    ''' total, and a checklist refilled by FillCheckBox.
    ''' </summary>
    Sub clearform()
        Me.lblmode.Text = "INSERT MODE"
        codegenerate()
        gridtxtseries.Enabled = True
        txtencno.Enabled = True
        mtbencdate.Enabled = True
        filldefaultseries()
        mtbencdate.Text = Convert.ToString(ServerDateTime)
        txttotpassamt.Text = ""
        CheckedListBox1.Items.Clear()
        FillCheckBox()
        gridtxtseries.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Saves a new enclosure. A duplicate check (f) runs first, then input checks, then an EntNo
    ''' collision check, then the transactional writes, and printing only when the writes succeed.
    ''' </summary>
    Private Sub insertproc()

        Dim i As Integer
        Dim str() As String
        Dim UpDt1 As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim strparam As String = ""
        Dim strglarr() As String
        Dim strr As String = ""
        Dim UpDt As Integer
        Dim UpDt2 As Integer
        Dim cnt As String

        f = 0
        ' All current headers of the branch are loaded and compared in the client. f becomes 1 on
        ' the first row whose ENC number and series both match the form.
        sql = "SELECT TrnGRNENC.CdENCNo, TrnGRNENC.Series FROM TrnGRNENC where TrnGRNENC.IsEditDel='C' And TrnGRNENC.Branch=@Branch"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            ' The Int64 column is compared as text with the typed ENC number. The series is
            ' compared as typed, without trimming.
            If dr.GetInt64(0).ToString = txtencno.Text.Trim And dr.GetString(1) = gridtxtseries.TextBox1.Text Then
                f = 1 : Exit While
            End If
        End While
        cn.Close()
        ' The input checks run only after the duplicate search, so a taken number is reported as
        ' existing before an empty list is.
        If f = 0 Then
            If txtencno.Text = "" Then
                MsgBox("Please Enter The ENC No !!", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                txtencno.Focus()
                Exit Sub
            End If
            ' cnt is a String here. The comparison with 1 converts it back to a number, so a count
            ' of "0" is rejected.
            cnt = CheckedListBox1.Items.Count
            If cnt < 1 Then
                MsgBox("Please Atleast One GRNNo Exits In The CheckListBox !!", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub
            End If
            i = CheckedListBox1.CheckedItems.Count
            Dim a As String = i.ToString
            If a = 0 Then
                MsgBox("Please Atleast Check One GRN No for Create A GRNENC", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub

            End If

            ' If txtcode is already used as an EntNo, codegenerate runs once to replace it. The
            ' new code is not looked up again.
            cmd = New SqlCommand("select EntNo from TrnGRNENC where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                cn.Close()
                Call codegenerate()
            End If
            cn.Close()
            Try
                If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                strr = ""
                ' Replace from position 1 with the default count removes every space, so "A 1" is
                ' stored as "A1". The duplicate check above compared the text with its spaces.
                strr = Replace(gridtxtseries.TextBox1.Text, " ", "", 1)
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "insert into TrnGRNENC(EntNo,Series,CdENCNo,ENCdt,TotPassingAmt,CdUser,Host,IsEditDel,Data,Branch) values(@EntNo,@Series,@CdENCNo,@ENCdt,@TotPassingAmt,@CdUser,@Host,'C','ENC',@Branch)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", strr)
                CmdCommit.Parameters.AddWithValue("@CdENCNo", txtencno.Text)
                ' An empty masked date trims to "/  /" and is stored as NULL. Any other value is
                ' reformatted as day, abbreviated month name and four-digit year.
                CmdCommit.Parameters.AddWithValue("@ENCdt", IIf(mtbencdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbencdate.Text, "dd/mmm/yyyy")))
                CmdCommit.Parameters.AddWithValue("@TotPassingAmt", txttotpassamt.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@Branch", branchno.ToString())
                CmdCommit.Connection = ConCommit
                UpDt = CmdCommit.ExecuteNonQuery
                i = CheckedListBox1.Items.Count
                ii = (i.ToString)
                ' Every item is visited. Checked ones get status '1' and this header's EntNo.
                ' Unchecked ones only get status '0' and keep whatever ENCENTNO they had.
                For j = 0 To ii - 1
                    If CheckedListBox1.GetItemChecked(j) = True Then
                        strparam = CheckedListBox1.Items(j).ToString
                        strglarr = strparam.Split(" ")
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='1', ENCENTNO=@EncEntNo where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.AddWithValue("@EncEntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@Series", strglarr(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                        CmdCommit.Connection = ConCommit
                        UpDt1 = CmdCommit.ExecuteNonQuery
                        ' This read uses cn, outside the transaction, on the TrnGRN rows the
                        ' transaction has just changed. Read Uncommitted lets it run without
                        ' waiting for those locks.
                        sql = "Set Transaction Isolation Level Read Uncommitted" & " Select MstLedger.LedNmE FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE (TrnGRN.CdGRNNo = @CdGRNNo) AND (TrnGRN.Series = @Series)"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        cmd.Parameters.AddWithValue("@Series", strglarr(0))
                        dr = cmd.ExecuteReader

                    Else
                        strparam = CheckedListBox1.Items(j).ToString
                        strglarr = strparam.Split(" ")
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='0' where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.AddWithValue("@Series", strglarr(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", Branchno.ToString)
                        CmdCommit.Connection = ConCommit
                        UpDt2 = CmdCommit.ExecuteNonQuery

                    End If
                Next
                ' Nothing is committed until the header and every list row have been written, so a
                ' failure on any row rolls back the whole enclosure.
                Trans.Commit()

            Catch ex As Exception

                ' Trans.Connection is Nothing once the transaction has finished or its connection
                ' is gone; the rollback is skipped in that case.
                Try
                    If Not Trans.Connection Is Nothing Then
                        Trans.Rollback()
                    End If
                Catch ex2 As SqlException
                    If Not Trans.Connection Is Nothing Then
                        MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try

                MsgBox("Data Not Inserted " & vbCr & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
                ' Leaving from the Catch still runs the Finally block below.
                Exit Sub

            Finally
                ' Runs on every exit from the Try, including the early Exit Sub paths in
                ' updateproc, so ConCommit is closed after each save attempt.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()

            End Try
            ' The save counts as a success if the header insert hit a row, or if the last checked
            ' or unchecked update reported more than one row.
            If UpDt > 0 Or UpDt1 > 1 Or UpDt2 > 1 Then
                MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
                Try
                    ' clearform sits inside the same Try, so a printing error keeps the saved
                    ' entry on screen instead of clearing it.
                    If chksaveprint.Checked = True Then
                        If cmbprint.Text = "1" Then
                            PrintPreviewHtml()

                        ElseIf cmbprint.Text = "2" Then
                            PrintPreview()
                        End If
                    End If
                    clearform()
                Catch ex As Exception
                    MsgBox("Error While Generating Document" & vbCr & ex.ToString)
                End Try
            Else
                MsgBox("Record Is Not Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            End If

        Else
            MsgBox("ENC No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            gridtxtseries.TextBox1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Saves an edit as a new version. The header loaded as oldcode is marked 'E', and a new header
    ''' and the GRN flags are written under a fresh EntNo, all in one transaction.
    ''' </summary>
    Private Sub updateproc()

        Dim i As Integer
        Dim j, UpDt, UpDt1, UpDt2 As Integer
        Dim ii As Integer
        Dim k As Integer
        Dim strparam As String = ""
        Dim strglarr() As String
        Dim strr As String = ""

        f = 0
        ' The entry being edited is excluded, so keeping its own ENC number and series is not
        ' reported as a duplicate.
        sql = "SELECT TrnGRNENC.CdENCNo, TrnGRNENC.Series FROM TrnGRNENC where TrnGRNENC.IsEditDel='C' And TrnGRNENC.Branch=@Branch And TrnGRNENC.EntNo<>@EntNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        cmd.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            ' Unlike insertproc, this comparison is numeric: the typed text is converted, so "007"
            ' matches a stored 7.
            If dr.GetInt64(0) = txtencno.Text.Trim And dr.GetString(1) = gridtxtseries.TextBox1.Text Then
                f = 1 : Exit While
            End If
        End While
        cn.Close()
        If f = 0 Then
            Try
                If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                ' This check runs after the transaction has begun. Exit Sub goes through Finally,
                ' which closes ConCommit before anything is written.
                If txtencno.Text = "" Then
                    MsgBox("Please Enter The ENC No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    txtencno.Focus()
                    Exit Sub
                End If
                CmdCommit.Parameters.Clear()
                ' The old version keeps its row. It is marked 'E', and the Del columns record who
                ' replaced it and when.
                CmdCommit.CommandText = "Update TrnGRNENC set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
                CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                CmdCommit.Connection = ConCommit
                UpDt = CmdCommit.ExecuteNonQuery
                ' If no header matched oldcode, the method leaves before committing, so the open
                ' transaction is closed with ConCommit and nothing is kept.
                If UpDt > 0 Then
                Else
                    MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If

                ' The new version always gets a new EntNo. If that code already exists,
                ' codegenerate runs once more without another lookup.
                codegenerate()
                ' Read Uncommitted lets this lookup on cn read TrnGRNENC while the open
                ' transaction holds its change to the old header.
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnGRNENC where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    cn.Close()
                    codegenerate()
                End If
                cn.Close()
                CmdCommit.Parameters.Clear()
                ' CdOldEnt links the new header to the version it replaces, which keeps the chain
                ' of edits traceable.
                CmdCommit.CommandText = "insert into TrnGRNENC(EntNo,Series,CdENCNo,ENCdt,TotPassingAmt,CdUser,Host,IsEditDel,CdOldEnt,Data,Branch) values(@EntNo,@Series,@CdENCNo,@ENCdt,@TotPassingAmt,@CdUser,@Host,'C',@CdOldEnt,'ENC',@Branch)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                ' Here the series is saved as typed, with any spaces kept, unlike the
                ' space-stripped value insertproc stores.
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdENCNo", txtencno.Text)
                CmdCommit.Parameters.AddWithValue("@ENCdt", IIf(mtbencdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbencdate.Text, "dd/mmm/yyyy")))
                CmdCommit.Parameters.AddWithValue("@TotPassingAmt", txttotpassamt.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
                CmdCommit.Parameters.AddWithValue("@Branch", branchno.ToString())
                CmdCommit.Connection = ConCommit
                UpDt = CmdCommit.ExecuteNonQuery
                i = CheckedListBox1.Items.Count
                ii = (i.ToString)
                ' The same split rule applies as on insert: checked GRNs are pointed at the new
                ' EntNo and unchecked ones get status '0'. A GRN unticked during the edit keeps
                ' its old ENCENTNO.
                For k = 0 To ii - 1
                    If CheckedListBox1.GetItemChecked(k) = True Then
                        strparam = CheckedListBox1.Items(k).ToString
                        strglarr = strparam.Split(" ")
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='1', ENCENTNO=@EncEntNo where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.AddWithValue("@EncEntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@Series", strglarr(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                        CmdCommit.Connection = ConCommit
                        UpDt1 = CmdCommit.ExecuteNonQuery
                    Else
                        strparam = CheckedListBox1.Items(k).ToString
                        strglarr = strparam.Split(" ")
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='0' where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.AddWithValue("@Series", strglarr(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", strglarr(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                        CmdCommit.Connection = ConCommit
                        UpDt2 = CmdCommit.ExecuteNonQuery

                    End If
                Next
                Trans.Commit()

            Catch ex As Exception

                Try
                    If Not Trans.Connection Is Nothing Then
                        Trans.Rollback()
                    End If
                Catch ex2 As SqlException
                    If Not Trans.Connection Is Nothing Then
                        MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try

                MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
                Exit Sub

            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()

            End Try
            ' The same success test as on insert. UpDt now holds the count from the new header
            ' insert, not the 'E' update.
            If UpDt > 0 Or UpDt1 > 1 Or UpDt2 > 1 Then
                MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Try
                    If chksaveprint.Checked = True Then
                        If cmbprint.Text = "1" Then
                            PrintPreviewHtml()

                        ElseIf cmbprint.Text = "2" Then
                            PrintPreview()
                        End If
                    End If

                    clearform()
                Catch ex As Exception
                    MsgBox("Error While Generating Document" & vbCr & ex.ToString)
                End Try
            Else
                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        Else
            MsgBox("ENC No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            gridtxtseries.TextBox1.Focus()
        End If

    End Sub
End Class
End Namespace
