' Drives keyboard entry on a goods-receipt form. Pressing Enter in a field checks its value and
' moves focus to the next control, so the form is filled in a fixed order: bill date, bill type,
' register text, the revenue/capital or head combo, and then the grid. The party-name handler
' loads either completed work orders or inspection certificates for that party, up to the GRN
' date, into a checked list. Pressing Space in that list fills the MSF grid, and buildmsf writes
' one grid row per record of the query held in sql. The handlers share the connection, command,
' reader and sql fields, and close and reopen the connection before each query.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    Private Const MaxLine As Int32 = 34


    ''' <summary>
    ''' Pressing Enter accepts an empty date mask. Otherwise Year parses the text and rejects years
    ''' before 1940, and focus stays on the date until the year is fixed.
    ''' </summary>
    Private Sub mtbbilldate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbbilldate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If mtbbilldate.Text.Trim = "/  /" Then
            ElseIf (Year(mtbbilldate.Text)) < 1940 Then
                MsgBox("Year Must Be Greater than 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                mtbbilldate.Focus()
                Exit Sub
            End If
            cmbbilltype.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Bill type is required before focus can leave for the register-column text box.
    ''' </summary>
    Private Sub cmbbilltype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbbilltype.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If cmbbilltype.Text = "" Then
                MsgBox("Select Bill Type !!!")
                cmbbilltype.Focus()
                Exit Sub
            End If
            GridtxtRegCol.TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Goes to the revenue/capital combo only while it is visible, and otherwise back to bill type.
    ''' </summary>
    Private Sub gridtxtGrnHead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar = Chr(13)) Then
            If cmbRevCap.Visible = True Then
                cmbRevCap.Focus()
            Else
                cmbbilltype.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the head combo is hidden, focus goes straight to the grid editor at row 1, column 14.
    ''' SetTextBox is called after the cell is set because it works on the current MSF row and
    ''' column.
    ''' </summary>
    Private Sub cmbRevCap_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbRevCap.KeyPress
        If e.KeyChar = Chr(13) Then
            If CmbGrnHd.Visible = True Then
                CmbGrnHd.Focus()
            Else
                MSF.Row = 1 : MSF.Col = 14
                SetTextBox()
            End If
        End If
    End Sub


    ''' <summary>
    ''' BringToFront puts the lookup control above its sibling controls while it has focus.
    ''' </summary>
    Private Sub gridtxtpartynm_TGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtpartynm.TGotFocus
        gridtxtpartynm.BringToFront()
    End Sub
    ''' <summary>
    ''' Pressing Enter needs a party name. In INSERT MODE it rebuilds the list of pending documents
    ''' for that party; in any other mode it moves to the list and leaves the existing items as they
    ''' are.
    ''' </summary>
    Private Sub gridtxtpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpartynm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If gridtxtpartynm.TextBox1.Text = "" Then
                MsgBox("Enter The Party Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtpartynm.TextBox1.Focus()
                Exit Sub
            End If
            ' A blank GRN date defaults to the server date, so the cut-off date used below always
            ' has a value.
            If mtbgrndate.Text.Trim = "/  /" Then mtbgrndate.Text = Format(ServerDateTime, "dd/MM/yyyy")
            Dim r As Int32 = 0
            If lblmode.Text = "INSERT MODE" Then
                ' dt holds the GRN date as it is written into the query text as a literal; the
                ' party name alone is passed as a parameter.
                dt = VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy")
                If dt.Trim = "/  /" Then
                    CheckedListBox1.Items.Clear()
                    MsgBox("You Have To Enter The Date for Inward Item", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbgrndate.Focus()
                    Exit Sub
                End If
                r = 0
                ' Lists work orders that have both actual start and end dates, status 'c', an end
                ' date on or before the GRN date, and a GRN status other than '1'. ISNULL makes a
                ' missing GRN status count as not yet received.
                If cmbcomd.Text = "WORK ORDER" Then
                    sql = "SELECT TrnTender.OrderNo FROM TrnTender INNER JOIN " & _
                                       "MstLedger ON TrnTender.CdLed = MstLedger.CdLed WHERE " & _
                                       "(TrnTender.ActualSdt IS NOT NULL) AND (TrnTender.ActualEdt IS NOT NULL) " & _
                                       "AND (TrnTender.IsEditDel = 'c') AND " & _
                                       "TrnTender.ActualEdt<= CONVERT(DateTime, '" & dt & "', 102) " & _
                                       "AND (MstLedger.LedNmE = @PartyName) AND (ISNULL(TrnTender.GRNStatus,'0')<>'1')"

                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@PartyName", gridtxtpartynm.TextBox1.Text)
                    cn.Close() : cn.Open()
                    dr = cmd.ExecuteReader
                    CheckedListBox1.Items.Clear()
                    While dr.Read
                        CheckedListBox1.Items.Add(dr(0).ToString)
                        ' r is the index of the item just added, so each new item is explicitly
                        ' unchecked; r also ends as the row count tested below.
                        CheckedListBox1.SetItemChecked(r, False)
                        r = r + 1
                    End While
                Else
                    ' Lists inspection certificates of this branch with status 'C', an IC date on
                    ' or before the GRN date and a GRN status that is not 1 or is NULL, ordered by
                    ' certificate number. Each item's text is the series, a space and the number,
                    ' so series "A" with number 15 shows as "A 15".
                    sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, " & _
                                    "TrnMin.BillNo FROM TrnInspection INNER JOIN " & _
                                    "TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN " & _
                                    "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed where TrnInspection.ICDate <= CONVERT(DateTime, '" & dt & "', 102) " & _
                                    "AND TrnInspection.IsEditDel = 'C' AND MstLedger.LedNmE = @PartyName " & _
                                    "AND (TrnInspection.GRNStatus <> 1 OR TrnInspection.GRNStatus IS NULL) And TrnInspection.Branch='" & branchno.ToString & "' order by TrnInspection.CdICNo"
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@PartyName", gridtxtpartynm.TextBox1.Text)
                    cn.Close() : cn.Open()
                    dr = cmd.ExecuteReader
                    CheckedListBox1.Items.Clear()
                    While dr.Read
                        CheckedListBox1.Items.Add(dr.GetString(0).ToString + " " + dr.GetInt64(1).ToString)
                        CheckedListBox1.SetItemChecked(r, False)
                        r = r + 1
                    End While
                End If
                cn.Close()
                ' When r is still 0 no row was read, so the list is cleared and focus returns to
                ' the date for a different cut-off.
                If r = 0 Then
                    CheckedListBox1.Items.Clear()
                    If cmbcomd.Text = "WORK ORDER" Then
                        MsgBox("NO WORK ORDER UNDER THIS DATE")
                    Else
                        MsgBox("There Is Not ICNo below On This Date !!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                    mtbgrndate.Focus()
                    Exit Sub
                Else
                    CheckedListBox1.Focus()
                End If
            Else
                CheckedListBox1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter needs at least one checked document before moving on to the bill number.
    ''' </summary>
    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim val As Int32 = CheckedListBox1.CheckedItems.Count
            Dim checkedCount As String = val.ToString
            If checkedCount = 0 Then
                MsgBox("Please Atleast Check One Inspection No for Create A GRN", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub
            End If
            txtbillno.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Space Then
            ' Pressing Space rebuilds the grid from the list. Work orders also need Cal_TotAmt to
            ' recompute totals after FilMSF_Wo, while the inspection path calls only FillMSF.
            If cmbcomd.Text = "WORK ORDER" Then
                FilMSF_Wo()
                Cal_TotAmt()
            Else
                FillMSF()
            End If
        End If
    End Sub
    Private Sub txtrmks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrmks.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            gridtxtpreparedby.TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Accepts the name only if it matches an active employee (Status 'Y') whose department joins
    ''' to MstGen. On a match, the passing amount defaults to the net amount, and focus goes to the
    ''' modvat type, then expenses, then the passing amount, depending on which flags are set. On no
    ''' match, the lookup list is shown again.
    ''' </summary>
    Private Sub gridtxtpreparedby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpreparedby.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            cmd = New SqlClient.SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' and empnm = @EmpName", cn)
            cmd.Parameters.AddWithValue("@EmpName", gridtxtpreparedby.TextBox1.Text)
            cn.Close() : cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                txtpassingamount.Text = txtnetamount.Text
                If IsModvateType = True Then
                    cmbModvateType.Focus()
                ElseIf IsExpenses = True Then
                    txtExpenses.Focus()
                Else
                    txtpassingamount.Focus()
                End If
            Else
                cn.Close()
                MsgBox("Please Enter The Correct Prepaired By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtpreparedby.TextBox1.Focus()
                gridtxtpreparedby.gridvis()
            End If
            cn.Close()
        End If
    End Sub

    Private Sub txtpassingamount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpassingamount.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Val reads only the leading number of each text, so a blank net amount counts as 0
            ' and any positive passing amount is then refused.
            If Val(txtpassingamount.Text) > Val(txtnetamount.Text) Then
                MsgBox("Passing Amount Should Not Greter Then Net Amount", MsgBoxStyle.Information, MsgTitle)
                txtpassingamount.Focus()
                Exit Sub
            End If
            TxtBillAmt.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Works like cmbRevCap's handler, but tries the revenue/capital combo first; when neither
    ''' combo is visible, the grid editor opens at row 1, column 14.
    ''' </summary>
    Private Sub GridtxtRegCol_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtRegCol.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If cmbRevCap.Visible = True Then
                cmbRevCap.Focus()
            ElseIf CmbGrnHd.Visible = True Then
                CmbGrnHd.Focus()
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                MSF.Row = 1 : MSF.Col = 14
                SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the query text that the caller left in sql on Module1.cn and writes each record into
    ''' MSF, starting at the current row. The caller must set MSF.Row to the first free row and
    ''' select 18 columns of the types read below. Fields 2 to 15 go mostly to even grid columns,
    ''' with a few exceptions: field 12 goes to 28, field 13 to 24, field 14 to 26, field 16 to 13
    ''' and field 17 to 40.
    ''' </summary>
    Sub buildmsf()
        Dim cn As SqlConnection = Module1.cn
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close() : cn.Open()
        Dim rr As SqlDataReader
        rr = cmd.ExecuteReader
        While rr.Read
            ' Column 0 holds the grid row number as a serial number.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            Dim strData As String
            ' Convert.ToString turns DBNull into an empty string, so both tests are safe to
            ' evaluate. A NULL or single-space field leaves its grid cell unchanged rather than
            ' clearing it.
            If Convert.ToString(rr.GetValue(0)) <> " " And Not IsDBNull(rr.GetValue(0)) Then
                strData = rr.GetString(0)
            Else
                strData = ""
            End If
            ' Column 2 joins the series text and the number, e.g. "A" and 15 give "A 15". A NULL
            ' number leaves a trailing space.
            If Convert.ToString(rr.GetValue(1)) <> " " And Not IsDBNull(rr.GetValue(1)) Then
                strData = strData + " " + rr.GetInt64(1).ToString
            Else
                strData = strData + " "
            End If
            MSF.TextMatrix(MSF.Row, 2) = strData.ToString
            If Convert.ToString(rr.GetValue(2)) <> " " And Not IsDBNull(rr.GetValue(2)) Then
                strData = rr.GetString(2)
                MSF.TextMatrix(MSF.Row, 4) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(3)) <> " " And Not IsDBNull(rr.GetValue(3)) Then
                strData = rr.GetString(3)
                MSF.TextMatrix(MSF.Row, 6) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(4)) <> " " And Not IsDBNull(rr.GetValue(4)) Then
                ' The Double is stored in the String variable through VB's implicit conversion
                ' before it is written to the cell.
                strData = rr.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 8) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(5)) <> " " And Not IsDBNull(rr.GetValue(5)) Then
                strData = rr.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 10) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(6)) <> " " And Not IsDBNull(rr.GetValue(6)) Then
                strData = rr.GetDouble(6)
                MSF.TextMatrix(MSF.Row, 12) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(7)) <> " " And Not IsDBNull(rr.GetValue(7)) Then
                strData = rr.GetDouble(7)
                MSF.TextMatrix(MSF.Row, 14) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(8)) <> " " And Not IsDBNull(rr.GetValue(8)) Then
                strData = rr.GetDouble(8)
                MSF.TextMatrix(MSF.Row, 16) = strData.ToString
            Else
                strData = ""
            End If

            If Convert.ToString(rr.GetValue(9)) <> " " And Not IsDBNull(rr.GetValue(9)) Then
                strData = rr.GetDouble(9)
                MSF.TextMatrix(MSF.Row, 18) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(10)) <> " " And Not IsDBNull(rr.GetValue(10)) Then
                strData = rr.GetDouble(10)
                MSF.TextMatrix(MSF.Row, 20) = strData.ToString
            Else
                strData = ""
            End If

            If Convert.ToString(rr.GetValue(11)) <> " " And Not IsDBNull(rr.GetValue(11)) Then
                strData = rr.GetDouble(11)
                MSF.TextMatrix(MSF.Row, 22) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(12)) <> " " And Not IsDBNull(rr.GetValue(12)) Then
                strData = rr.GetDouble(12)
                MSF.TextMatrix(MSF.Row, 28) = strData.ToString
            Else
                strData = ""
            End If

            If Convert.ToString(rr.GetValue(13)) <> " " And Not IsDBNull(rr.GetValue(13)) Then
                strData = rr.GetDouble(13)
                MSF.TextMatrix(MSF.Row, 24) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(14)) <> " " And Not IsDBNull(rr.GetValue(14)) Then
                strData = rr.GetDouble(14)
                MSF.TextMatrix(MSF.Row, 26) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(15)) <> " " And Not IsDBNull(rr.GetValue(15)) Then
                ' Field 15 is read as Int64 and field 17 as Int32, so the query must return those
                ' exact types or the typed getters fail.
                strData = rr.GetInt64(15)
                MSF.TextMatrix(MSF.Row, 30) = strData.ToString
            Else
                strData = ""
            End If

            If Convert.ToString(rr.GetValue(16)) <> " " And Not IsDBNull(rr.GetValue(16)) Then
                strData = rr.GetDouble(16)
                MSF.TextMatrix(MSF.Row, 13) = strData.ToString
            Else
                strData = ""
            End If
            If Convert.ToString(rr.GetValue(17)) <> " " And Not IsDBNull(rr.GetValue(17)) Then
                strData = rr.GetInt32(17)
                MSF.TextMatrix(MSF.Row, 40) = strData.ToString
            Else
                strData = ""
            End If

            ' Derived columns: 32 = col 8 - col 10, and 34 = col 10 - col 12. For example,
            ' 100, 80 and 75 give 20 and 5. Val reads a blank cell as 0.
            strData = Val(MSF.TextMatrix(MSF.Row, 8)) - Val(MSF.TextMatrix(MSF.Row, 10))
            MSF.TextMatrix(MSF.Row, 32) = strData.ToString
            strData = Val(MSF.TextMatrix(MSF.Row, 10)) - Val(MSF.TextMatrix(MSF.Row, 12))
            MSF.TextMatrix(MSF.Row, 34) = strData.ToString

            ' The grid grows by one row before the cursor moves, so the next record always has a
            ' row to write into. After the loop, MSF.Row points at an empty last row.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While
        ' The reader is closed before the shared connection, which other handlers reopen for their
        ' own queries.
        rr.Close()
        cn.Close()
    End Sub


End Class
End Namespace
