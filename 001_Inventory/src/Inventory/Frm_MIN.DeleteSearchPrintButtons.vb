' Handles the form's delete, search, print and exit buttons, plus a rate routine that fills each
' grid row's rate column. Delete does its read-only lookups on cn and all of its writes through
' CmdCommit on ConCommit under one transaction, Trans. For each grid row it reverses the row's
' quantity on a gate-pass return line, or on an order line plus stock and the order header. It
' then marks the entry header and its lines with IsEditDel='D' and commits only if both of those
' updates touch rows. checkrate derives each row's rate from its amount and quantity, optionally
' adding a share of the net tax. For non-direct types it returns False when a row's rate exceeds
' the rate in column 17.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Dim x As Integer
        ' The transaction starts before any check, so every Exit Sub below still runs Finally,
        ' which closes ConCommit and disposes an uncommitted Trans.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try
            ' The month-closed check uses the entry date text; a closed month stops the delete
            ' before any write.
            If ChkMonthEnd("MIN", mtbmindate.Text) = True Then
                MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
                Exit Sub
            End If
            ' Nothing is deleted unless the form is in EDIT MODE; in any other mode the handler
            ' falls through to Finally.
            If lblmode.Text = "EDIT MODE" Then
                If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' An intimation row with IseditDel='C' for this entry number blocks the
                    ' delete; the lookup runs on cn, outside the transaction.
                    sql = "SELECT MINEntno FROM TrnIntimation where MinEntNo=@MinEntNo and TrnIntiMation.IseditDel='C' "
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MinEntNo", txtcode.Text)
                    ' cn is closed and reopened before each reader because the previous dr is
                    ' never closed, and closing the connection releases it.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        MsgBox("You Can't Delete because Intimation Made Of Given MIN NO", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    ' Rows 1 to Rows-2 are processed; row 0 is the header and the last grid row is
                    ' skipped.
                    For k = 1 To MSF.Rows - 2
                        Dim oldPendMin, pendmin1, min1 As Double
                        Dim ind As Integer
                        oldPendMin = MSF.TextMatrix(k, 46)
                        ind = 0
                        Dim rate As Double = 0
                        ' Item code is found by item name from column 4; ind stays 0 when nothing
                        ' matches, and the last match wins when several do.
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(k, 4))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        Do While dr.Read
                            ind = dr.GetInt64(0)
                        Loop
                        ' Pending quantity is restored by adding back this row's quantity from
                        ' column 22, e.g. old pending 40 plus quantity 10 gives 50.
                        pendmin1 = oldPendMin + Val(MSF.TextMatrix(k, 22))
                        cmd = New SqlCommand()
                        cmd.CommandText = "Select Trnpol.RRecQty from Trnpol where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = @CdItem"
                        cmd.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(k, 50))
                        cmd.Parameters.AddWithValue("@CdItem", ind.ToString)
                        cmd.Connection = cn
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read = True Then
                            ' min1 is declared without an initializer inside the loop, so when no
                            ' order line matches it keeps its value from the previous row.
                            min1 = IIf(IsDBNull(dr(0)) = True, 0, dr(0))
                        End If
                        ' Received quantity is reduced by the row's quantity, e.g. RRecQty 30
                        ' minus 10 gives 20.
                        min1 = min1 - Val(MSF.TextMatrix(k, 22))
                        ' Gate Pass rows adjust only the return line; every other type updates the
                        ' order line, stock and the order header status.
                        If cmbtype.Text = "Gate Pass" Then
                            Dim countmin As String = ""
                            Dim gg As Double = 0
                            Dim minstatus As Object = 0
                            Dim msstatus As Object = 0
                            Dim gprcount As Integer
                            gg = MSF.TextMatrix(k, 22)
                            ' The gate-pass number is matched as Series + '-' + number against
                            ' column 16; if several rows match, the last value read is used, and
                            ' it stays 0 when none match.
                            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TrnGPRL.RtnQty FROM TrnGPR INNER JOIN " & "TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo WHERE (TrnGPRL.CdItem = @CdItem) AND " & "(TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) = @GPNo) "
                            cmd = New SqlCommand(sql, cn)
                            cmd.Parameters.AddWithValue("@CdItem", ind.ToString)
                            cmd.Parameters.AddWithValue("@GPNo", MSF.TextMatrix(k, 16))
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader
                            If dr.HasRows Then
                                Do While dr.Read = True
                                    minstatus = Convert.ToDouble(dr(0))
                                Loop
                            End If
                            ' The return quantity is reduced but floored at zero, e.g. RtnQty 8
                            ' with quantity 10 gives 0 and MinStus 0, while RtnQty 15 gives 5 and
                            ' MinStus 1.
                            If minstatus - Val(MSF.TextMatrix(k, 22)) < 0 Then
                                minstatus = 0
                            Else
                                minstatus = minstatus - Val(MSF.TextMatrix(k, 22))
                            End If
                            If minstatus = 0 Then
                                msstatus = 0
                            Else
                                msstatus = 1
                            End If
                            CmdCommit.Parameters.Clear()
                            ' The update is keyed by item code and the entry number in column 50,
                            ' and it also sets pndstus to YES.
                            CmdCommit.CommandText = "update trngprl set rtnqty=@rtnqty, pndstus='YES',MinStus=@MinStus where cditem=@cditem and entno=@entno"
                            CmdCommit.Parameters.AddWithValue("@rtnqty", minstatus)
                            CmdCommit.Parameters.AddWithValue("@MinStus", msstatus)
                            CmdCommit.Parameters.AddWithValue("@cditem", ind)
                            CmdCommit.Parameters.AddWithValue("@entno", MSF.TextMatrix(k, 50))
                            CmdCommit.Connection = ConCommit
                            gprcount = CmdCommit.ExecuteNonQuery

                        Else
                            Dim polcount As Integer
                            CmdCommit.Parameters.Clear()
                            ' The same order line is updated twice, first restoring pending to
                            ' pendmin1 and then setting received to min1, both setting Status 'Y'.
                            CmdCommit.CommandText = "Update TrnPOL set TrnPOL.PendMIN1 = @PendMIN1, TrnPOL.Status='Y' where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = @CdItem "
                            CmdCommit.Parameters.AddWithValue("@PendMIN1", pendmin1.ToString)
                            CmdCommit.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(k, 50))
                            CmdCommit.Parameters.AddWithValue("@CdItem", ind.ToString)
                            CmdCommit.Connection = ConCommit
                            polcount = CmdCommit.ExecuteNonQuery
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = " Update TrnPOL set TrnPOL.RRecQty = @RRecQty, TrnPOL.Status='Y' where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = @CdItem"
                            CmdCommit.Parameters.AddWithValue("@RRecQty", min1.ToString)
                            CmdCommit.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(k, 50))
                            CmdCommit.Parameters.AddWithValue("@CdItem", ind.ToString)
                            CmdCommit.Connection = ConCommit
                            polcount = CmdCommit.ExecuteNonQuery
                            ' The stock call passes "INW", "D" and the values from columns 2, 12
                            ' and 22 for this row.
                            Stockcalculate("INW", "D", MSF.TextMatrix(k, 2), MSF.TextMatrix(k, 12), MSF.TextMatrix(k, 22), 0, 0)
                            ' Read Uncommitted lets cn see the pendmin1 values just written inside
                            ' Trans. Rows are ordered ascending, and the loop keeps only the last
                            ' one, so postatus is 0 only when the largest poqty-pendmin1 is 0. For
                            ' example, values -5, 0, 3 give 1.
                            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select poqty-pendmin1 as qty from trnpol where entno=@EntNo order by qty", cn)
                            cmd.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(k, 50))
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader
                            Dim postatus As Integer
                            Do While dr.Read = True
                                If dr(0) = 0 Then
                                    postatus = 0
                                Else
                                    postatus = 1
                                End If
                            Loop
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = "Update trnpurchaseorder set minstatus=@minstatus where EntNo = @EntNo"
                            CmdCommit.Parameters.AddWithValue("@minstatus", postatus.ToString)
                            CmdCommit.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(k, 50))

                            CmdCommit.Connection = ConCommit
                            Dim pocount As Integer
                            pocount = CmdCommit.ExecuteNonQuery

                        End If
                    Next
                    CmdCommit.Parameters.Clear()
                    ' The header is keyed by oldcode, not txtcode; If(oldcode, "") sends an empty
                    ' string when oldcode is Nothing, which matches no row, and the transaction is
                    ' then rolled back.
                    CmdCommit.CommandText = "Update TrnMIN set " & _
                    "IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo "
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                    CmdCommit.Connection = ConCommit
                    ' The loop variable k is reused here to hold the header update count.
                    k = CmdCommit.ExecuteNonQuery
                    x = 2
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "Update TrnMINL set " & _
                    "IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                    CmdCommit.Connection = ConCommit
                    x = CmdCommit.ExecuteNonQuery
                    ' The commit requires both the header and the line updates to affect at least
                    ' one row; otherwise every write made in the loop is rolled back as well.
                    If k > 0 And x > 0 Then Trans.Commit() Else Trans.Rollback()
                    If k > 0 And x > 0 Then
                        MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        clearform()
                        cmbtype.Focus()
                    Else
                        MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        Exit Sub
                    End If
                End If

            End If

        Catch myerror As Exception
            Try
                ' After a commit or rollback, Trans.Connection is Nothing, so the rollback is
                ' attempted only while the transaction is still live.
                If Not Trans.Connection Is Nothing Then Trans.Rollback()
            Catch sqlerror As SqlException
                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & sqlerror.GetType().ToString() & _
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            ' The same message is shown for any failure in this handler, including a failure
            ' during the delete.
            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & myerror.GetType().ToString() & _
            " was encountered while inserting the data.")
        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Search mode: the panel is moved to -1,-1, and the result grid is reset to a header plus one
    ''' empty row by setting Rows to 1 and then to 2.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        g = 1
        o = 1

        Panel3.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        MSF1.Rows = 1
        MSF1.Rows = 2
        Panel3.Top = -1
        Panel3.Left = -1

        fillminno()
        SetFromToDate()
        chkminno.Focus()
        lbldesc.Visible = False

        ' The Save and Delete buttons follow the user's edit and delete rights; a right of 0
        ' disables the button.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        Searching()

    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The button disables itself when the user has no printing right, so it cannot be clicked
        ' again; any cmbprint value other than "1" or "2" prints nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        Else
            If cmbprint.Text = "1" Then
                PrintPreviewHtml()
            ElseIf cmbprint.Text = "2" Then
                PrintPreview()
            End If
        End If

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' No return type is declared, so the function returns Object, which is True or False. It
    ''' writes the rate to column 51 and the tax share to column 48.
    ''' </summary>
    Private Function checkrate()
        ' Direct, Gate Pass and Direct Stock entries skip the comparison against the rate in
        ' column 17.
        If (cmbtype.Text = "Direct") Or (cmbtype.Text = "Gate Pass") Or (cmbtype.Text = "Direct Stock") Then

            If chkrate.Checked = True Then
                If cbimtoimvat.Checked = False Then
                    For j = 1 To MSF.Rows - 2
                        avat = 0
                        ' The rate is the amount in column 36 divided by the quantity in column
                        ' 22, e.g. 1000 / 8 gives 125.00. There is no zero guard here, so a zero
                        ' quantity gives a non-finite Double rather than an exception.
                        Dim rate As Double = Val(MSF.TextMatrix(j, 36)) / Val(MSF.TextMatrix(j, 22))
                        MSF.TextMatrix(j, 51) = Format(rate, "0.00")
                    Next
                Else
                    Dim atax As Double = 0
                    ' The net tax adds column 4 for "+" rows and subtracts it for "-" rows,
                    ' ignoring other signs. Unlike MSF, the tax grid's last row is included.
                    For i = 1 To MSFTax.Rows - 1
                        If MSFTax.TextMatrix(i, 2) = "+" Then
                            atax = atax + Val(MSFTax.TextMatrix(i, 4))
                        ElseIf MSFTax.TextMatrix(i, 2) = "-" Then
                            atax = atax - Val(MSFTax.TextMatrix(i, 4))
                        End If
                    Next
                    If atax <> 0 Then
                        For j = 1 To MSF.Rows - 2
                            Dim imval, rate1, vatval As Double
                            ' Tax is shared in proportion to each row's amount over the assessable
                            ' value. For example, amount 1000, net tax 180 and assessable value
                            ' 2000 give 90. With a rate of 50 in column 24 and quantity 10, the
                            ' rate becomes 50 + 90 / 10 = 59.00, because division binds before
                            ' addition.
                            imval = Val(MSF.TextMatrix(j, 36)) * Val(atax) / Val(txtassval.Text)
                            MSF.TextMatrix(j, 48) = Format(imval, "0.00")
                            rate1 = Val(MSF.TextMatrix(j, 24)) + Val((MSF.TextMatrix(j, 48))) / Val(MSF.TextMatrix(j, 22))
                            MSF.TextMatrix(j, 51) = Format(rate1, "0.00")
                        Next
                    End If
                End If
            End If
        Else
            If chkrate.Checked = True Then
                If cbimtoimvat.Checked = False Then
                    For j = 1 To MSF.Rows - 2
                        Dim rate As Double = 0
                        avat = 0
                        If Val(MSF.TextMatrix(j, 22)) <> 0 Then
                            rate = Val(MSF.TextMatrix(j, 36)) / Val(MSF.TextMatrix(j, 22))
                        End If
                        ' The function returns False at the first offending row, so column 51 of
                        ' the earlier rows is already overwritten.
                        If Val(MSF.TextMatrix(j, 24)) > Val(MSF.TextMatrix(j, 17)) Then
                            MsgBox("Rate is Greater than PO Rate !!", MsgBoxStyle.OkOnly, MsgTitle)
                            Return False

                        End If
                        MSF.TextMatrix(j, 51) = Format(rate, "0.00")
                    Next
                Else
                    Dim atax As Double = 0
                    For i = 1 To MSFTax.Rows - 1
                        If MSFTax.TextMatrix(i, 2) = "+" Then
                            atax = atax + Val(MSFTax.TextMatrix(i, 4))
                        ElseIf MSFTax.TextMatrix(i, 2) = "-" Then
                            atax = atax - Val(MSFTax.TextMatrix(i, 4))
                        End If
                    Next
                    If atax <> 0 Then
                        For j = 1 To MSF.Rows - 2
                            Dim imval, rate1, vatval As Double
                            imval = Val(MSF.TextMatrix(j, 36)) * Val(atax) / Val(txtassval.Text)
                            MSF.TextMatrix(j, 48) = Format(imval, "0.00")
                            ' Decimal.Round rounds the tax share to a whole number using
                            ' round-half-to-even, so 90.5 becomes 90 before dividing by the
                            ' quantity.
                            rate1 = Val(MSF.TextMatrix(j, 24)) + Decimal.Round(CDec(Val(MSF.TextMatrix(j, 48)))) / Val(MSF.TextMatrix(j, 22))
                            ' The check compares the base rate in column 24, not rate1, so the
                            ' added tax share never triggers it.
                            If Val(MSF.TextMatrix(j, 24)) > Val(MSF.TextMatrix(j, 17)) Then
                                MsgBox("Rate is Greater than PO Rate !!", MsgBoxStyle.OkOnly, MsgTitle)
                                Return False
                            End If
                            MSF.TextMatrix(j, 51) = Format(rate1, "0.00")
                        Next
                    End If
                End If
            End If
        End If
        ' True is also returned when chkrate is unchecked or the net tax is 0, in which case the
        ' rate columns are left unchanged.
        Return True
    End Function

End Class
End Namespace
