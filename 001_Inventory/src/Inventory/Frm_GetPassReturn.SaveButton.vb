' Saves a gate pass return entry from this form. btnsave1_Click checks the month lock, the account
' period, user rights, required fields, the item grid and the date. It also rejects a second
' current gate pass for the same issue number, then calls insertproc or updateproc depending on
' lblmode. updateproc works inside one transaction on ConCommit: it marks the existing TrnGPR row
' as edited ('E'), writes a new current ('C') header that links back through CdOldEnt, and adds
' one TrnGPRL line per grid item row. Ledger and item code lookups run on the separate cn
' connection, outside that transaction.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Data
Imports System.Net.Mail

Namespace Inventory
Partial Public Class Frm_GetPassReturn

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Each check below returns early with a message and a focus move, so nothing reaches the
    ''' database until every check has passed, in the order written.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click

        ' Locking Date Checking

        Dim monendstate As Boolean = ChkMonthEnd("Gate Pass", msktextbox.Text)
        ' A true result from ChkMonthEnd for the entered date stops every save, whatever the
        ' user's rights.
        If monendstate Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        If IsDate(msktextbox.Text) Then
            Dim ddt As Date = CDate(msktextbox.Text)

            ' The range is inclusive: a date equal to stdate or enddate passes, and only dates
            ' strictly outside are refused. The check runs only when the text parses as a date;
            ' invalid text is caught further down.
            If ddt < stdate Or ddt > enddate Then
                MsgBox("Gate Pass Return Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                Me.msktextbox.Focus()
                Exit Sub

            End If
        End If

        If lblmode.Text.ToUpper = "INSERT MODE" Then
            ' The button's Enabled state doubles as the rights flag: Add rights apply in insert
            ' mode and Edit rights in any other mode.
            btnsave1.Enabled = IIf(URights.Add = UR.NotAllowed, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = UR.NotAllowed, False, True)
        End If

        ' When the user lacks the right, the form is reset before leaving, so the entry they typed
        ' is discarded rather than kept on screen.
        If btnsave1.Enabled = False Then
            clear()
            codegenerate()
            fillseries()
        End If

        If btnsave1.Enabled = False Then
            Exit Sub
        End If

        If gridtxtpartyname.TextBox1.Text = "" Then
            MsgBox("Please Enter The PartyName", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtpartyname.Focus()
            Exit Sub
        End If

        If gridtxtseries.TextBox1.Text = "" Then
            MsgBox("Please Enter The Series", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtseries.Focus()
            Exit Sub
        End If

        If txtgetpassno.Text = "" Then
            MsgBox("Please Enter The GatePass No.", MsgBoxStyle.OkOnly, MsgTitle)
            txtgetpassno.Focus()
            Exit Sub
        End If

        If rbitemcode.Checked = True Then
            ' The grid counts two rows that are not item rows, so two or fewer means no items;
            ' updateproc uses the same Rows - 2 count when it writes lines.
            If MSF.Rows <= 2 Then
                MsgBox("Please Enter The Item Code", MsgBoxStyle.OkOnly, MsgTitle)
                ' The cursor is placed in the first data row at the column that matches the chosen
                ' entry mode: item code in column 2, item name in column 4 (below).
                MSF.Col = 2
                MSF.Row = 1
                SetGTextBox()

                Exit Sub
            End If
        End If

        If rbitemname.Checked = True Then
            If MSF.Rows <= 2 Then
                MsgBox("Please Enter The Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                MSF.Col = 4
                MSF.Row = 1
                SetGTextBox1()

                Exit Sub
            End If
        End If


        If Not IsDate(msktextbox.Text.Trim()) Then
            MsgBox("Please Enter The Valid Date")
            msktextbox.Focus()
            Exit Sub
        End If

        ' "/  /" is the mask's text when no digits have been typed.
        If msktextbox.Text.Trim() <> "/  /" Then

            Dim mydate As String
            Dim mydate1, mydate2, mydate3 As String

            mydate = msktextbox.Text
            Dim array1() As String = mydate.Split("/"c)
            mydate1 = array1(0)
            mydate2 = array1(1)
            mydate3 = array1(2)

            ' The year part is compared as text against "1945", not as a number.
            If (mydate3 <= "1945") Then
                MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                msktextbox.Focus()
                Exit Sub
            End If
        End If

        If msktextbox.Text.Trim() = "/  /" Then

            MsgBox("Please Enter The GatePass Date.", MsgBoxStyle.OkOnly, MsgTitle)
            msktextbox.Focus()
            Exit Sub

        Else

            ' Issue-based passes must be unique per issue number within the branch, among current
            ' ('C') rows only.
            If cmbdirectic.Text = "Issue" Then


                ' if a gatepass is already made for this issue no, no other gatepass may be generated for it

                sql = "SELECT ISSSeries, ISSNo FROM TrnGPR WHERE ISSSeries = @ISSSeries AND ISSNo = @ISSNo AND IsEditDel = 'C' AND Branchno = @Branchno AND EntNo <> @OldEntNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ISSSeries", Gridtxtissseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@ISSNo", Gridtxtissno.TextBox1.Text)
                cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                ' In edit mode the entry being replaced (entnum1) is excluded, so an edit does not
                ' clash with its own earlier row. In insert mode an empty string is passed
                ' instead.
                cmd.Parameters.AddWithValue("@OldEntNo", If(lblmode.Text = "EDIT MODE", If(entnum1, ""), ""))
                dr = cmd.ExecuteReader
                ' Any row returned means another current gate pass already uses this issue series
                ' and number; the save is abandoned and the connection closed.
                If dr.Read = True Then
                    MsgBox("AlReady Gatepass Is Made This Issue No, So You Can't Made GatePass For This Issue No ", MsgBoxStyle.Information, MsgTitle)
                    Gridtxtissno.TextBox1.Focus()
                    cn.Close()
                    Exit Sub
                End If


            End If

            cn.Close()

            ' GatePass_date_check sets datestate. A value of 2, 0 or any negative value lets the
            ' save continue; any other value is treated as a date earlier than lastdate and stops
            ' it.
            GatePass_date_check()

            If datestate = 2 Then

            ElseIf datestate = 0 Then

            ElseIf datestate < 0 Then
            Else

                msktextbox.Focus()
                MsgBox("Enter Date is Less Then '" & lastdate & "' Gate Pass Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub

            End If


            If lblmode.Text = "INSERT MODE" Then

                ' Nothing is written unless the user answers Yes; answering No leaves the form as
                ' it is.
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                    insertproc()
                End If

            ElseIf lblmode.Text = "EDIT MODE" Then
                If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                    updateproc()
                End If

            End If

            ' The party name box is re-enabled and brought to the front after every save attempt
            ' that reaches this point, whether confirmed or not.
            gridtxtpartyname.TextBox1.Enabled = True
            gridtxtpartyname.Enabled = True
            gridtxtpartyname.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Replaces an existing entry instead of editing it in place. The old TrnGPR row is flagged
    ''' 'E', and a fresh header plus line rows are inserted under a new entry number. All writes
    ''' share one transaction, so either all of them commit or none do.
    ''' </summary>
    Sub updateproc()
        Dim del As String
        Dim dt As String
        Dim b, j, cditem As String

        Try

            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            ' CmdCommit is bound to this transaction; every write below must go through CmdCommit
            ' so it is covered by the rollback in the Catch block.
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans

            ' j becomes the DirectIC code stored on the header: "D" for Direct, "IS" for Issue,
            ' and "IC" for anything else.
            If cmbdirectic.Text.ToUpper = "DIRECT" Then
                j = "D"
            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                j = "IS"
            Else
                j = "IC" ' Inspection Clearance
            End If

            If cmbdirectic.Text.ToUpper = "ISSUE" Then
                If Gridtxtissseries.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Issue Series", MsgBoxStyle.Information, MsgTitle)
                    Gridtxtissseries.TextBox1.Focus()
                    ' Exit Sub here still runs the Finally block, which closes ConCommit and
                    ' disposes the transaction before any write has been made.
                    Exit Sub
                End If
                If Gridtxtissno.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Issue No.", MsgBoxStyle.Information, MsgTitle)
                    Gridtxtissno.TextBox1.Focus()
                    Exit Sub
                End If
            End If

            If cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                ' Returnable inspection clearance passes need no clearance series or number; only
                ' the other gate pass types are checked.
                If cmbgatepass.Text = "Returnable" Then

                Else

                    If gridtxtclearanceseries.TextBox1.Text = "" Then
                        MsgBox("Please Enter The Clearance Series", MsgBoxStyle.Information, MsgTitle)
                        gridtxtclearanceseries.TextBox1.Focus()
                        Exit Sub
                    End If
                    If gridtxtclearanceno.TextBox1.Text = "" Then
                        MsgBox("Please Enter The Clearance No.", MsgBoxStyle.Information, MsgTitle)
                        gridtxtclearanceno.TextBox1.Focus()
                        Exit Sub
                    End If
                End If

            End If

            del = ""
            cditem = ""

            ' The party's ledger code is read on cn, outside the transaction. If no ledger matches
            ' the name, or the value is blank or null, del stays "" and an empty code is stored in
            ' CdPartyNm.
            cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
            cmd.Parameters.AddWithValue("@LedNme", gridtxtpartyname.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) <> True Then
                    del = dr.GetInt64(0)
                Else
                    del = ""
                End If
            End If
            cn.Close()

            dt = VB6.Format(Convert.ToString(Date.Now).Substring(0, 18), "dd-mmm-yyyy hh:mm:ss")
            ' The date typed as dd/mm/yyyy is reformatted with a month name, for example
            ' 05/03/2024 becomes 05/Mar/2024, before it is passed as @GPDt.
            b = VB6.Format(msktextbox.Text, "dd/mmm/yyyy")

            ' Soft-deletes the entry being edited by flagging it 'E' with the user, host and
            ' server time; the row itself stays in TrnGPR.
            sql = "update TrnGPR set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@OldEntNo"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@OldEntNo", If(entnum1, ""))
            CmdCommit.ExecuteNonQuery()

            ' The new header's EntNo is read from txtgatecode after codegenerate has run, while
            ' CdOldEnt keeps entnum1 so the new row points back to the one just flagged.
            codegenerate()

            ' The four statements differ only in their reference columns: Issue adds ISSSeries and
            ' ISSNo, and non-returnable inspection clearance adds ICSeries and ICNo. Every variant
            ' stores IsEditDel as 'C'.
            If cmbdirectic.Text.ToUpper = "DIRECT" Then
                sql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser," & _
                "Host,IsEditDel,CdOldEnt,Branchno,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo," & _
                "@GPDt,@GPTyp,@CdPartyNm," & _
                "@VehicleNo,@Purpose,@Remrks," & _
                "@CdUser,@Host,'C',@CdOldEnt," & _
                "@Branchno,@DirectIC,@ClrStus)"

            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                sql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser," & _
                "Host,IsEditDel,CdOldEnt,Branchno,DirectIC,ISSSeries,ISSNo,ClrStus) values(@EntNo,@Series,@GPNo," & _
                "@GPDt,@GPTyp,@CdPartyNm," & _
                "@VehicleNo,@Purpose,@Remrks," & _
                "@CdUser,@Host,'C',@CdOldEnt," & _
                "@Branchno,@DirectIC,@ISSSeries,@ISSNo,@ClrStus)"

            ElseIf cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                If cmbgatepass.Text = "Returnable" Then
                    sql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser," & _
              "Host,IsEditDel,CdOldEnt,Branchno,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo," & _
              "@GPDt,@GPTyp,@CdPartyNm," & _
              "@VehicleNo,@Purpose,@Remrks," & _
              "@CdUser,@Host,'C',@CdOldEnt," & _
              "@Branchno,@DirectIC,@ClrStus)"
                Else

                    sql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser," & _
             "Host,IsEditDel,CdOldEnt,Branchno,ICSeries,ICNo,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo," & _
             "@GPDt,@GPTyp,@CdPartyNm," & _
             "@VehicleNo,@Purpose,@Remrks," & _
             "@CdUser,@Host,'C',@CdOldEnt," & _
             "@Branchno,@ICSeries,@ICNo,@DirectIC,@ClrStus)"
                End If

            End If
            ' Parameters for every variant are added whatever the chosen statement, and are added
            ' without clearing the ones used by the flagging update; each statement uses only the
            ' names it contains.
            CmdCommit.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@GPNo", txtgetpassno.Text)
            CmdCommit.Parameters.AddWithValue("@GPDt", b)
            CmdCommit.Parameters.AddWithValue("@GPTyp", If(cmb, ""))
            CmdCommit.Parameters.AddWithValue("@CdPartyNm", del.ToString())
            CmdCommit.Parameters.AddWithValue("@VehicleNo", txtvehicleno.Text)
            CmdCommit.Parameters.AddWithValue("@Purpose", txtpurpose.Text)
            CmdCommit.Parameters.AddWithValue("@Remrks", txtremarks.Text)
            CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
            CmdCommit.Parameters.AddWithValue("@Host", Convert.ToString(host1))
            CmdCommit.Parameters.AddWithValue("@CdOldEnt", If(entnum1, ""))
            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@DirectIC", j)
            CmdCommit.Parameters.AddWithValue("@ISSSeries", Gridtxtissseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@ISSNo", Gridtxtissno.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@ICSeries", gridtxtclearanceseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@ICNo", gridtxtclearanceno.TextBox1.Text)
            ' A gate pass type of "R" is stored with clearance status "N"; every other type gets
            ' "Y".
            If cmb = "R" Then ClrStus01 = "N" Else ClrStus01 = "Y"
            CmdCommit.Parameters.AddWithValue("@ClrStus", Convert.ToString(ClrStus01))
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()


            Dim mjk, mj As Integer

            ' MSF.Rows - 2 item rows are written, starting at grid row 1. For example, Rows = 5
            ' writes rows 1, 2 and 3.
            mj = MSF.Rows
            mj = mj - 2
            mjk = 1
            Do While (mj > 0)
                ' Column 4 holds the item value. For Returnable with Issue it is stored as the
                ' item code directly. For Returnable otherwise, and for non-returnable Direct, it
                ' is looked up as an ItemNo in MstItm. For non-returnable Issue it is checked
                ' against CdItem. For any other non-returnable type it is stored as it stands.
                If cmbgatepass.Text = "Returnable" Then
                    If cmbdirectic.Text.ToUpper = "ISSUE" Then
                        cditem = MSF.TextMatrix(mjk, 4)
                    Else

                        ' Item lookups use cn at read uncommitted isolation and are not part of
                        ' the ConCommit transaction.
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted Select CdItem from MstItm where ItemNo=@ItemNo", cn)
                        cmd.Parameters.AddWithValue("@ItemNo", MSF.TextMatrix(mjk, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) <> True Then
                                cditem = dr.GetInt64(0)
                            Else
                                cditem = ""
                            End If
                        End If
                        cn.Close()

                    End If
                Else
                    If cmbdirectic.Text.ToUpper = "DIRECT" Then


                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNo=@ItemNo", cn)
                        cmd.Parameters.AddWithValue("@ItemNo", MSF.TextMatrix(mjk, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) <> True Then
                                cditem = dr.GetInt64(0)
                            Else
                                cditem = ""
                            End If
                        End If
                        cn.Close()


                    ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where CdItem=@CdItem", cn)
                        cmd.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(mjk, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read = True Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) <> True Then
                                cditem = dr.GetInt64(0)
                            Else
                                cditem = ""
                            End If
                        End If
                        cn.Close()

                    Else
                        cditem = MSF.TextMatrix(mjk, 4)
                    End If

                End If
                ' A type "R" line is stored with pending status "YES"; any other type is stored
                ' with "NO".
                If cmb = "R" Then
                    PndStatus = "YES"
                Else
                    PndStatus = "NO"
                End If
                ' Each line takes its unit from column 8 and its quantity from column 10 of the
                ' same grid row, with MinStus fixed at 0.
                CmdCommit.CommandText = "Insert into TrnGPRL(EntNo,CdItem,Unit,Qty,PndStus,MinStus) values(@EntNo,@CdItem,@Unit,@Qty,@PndStus,0)"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
                CmdCommit.Parameters.AddWithValue("@CdItem", cditem.ToString())
                CmdCommit.Parameters.AddWithValue("@Unit", MSF.TextMatrix(mjk, 8))
                CmdCommit.Parameters.AddWithValue("@Qty", MSF.TextMatrix(mjk, 10))
                CmdCommit.Parameters.AddWithValue("@PndStus", Convert.ToString(PndStatus))

                CmdCommit.Connection = ConCommit
                ins = CmdCommit.ExecuteNonQuery

                mj = mj - 1
                mjk = mjk + 1
            Loop
            ' This update covers every TrnGPRL row whose RtnQty is null, not only the lines just
            ' written. Its row count is what ins holds afterwards.
            CmdCommit.CommandText = "update trngprl set RtnQty='0.0' where RtnQty is null"
            CmdCommit.Connection = ConCommit
            ins = CmdCommit.ExecuteNonQuery


            ' Commit is reached only when every statement above succeeded; any exception jumps to
            ' the rollback path instead.
            Trans.Commit()

        Catch ex As Exception

            Try
                ' The rollback is attempted only while the transaction still has a connection. A
                ' failure during rollback is reported separately from the original error.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If

            Catch _ex As SqlException


                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & _ex.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                End If

            End Try

            ' After a failure the method returns before the success check, so the form keeps the
            ' user's input for another attempt.
            MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Exit Sub
        Finally
            ' This cleanup runs on success, failure and the early validation exits alike;
            ' CmdCommit is disposed and ConCommit closed each time.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        ' ins comes from the last ExecuteNonQuery, the RtnQty update. The success message,
        ' printing and form reset therefore depend on that count.
        If ins > 0 Then
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)

            Try
                If chksaveprint.Checked = True Then
                    ' The print choice maps "1" to the HTML preview and "2" and "4" to
                    ' printpreview with 1 and 0. Any other value prints nothing but still resets
                    ' the form.
                    If cmbprint.Text = "1" Then
                        PrintPreviewHtml(0)
                    ElseIf cmbprint.Text = "2" Then
                        printpreview(1)
                    ElseIf cmbprint.Text = "4" Then
                        printpreview(0)
                    End If
                End If
                ' Clearing, regenerating the code and refilling series prepares the form for the
                ' next entry. An error here or in printing is shown but does not undo the
                ' committed data.
                clear()
                codegenerate()
                fillseries()
            Catch ex As Exception
                MsgBox("Error While Generating Document" & Chr(13) & ex.ToString())
            End Try
        End If

    End Sub


End Class
End Namespace
