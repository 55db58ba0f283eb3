' Computes the tax and charge rows of a purchase form and the net amount that follows from them.
' Each row of grid MSF1 holds a sign in column 2, a percentage in column 3, an amount in column 4,
' a script formula in column 5 and a type code in column 7. Tax_Calc loads the assessable value
' and each row's percent and amount into SC1 as named script variables and evaluates the formulas;
' Tot_Amt then adds or subtracts the amounts to give the net and round-off figures. The floating
' TxtSet1 editor drives both: grid clicks and keys open it on columns 3 and 4, each text change
' reruns both calculations, and Enter moves it on. When cbimtoimvat is checked, some rows are
' filled from column totals of item grid MSF and some rows cannot be edited.
Imports System.Data.SqlClient
Imports AxMSFlexGridLib

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes column 4 of MSF1. When cbimtoimvat is checked, every row is processed. Otherwise
    ''' only the current row (MSF1.Row) is recalculated, and the other rows keep their amounts.
    ''' </summary>
    Private Sub Tax_Calc()
        ' The formulas in column 5 read Ass, Tp<code> and Ta<code> as script variables, so these
        ' must be set before any Eval. Rows run top to bottom, so a formula sees this pass's
        ' values only for earlier rows. For later rows it sees whatever an earlier call left
        ' behind.
        SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))
        SC1.ExecuteStatement("Qty = 0")
        Dim i As Long
        Dim Amt As Double
        For i = 1 To MSF1.Rows - 1
            If cbimtoimvat.Checked = True Then
                SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))
                ' Codes 2 and 13 are not evaluated. Their amount is the sum of one MSF column over
                ' all item rows, column 28 for code 2 and column 32 for code 13. The cell starts
                ' at 0 and is re-read on each step.
                If MSF1.TextMatrix(i, 7) = "2" Then
                    Dim Amt1 As String
                    Dim Tot As Double
                    Dim j As Long
                    Amt1 = "0"
                    MSF1.TextMatrix(i, 4) = Amt1.ToString()
                    For j = 1 To MSF.Rows - 1
                        Tot = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 28))
                        MSF1.TextMatrix(i, 4) = Tot.ToString
                    Next
                ElseIf MSF1.TextMatrix(i, 7) = "13" Then
                    Dim Amt1 As String
                    Dim Tot As Double
                    Dim j As Long
                    Amt1 = "0"
                    MSF1.TextMatrix(i, 4) = Amt1.ToString()
                    For j = 1 To MSF.Rows - 1
                        Tot = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 32))
                        MSF1.TextMatrix(i, 4) = Tot.ToString
                    Next
                ElseIf MSF1.TextMatrix(i, 7) = "7" Then
                    ' Codes 7 and 8 are summed from MSF columns 36 and 37 only while MSF's current
                    ' column is 34. If column 34 is hidden (width 0), every code 7 and code 8 row
                    ' is set to zero instead.
                    If MSF.Col = 34 Then
                        Dim Amt1 As String
                        Dim Tot As Double
                        Dim j As Long
                        Amt1 = "0"
                        MSF1.TextMatrix(i, 4) = Amt1.ToString()
                        For j = 1 To MSF.Rows - 1
                            Tot = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 36))
                            MSF1.TextMatrix(i, 4) = Tot.ToString
                        Next
                    ElseIf MSF.ColWidth(34) = 0 Then
                        Dim XVat As Double
                        Dim j As Integer
                        XVat = 0
                        For j = 1 To MSF1.Rows - 1
                            If MSF1.TextMatrix(j, 7) = "7" Then
                                MSF1.TextMatrix(j, 4) = XVat.ToString
                            End If
                            If MSF1.TextMatrix(j, 7) = "8" Then
                                MSF1.TextMatrix(j, 4) = XVat.ToString
                            End If
                        Next
                    End If
                ElseIf MSF1.TextMatrix(i, 7) = "8" Then
                    If MSF.Col = 34 Then
                        Dim Amt1 As String
                        Dim Tot As Double
                        Dim j As Long
                        Amt1 = "0"
                        MSF1.TextMatrix(i, 4) = Amt1.ToString()
                        For j = 1 To MSF.Rows - 1
                            Tot = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 37))
                            MSF1.TextMatrix(i, 4) = Tot.ToString
                        Next
                    ElseIf MSF.ColWidth(34) = 0 Then
                        Dim XVat As Double
                        Dim j As Integer
                        XVat = 0
                        For j = 1 To MSF1.Rows - 1
                            If MSF1.TextMatrix(j, 7) = "7" Then
                                MSF1.TextMatrix(j, 4) = XVat.ToString
                            End If
                            If MSF1.TextMatrix(j, 7) = "8" Then
                                MSF1.TextMatrix(j, 4) = XVat.ToString
                            End If
                        Next
                    End If
                Else
                    ' Publishes this row's percentage as Tp<code>, for example Tp5 = 12.5 for a
                    ' row with code 5, so that later formulas can use it.
                    SC1.ExecuteStatement("Tp" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 3)).ToString)
                    If Val(MSF1.TextMatrix(i, 3)) <> 0 And i <> MSF1.Rows - 1 Then
                        ' Val(sign & "1") gives 1 for "+" and -1 for "-". Math.Abs then drops the
                        ' sign, so amounts are stored unsigned. Rows with zero percent keep their
                        ' existing amount unless they are the last row.
                        Amt = SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1")
                        Amt = Math.Abs(Amt)
                        MSF1.TextMatrix(i, 4) = Amt.ToString
                    End If
                    ' The last row is always evaluated, even at zero percent, and is stored
                    ' unsigned like the other rows.
                    If i = MSF1.Rows - 1 Then
                        Amt = SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1")
                        Amt = Math.Abs(Amt)
                        MSF1.TextMatrix(i, 4) = Amt.ToString
                    End If
                    ' With a nonzero percent, Ta<code> gets the unsigned amount. With zero
                    ' percent, the statement multiplies by the row's sign, so a "-" row with 40
                    ' sets Ta to 40*-1 = -40.
                    If Not Val(MSF1.TextMatrix(i, 3)) = 0 Then
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString)
                    Else
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString & "*" & MSF1.TextMatrix(i, 2) & "1")
                    End If
                    ' Format returns text, and assigning it to a Double rounds to two places but
                    ' drops trailing zeros, so 12.3456 becomes 12.35 and 12.50 is stored as 12.5.
                    Amt = Format(Val(MSF1.TextMatrix(i, 3)), "0.00")
                    MSF1.TextMatrix(i, 3) = Amt.ToString
                    Amt = Format(Val(MSF1.TextMatrix(i, 4)), "0.00")
                    MSF1.TextMatrix(i, 4) = Amt.ToString
                End If
            ElseIf i = MSF1.Row Then
                ' Unchecked mode: only the edited row is recomputed here. Other rows keep their
                ' amounts.
                SC1.ExecuteStatement("Tp" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 3)).ToString)
                If Val(MSF1.TextMatrix(i, 3)) <> 0 And i <> MSF1.Rows - 1 Then
                    ' Until the code 2 amount (cshamt) is known, every row uses its formula. After
                    ' that, codes 13, 7 and 8 apply their percent to the assessable value minus
                    ' the amounts before them. For example, with an assessable value of 1000, a
                    ' code 2 amount of 20 and a code 13 percent of 2: (1000 - 20) * 2 / 100 =
                    ' 19.6.
                    If cshamt = 0 Then
                        Amt = SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1")
                    ElseIf MSF1.TextMatrix(i, 7) = "13" Then
                        skiper = Val(MSF1.TextMatrix(i, 3))
                        Amt = ((Val(txtassval.Text) - (cshamt))) * skiper / 100

                    ElseIf MSF1.TextMatrix(i, 7) = "7" Then
                        vtper = Val(MSF1.TextMatrix(i, 3))
                        Amt = ((Val(txtassval.Text) - (cshamt) - (skiamt))) * vtper / 100

                    ElseIf MSF1.TextMatrix(i, 7) = "8" Then
                        avtper = Val(MSF1.TextMatrix(i, 3))
                        Amt = ((Val(txtassval.Text) - (cshamt) - (skiamt) - (vtamt))) * avtper / 100

                    Else
                        Amt = SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1")
                    End If
                    MSF1.TextMatrix(i, 4) = Amt.ToString
                    ' These shared fields keep the unsigned amounts of codes 2, 13, 7 and 8. Rows
                    ' edited later in the chain read them through the cascade above. They are set
                    ' only when that row is recalculated with a nonzero percent.
                    If MSF1.TextMatrix(i, 7) = "2" Then
                        cshamt = Math.Abs(Val(MSF1.TextMatrix(i, 4)))
                    End If
                    If MSF1.TextMatrix(i, 7) = "13" Then
                        skiamt = Math.Abs(Val(MSF1.TextMatrix(i, 4)))
                    End If
                    If MSF1.TextMatrix(i, 7) = "7" Then
                        vtamt = Math.Abs(Val(MSF1.TextMatrix(i, 4)))
                    End If
                    If MSF1.TextMatrix(i, 7) = "8" Then
                        avtamt = Math.Abs(Val(MSF1.TextMatrix(i, 4)))
                    End If
                End If
                ' The last row is always evaluated, even at zero percent. Its amount is signed at
                ' this point and becomes unsigned only at the final Math.Abs below.
                If i = MSF1.Rows - 1 Then
                    Amt = SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1")
                    MSF1.TextMatrix(i, 4) = Amt.ToString
                End If
                If Not Val(MSF1.TextMatrix(i, 3)) = 0 Then
                    SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString)
                Else
                    SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString & "*" & MSF1.TextMatrix(i, 2) & "1")
                End If
                Amt = Format(Val(MSF1.TextMatrix(i, 3)), "0.00")
                MSF1.TextMatrix(i, 3) = Amt.ToString
                If Math.Abs(Val(MSF1.TextMatrix(i, 4))) < 0 Then
                    Dim Amt1 As String
                    Amt1 = "0"
                    MSF1.TextMatrix(i, 4) = Amt1.ToString
                End If
                ' Rounds to two decimals, then drops the sign, so column 4 never holds a negative
                ' amount after this branch.
                Amt = Format(Val(MSF1.TextMatrix(i, 4)), "0.00")
                Amt = Math.Abs(Amt)
                MSF1.TextMatrix(i, 4) = Amt.ToString
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both the selection and the text events reload the grid data, so typing in cmbcomd reloads on
    ''' every character.
    ''' </summary>
    Private Sub cmbcomd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcomd.SelectedIndexChanged
        Flex_Data()
    End Sub

    ''' <summary>
    ''' Calls flx_Gr with 1, 2 or 3 for the REGULAR, PESTISIDE and FOOD purchase types. Any other
    ''' type leaves the grid as it is.
    ''' </summary>
    Private Sub cbimtoimvat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbimtoimvat.CheckedChanged
        If cbpurchasetype.SelectedItem = "REGULAR" Then
            flx_Gr(1)
        ElseIf cbpurchasetype.SelectedItem = "PESTISIDE" Then
            flx_Gr(2)
        ElseIf cbpurchasetype.SelectedItem = "FOOD" Then
            flx_Gr(3)
        End If
    End Sub

    Private Sub cmbcomd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcomd.TextChanged
        Flex_Data()
    End Sub

    Private Sub TxtSet1_GotFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.GotFocus
        lblmessage.Text = "Please Enter Tax Percentage"
        lblmessage.Text = StrConv(lblmessage.Text, VbStrConv.ProperCase)
    End Sub

    ''' <summary>
    ''' Enter commits the editor text into the current MSF1 cell and then moves the editor. Without
    ''' cbimtoimvat it goes from column 3 to column 4, then to column 3 of the next row, and from
    ''' the last row to the remarks box.
    ''' </summary>
    Private Sub TxtSet1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = TxtSet1.Text
            If cbimtoimvat.Checked = False Then
                If MSF1.Col = 3 Then
                    MSF1.Col = 4
                    SetTextBox1()
                ElseIf MSF1.Col = 4 Then
                    If MSF1.Row = MSF1.Rows - 1 Then
                        txtrmk.Focus()
                    Else
                        MSF1.Col = 3
                        MSF1.Row = MSF1.Row + 1
                        SetTextBox1()
                    End If
                End If
            Else
                ' In cbimtoimvat mode, Enter on the cashrow, vatrow or avatrow rows does nothing,
                ' so the editor stays put.
                If MSF1.Row = cashrow Or MSF1.Row = vatrow Or MSF1.Row = avatrow Then

                ElseIf MSF1.Col = 3 Then
                    MSF1.Col = 4
                    SetTextBox1()
                ElseIf MSF1.Col = 4 Then
                    Dim Rno As Integer
                    ' Rno starts at 0, so row 1 gives Rno = 1. Any other row gives the row below
                    ' it.
                    If MSF1.Row = 1 Then
                        Rno = Rno + 1
                    Else
                        Rno = MSF1.Row + 1
                    End If

                    ' When the next row is one of the locked rows, the editor jumps past it. If it
                    ' still lands on a locked row, it moves down once more. It goes to the remarks
                    ' box whenever it reaches the last row.
                    If Rno = cashrow Or Rno = vatrow Or Rno = avatrow Then
                        If MSF1.Row = MSF1.Rows - 1 Then
                            txtrmk.Focus()
                        Else
                            If MSF1.Row = MSF1.Rows - 1 Then
                                txtrmk.Focus()
                            ElseIf Rno = MSF1.Rows - 1 Then
                                TxtSet1.Visible = False
                                txtrmk.Focus()
                            Else
                                MSF1.Row = Rno + 1
                                MSF1.Col = 3
                                SetTextBox1()
                            End If
                            If MSF1.Row = cashrow Or MSF1.Row = vatrow Or MSF1.Row = avatrow Then
                                If MSF1.Row = MSF1.Rows - 1 Then
                                    txtrmk.Focus()
                                Else
                                    MSF1.Row = MSF1.Row + 1
                                    If MSF1.Row = MSF1.Rows - 1 Then
                                        txtrmk.Focus()
                                    Else
                                        SetTextBox1()
                                    End If
                                End If
                            End If
                        End If
                    ElseIf MSF1.Row < 11 Then
                        ' Rows below 11 advance normally. From row 11 on, Enter ends editing at
                        ' the remarks box.
                        MSF1.Col = 3
                        MSF1.Row = MSF1.Row + 1
                        SetTextBox1()
                    Else
                        txtrmk.Focus()
                    End If
                Else
                End If
            End If
        Else

        End If
    End Sub

    Private Sub TxtSet1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.LostFocus
        TxtSet1.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in the editor, so amounts and totals update live.
    ''' </summary>
    Private Sub TxtSet1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.TextChanged
        Dim M1 As Double
        Dim I As Integer
        M1 = Val(txtassval.Text)

        ' Clears any percentage above 100 typed into column 3.
        If MSF1.Col = 3 And Val(TxtSet1.Text) > 100 Then TxtSet1.Text = ""
        If TxtSet1.Text <> MSF.Text And Val(TxtSet1.Text) = 0 Then
            I = 0
            MSF1.TextMatrix(MSF1.Row, 4) = I.ToString
        End If
        ' The cell must get the new value before Tax_Calc reads it. Tot_Amt must run after
        ' Tax_Calc because it sums the column 4 amounts that Tax_Calc just wrote.
        MSF1.Text = Val(TxtSet1.Text)
        Call Tax_Calc()
        Call Tot_Amt(Val(M1))
    End Sub

    ''' <summary>
    ''' The net amount is the assessable value plus the "+" row amounts minus the "-" row amounts.
    ''' Rows with any other sign are ignored.
    ''' </summary>
    Private Sub Tot_Amt(ByVal AssAmt As Double)
        Dim i As Long
        Dim L1 As Double
        L1 = AssAmt
        For i = 1 To MSF1.Rows - 1
            If MSF1.TextMatrix(i, 2) = "+" Then
                L1 = L1 + Val(MSF1.TextMatrix(i, 4))
            ElseIf MSF1.TextMatrix(i, 2) = "-" Then
                L1 = L1 - Val(MSF1.TextMatrix(i, 4))
            End If
        Next
        ' Example: 1000 + 52.4 - 20 = 1032.4, so the net shows 1032 and the round-off shows -0.40.
        ' Math.Round on a Decimal rounds halves to even, so 1032.5 becomes 1032.
        netamt = CDec(L1)
        txtnetamt.Text = Math.Round(CDec(L1))
        txtrndoff.Text = Format(CDbl(txtnetamt.Text) - Convert.ToDouble(netamt), "0.00")
    End Sub

    ''' <summary>
    ''' Clicking column 3 or 4 opens the editor, but not on rows with an empty name or with code 15.
    ''' In cbimtoimvat mode, fixed rows 1, 9 and 10 are also skipped.
    ''' </summary>
    Private Sub MSF1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent

        If MSF1.TextMatrix(MSF1.Row, 1) = "" Then Exit Sub
        If MSF1.TextMatrix(MSF1.Row, 7) = "15" Then Exit Sub
        If cbimtoimvat.Checked = False Then
            If MSF1.Col = 3 Or MSF1.Col = 4 Then
                Call SetTextBox1()
            End If
        ElseIf (MSF1.Col = 3 And MSF1.Row <> 1) Or (MSF1.Col = 4 And MSF1.Row <> 1) Then
            If (MSF1.Col = 3 And MSF1.Row <> 9) Or (MSF1.Col = 4 And MSF1.Row <> 9) Then
                If (MSF1.Col = 3 And MSF1.Row <> 10) Or (MSF1.Col = 4 And MSF1.Row <> 10) Then
                    Call SetTextBox1()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the click handler, but the rows it skips in cbimtoimvat mode come from the
    ''' cashrow, vatrow, avatrow and skimrow fields rather than from fixed numbers.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If MSF1.TextMatrix(MSF1.Row, 1) = "" Then Exit Sub
        If MSF1.TextMatrix(MSF1.Row, 7) = "15" Then Exit Sub
        If cbimtoimvat.Checked = False Then
            If MSF1.Col = 3 Or MSF1.Col = 4 Then
                Call SetTextBox1()
            End If
        ElseIf (MSF1.Col = 3 And MSF1.Row <> cashrow) Or (MSF1.Col = 4 And MSF1.Row <> cashrow) Then
            If (MSF1.Col = 3 And MSF1.Row <> vatrow) Or (MSF1.Col = 4 And MSF1.Row <> vatrow) Then
                If (MSF1.Col = 3 And MSF1.Row <> avatrow) Or (MSF1.Col = 4 And MSF1.Row <> avatrow) Then
                    If (MSF1.Col = 3 And MSF1.Row <> skimrow) Or (MSF1.Col = 4 And MSF1.Row <> skimrow) Then
                        Call SetTextBox1()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cbimtoimvat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbimtoimvat.Click
        ' Setting Rows to 1 and then to 2 clears every data row and leaves one empty row in each
        ' grid. The totals are reset to 0 before the grid is refilled.
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        txtamt.Text = 0
        txtrndoff.Text = 0
        txtnetamt.Text = 0
        txtassval.Text = 0
        txtPassingAmt.Text = 0
        ' The grid is reloaded when the bill date is not the blank "/  /" mask or when a commodity
        ' has been entered.
        If dtpbilldt.Text.Trim <> "/  /" Or cmbcomd.Text <> "" Then
            Flex_Data()
        End If
    End Sub

    Private Sub txtrmk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrmk.KeyPress
        If Asc(e.KeyChar) = 13 Then btnsave.Focus()
    End Sub

    Private Sub txtother1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother1.KeyPress
        ' Enter acts as Tab and moves focus to the next control.
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub cbcashcredit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbcashcredit.CheckedChanged
        If cbcashcredit.Checked = True Then
            cmbcashcredit.Enabled = True
            cmbcashcredit.Focus()
        Else
            cmbcashcredit.Enabled = False
        End If
    End Sub

    Private Sub cbamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbamt.CheckedChanged
        If cbamt.Checked = True Then
            txtamount.Enabled = True
            txtamount.Focus()
        Else
            txtamount.Enabled = False
            txtamount.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Filters one character code. Digits, Backspace, Enter and the characters "&lt;", "=" and
    ''' "&gt;" (codes 60 to 62) pass through unchanged. Any other code becomes 1.
    ''' </summary>
    Public Function cmpamt(ByVal key As Integer, ByVal cont As System.Windows.Forms.Control) As Integer
        If key >= Keys.D0 And key <= Keys.D9 Or key = Keys.Back Or key = Keys.Enter Or key = 60 Or key = 61 Or key = 62 Then
            cmpamt = key
        Else
            cmpamt = 1
        End If
        ' The comparison characters are refused once the box already holds more than one
        ' character.
        If cont.Text.Length > 1 And (key = 60 Or key = 62 Or key = 61) Then
            cmpamt = 1
        End If
    End Function

    Private Sub txtamount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtamount.KeyPress
        ' Replaces the typed character with the filtered result, so a rejected key is entered as
        ' character code 1.
        e.KeyChar = Chr(cmpamt(Asc(e.KeyChar), txtamount))
    End Sub

    ''' <summary>
    ''' Reads one value from an INI file into a 1024-character buffer. The API call returns the
    ''' number of characters copied, and only that many are kept. It returns an empty string when
    ''' nothing was copied.
    ''' </summary>
    Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim rtnlen As Integer
        Dim Textstr As String
        Textstr = Space(1024)
        rtnlen = GetPrivateProfileString(SectionName, KeyName, DefaultValue, Textstr, Textstr.Length, INIPath)
        If rtnlen > 0 Then
            INIRead = Textstr.Substring(0, rtnlen)
        Else
            INIRead = ""
        End If
    End Function
    Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        Call WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    ''' <summary>
    ''' Saves the party sort choice as "True" or "False" under section OrderBy, key Pur_Party, in
    ''' the file at sPath.
    ''' </summary>
    Private Sub rbparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbparty.CheckedChanged
        If rbparty.Checked = True Then
            INIWrite(sPath, "OrderBy", "Pur_Party", "True")
        Else
            INIWrite(sPath, "OrderBy", "Pur_Party", "False")
        End If
    End Sub
End Class
End Namespace
