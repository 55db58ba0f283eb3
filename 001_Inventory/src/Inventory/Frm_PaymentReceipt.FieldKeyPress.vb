' Keyboard handlers for a payment/receipt entry form walk the user from the tab choice through
' party, date, amount, cheque and remarks, with Enter moving focus along that path. The grid MSF1
' is edited through the floating text box txtset: TextChanged recomputes the row's pending value
' in column 15 and sets txtpayamt to the sum of columns 9 and 10 over the data rows, while
' KeyPress commits the value and moves down the rows. Both the party and amount handlers read the
' ledger's BilSta through the shared cn/cmd/dr fields, storing it in billstatus. The form-level
' pend, set in TextChanged, is what blocks the Enter commit when a row goes negative.
Imports System.data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        Dim ta As Double
        Dim i As Integer
        ' Enter commits the editor value into the current grid cell and, in column 9, either steps
        ' to the next row or finishes the grid.
        If Asc(e.KeyChar) = 13 Then
            ' A lone "." is shorthand for the row's whole pending amount, taken from column 15.
            If txtset.Text = "." Then
                txtset.Text = Val(MSF1.get_TextMatrix(MSF1.Row, 15))
            End If
            ' pend comes from the last txtset_TextChanged; a negative value means the typed amount
            ' exceeded the row, so nothing is committed.
            If pend < 0 Then Exit Sub
            MSF1.Text = txtset.Text
            If MSF1.Col = 9 Then '' coulmn
                ' Rows - 2 is the last row included in the totals loops, so this is the end of
                ' grid entry.
                If MSF1.Row = MSF1.Rows - 2 Then
                    If cmbpaycashbank.Text = "Cash" Then
                        txtpayremarks.Focus()
                    Else
                        txtpaycheque.Focus()
                    End If
                    ' Payments are checked against the balance in lblbal1; with Cash the total may
                    ' not exceed it, but a bank payment is accepted even above it.
                    If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                        For i = 1 To MSF1.Rows - 2
                            ta = ta + Val(MSF1.get_TextMatrix(i, 9)) + Val(MSF1.get_TextMatrix(i, 10))
                        Next i
                        If ta <= Val(lblbal1.Text) Then
                            txtpayamt.Text = ta
                        Else
                            If cmbpaycashbank.Text = "Cash" Then
                                MsgBox("Check Cash Balance ", , MsgTitle)
                                ' Setting Row to 0 moves the current cell off the data rows after
                                ' the rejected total.
                                MSF1.Row = 0
                                Exit Sub
                            Else
                                txtpayamt.Text = ta
                            End If
                        End If
                    Else
                        ' Receipts compare the grid total with the amount already in txtpayamt
                        ' instead of an account balance.
                        For i = 1 To MSF1.Rows - 2
                            ta = ta + Val(MSF1.get_TextMatrix(i, 9)) + Val(MSF1.get_TextMatrix(i, 10))
                        Next

                        If ta <= Val(txtpayamt.Text) Then
                            txtpayamt.Text = ta
                        Else
                            MsgBox("Check Amount ", , MsgTitle)
                            MSF1.Row = 0
                            Exit Sub
                        End If
                    End If
                    Exit Sub
                End If
                MSF1.Row = MSF1.Row + 1
            End If
            ' Editing always resumes in column 9 of the current (possibly advanced) row before
            ' SetTextBox is called again.
            MSF1.Col = 9
            SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Hiding the editor on leave keeps it from staying over the grid once focus moves elsewhere.
    ''' </summary>
    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub

    Private Sub gridpaypartynm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridpaypartynm.Leave
        ' An empty selection in cmbpaydetail skips the check; otherwise the chosen party must
        ' differ from that ledger before the balance is shown.
        If cmbpaydetail.SelectedItem = "" Then
        ElseIf cmbpaydetail.SelectedItem = gridpaypartynm.TextBox1.Text Then
            MsgBox("Selected Ledger Is Same ! ! !", , MsgTitle)
            gridpaypartynm.Focus()
            Exit Sub
        End If
        showbal()
    End Sub

    Private Sub gridpaypartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpaypartynm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridpaypartynm.TextBox1.Text = "" Then
                MsgBox("Enter Party Name ", , MsgTitle)
                gridpaypartynm.TextBox1.Focus()
            Else

                ' The ledger's BilSta flag decides later whether amounts are split against bills;
                ' it is cached in billstatus.
                sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNmE "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
                ' Closing then reopening the shared connection discards any reader still open on
                ' it from an earlier lookup.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    ' Convert.ToString turns DBNull into an empty string, so the first test
                    ' already excludes null values.
                    If (Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0))) Then
                        billstatus = dr.GetString(0)
                        If dr.GetString(0) = "1" Then
                            If TabControl1.SelectedIndex = 1 Then ''set for receipt
                            End If
                        Else
                        End If
                    End If
                End If

                lblbal2.Visible = True
                showbal()

                ' When the against-choice combo is shown, its first entry is preselected before
                ' moving on.
                If cmbAgainst.Visible = True Then
                    cmbAgainst.Focus()
                    cmbAgainst.SelectedIndex = 0
                Else
                    mktpaydate.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub mktpaydate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktpaydate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim str() As String

            ' An untouched mask shows only "/  /", in which case the server date is filled in.
            If mktpaydate.Text.Trim = "/  /" Then
                mktpaydate.Text = ServerDateTime.ToString
                txtpayamt.Focus()
            Else
                If mktpaydate.Text.Trim <> "/  /" Then
                    str = mktpaydate.Text.Split("/")
                    ' This is a string comparison, so a year part such as "1999" or "2000" is
                    ' rejected while "2024" passes.
                    If str(2) <= "2000" Then
                        MsgBox("Enter the Year After 2000", , MsgTitle)
                        mktpaydate.Focus()
                        Exit Sub
                    End If
                End If
                dtpikerdate.Text = mktpaydate.Text
                PayRec_date_check()
                ' Every datestate outcome left by PayRec_date_check ends with focus on txtpayamt.
                If datestate = 2 Then
                    txtpayamt.Focus()
                ElseIf datestate = 0 Then
                    txtpayamt.Focus()
                    Exit Sub
                ElseIf datestate < 0 Then
                    txtpayamt.Focus()
                    Exit Sub
                End If
            End If
            txtpayamt.Focus()
        End If
    End Sub

    Private Sub txtpayvoucher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpayvoucher.KeyPress
        ' onlynum maps the key code to the character kept, so filtered keys are replaced before
        ' Enter is tested.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtpayamt.Focus()
        End If
    End Sub

    Private Sub txtpayamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpayamt.KeyPress
        ' onlynumber receives the text box as well as the key, so its filtering can depend on the
        ' current amount text.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpayamt))
        If Asc(e.KeyChar) = 13 Then
            If Asc(e.KeyChar) = 13 Then
                sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNmE "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' No ledger row for the entered party sends focus back to the party field.
                If dr.Read = True Then
                    If (Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0))) Then
                        billstatus = dr.GetString(0)
                        ' Only ledgers with BilSta "1" go through bill allocation; others continue
                        ' to cheque or remarks. An empty or null flag leaves focus where it is.
                        If dr.GetString(0) = "1" Then
                            If lblmode.Text = "INSERT MODE" Then
                                If cmbAgainst.SelectedItem = "AgreementNo" Then
                                    ' The party name is embedded in the lookup query with each
                                    ' single quote doubled, so a name like O'Neil becomes O''Neil
                                    ' inside the literal.
                                    gridtxtAgreeNo.DbQuery = "Select AgreementNo From TrnWorkOrder,MstLedger " &
                                        "Where TrnWorkOrder.CdLed=MstLedger.CdLed and IsEditDel='C' and LedNme= '" & Replace(gridpaypartynm.TextBox1.Text, "'", "''") & "'"
                                    gridtxtAgreeNo.Focus()
                                    Exit Sub
                                ElseIf cmbAgainst.SelectedItem = "PURCHASE" Or cmbAgainst.SelectedItem = "SALE" Then
                                    ' After biltobilsetting the code falls through to start grid
                                    ' editing at row 1, column 9.
                                    biltobilsetting()

                                ElseIf cmbAgainst.SelectedItem = "NONE" Then
                                    If txtpaycheque.Enabled = True Then
                                        txtpaycheque.Focus()
                                    Else
                                        txtpayremarks.Focus()
                                    End If
                                    Exit Sub
                                End If
                            End If
                            ' Outside insert mode, and for any other against choice, entry also
                            ' continues in the grid's first data row, column 9.
                            MSF1.Row = 1
                            MSF1.Col = 9
                            SetTextBox()
                        Else
                            If txtpaycheque.Enabled = True Then
                                txtpaycheque.Focus()
                            Else
                                txtpayremarks.Focus()
                            End If
                        End If
                    End If
                Else
                    gridpaypartynm.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub txtpaycheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpaycheque.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpayremarks.Focus()
        End If
        ' Only letters, digits, backspace (8) and space (32) reach the box; any other key, Enter
        ' included, is marked handled after Enter has moved focus.
        If ((e.KeyChar >= "a" And e.KeyChar <= "z") Or (e.KeyChar >= "A" And e.KeyChar <= "Z") Or (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 32) Then
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TabControl1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TabControl1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The tab is picked by its trimmed caption, so renaming a tab changes which branch
            ' runs.
            If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                lbltitle.Text = "P  A  Y  M  E  N  T"
                cmbpaycashbank.Focus()
            ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
                lbltitle.Text = "R  E  C  E  I  P  T"
                ' The Receipt list is rebuilt without PURCHASE; the Payment branch leaves the
                ' current items untouched.
                cmbAgainst.Items.Clear()
                cmbAgainst.Items.Add("SALE")
                cmbAgainst.Items.Add("AgreementNo")
                cmbAgainst.Items.Add("NONE")
                cmbpaycashbank.Focus()
            End If
        End If
    End Sub

    Private Sub txtset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.TextChanged
        Dim ta As Double
        Dim counter As Integer = 0
        Dim p As Integer
        ta = 0

        ' Column 9: pending = column 7 minus the typed value, e.g. 1000 - 400 gives "600.00" in
        ' column 15; typing 1200 gives -200, the message, and no cell update.
        If MSF1.Col = 9 Then '' coulmn
            pend = Val(MSF1.get_TextMatrix(MSF1.Row, 7)) - Val(txtset.Text)
            If pend < 0 Then
                MsgBox("Check Amount ", , MsgTitle)
            Else
                MSF1.Text = txtset.Text
                MSF1.set_TextMatrix(MSF1.Row, 15, VB6.Format(pend, "0.00"))
            End If
        End If
        ' Column 11 also subtracts column 9, e.g. 1000 - 400 - 100 leaves "500.00"; negative
        ' results here are stored, not rejected.
        If MSF1.Col = 11 Then '' coulmn
            pend = Val(MSF1.get_TextMatrix(MSF1.Row, 7)) - Val(MSF1.get_TextMatrix(MSF1.Row, 9)) - Val(txtset.Text)
            MSF1.set_TextMatrix(MSF1.Row, 15, VB6.Format(pend, "0.00"))
        End If


        ' Column 12 subtracts columns 9 and 11 as well as the typed value before storing column
        ' 15.
        If MSF1.Col = 12 Then '' coulmn
            pend = Val(MSF1.get_TextMatrix(MSF1.Row, 7)) - Val(MSF1.get_TextMatrix(MSF1.Row, 9)) - Val(MSF1.get_TextMatrix(MSF1.Row, 11)) - Val(txtset.Text)
            MSF1.set_TextMatrix(MSF1.Row, 15, VB6.Format(pend, "0.00"))
        End If

        ' txtpayamt is opened only for this assignment, so the amount stays read-only and follows
        ' the grid total of columns 9 and 10.
        txtpayamt.ReadOnly = False
        For p = 1 To MSF1.Rows - 2
            ta = ta + Val(MSF1.get_TextMatrix(p, 9)) + Val(MSF1.get_TextMatrix(p, 10))
        Next
        txtpayamt.Text = ta
        txtpayamt.ReadOnly = True
    End Sub

End Class
End Namespace
