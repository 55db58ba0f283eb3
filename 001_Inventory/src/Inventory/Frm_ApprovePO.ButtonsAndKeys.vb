' Handles the buttons, keys and paint events of the purchase-order approval form. Check boxes
' switch the search filters on and off, and Enter moves focus through the approved-by box, then T1
' to T10, then the save button. Saving approves the order in txtpocode: it updates its
' TrnPurchaseOrder header, then one TrnPOL row per grid line. Delete sets the header back to
' status 'P' and restores each line's quantity and amount from PrePOQty and PrePOAmt. Both begin a
' transaction on ConCommit before validating, run their lookups on a second connection outside it,
' and commit only after every line is written.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the value unchanged, or an empty string when it is Nothing, so the user, host and
    ''' branch parameters built with it always receive a String object.
    ''' </summary>
    Private Shared Function TextParam(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value
    End Function

    ''' <summary>
    ''' Checking enables both PO-number and series boxes and focuses the series box; unchecking
    ''' clears both texts but leaves them enabled.
    ''' </summary>
    Private Sub chkpono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpono.CheckedChanged
        If chkpono.Checked = True Then
            Me.txtsearchpono.Enabled = True
            Me.txtsearchseries.Enabled = True
            txtsearchseries.Focus()
        Else
            Me.txtsearchpono.Text = ""
            Me.txtsearchseries.Text = ""
            Me.txtsearchpono.Enabled = True
            Me.txtsearchseries.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checking only enables and focuses the party text box; unchecking clears its text and calls
    ''' gridvis on the lookup.
    ''' </summary>
    Private Sub chkpartynm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartynm.CheckedChanged
        If chkpartynm.Checked = True Then
            Me.gridsearchpartynm.TextBox1.Enabled = True
            gridsearchpartynm.TextBox1.Focus()
        Else
            Me.gridsearchpartynm.TextBox1.Text = ""
            gridsearchpartynm.gridvis()
            Me.gridsearchpartynm.TextBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the PO-number filter, the amount box is disabled again when unchecked, after its text
    ''' is cleared.
    ''' </summary>
    Private Sub chkpoamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpoamt.CheckedChanged
        If chkpoamt.Checked = True Then
            Me.txtsearchamt.Enabled = True
            txtsearchamt.Focus()
        Else
            Me.txtsearchamt.Text = ""
            Me.txtsearchamt.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to dtpicker before the from/to pickers are enabled; the Shown handler unchecks
    ''' this box, so the form opens with the range pickers disabled.
    ''' </summary>
    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked = True Then
            dtpicker.Focus()
            Me.dtpickerto.Enabled = True
            Me.dtprickerfrom.Enabled = True
        Else
            Me.dtpickerto.Enabled = False
            Me.dtprickerfrom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each typed character is passed to onlynum by its character code and replaced with whatever
    ''' code comes back, the same filter the amount box uses.
    ''' </summary>
    Private Sub txtsearchpono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsearchpono.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Private Sub txtsearchamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsearchamt.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' These handlers run on every Paint event, redrawing the form with FormRePaint and each named
    ''' panel with GropboxRePaint; a panel without such a handler gets neither call.
    ''' </summary>
    Private Sub Frm_ApprovePO_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub maipanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles maipanel.Paint
        Call GropboxRePaint(maipanel)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        Call GropboxRePaint(Panel8)
    End Sub

    Private Sub panelsearch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        Call GropboxRePaint(panelsearch)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        Call GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Call GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    ''' <summary>
    ''' Places the search panel at a fixed spot (top 33, left 3) in place of the title, resets the
    ''' date range with SetFromToDate, and enables save and delete only when URights.Edit or
    ''' URights.Del is non-zero.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        panelsearch.Visible = True
        lbltitle.Visible = False
        lblsearch.Visible = True
        panelsearch.Top = 33
        panelsearch.Left = 3

        Call SetFromToDate()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The transaction begins before any validation, so each early Exit Sub leaves it
        ' uncommitted; Finally then closes ConCommit, which ends it with nothing applied.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        Try
            ' The month-end check uses the date in mktextboxdt, while the period check below uses
            ' the approval date picker.
            If ChkMonthEnd("Approve PO", mktextboxdt.Text) = True Then
                MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
                Exit Sub
            End If
            ' The picker text converts implicitly to a Date; dates equal to stdate or enddate
            ' pass, and anything before or after stops the save.
            Dim updatedate As Date = dtpickerapproveddt.Text
            If updatedate < stdate Then
                MsgBox("Approval Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mktextboxdt.Focus()
                Exit Sub
            ElseIf updatedate > enddate Then
                MsgBox("Approval Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mktextboxdt.Focus()
                Exit Sub
            End If


            Dim combinedate As String

            combinedate = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

            ' The user's approval limit is read outside the transaction; the local porate declared
            ' here hides the porate that MSF_SelChange sets.
            sql = "Select POAppLim from URights where UserId=@UserId"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@UserId", UserCode.ToString)
            cn.Close()
            cn.Open()
            Dim porate As Double
            dr = cmd.ExecuteReader()
            If dr.Read Then
                ' GetDouble expects the column to be stored as a float; when no row comes back or
                ' the value is null, porate stays 0.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    porate = dr.GetDouble(0)
                End If
            End If
            cn.Close()
            ' A limit of 0 skips the check. Example: limit 50000 with txtdispamt "62500" blocks
            ' the save and moves the grid editor to row 1, column 4. Val reads only the leading
            ' number, so "62,500" counts as 62.
            If porate <> 0 And Not IsDBNull(porate) Then
                If porate < Val(txtdispamt.Text) Then
                    MsgBox("POApproveLim is Less Than TotalAmount, So You Can't Save !!", MsgBoxStyle.Information, MsgTitle)
                    MSF.Row = 1
                    MSF.Col = 4
                    Call SetGridTextBox2()
                    Exit Sub
                End If
            End If
            Dim AppQty As Integer = 0

            ' Every data row from 1 to Rows - 2 needs text in column 15. With Rows = 5, rows 1, 2
            ' and 3 are checked, and one empty cell stops the save before the confirmation prompt.
            For rowNo As Integer = 1 To MSF.Rows - 2
                If MSF.TextMatrix(rowNo, 15) = "" Then
                    AppQty = 1
                    Exit For
                End If
            Next
            If AppQty = 1 Then
                MsgBox("Please Enter Approve Quantity.")
                Exit Sub
            End If
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim ApprovedBy As Integer
                ' Resolves the approver name typed in gridtxtappby to its empid, leaving
                ' ApprovedBy at 0 if no row matches. GetInt64 expects a bigint column, and a value
                ' too large for Integer raises an overflow that the Catch below rolls back.
                cmd = New SqlCommand("select empid from mstemp where empnm=@EmpNm", cn)
                cmd.Parameters.AddWithValue("@EmpNm", gridtxtappby.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        ApprovedBy = dr.GetInt64(0)
                    Else
                        ApprovedBy = 0
                    End If
                End If
                cn.Close()
                CmdCommit.Parameters.Clear()
                ' Sets status 'A', stamps user, host and server time (GetDate), and writes total,
                ' T1 to T10 and reference number. Matching on both EntNo and Branchno leaves the
                ' same order number in another branch untouched.
                CmdCommit.CommandText = "update TrnPurchaseOrder set ApproveDt=@ApproveDt,ApproveBy=@ApproveBy,ApproveStatus='A',AppCdUser=@AppCdUser,AppUserDt=Getdate(),AppHost=@AppHost,IsEditDel='C',data='PO',Branchno=@Branchno,TotAmt=@TotAmt,T1 = @T1,T2 = @T2,T3 = @T3,T4 = @T4,T5 = @T5,T6 = @T6,T7 = @T7,T8 = @T8,T9 = @T9,T10 = @T10,RefNo=@RefNo where EntNo=@EntNo and Branchno=@Branchno"
                ' The approval date is sent as dd/mmm/yyyy text, so SQL Server converts it when
                ' assigning ApproveDt.
                CmdCommit.Parameters.AddWithValue("@ApproveDt", VB6.Format(dtpickerapproveddt.Text, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@ApproveBy", ApprovedBy.ToString)
                CmdCommit.Parameters.AddWithValue("@AppCdUser", TextParam(Convert.ToString(UserCode)))
                CmdCommit.Parameters.AddWithValue("@AppHost", TextParam(Convert.ToString(host1)))
                CmdCommit.Parameters.AddWithValue("@Branchno", TextParam(branchno))
                CmdCommit.Parameters.AddWithValue("@TotAmt", txtdispamt.Text)
                CmdCommit.Parameters.AddWithValue("@T1", gridtxtpo1.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T2", gridtxtpo2.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T3", gridtxtpo3.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T4", gridtxtpo4.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T5", gridtxtpo5.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T6", gridtxtpo6.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T7", gridtxtpo7.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T8", gridtxtpo8.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T9", gridtxtpo9.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@T10", gridtxtpo10.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@RefNo", txtrefno.Text)
                CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery

                Dim Qty, poamt, disp As Double
                Qty = 0
                poamt = 0
                Dim j As Integer
                ' j counts the remaining data rows while k walks grid rows from 1. With Rows = 5,
                ' j starts at 3 and rows 1, 2 and 3 are written. With Rows of 2 or fewer the loop
                ' body never runs.
                j = MSF.Rows
                j = j - 2
                Dim k As Integer = 1
                u = 0
                Do While j > 0
                    CmdCommit.Parameters.Clear()
                    ' Each grid line overwrites its TrnPOL row by order and item code, and
                    ' pendmin1 is reset to the same approved quantity as POQty.
                    CmdCommit.CommandText = "Update TrnPOL set POQty=@POQty, Rate = @Rate, Disc= @Disc,pendmin1=@POQty,Amt=@Amt, disper=@disper where EntNo=@EntNo and CdItem=@CdItem"
                    CmdCommit.Parameters.AddWithValue("@POQty", MSF.TextMatrix(k, 15))
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(k, 16))
                    CmdCommit.Parameters.AddWithValue("@Disc", MSF.TextMatrix(k, 27))
                    CmdCommit.Parameters.AddWithValue("@Amt", MSF.TextMatrix(k, 20))
                    CmdCommit.Parameters.AddWithValue("@disper", MSF.TextMatrix(k, 18))
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(k, 24))
                    CmdCommit.Connection = ConCommit
                    ' u adds up the counts from every line's update.
                    u = u + CmdCommit.ExecuteNonQuery

                    j = j - 1
                    k = k + 1
                Loop
                ' The commit comes only after the header and every line are written, so a failure
                ' anywhere before it lands in the Catch and undoes all of them together.
                Trans.Commit()
                ' The success message and the refresh depend on whether any line's update
                ' touched a row.
                If u > 0 Then
                    MsgBox("PO Is Approve Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    panelsearch.Show()
                    Call searching()
                End If

            End If
        Catch ex As Exception
            Try
                ' After a successful Commit the transaction's Connection is Nothing. An exception
                ' raised later, for example inside searching, therefore skips the rollback and
                ' only shows the message.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("PO Not Approved Sucessfully " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")

        Finally
            ' Finally runs on every path, including the early Exit Sub checks, so ConCommit is
            ' closed and the transaction disposed whether the save committed, failed or was
            ' abandoned.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Undoes an approval using the same transaction setup and month-end check as save, but with no
    ''' period, limit or quantity checks.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        Try
            If ChkMonthEnd("Approve PO", mktextboxdt.Text) = True Then
                MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
                Exit Sub
            End If
            Dim combinedate1 As String
            combinedate1 = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                Dim ApprovedBy As Integer
                cmd = New SqlCommand("select empid from mstemp where empnm=@EmpNm", cn)
                cmd.Parameters.AddWithValue("@EmpNm", gridtxtappby.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        ApprovedBy = dr.GetInt64(0)
                    Else
                        ApprovedBy = 0
                    End If
                End If
                cn.Close()

                CmdCommit.Parameters.Clear()
                ' Sets the header back to status 'P', nulls every approval field and empties
                ' ChangeParty, using the same EntNo and Branchno match as save.
                CmdCommit.CommandText = "update TrnPurchaseOrder set ApproveDt=NULL,ApproveBy=NULL,ApproveStatus='P',AppCdUser=NULL,AppUserDt=NULL,AppHost=NULL,IsEditDel='C',ChangeParty='',data='PO',Branchno=@Branchno where EntNo=@EntNo and Branchno=@Branchno"
                CmdCommit.Parameters.AddWithValue("@Branchno", TextParam(branchno))
                CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery

                Dim Qty, poamt, disp As Double
                Qty = 0
                poamt = 0
                Dim j As Integer
                j = MSF.Rows
                j = j - 2
                Dim k As Integer = 1
                u = 0
                Do While j > 0
                    ' Reads each line's pre-approval quantity and amount on the other connection.
                    ' Read Uncommitted lets this select proceed without waiting on locks held by
                    ' other transactions.
                    sql = "Set Transaction Isolation Level Read Uncommitted Select PrePOQty,PrePOAmt from TrnPOL where EntNo=@EntNo and CdItem=@CdItem"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    cmd.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(k, 24))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()

                    If dr.Read Then
                        ' Both columns are read with GetDouble, so they must be stored as floats;
                        ' a null gives 0 for that value.
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            Qty = dr.GetDouble(0)
                        Else
                            Qty = 0
                        End If
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                            poamt = dr.GetDouble(1)
                        Else
                            poamt = 0
                        End If
                    End If
                    cn.Close()
                    CmdCommit.Parameters.Clear()
                    ' Clears AppQty and restores POQty and Amt from the values just read, sending
                    ' the numbers as their ToString text.
                    CmdCommit.CommandText = "Update TrnPOL set AppQty=0, POQty=@POQty,Amt=@Amt where EntNo=@EntNo and CdItem=@CdItem"
                    CmdCommit.Parameters.AddWithValue("@POQty", Qty.ToString)
                    CmdCommit.Parameters.AddWithValue("@Amt", poamt.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(k, 24))
                    CmdCommit.Connection = ConCommit
                    u = u + CmdCommit.ExecuteNonQuery

                    j = j - 1
                    k = k + 1
                Loop
                ' As in save, the header reset and every line restore are committed together, or
                ' rolled back together by the Catch.
                Trans.Commit()
                ' As with the approval, the message and the refresh appear when any line's update
                ' touched a row.
                If u > 0 Then
                    MsgBox("Approve PO Is Delete Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    panelsearch.Show()
                    Call searching()
                End If
            End If
        Catch ex As Exception
            Try
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Deleted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")

        Finally
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub

    Private Sub gridtxtappby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtappby.TKeyPress
        ' On Enter, the approver is accepted only when an active employee (status 'Y') has exactly
        ' this name. Focus then moves to the T1 box; otherwise a message shows, focus returns and
        ' gridvis is called.
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @EmpNm order by EmpNm", cn)
            cmd.Parameters.AddWithValue("@EmpNm", gridtxtappby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                Me.gridtxtpo1.TextBox1.Focus()
            Else
                cn.Close()
                MsgBox("Please Enter The Correct Approved By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtappby.TextBox1.Focus()
                gridtxtappby.gridvis()

            End If
            cn.Close()
        End If

    End Sub

    ''' <summary>
    ''' A single click calls AllHide and a double click calls AllShow; in Windows Forms a double
    ''' click raises Click first, so AllHide runs before AllShow.
    ''' </summary>
    Private Sub lblmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.Click
        Call AllHide()
    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        Call AllShow()
    End Sub

    ''' <summary>
    ''' Each selection change hides txtpomsf and stores column 16 of the selected row in porate.
    ''' Only columns 15, 16 and 18 reopen the editor through SetTextBox; other columns get no editor
    ''' here.
    ''' </summary>
    Private Sub MSF_SelChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.SelChange
        txtpomsf.Visible = False
        porate = Val(MSF.TextMatrix(MSF.Row, 16))
        If MSF.Col = 15 Then
            MSF.Col = 15
            Call SetTextBox()
        ElseIf MSF.Col = 16 Then
            MSF.Col = 16
            Call SetTextBox()
        ElseIf MSF.Col = 18 Then
            MSF.Col = 18
            Call SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Enter chains focus from T1 through T10 and then to the save button, the same order in which
    ''' save writes T1 to T10.
    ''' </summary>
    Private Sub gridtxtpo1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo1.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo2.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo2.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo3.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo3_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo3.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo4.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo4_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo4.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo5.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo5_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo5.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo6.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo6_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo6.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo7.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo7_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo7.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo8.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo8_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo8.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo9.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo9_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo9.TKeyPress
        If e.KeyChar = Chr(13) Then
            gridtxtpo10.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtpo10_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo10.TKeyPress
        If e.KeyChar = Chr(13) Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the form first appears, this clears the date filter and sets the approval date to
    ''' server time; CDate must be able to read ServerDateTime as a date.
    ''' </summary>
    Private Sub Frm_ApprovePO_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        chkdatewise.Checked = False
        dtpickerapproveddt.Value = CDate(ServerDateTime)

    End Sub
End Class
End Namespace
