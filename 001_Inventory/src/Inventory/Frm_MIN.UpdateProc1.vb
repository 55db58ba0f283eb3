' Replaces a saved MIN entry, identified by oldcode, with a new version built from the form inside
' one transaction on ConCommit. Name-to-id lookups read through cn, outside the transaction, while
' every write goes through CmdCommit under Trans. The old header and lines are marked
' IsEditDel='E', the new ones are inserted with 'C' and CdOldEnt pointing at oldcode, and then the
' linked purchase-order or gate-pass lines are updated. Any exception rolls Trans back, and the
' Finally block disposes the command and transaction and closes ConCommit on every exit path.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Private Sub updateproc1()
        Dim comm_code As String = ""
        Dim mintype As String = ""
        Dim mindate As String
        Dim intMsg As Integer
        Dim i, j, ser, intValue1, intValue2, intValue3, gatepass_cd As Integer
        Dim rtnval, rtnval1 As Integer
        Dim tp(), ta() As Double
        Dim cdsuppler, cdempRG As Integer
        Dim comd As Integer
        ' The transaction starts before any validation, so each Exit Sub below ends in the Finally
        ' block, which disposes Trans without committing it.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try

            ' Any TrnIntimation row with IsEditDel='C' for this MIN number blocks the whole
            ' update. Doubling single quotes keeps names that contain an apostrophe inside the SQL
            ' literal.
            sql = "SELECT MINEntno FROM TrnIntimation where MinEntNo='" & Replace(txtcode.Text, "'", "''") & "' and TrnIntiMation.IseditDel='C'"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("You Can't Update because Intimation Done Of Given MIN NO", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                Exit Sub
            End If
            cn.Close()
            mindate = VB6.Format(mtbmindate.Text, "dd/MMM/yyyy")

            ' The masked box reads "/  /" when no date digits were typed, and that case is treated
            ' as a blank date.
            If mtbmindate.Text.Trim = "/  /" Then
                mindate = ""
            Else
                mindate = VB6.Format(mtbmindate.Text, "dd/MMM/yyyy")
            End If

            If cbimtoimvat.Checked = True Then
                comm_code = "1"
            Else
                comm_code = "0"
            End If

            ' Any type text other than these four leaves mintype as "" in the MINType column.
            If cmbtype.Text = "Purchase Order" Then
                mintype = "P"
            ElseIf cmbtype.Text = "Gate Pass" Then
                mintype = "G"


            ElseIf cmbtype.Text = "Direct" Then
                mintype = "D"

            ElseIf cmbtype.Text = "Direct Stock" Then
                mintype = "J"

            End If


            ' A blank supplier leaves cdsuppler at 0. A name with no ledger row makes GetInt64
            ' throw, which sends control to the Catch block and the rollback.
            If Gridtxtsupplier.TextBox1.Text = "" Then

            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme='" & Replace(Gridtxtsupplier.TextBox1.Text, "'", "''") & "'", cn)
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                cdsuppler = dr.GetInt64(0)
                cn.Close()
            End If
            If gridtxtrecevby.TextBox1.Text = "" Then

            Else
                cmd = New SqlCommand("select empid from mstemp where empnm='" & Replace(gridtxtrecevby.TextBox1.Text, "'", "''") & "'", cn)
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                cdempRG = dr.GetInt64(0)
                cn.Close()
            End If

            ' Ordering by Mstid makes a duplicated commodity name resolve to its lowest id.
            If cmbcomd.Text = "" Then
                comd = 0
            Else
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = '" & Replace(cmbcomd.Text, "'", "''") & "' Order by Mstid ", cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                comd = dr.GetInt32(0)
                cn.Close()
            End If

            ' Every row with a positive rate in column 24 must have a positive amount in column
            ' 36. For example, rate 12.5 with amount 0 stops the update and puts the cursor on
            ' that row's amount cell. This check also covers the last grid row, which the insert
            ' loop skips.
            For i = 1 To MSF.Rows - 1
                If Val(MSF.get_TextMatrix(i, 24)) > 0 Then
                    If Val(MSF.get_TextMatrix(i, 36)) <= 0 Then
                        MsgBox("you can't Update the Record Because, Amount Must Grater Then Zero", MsgBoxStyle.Information, MsgTitle)
                        MSF.Row = i
                        MSF.Col = 36
                        SetTextBox()
                        Exit Sub
                    End If
                End If
            Next
            ' Both arrays hold 21 slots, but only slots 0 to 13 reach the insert as Tp1/Ta1 to
            ' Tp14/Ta14.
            ReDim tp(20)
            ReDim ta(20)
            ser = 0
            For j = 1 To 14
                tp(ser) = 0
                ta(ser) = 0
                ser = ser + 1
            Next
            ' Column 7 holds a 1-based slot number, so a tax row with 3 there fills tp(2) and
            ' ta(2) from columns 3 and 4, which become Tp3 and Ta3. A repeated slot keeps the
            ' later row.
            For j = 1 To MSFTax.Rows - 1
                ser = MSFTax.get_TextMatrix(j, 7)
                tp(ser - 1) = MSFTax.get_TextMatrix(j, 3)
                ta(ser - 1) = MSFTax.get_TextMatrix(j, 4)
            Next

            ' The old header is soft-deleted with the user, host and server time. If no row
            ' matches oldcode, nothing is committed.
            CmdCommit.CommandText = "Update TrnMIN set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo='" & Replace(oldcode, "'", "''") & "'"

            CmdCommit.Connection = ConCommit
            rtnval = CmdCommit.ExecuteNonQuery

            If rtnval > 0 Then
            Else
                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            Call codegenerate()
            ' Read Uncommitted lets this check on cn see uncommitted rows as well. A match
            ' triggers exactly one more codegenerate call, with no second check.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnMIN where EntNo='" & Replace(txtcode.Text, "'", "''") & "'", cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            ' Blank masked dates become SQL NULL. CdOldEnt links the new entry to the replaced
            ' one. Ta15 and TotAmt both receive txtnetamt, and Amt receives txtamount.
            CmdCommit.CommandText = "insert into TrnMIN(EntNo,Series,CdMINNo,MINType,CdComd,MINDt,IToI,CdSupplier,Address,TransNm,VehicleNo,LRNo,BillNo,BillDt,ChlnNo,ChlnDt,GetEntNo,GetEntDt," + _
     "Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdReceivedBy,Amt,TotAmt,CdUser,Host,IsEditDel,CdOldEnt,Data,AssVal,RndOff,Branchno,Expenses) " + _
     "values('" + Replace(txtcode.Text, "'", "''") + "','" + Replace(gridtxtseries.TextBox1.Text, "'", "''") + "','" + Replace(txtminno.Text, "'", "''") + "','" + mintype.ToString + "','" + comd.ToString + "'," + IIf(mtbmindate.Text.Trim().Equals("/  /"), "NULL", "'" + VB6.Format(mtbmindate.Text, "dd/mmm/yyyy") + "'") + ",'" + comm_code.ToString + "','" + cdsuppler.ToString + "','" + Replace(txtsupplieradd.Text, "'", "''") + "','" + Replace(txttransname.Text, "'", "''") + "','" + Replace(txtvehicleno.Text, "'", "''") + "','" + Replace(txtlrno.Text, "'", "''") + "','" + _
     Replace(txtbillno.Text.Trim(), "'", "''") + "'," + IIf(mtbbilldate.Text.Trim().Equals("/  /"), "NULL", "'" + VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy") + "'") + ",'" + Replace(txtchlnno.Text, "'", "''") + "'," + IIf(mtbchlndate.Text.Trim().Equals("/  /"), "NULL", "'" + VB6.Format(mtbchlndate.Text, "dd/mmm/yyyy") + "'") + ",'" + Replace(txtgateentryno.Text, "'", "''") + "'," + IIf(mtbgateentrydate.Text.Trim().Equals("/  /"), "NULL", "'" + VB6.Format(mtbgateentrydate.Text, "dd/mmm/yyyy") + "'") + ",'" + _
      tp(0).ToString + "','" + ta(0).ToString + "','" + tp(1).ToString + "','" + ta(1).ToString + "','" + tp(2).ToString + "','" + ta(2).ToString + "','" + tp(3).ToString + "','" + ta(3).ToString + "','" + tp(4).ToString + "','" + ta(4).ToString + "','" + tp(5).ToString + "','" + ta(5).ToString + "','" + tp(6).ToString + "','" + ta(6).ToString + "','" + tp(7).ToString + "','" + ta(7).ToString + "','" + tp(8).ToString + "','" + ta(8).ToString + "','" + tp(9).ToString + "','" + ta(9).ToString + "','" + tp(10).ToString + "','" + ta(10).ToString + "','" + tp(11).ToString + "','" + ta(11).ToString + "','" + tp(12).ToString + "','" + ta(12).ToString + "','" + tp(13).ToString + "','" + ta(13).ToString + "','" + _
      Replace(txtnetamt.Text, "'", "''") + "','" + Replace(txtremarks.Text, "'", "''") + "','" + cdempRG.ToString + "','" + Replace(txtamount.Text, "'", "''") + "','" + Replace(txtnetamt.Text, "'", "''") + "','" + UserCode.ToString + "','" + host1.ToString + "','" + "C" + "','" + Replace(oldcode.ToString, "'", "''") + "','" + "MIN" + "','" + Replace(txtassval.Text, "'", "''") + "','" + Replace(txtrndoff.Text, "'", "''") + "','" + branchno.ToString + "','" + Replace(txtExpenses.Text, "'", "''") + "')"

            CmdCommit.Connection = ConCommit
            rtnval1 = CmdCommit.ExecuteNonQuery

            ' If no old lines match, the exit leaves the header update and insert above
            ' uncommitted.
            CmdCommit.CommandText = "Update TrnMINL set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo='" & Replace(oldcode, "'", "''") & "'"
            CmdCommit.Connection = ConCommit
            rtnval1 = CmdCommit.ExecuteNonQuery
            If rtnval1 > 0 Then
            Else
                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            ' The loop stops one row short of the validation loop, so the last grid row never
            ' produces a line.
            For i = 1 To MSF.Rows - 2
                ' Column 10 resolves to CdUnit and column 6 to CdPurUnit, both from the UNIT
                ' master. A blank cell gives 0.
                If MSF.get_TextMatrix(i, 10) = "" Then
                    intValue1 = 0
                Else
                    cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = '" & Replace(MSF.get_TextMatrix(i, 10), "'", "''") & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    dr.Read()
                    intValue1 = dr.GetInt32(0)
                    cn.Close()
                End If
                If MSF.get_TextMatrix(i, 6) = "" Then
                    intValue2 = 0
                Else
                    cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = '" & Replace(MSF.get_TextMatrix(i, 6), "'", "''") & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    dr.Read()
                    intValue2 = dr.GetInt32(0)
                    cn.Close()
                End If
                If MSF.get_TextMatrix(i, 14) = "" Then
                    intValue3 = 0
                Else
                    ' Column 14 resolves against the LOCATION master to CdLocation.
                    cmd = New SqlCommand("select mstid from mstgen where MStName = 'LOCATION' and name = '" & Replace(MSF.get_TextMatrix(i, 14), "'", "''") & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    dr.Read()
                    intValue3 = dr.GetInt32(0)
                    cn.Close()
                End If
                ' A row without an item name inserts no line, does not touch stock and skips the
                ' PO or gate-pass update below. gatepass_cd carries the item code into that update.
                If MSF.get_TextMatrix(i, 4) <> "" Then
                    ' cn and dr stay open after this read because the insert below calls
                    ' dr.GetInt64(0) again. The next lookup's cn.Close() releases them.
                    cmd = New SqlCommand("select CdItem from MstItm where ItemNme='" & Replace(MSF.get_TextMatrix(i, 4), "'", "''") & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    dr.Read()
                    gatepass_cd = dr.GetInt64(0)

                    ' Column 22 feeds both UnitQty and RecdQty, formatted through Val as "0.00",
                    ' so "12.345" is stored as 12.35 and non-numeric text as 0.00. Column 46 goes
                    ' to PendingMIN, column 50 to POEntNo and column 51 to NewRate.
                    CmdCommit.CommandText = "insert into TrnMINL(EntNo,CdItem,CdPurUnit,PurQty,CdUnit,UnitQty,CdLocation,CdPONo,POQty,ChlnQty,RecdQty,Rate,DisPer,DisAmt,VatPer,VatAmt,AVatPer,AVatAmt,Amount,IsEditDel,PendingMIN,Data,POEntNo,NewRate) " & _
                   "values('" & Replace(txtcode.Text, "'", "''") & "','" & Convert.ToString(dr.GetInt64(0)) & "','" & intValue2.ToString & "','" & Replace(MSF.get_TextMatrix(i, 8), "'", "''") & "','" & intValue1.ToString & "','" & Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "','" & intValue3.ToString + "','" + Replace(MSF.get_TextMatrix(i, 16), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 18), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 20), "'", "''") & "','" + Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "','" + Replace(MSF.get_TextMatrix(i, 24), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 26), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 28), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 30), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 32), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 38), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 34), "'", "''") & "','" + Replace(MSF.get_TextMatrix(i, 36), "'", "''") & "','" & "C" & "','" + Replace(MSF.get_TextMatrix(i, 46), "'", "''") + "','" + "MIN" + "','" + Replace(MSF.get_TextMatrix(i, 50), "'", "''") + "','" + Replace(MSF.get_TextMatrix(i, 51), "'", "''") + "')"
                    CmdCommit.Connection = ConCommit
                    intMsg = CmdCommit.ExecuteNonQuery
                    ' Stock is recalculated only for types other than Gate Pass.
                    If cmbtype.Text <> "Gate Pass" Then
                        Stockcalculate("INW", "E", MSF.get_TextMatrix(i, 2), MSF.get_TextMatrix(i, 12), MSF.get_TextMatrix(i, 22), OldUQty, OldPUQty)
                    End If
                End If
                ' Both a PO or gate-pass number and an item name are required before the linked
                ' document is touched.
                If MSF.get_TextMatrix(i, 16) <> "" And MSF.get_TextMatrix(i, 4) <> "" Then
                    Dim pono() As String = MSF.get_TextMatrix(i, 16).Split(" ")
                    If cmbtype.Text <> "Gate Pass" Then
                        ' The PO line is found by its entry number in column 50 plus the item
                        ' code. It receives the pending quantity from column 46 and Status 'Y'.
                        CmdCommit.CommandText = "Update TrnPOL set TrnPOL.PendMIN1 = '" & Replace(MSF.get_TextMatrix(i, 46), "'", "''") & "', TrnPOL.Status='Y' where TrnPOL.EntNo = '" & Replace(MSF.get_TextMatrix(i, 50), "'", "''") & "' AND TrnPOL.CdItem = '" & gatepass_cd.ToString & "'"
                        CmdCommit.Connection = ConCommit
                        rtnval = CmdCommit.ExecuteNonQuery
                    Else

                        Dim status As String = ""
                        Dim rtnqty As Double = 0
                        Dim ooqty As Object = 0

                        ' Sums the received quantity of all current MIN lines against this gate
                        ' pass and item. Read Uncommitted lets the sum include rows that are not
                        ' yet committed.
                        sql = "Set Transaction Isolation Level Read Uncommitted select sum(recdqty) as qty from trnminl where cdpono='" & Replace(MSF.get_TextMatrix(i, 16), "'", "''") & "' and cditem='" & gatepass_cd & "' and iseditdel='C' "
                        fillreder(sql, "")
                        If dr5.HasRows Then
                            Do While dr5.Read()
                                rtnqty = Convert.ToDouble(dr5(0))
                            Loop
                        End If
                        ' The gate-pass number is matched as Series, a hyphen and GPNo, so series
                        ' GP with number 15 matches "GP-15". LTRIM removes the padding that STR
                        ' adds. If no row matches, ooqty stays 0.
                        sql = "Set Transaction Isolation Level Read Uncommitted SELECT SUM(TrnGPRL.Qty) AS Qty FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo WHERE (TrnGPRL.CdItem = '" & gatepass_cd & "') AND (TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) = '" & Replace(MSF.get_TextMatrix(i, 16), "'", "''") & "') GROUP BY TrnGPR.Series, TrnGPR.GPNo"
                        fillreder(sql, "")
                        If dr5.HasRows Then
                            Do While dr5.Read()
                                ooqty = Convert.ToDouble(dr5(0))
                            Loop
                        End If
                        ' Received below issued leaves the line pending. For example, issued 10
                        ' and received 6 gives YES and 6, while received 12 gives NO and is capped
                        ' at 10.
                        If rtnqty < ooqty Then
                            status = "YES"
                        Else
                            status = "NO"
                        End If
                        If rtnqty >= ooqty Then
                            rtnqty = ooqty
                        End If

                        ' The entry number is passed through Val, so "0042" in column 50 matches
                        ' entno 42.
                        CmdCommit.CommandText = "update trngprl set rtnqty=" & rtnqty & ",pndstus='" & status & "' where cditem=" & gatepass_cd & " and entno='" & Val(MSF.get_TextMatrix(i, 50)) & "'"
                        CmdCommit.Connection = ConCommit
                        intMsg = CmdCommit.ExecuteNonQuery
                    End If
                End If
            Next i
            If cmbtype.Text = "Gate Pass" Then
                ' For gate-pass entries, a statement is sent to tempdb that drops T5 if that table
                ' exists.
                commexe("IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'T5') DROP TABLE T5", "tempdb")
            End If
            ' The UnitQty<>0 filter avoids division by zero, leaving urate unset on those lines.
            ' Amount 500 over UnitQty 20 gives urate 25. Because RecdQty and UnitQty both come
            ' from column 22, NewUrate equals NewRate on each line written above.
            CmdCommit.CommandText = "update TrnMINL set urate = Amount/UnitQty,NewUrate= RecdQty*NewRate/UnitQty WHERE EntNo = '" & Replace(txtcode.Text, "'", "''") & "' And UnitQty <> 0"
            CmdCommit.Connection = ConCommit
            intMsg = CmdCommit.ExecuteNonQuery
            Trans.Commit()
            ' rtnval1 still holds the positive TrnMINL soft-delete count here, so this message
            ' follows every commit.
            If rtnval1 > 0 Or rtnval > 0 Then
                MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Else
            End If
        Catch ex As System.Exception
            ' Trans.Connection becomes Nothing once the transaction has completed, so the rollback
            ' is attempted only while it is still open.
            Try
                ' Attempt to roll back the transaction.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause the rollback to fail, such as
                ' a closed connection.
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            ' Only the exception type is shown, not its message.
            MsgBox("Data Not Updated " + vbCr + "An exception of type " + ex.GetType().ToString() + " was encountered while inserting the data.")
        Finally
            ' for commit
            CmdCommit.Dispose()
            ' This runs on the early Exit Sub paths too, so ConCommit is closed even when
            ' validation stops the update.
            ConCommit.Close()
            ' for commit
            Trans.Dispose()
        End Try
    End Sub

End Class
End Namespace
