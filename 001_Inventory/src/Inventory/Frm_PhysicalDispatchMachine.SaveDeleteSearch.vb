' Validates and saves a physical dispatch entry, soft-deletes one in edit mode, and switches the
' form to its search panel. Saving checks the header fields in a fixed order, then requires a
' nonzero quantity in the grid before handing off to the insert or update routine chosen by the
' mode label. Deleting marks the header row as deleted and resets the dispatch status of each item
' line inside one transaction on the shared connection and command. It then calls Update_Status
' after that transaction has closed.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    Private Sub SaveData()

        Dim Stx As Integer = 1
        ' f is a shared flag; it is reset here and again before the grid scan, so the scan alone
        ' decides whether a quantity exists.
        f = 0
        If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
            MsgBox("Enter The Party Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtdispatchPartyNm.TextBox1.Focus()
            Exit Sub
        End If
        If txttranspoternm.Text = "" Then
            MsgBox("Please Enter The Transpoter Name.", MsgBoxStyle.Information, MsgTitle)
            txttranspoternm.Focus()
            Exit Sub
        End If
        If txttruckno.Text = "" Then
            MsgBox("Please Enter The Truck No.", MsgBoxStyle.Information, MsgTitle)
            txttruckno.Focus()
            Exit Sub
        End If
        If txtdrivernm.Text = "" Then
            MsgBox("Please Enter The Driver Name.", MsgBoxStyle.Information, MsgTitle)
            txtdrivernm.Focus()
            Exit Sub
        End If
        If txtcontactno.Text = "" Then
            MsgBox("Please Enter The Contact No.", MsgBoxStyle.Information, MsgTitle)
            txtcontactno.Focus()
            Exit Sub
        End If
        If Gridtxtdispatchno.TextBox1.Text = "" Then
            MsgBox("Please Enter The Machine No. ", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
            Exit Sub
        End If
        ' With nothing typed, the masked date text still holds its separators, so "/  /" after
        ' trimming means no date was entered.
        If mtbphysicaldispdate.Text.Trim = "/  /" Then
            MsgBox("Please Enter The Physical Dispatch Date. ", MsgBoxStyle.Information, MsgTitle)
            mtbphysicaldispdate.Focus()
            Exit Sub
        End If
        f = 0
        ' Only rows 1 to Rows-2 are scanned, skipping row 0 and the last row; with Rows = 5, rows
        ' 1 to 3 are checked. Only the exact text "0.00" in column 13 counts as zero.
        For Stx = 1 To MSF.Rows - 2
            If MSF.TextMatrix(Stx, 13) = "0.00" Then
            Else
                f = 1
            End If
        Next

        If f = 0 Then
            MsgBox("Please At least One Row Enter The Value Of Qty.", MsgBoxStyle.Information, MsgTitle)
            ' Moves the grid to the first quantity cell so SetTextBox can put the editor there.
            MSF.Row = 1
            MSF.Col = 13
            SetTextBox()
            Exit Sub
        End If

        ' The mode label picks the save path; any text other than "INSERT MODE" goes to
        ' UpdateProc.
        If lblmode.Text = "INSERT MODE" Then
            InsertProc()
        Else
            UpdateProc()
        End If
    End Sub

    Private Sub DeleteData()
        Dim Stx As Integer
        ' In any other mode, this sub does nothing.
        If lblmode.Text = "EDIT MODE" Then
            Try
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans

                If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' This is a soft delete: the header row stays in the table, marked 'D' and
                    ' stamped with the user, the server time and the host.
                    sql = "Update TrnPhysicalDispatch set IsEditDel='D' ," & _
                                    "DelCdUser=@DelCdUser," & _
                                    "DelUserDt=GetDate()," & _
                                    "DelHost=@DelHost " & _
                                    "where EntNo=@EntNo "

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    ' If oldcode is Nothing, the empty string is bound, and k then reports how
                    ' many rows matched.
                    CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                    ' k keeps the affected-row count and later decides which result message is
                    ' shown.
                    k = CmdCommit.ExecuteNonQuery
                    CmdCommit.Parameters.Clear()

                    For Stx = 1 To MSF.Rows - 2
                        ' Val turns the cell text into a number, so only lines with a positive
                        ' quantity are reset.
                        If Val(MSF.TextMatrix(Stx, 13)) > 0 Then
                            ' The item's lines of this dispatch number are reset; Update_Status sets them again.
                            sql = "Update TrnPhysicalDispatchL set DispStatus='NO' Where CdItem=@CdItem And EntNo In (Select EntNo From TrnPhysicalDispatch Where DispatchNo=@DispatchNo)"
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@CdItem", If(MSF.TextMatrix(Stx, 1), ""))
                            CmdCommit.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
                            CmdCommit.ExecuteNonQuery()
                            CmdCommit.Parameters.Clear()
                        End If
                    Next
                End If
                Trans.Commit()
            Catch Ex As Exception
                Try
                    ' A transaction that has already finished has no connection, so rollback is
                    ' only tried while one is attached.
                    If Not Trans.Connection Is Nothing Then
                        Trans.Rollback()
                    End If
                Catch ex2 As SqlException
                    If Not Trans.Connection Is Nothing Then
                        MsgBox("An exception of type " & ex2.GetType().ToString() & _
                                " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Deleted " & vbCr _
                        & "An exception of type " & Ex.GetType().ToString() & _
                           " was encountered while inserting the data.")
                ' Leaves before Update_Status and the result message, though the Finally block
                ' still closes the connection.
                Exit Sub
            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
            ' Runs after the commit and outside the transaction, so it sees the reset lines.
            Update_Status()

            If k > 0 Then
                MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                ' NewData is only called when at least one header row was marked deleted.
                NewData()
            Else
                MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        End If
    End Sub

    Private Sub SearchData()

        Panel1.Visible = False
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True

        ' Setting Rows to 1 and then 2 clears old results and leaves one blank data row below the
        ' header.
        MSFSearch.Rows = 1
        MSFSearch.Rows = 2

        Panel2.Top = 31
        Panel2.Left = 3
        fillpdpno()
        SetFromToDate()
        chkpdpno.Focus()

    End Sub

End Class
End Namespace
