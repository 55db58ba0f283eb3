' Saves an edited store issue and drives the search and entry controls of the issue form.
' updateproc looks up department and employee ids through the shared cn connection. Inside one
' transaction on ConCommit it marks the existing issue entry as edited, inserts a new header under
' a freshly generated entry number, writes one detail row per MSF1 line and one sub-detail row per
' MSF3 line, and adjusts stock through Stockcalculate. After the commit it calls Update_Min, then
' optionally prints, clears the form and refills the series list. The key-press handlers check
' employee names on Enter and move focus along the entry order, while the check-box handlers
' enable or reset search filters used before btnfind1 runs searching.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

#Region "----------updateproc()------------"
    ''' <summary>
    ''' Lookups run on cn while every write goes through CmdCommit under Trans. The later existence
    ''' checks on cn use Read Uncommitted so they can see rows this transaction has written but not
    ''' yet committed.
    ''' </summary>
    Sub updateproc()
        Dim lngcnt, lngmxrow, cnt, cnt1, rowcnt, cnt2, cnt3, cnt4 As Integer
        Dim mstdept, mstitem, M, C, D, dt, colhd, strcolhd11, strcolhd, subminautoid As String
        Dim qry1, qry2, qry3, qry4, existno As String
        Dim ServerDateString As String
        Dim oldid, x As Integer
        ' Starting every id at an empty string means a lookup that finds no row still passes an
        ' empty string to the insert parameters.
        mstdept = "" : mstitem = "" : colhd = "" : M = "" : C = "" : D = "" : dt = "" : strcolhd = "" : strcolhd11 = "" : subminautoid = ""
        Try
            ' The Finally block closes ConCommit, so on each call the connection is normally
            ' reopened here before the transaction starts.
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction()
            ' CmdCommit must carry Trans before it executes, because ConCommit now has a pending
            ' local transaction.
            CmdCommit.Transaction = Trans

            '-------Get Dept Ent No--------------
            cmd = New SqlCommand("select MstId from mstgen where name = @name and mstname='DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@name", griddepart.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A single-space or DBNull value leaves mstdept empty; otherwise the integer id is
                ' kept in its string form.
                If Convert.ToString(dr.GetValue(0)) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                    mstdept = dr.GetInt32(0)
                Else : mstdept = ""
                End If
            End If
            cn.Close()

            '-------Get Machine Ent No--------------
            If cmbtype.Text = "Machine" Then
                mstitem = gridtxtmachineid.TextBox1.Text
            ElseIf cmbtype.Text = "FinishGoods" Then
                M = gridtxtfinishgoodsid.TextBox1.Text
            ElseIf cmbtype.Text = "GatePass" Then
                mstdept = 0
                M = 0
                mstitem = 0
            End If

            '-------Get Issue By Ent No--------------
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                    ' empid is read with GetInt64, so any other column type makes the read throw
                    ' and sends control to the Catch, which rolls back.
                    C = dr.GetInt64(0)
                Else : C = ""
                End If
            End If
            cn.Close()
            '-------Get Issue To Ent No--------------
            cmd = New SqlCommand("select empid from MstEmp where empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueto.TextBox1.Text)
            ' cn was closed just above, so it can be opened again without a preceding Close.
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                    D = dr.GetInt64(0)
                Else : D = ""
                End If
            End If
            cn.Close()

            ' The entry being edited (issuecd) is not changed in place. It is flagged
            ' IsEditDel='E' with the user, server time and host, and the replacement is inserted
            ' below with IsEditDel='C'.
            Dim qrylogdeltrnissue As String = "update TrnIssue set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo='" & issuecd.ToString & "'"
            CmdCommit.CommandText = qrylogdeltrnissue
            CmdCommit.Connection = ConCommit
            upd = CmdCommit.ExecuteNonQuery


            '------Code Generate---------------------------

            codegenerate()
            ' codegenerate fills txtcode. If that entry number is already present in TrnIssue,
            ' codegenerate is called once more; there is only this single retry.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnIssue " & _
                       "where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            '-------------------

            dt = VB6.Format(mktissuedt.Text, "dd/mmm/yyyy")

            ServerDateString = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

            ' User, host, the 'C' status, the 'ISS' data tag, branch, SysStatus 'N', entissue as
            ' CdOldEnt and ty as IssueTyp are concatenated into the statement, and the other
            ' columns come from parameters.
            CmdCommit.CommandText = "insert into TrnIssue(EntNo,Series,CdIssueNo,IssueDt,SlipNo,CdDept,FifoLifo,MachineId,Remks,IssueBy,IssuetoCd,CdUser,Host,IsEditDel,data,Branchno,SysStatus,CdOldEnt,IssueTyp,CdFinishGoods) " & _
                                            "values(@EntNo,@Series,@CdIssueNo,@IssueDt,@SlipNo,@CdDept,@FifoLifo,@MachineId,@Remks,@IssueBy,@IssuetoCd,'" & Convert.ToString(UserCode) & "','" & Convert.ToString(host1) & "','C','ISS','" & branchno.ToString & "','N','" & entissue.ToString & "','" & ty & "',@CdFinishGoods)"
            ' CmdCommit is reused for every statement in this method, so its parameters are
            ' cleared before each new set is added.
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtissueseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@CdIssueNo", txtissueno.Text)
            CmdCommit.Parameters.AddWithValue("@IssueDt", dt)
            CmdCommit.Parameters.AddWithValue("@SlipNo", txtslipno.Text)
            CmdCommit.Parameters.AddWithValue("@CdDept", mstdept.ToString)
            CmdCommit.Parameters.AddWithValue("@FifoLifo", cmblifofifo.Text)
            CmdCommit.Parameters.AddWithValue("@MachineId", mstitem.ToString)
            CmdCommit.Parameters.AddWithValue("@Remks", txtremarks.Text)
            CmdCommit.Parameters.AddWithValue("@IssueBy", C.ToString)
            CmdCommit.Parameters.AddWithValue("@IssuetoCd", D.ToString)
            CmdCommit.Parameters.AddWithValue("@CdFinishGoods", M.ToString)
            CmdCommit.Connection = ConCommit
            ' ins is overwritten by each later insert, and its final value decides whether the
            ' success message appears after the Try.
            ins = CmdCommit.ExecuteNonQuery          'trnissue inserted
            CmdCommit.Parameters.Clear()

            '-------Updating Data in trnissueL-----------------------------------------------------------------------
            lngmxrow = MSF1.Rows
            ' The loop covers rows 1 to Rows-2, skipping header row 0 and the last row; for
            ' example, Rows = 5 processes rows 1, 2 and 3.
            lngmxrow = lngmxrow - 2
            For lngcnt = 1 To lngmxrow
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select MstID from mstgen where name= @name and mstname='COST HEAD'", cn)
                ' Column 13 of MSF1 holds the cost-head name for the line.
                cmd.Parameters.AddWithValue("@name", MSF1.get_TextMatrix(lngcnt, 13))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                ' When no cost head matches, strcolhd keeps the value from the previous line, or
                ' the empty string on the first line.
                If dr.Read Then
                    If Convert.ToString((dr.GetValue(0))) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                        strcolhd = dr.GetInt32(0)
                    Else : strcolhd = ""
                    End If
                End If
                CmdCommit.CommandText = "insert into TrnIssueL(EntNo,CdItem,Unit,Stock,IssueNo,IssueSeries,IssueQty,IssueDt,Amt,CostHead) " & _
                                                "values(@EntNo,@CdItem,@Unit,@Stock,@IssueNo,@IssueSeries,@IssueQty,@IssueDt,@Amt,@CostHead)"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                ' MSF1 columns give item code (16), unit (6), stock (9), issue quantity (11) and
                ' amount (15).
                CmdCommit.Parameters.AddWithValue("@CdItem", MSF1.get_TextMatrix(lngcnt, 16))
                CmdCommit.Parameters.AddWithValue("@Unit", MSF1.get_TextMatrix(lngcnt, 6))
                CmdCommit.Parameters.AddWithValue("@Stock", MSF1.get_TextMatrix(lngcnt, 9))
                CmdCommit.Parameters.AddWithValue("@IssueNo", txtissueno.Text)
                CmdCommit.Parameters.AddWithValue("@IssueSeries", gridtxtissueseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@IssueQty", MSF1.get_TextMatrix(lngcnt, 11))
                CmdCommit.Parameters.AddWithValue("@IssueDt", dt)
                CmdCommit.Parameters.AddWithValue("@Amt", MSF1.get_TextMatrix(lngcnt, 15))
                CmdCommit.Parameters.AddWithValue("@CostHead", strcolhd.ToString)
                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery
                CmdCommit.Parameters.Clear()
                'November 18 ,2013 : In Place Issue If Primary Unit And Secondary Are Same Then -If Item Is Issued More Than Stock Then it go negative
                'the problem is that store issue allows the issued quantity more than stock or remaining stock
                'If right clicked on subgrid and the entered issue qty is less then the actual stock and secondary quantity is enter which comes negative
                'solution :
                If MSF1.get_TextMatrix(lngcnt, 6) = MSF1.get_TextMatrix(lngcnt, 7) Then
                    ' When columns 6 and 7 hold the same unit, column 11's issue quantity is
                    ' passed for both quantity arguments; otherwise column 17 supplies the second
                    ' one. CDbl throws on non-numeric text, which rolls the whole save back.
                    Stockcalculate("ISS", "E", MSF1.get_TextMatrix(lngcnt, 2), CDbl(MSF1.get_TextMatrix(lngcnt, 11)), CDbl(MSF1.get_TextMatrix(lngcnt, 11)), OldUQty, OldPUQty)
                Else
                    ''elements in formula : issued unit qty, issued pr qty,old unit qty, old pu qty
                    Stockcalculate("ISS", "E", MSF1.get_TextMatrix(lngcnt, 2), CDbl(MSF1.get_TextMatrix(lngcnt, 11)), CDbl(MSF1.get_TextMatrix(lngcnt, 17)), OldUQty, OldPUQty)

                End If
            Next

            '------------Update Data in trnissueSubL------------------------------------
            Dim rst1 As SqlDataReader
            Dim subPckId As String = ""
            lngmxrow = MSF3.Rows
            lngmxrow = lngmxrow - 2
            ' mstitem is reused here for the sub-row cost-head id and is reset so the machine id
            ' does not carry into TrnSubIssueL.
            mstitem = ""
            ' cnt3 counts changes of item code in MSF3 and serves as the row index into MSF1. MSF3
            ' rows must therefore be grouped by item in the same order as the MSF1 lines. For
            ' example, MSF3 items A, A, B read cost heads from MSF1 rows 1, 1, 2.
            cnt3 = 0
            Dim substock As Double = 0
            For cnt2 = 1 To lngmxrow
                ' Only the first row of each run of equal item codes looks up a cost head; the
                ' following rows reuse it.
                If MSF3.get_TextMatrix(cnt2, 2) <> oldid Then
                    oldid = MSF3.get_TextMatrix(cnt2, 2)
                    cnt3 = cnt3 + 1
                    cmd = New SqlCommand("select MstID from mstgen where name= @name and mstname='COST HEAD'", cn)
                    cmd.Parameters.AddWithValue("@name", MSF1.get_TextMatrix(cnt3, 13))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        If Convert.ToString((dr.GetValue(0))) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                            mstitem = dr.GetInt32(0)
                        Else : mstitem = ""
                        End If
                    End If
                End If
                ' Each MSF3 line becomes one TrnSubIssueL row. The MIN entry number comes from
                ' column 17, the credit number from 16 and the PO from 18.
                CmdCommit.CommandText = "insert into TrnSubIssueL(EntNo,CdItem,Stock,IssueStock,Issue,Rate,MINDt,MINNo,CrNo,FifoLifo,PONOSEREIS,CostHead) " & _
                                "values(@EntNo,@CdItem,@Stock,@IssueStock,@Issue,@Rate,@MINDt,@MINNo,@CrNo,@FifoLifo,@PONOSEREIS,@CostHead)"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@CdItem", MSF3.get_TextMatrix(cnt2, 2))
                CmdCommit.Parameters.AddWithValue("@Stock", MSF3.get_TextMatrix(cnt2, 4))
                CmdCommit.Parameters.AddWithValue("@IssueStock", MSF3.get_TextMatrix(cnt2, 6))
                CmdCommit.Parameters.AddWithValue("@Issue", MSF3.get_TextMatrix(cnt2, 8))
                CmdCommit.Parameters.AddWithValue("@Rate", MSF3.get_TextMatrix(cnt2, 10))
                ' The MIN date is reformatted to the same dd/mmm/yyyy pattern used for the header
                ' date.
                CmdCommit.Parameters.AddWithValue("@MINDt", VB6.Format(MSF3.get_TextMatrix(cnt2, 12), "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@MINNo", MSF3.get_TextMatrix(cnt2, 17))
                CmdCommit.Parameters.AddWithValue("@CrNo", MSF3.get_TextMatrix(cnt2, 16))
                CmdCommit.Parameters.AddWithValue("@FifoLifo", cmblifofifo.Text)
                CmdCommit.Parameters.AddWithValue("@PONOSEREIS", MSF3.get_TextMatrix(cnt2, 18))
                CmdCommit.Parameters.AddWithValue("@CostHead", mstitem.ToString)
                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery                   'subissuel iniserted
                CmdCommit.Parameters.Clear()
            Next


            ' If any of this entry's sub rows has atonominl = 0, the save is abandoned. Read
            ' Uncommitted is needed because those rows are not yet committed.
            qry4 = "Set Transaction Isolation Level Read Uncommitted select entno from trnsubissuel where entno=@entno and atonominl=0 "
            cmd = New SqlCommand(qry4, cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                MsgBox("Data not Inserted...", MsgBoxStyle.OkOnly)
                ' Removes this host's row for the current database from the issue duplicate-check
                ' table in tempdb.
                sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='issue' and host=host_name()"
                cmd.CommandText = sql
                cmd.Connection = cn
                cn.Close()
                cn.Open()
                lngcnt = cmd.ExecuteNonQuery
                ' Disposing Trans without a commit rolls the transaction back. Exit Sub still runs
                ' the Finally block, so the same cleanup runs again, and the ins check after the
                ' Try is skipped.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
                Exit Sub
            End If


            lngmxrow = MSF3.Rows
            lngmxrow = lngmxrow - 2
            substock = 0
            For cnt2 = 1 To lngmxrow
                ' Each MSF3 line is matched to its receipt line by MIN entry (column 17), item
                ' (column 2) and PO (column 18), among receipt entries whose IsEditDel is 'C'.
                cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted " & _
                                          "SELECT dbo.TrnMINL.AutoNo FROM dbo.TrnMINL INNER JOIN " & _
                                         "dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo " & _
                                         "where TrnMin.EntNo=@EntNo " & _
                                         "and TrnMinl.CdItem=@CdItem " & _
                                         "AND dbo.TrnMINL.CdPONo =@CdPONo   and TrnMin.iseditdel='C'", cn)
                cmd.Parameters.AddWithValue("@EntNo", MSF3.get_TextMatrix(cnt2, 17))
                cmd.Parameters.AddWithValue("@CdItem", MSF3.get_TextMatrix(cnt2, 2))
                cmd.Parameters.AddWithValue("@CdPONo", MSF3.get_TextMatrix(cnt2, 18))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And (Not IsDBNull(dr.GetValue(0))) Then
                        ' If no receipt line matches, subminautoid keeps the value found for the
                        ' previous MSF3 line.
                        subminautoid = dr.GetInt32(0)
                    Else : subminautoid = 0
                    End If
                    cn.Close()
                End If
                cn.Close()

                Dim Substock_W As Double = 0
                Dim Val_W As Double = 0
                Substock_W = substock - Val(MSF3.get_TextMatrix(cnt2, 9))
                Val_W = Substock_W + Val(MSF3.get_TextMatrix(cnt2, 8))

                ' The join only matches when the item's purchase-unit record in MstGen has the
                ' same name as its Unit, so the copy happens only for items whose purchase and
                ' issue units coincide.
                CmdCommit.CommandText = "update  TrnMINL set  Purchissueqty = Issueunitqty ,  NewUrate = NewRate " & _
                                        " FROM MstItm, MstGen, TrnMINL WHERE MstGen.MstName = 'UNIT' AND TrnMINL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name AND TrnMINL.AutoNo='" & subminautoid.ToString & "'"

                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

            Next

            ' Under the same unit-match rule, Pqty is set to the issued quantity on this entry's
            ' sub rows, and the next statement does the same for its detail rows.
            CmdCommit.CommandText = "UPDATE TrnSubIssueL SET  TrnSubIssueL.Pqty = TrnSubIssueL.Issue FROM MstItm, MstGen, TrnSubIssueL WHERE MstGen.MstName = 'UNIT' AND TrnSubIssueL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name and EntNo=@EntNo "
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()

            CmdCommit.CommandText = "UPDATE TrnIssueL SET TrnIssueL.Pqty = TrnIssueL.IssueQty" & _
                " FROM MstItm, MstGen, TrnIssueL WHERE MstGen.MstName = 'UNIT' AND TrnIssueL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name and EntNo=@EntNo "
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()

            ' This delete is not limited to the current entry; it removes every TrnSubIssueL row
            ' whose Issue is 0.
            CmdCommit.CommandText = "Delete from TrnSubIssueL where Issue=0"
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()

            ' Update_Min runs after the commit, outside the transaction. An exception from it
            ' reaches the Catch, where the committed transaction is not rolled back.
            Trans.Commit()
            Update_Min()
        Catch ex As Exception
            Try
                ' Trans.Connection is Nothing once the transaction has committed or rolled back,
                ' so Rollback is attempted only on a live transaction.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & exRollback.GetType.ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType.ToString() & " was encountered while inserting the data.")
            Exit Sub
        Finally
            ' This cleanup runs on every exit path, including the early Exit Sub calls in the Try
            ' and Catch.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
        ' ins holds the row count of the last insert executed, which is the last MSF3 or MSF1
        ' line, or the header when both grids are empty.
        If ins > 0 Then
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
        Else
            Exit Sub
        End If
        Try
            ' Printing and clearing have their own Try, so a printing error is reported separately
            ' and does not undo or misreport the completed save.
            If chkSavePrint.Checked Then
                PrintPreview()
            End If
            clear()
            fillseries()
        Catch exp As Exception
            MsgBox("Error While Generating Document" & vbCr & exp.ToString)
        End Try
    End Sub
#End Region

    Private Sub gridtxtissueby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissueby.TKeyPress
        ' Character 13 is Enter. Only an employee with status 'Y' passes this check, while
        ' updateproc's id lookup does not filter on status.
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Name Of Issue By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtissueby.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            ' Once the name is valid, the prompt and focus move on to the issue-to field.
            LBMessage.Text = "Please Enter The Issue To"
            gridtxtissueto.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtissueto_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissueto.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissueto.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Name Of Issue To", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtissueto.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            ' Once the name is valid, entry moves on to the remarks box.
            LBMessage.Text = "Please Enter The Remarks"
            txtremarks.Focus()
        End If
    End Sub

#Region "----chkissueno-----Checkchanged----"
    Private Sub chkissueno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkissueno.CheckedChanged
        If chkissueno.Checked = True Then
            txtsrchseries.Enabled = True
            txtsrchissueno.Enabled = True
            txtsrchseries.Focus()
        Else
            ' Clearing both boxes before disabling them leaves no stale issue-number filter
            ' behind.
            txtsrchissueno.Text = ""
            txtsrchseries.Text = ""
            txtsrchissueno.Enabled = False
            txtsrchseries.Enabled = False
        End If
    End Sub
#End Region

#Region "chkdepart----Checkchanged"
    Private Sub chkdepart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdepart.CheckedChanged
        If chkdepart.Checked = True Then
            gridsrchdepart.TextBox1.Enabled = True
            gridsrchdepart.TextBox1.Focus()
        Else
            ' The text is cleared before the lookup box is disabled, and gridvis is called on the
            ' control.
            gridsrchdepart.TextBox1.Text = ""
            gridsrchdepart.gridvis()
            gridsrchdepart.TextBox1.Enabled = False

        End If
    End Sub
#End Region

#Region "chksearchitem---------Checkchanged"
    Private Sub chksearchitem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksearchitem.CheckedChanged
        If chksearchitem.Checked = True Then
            gridsrchitemwise.TextBox1.Enabled = True
            gridsrchitemwise.TextBox1.Focus()
        Else
            gridsrchitemwise.TextBox1.Text = ""
            gridsrchitemwise.gridvis()
            gridsrchitemwise.TextBox1.Enabled = False
        End If
    End Sub
#End Region

#Region "chkdatewise---------Checkchanged"
    Private Sub chkdatewise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked = True Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            dtpickerfrom.Focus()
        Else
            ' Unchecking resets both pickers to the server time before disabling them.
            dtpickerto.Value = CDate(ServerDateTime)
            dtpickerfrom.Value = CDate(ServerDateTime)
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        End If
    End Sub
#End Region

#Region "chkslipno----CheckedChanged"
    Private Sub chkslipno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkslipno.CheckedChanged
        If chkslipno.Checked = True Then
            txtsrchslipno.Enabled = True
            txtsrchslipno.Focus()
        Else
            txtsrchslipno.Text = ""
            txtsrchslipno.Enabled = False
        End If
    End Sub
#End Region

#Region "btnfind1-----click"
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        ' The filters enabled by the check boxes above are in place when searching runs.
        searching()
    End Sub
#End Region

End Class
End Namespace
