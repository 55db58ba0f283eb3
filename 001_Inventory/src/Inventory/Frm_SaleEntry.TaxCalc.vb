' Computes and edits the tax and charge rows of a sale-entry form's MSF1 grid, then totals them
' into a net amount and a round-off. Each grid row has a sign in column 2, a percentage in column
' 3, an amount in column 4, a formula in column 5 and a type code in column 7. Tax_Calc pushes
' values into the SC1 script engine as variables (Ass, Qty, Tp<type>, Ta<type>) so that each row's
' formula can use the rows evaluated before it, which makes row order significant. Tot_Amt then
' applies the signed amounts to the assessable value. TxtSet1 is a floating editor that the grid's
' click and key handlers open over columns 3 and 4, and every edit reruns Tax_Calc followed by
' Tot_Amt.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.data.SqlClient
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Recalculates column 4 for the tax rows. When chkimtoimvat is checked, rows of types 2, 13, 7
    ''' and 8 are filled with column sums taken from the MSF item grid. In every other case the
    ''' amount comes from the row's formula, or from the running deductions kept in the form fields
    ''' cshamt, skiamt and vtamt.
    ''' </summary>
    Private Sub Tax_Calc()
        Dim i, j As Long
        Dim n As Integer
        Dim per As Double
        Dim VT, avt As Double
        Dim CurRow, CurCol As Integer
        ' The loop moves the grid's current row, so the caret position is saved here and put back
        ' at the end.
        CurRow = MSF1.Row
        CurCol = MSF1.Col
        ' Seeds the script variables that the formulas in column 5 can refer to.
        SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))

        SC1.ExecuteStatement("Qty = 0")

        ' Row 0 is the header row, so data rows run from 1 to Rows - 1.
        For i = 1 To MSF1.Rows - 1


            If chkimtoimvat.Checked = True Then


                SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))


                ' The amount is reset to 0 and then built up by adding column 28 of every MSF row.
                ' It is written back to the cell on each pass because the next pass reads it again
                ' from the cell.
                If MSF1.TextMatrix(i, 7) = "2" Then

                    per = "0"


                    MSF1.TextMatrix(i, 4) = per.ToString()


                    For j = 1 To MSF.Rows - 1
                        per = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 28))
                        MSF1.TextMatrix(i, 4) = per.ToString()
                    Next


                ElseIf MSF1.TextMatrix(i, 7) = "13" Then ''''''skim

                    per = "0"


                    MSF1.TextMatrix(i, 4) = per.ToString()


                    For j = 1 To MSF.Rows - 1
                        per = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 32))
                        MSF1.TextMatrix(i, 4) = per.ToString()
                    Next

                ElseIf MSF1.TextMatrix(i, 7) = "7" Then

                    ' VAT rows are summed from column 36 only when MSF's current column is 34. If
                    ' column 34 is hidden instead, the rows of both type 7 and type 8 are zeroed.
                    If (MSF.Col = 34) Then
                        per = "0"


                        MSF1.TextMatrix(i, 4) = per.ToString()


                        For j = 1 To MSF.Rows - 1
                            per = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 36))
                            MSF1.TextMatrix(i, 4) = per.ToString()
                        Next
                    ElseIf MSF.ColWidth(34) = 0 Then


                        ' With column 34 hidden, both VAT and additional VAT rows are
                        ' cleared to 0.
                        VT = 0
                        For n = 1 To MSF1.Rows - 1
                            If MSF1.TextMatrix(n, 7) = "7" Then
                                MSF1.TextMatrix(n, 4) = VT.ToString()
                            End If
                            If MSF1.TextMatrix(n, 7) = "8" Then
                                MSF1.TextMatrix(n, 4) = VT.ToString()
                            End If
                        Next
                    End If


                ElseIf MSF1.TextMatrix(i, 7) = "8" Then

                    If (MSF.Col = 34) Then

                        per = "0"
                        MSF1.TextMatrix(i, 4) = per.ToString()
                        For j = 1 To MSF.Rows - 1
                            per = Val(MSF1.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 37))

                            MSF1.TextMatrix(i, 4) = per.ToString()
                        Next

                    ElseIf MSF.ColWidth(34) = 0 Then

                        avt = 0
                        For n = 1 To MSF1.Rows - 1
                            If MSF1.TextMatrix(n, 7) = "7" Then
                                MSF1.TextMatrix(n, 4) = avt.ToString()
                            End If
                            If MSF1.TextMatrix(n, 7) = "8" Then
                                MSF1.TextMatrix(n, 4) = avt.ToString()
                            End If
                        Next
                    End If


                Else

                    ' Publishes this row's percentage as Tp<type>, for example "Tp5 = 12.5", so
                    ' that later formulas can use it.
                    SC1.ExecuteStatement("Tp" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 3)).ToString())

                    ' Val(sign & "1") turns "+" into 1, "-" into -1 and an empty sign into 1. Rows
                    ' other than the last store the absolute value. Rows with a zero percentage
                    ' keep whatever amount they already had.
                    If (Val(MSF1.TextMatrix(i, 3)) <> 0 And i <> MSF1.Rows - 1) Then
                        per = (SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1"))
                        per = Math.Abs(per)
                        MSF1.TextMatrix(i, 4) = per.ToString()

                    End If
                    ' The last row is always evaluated and keeps the sign, so a "-" row can
                    ' produce a negative amount there.
                    If (i = MSF1.Rows - 1) Then

                        per = (SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1"))
                        MSF1.TextMatrix(i, 4) = per.ToString()
                    End If

                    ' With a nonzero percentage, Ta<type> holds the positive amount. With a zero
                    ' percentage, the sign is appended, so a "-" row with amount 40 runs "Ta4 =
                    ' 40*-1" and later formulas see -40.
                    If (Val(MSF1.TextMatrix(i, 3)) <> 0) Then
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString())
                    Else
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString() & "*" & MSF1.TextMatrix(i, 2) & "1")
                    End If

                    ' Format returns a string, which is converted back into the Double and
                    ' rewritten, so the cells show two decimals.
                    per = Format(Val(MSF1.TextMatrix(i, 3)), "0.00")

                    MSF1.TextMatrix(i, 3) = per.ToString()

                    per = Format(Val(MSF1.TextMatrix(i, 4)), "0.00")

                    MSF1.TextMatrix(i, 4) = per.ToString()

                End If

            Else 'if me.chkimtoimvat.value=0 (if instnt cash)


                ' Only the row that matches the grid's current row is recalculated. That current
                ' row advances by one at the end of every pass and stops at the last row. When the
                ' caret starts on row 1, the two move together and each row is handled in turn.
                If i = MSF1.Row Then

                    SC1.ExecuteStatement("Tp" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 3)).ToString())


                    If (Val(MSF1.TextMatrix(i, 3)) <> 0 And i <> MSF1.Rows - 1) Then
                        ' A cash amount of zero means the formula decides the amount. Otherwise,
                        ' types 13, 7 and 8 are charged on the assessable value less the earlier
                        ' deductions. For example, with Ass 1000 and cash 20: skim at 2% gives 980
                        ' * 2/100 = 19.6, VAT at 5% gives 960.4 * 5/100 = 48.02, and additional
                        ' VAT at 1% gives 912.38 * 1/100 = 9.1238.
                        If cshamt = 0 Then
                            per = (SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1"))
                        Else

                            If MSF1.TextMatrix(i, 7) = "13" Then

                                skiper = Val(MSF1.TextMatrix(i, 3))
                                per = (((Val(txtassval.Text)) - cshamt) * skiper / 100)


                            ElseIf MSF1.TextMatrix(i, 7) = "7" Then
                                vtper = Val(MSF1.TextMatrix(i, 3))
                                per = (((Val(txtassval.Text)) - cshamt - skiamt) * vtper / 100)

                            ElseIf MSF1.TextMatrix(i, 7) = "8" Then
                                avtper = Val(MSF1.TextMatrix(i, 3))
                                per = (((Val(txtassval.Text)) - cshamt - skiamt - vtamt) * avtper / 100)

                            Else
                                per = (SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1"))
                            End If
                        End If
                        MSF1.TextMatrix(i, 4) = per.ToString()

                        ' These form fields keep their value after the call ends. The deductions
                        ' above therefore rely on the type 2 row coming before type 13, type 13
                        ' before type 7, and type 7 before type 8, or on a previous call having
                        ' set the fields.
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
                    If (i = MSF1.Rows - 1) Then

                        per = (SC1.Eval(MSF1.TextMatrix(i, 5)) * Val(MSF1.TextMatrix(i, 2) & "1"))
                        MSF1.TextMatrix(i, 4) = per.ToString()
                    End If


                    If (Val(MSF1.TextMatrix(i, 3)) <> 0) Then
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString())
                    Else
                        SC1.ExecuteStatement("Ta" & MSF1.TextMatrix(i, 7) & " = " & Val(MSF1.TextMatrix(i, 4)).ToString() & "*" & MSF1.TextMatrix(i, 2) & "1")
                    End If


                    per = Format(Val(MSF1.TextMatrix(i, 3)), "0.00")

                    MSF1.TextMatrix(i, 3) = per.ToString()

                    If (Math.Abs(Val(MSF1.TextMatrix(i, 4))) < 0) Then
                        per = "0"
                        MSF1.TextMatrix(i, 4) = per.ToString()
                    End If


                    ' The amount is rounded to two places and then made positive, so in this
                    ' branch even the last row ends up unsigned.
                    per = Format(Val(MSF1.TextMatrix(i, 4)), "0.00")
                    per = Math.Abs(per)

                    MSF1.TextMatrix(i, 4) = per.ToString()

                End If


            End If

            ' Advances the grid's current row. This is what the i = MSF1.Row test above compares
            ' against.
            If (MSF1.Row < (MSF1.Rows - 1)) Then MSF1.Row = MSF1.Row + 1

        Next

        MSF1.Row = CurRow
        MSF1.Col = CurCol


    End Sub
    Private Sub cmbcomd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcomd.SelectedIndexChanged
        Flex_Data()
    End Sub
    Private Sub chkimtoimvat_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkimtoimvat.CheckedChanged

        ' Rebuilds the tax grid layout for the selected sale type. Any sale type other than these
        ' three leaves the grid as it is.
        If cbSaletype.SelectedItem = "REGULAR" Then
            flx_Gr(1)
        ElseIf cbSaletype.SelectedItem = "PESTISIDE" Then
            flx_Gr(2)
        ElseIf cbSaletype.SelectedItem = "FOOD" Then
            flx_Gr(3)
        End If

    End Sub
    Private Sub cmbcomd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcomd.TextChanged
        Flex_Data()
    End Sub
    Private Sub TxtSet1_GotFocus1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSet1.GotFocus
        lblmessage.Text = "Please Enter Tax Percentage"
        lblmessage.Text = StrConv(lblmessage.Text, vbProperCase)
    End Sub
    ''' <summary>
    ''' On Enter, commits the editor's text to the current cell and moves on: from column 3 to
    ''' column 4, then to column 3 of the next row, and from the last row to the remarks box.
    ''' </summary>
    Private Sub TxtSet1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Dim nextRow As Integer
        If KeyAscii = 13 Then
            MSF1.Text = TxtSet1.Text
            If chkimtoimvat.Checked = False Then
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
                If MSF1.Col = 3 Then
                    MSF1.Col = 4
                    SetTextBox1()
                ElseIf MSF1.Col = 4 Then
                    ' nextRow is the row below the current one. From row 1 it stays 1. When that
                    ' row is a cash, VAT or additional VAT row, whose amounts come from item
                    ' totals, the cursor jumps past it.
                    If MSF1.Row = 1 Then
                        nextRow = 0
                        nextRow = nextRow + 1
                    Else
                        nextRow = MSF1.Row + 1
                    End If
                    ' Example: on row 4 with cashrow 5, the cursor goes to column 3 of row 6. If
                    ' row 6 is vatrow, the check below steps once more, to row 7.
                    If nextRow = cashrow Or nextRow = vatrow Or nextRow = avatrow Then
                        If MSF1.Row = MSF1.Rows - 1 Then
                            txtrmk.Focus()
                        Else
                            If MSF1.Row = MSF1.Rows - 1 Then

                                txtrmk.Focus()
                            Else
                                If nextRow = MSF1.Rows - 1 Then

                                    TxtSet1.Visible = False
                                    txtrmk.Focus()
                                Else
                                    MSF1.Row = nextRow + 1
                                    MSF1.Col = 3
                                    SetTextBox1()
                                End If
                            End If
                            ' Covers two special rows that are adjacent. Only a single further
                            ' step is taken.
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
                    Else
                        MSF1.Col = 3
                        MSF1.Row = MSF1.Row + 1
                        SetTextBox1()
                    End If
                End If

            End If
        End If


    End Sub
    Private Sub TxtSet1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSet1.LostFocus
        TxtSet1.Visible = False
    End Sub
    ''' <summary>
    ''' Clearing an out-of-range percentage raises this event again with empty text, and Val of an
    ''' empty string writes 0 into the cell.
    ''' </summary>
    Private Sub TxtSet1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSet1.TextChanged
        Dim AssAmt As Double
        AssAmt = Val(txtassval.Text)
        ' Only column 3 holds a percentage, so only column 3 is capped at 100.
        If (MSF1.Col = 3) And (Val(TxtSet1.Text) > 100) Then
            TxtSet1.Text = ""
        End If
        MSF1.Text = Val(TxtSet1.Text)
        Tax_Calc()
        Tot_Amt(Val(AssAmt))

    End Sub
    ''' <summary>
    ''' Starts from the assessable value, adds column 4 of "+" rows and subtracts column 4 of "-"
    ''' rows. Rows with any other sign are ignored.
    ''' </summary>
    Private Sub Tot_Amt(ByVal AssAmt As Double)
        Dim i As Long
        Dim TempAmt As Double

        TempAmt = AssAmt
        For i = 1 To MSF1.Rows - 1


            If MSF1.TextMatrix(i, 2) = "+" Then

                TempAmt = TempAmt + Val(MSF1.TextMatrix(i, 4))

            ElseIf MSF1.TextMatrix(i, 2) = "-" Then

                TempAmt = TempAmt - Val(MSF1.TextMatrix(i, 4))
            End If

        Next

        ' netamt keeps the exact total, so that the round-off can be measured against it.
        netamt = CType(TempAmt, Decimal)

        ' Decimal.Round with no digit count rounds to a whole number, with halves going to the
        ' even neighbour: 1058.55 becomes 1059 and 1058.5 becomes 1058.
        txtnetamt.Text = Decimal.Round(CType(TempAmt, Decimal))

        ' Round-off is the rounded total minus the exact one. For example, 1059 - 1058.55 gives
        ' 0.45.
        txtrndoff.Text = Format(CDbl(txtnetamt.Text) - Convert.ToDouble(netamt), "0.00")

    End Sub
    Private Sub MSF1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSF1.ClickEvent

        ' Rows with no text in column 1, and rows of type 15, never open the editor.
        If MSF1.TextMatrix(MSF1.Row, 1) = "" Then
            Exit Sub
        End If

        If MSF1.TextMatrix(MSF1.Row, 7) = "15" Then Exit Sub

        If chkimtoimvat.Checked = False Then

            ' Without chkimtoimvat, any row's percentage or amount can be edited.
            If MSF1.Col = 3 Or MSF1.Col = 4 Then

                SetTextBox1()

            End If


        Else


            ' (row 10 is for keep any diff amt)
            'vtper skip for VT

            If (MSF1.Col = 3 And MSF1.Row <> 1 Or MSF1.Col = 4 And MSF1.Row <> 1) _
                        And (MSF1.Col = 3 And MSF1.Row <> 9 Or MSF1.Col = 4 And MSF1.Row <> 9) _
                         And (MSF1.Col = 3 And MSF1.Row <> 10 Or MSF1.Col = 4 And MSF1.Row <> 10) Then

                ' Reached only for column 3 or 4 on rows other than rows 1, 9 and 10. The
                ' key-press handler uses the cashrow, vatrow, avatrow and skimrow fields instead.
                SetTextBox1()

            End If


        End If

    End Sub
    Private Sub MSF1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent

        If MSF1.TextMatrix(MSF1.Row, 1) = "" Then
            Exit Sub
        End If

        If MSF1.TextMatrix(MSF1.Row, 7) = "15" Then Exit Sub

        If chkimtoimvat.Checked = False Then

            If MSF1.Col = 3 Or MSF1.Col = 4 Then

                SetTextBox1()

            End If


        Else

            ' Each clause reduces to "column 3 or 4, and not that row". Editing is therefore
            ' refused on all four special rows.
            If (MSF1.Col = 3 And MSF1.Row <> cashrow Or MSF1.Col = 4 And MSF1.Row <> cashrow) _
                        And (MSF1.Col = 3 And MSF1.Row <> vatrow Or MSF1.Col = 4 And MSF1.Row <> vatrow) _
                         And (MSF1.Col = 3 And MSF1.Row <> avatrow Or MSF1.Col = 4 And MSF1.Row <> avatrow) _
                         And (MSF1.Col = 3 And MSF1.Row <> skimrow Or MSF1.Col = 4 And MSF1.Row <> skimrow) Then

                SetTextBox1()

            End If


        End If

    End Sub
    ''' <summary>
    ''' Setting Rows to 1 and then to 2 drops every data row and leaves one blank one. Both grids
    ''' are cleared this way and the totals are zeroed before reloading.
    ''' </summary>
    Private Sub chkimtoimvat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkimtoimvat.Click

        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        txtamt.Text = 0
        txtrndoff.Text = 0
        txtnetamt.Text = 0
        txtassval.Text = 0
        txtPassingAmt.Text = 0
        ' Reloads unless the date text is the bare "/  /" mask and cmbcomd is empty.
        If Not dtpbilldt.Text.Trim = "/  /" Or Not cmbcomd.Text = "" Then
            Flex_Data()
        End If

    End Sub
    ''' <summary>
    ''' Enter in the remarks box moves focus to the save button.
    ''' </summary>
    Private Sub txtrmk_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtrmk.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            btnsave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Any key pressed here queues a Tab, which moves focus to the next control.
    ''' </summary>
    Private Sub txtother1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtother1.KeyPress

        SendKeys.Send("{tab}")

    End Sub
    Private Sub cbcashcredit_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbcashcredit.CheckedChanged
        If cbcashcredit.Checked = True Then
            cmbcashcredit.Enabled = True
            cmbcashcredit.Focus()

        Else
            cmbcashcredit.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Turning the option off also clears the amount, so no stale filter value is left behind.
    ''' </summary>
    Private Sub cbamt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbamt.CheckedChanged
        If cbamt.Checked = True Then
            txtamount.Enabled = True
            txtamount.Focus()
        Else
            txtamount.Enabled = False
            txtamount.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Filters a key for an amount comparison box. Digits, backspace (8), Enter (13) and the
    ''' characters &lt;, = and &gt; pass through unchanged. Any other key becomes code 1.
    ''' </summary>
    Function cmpamt(ByVal key As Integer, ByVal cont As System.Windows.Forms.Control) As Integer
        If (key >= Asc("0") And key <= Asc("9")) Or key = 8 Or key = 13 Or key = Asc("<") Or key = Asc("=") Or key = Asc(">") Then
            cmpamt = key
        Else
            cmpamt = 1
        End If
        ' Comparison signs are refused once the text already has two or more characters. For
        ' example, ">" then "=" gives ">=", but a third "<" is refused.
        If cont.Text.Length > 1 And (key = Asc("<") Or key = Asc(">") Or key = Asc("=")) Then
            cmpamt = 1
        End If
    End Function
    ''' <summary>
    ''' Replaces the typed character with whatever cmpamt returns.
    ''' </summary>
    Private Sub txtamount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtamount.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(cmpamt(KeyAscii, txtamount))
    End Sub
    ''' <summary>
    ''' Reads a key through the Win32 profile API into a 1024-character buffer. The return value is
    ''' the number of characters copied, so only that prefix is kept. A missing key yields
    ''' DefaultValue, or "" when nothing was copied.
    ''' </summary>
    Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim rc As Integer
        Dim strReturnValue As String = Space$(1024)
        rc = GetPrivateProfileString(SectionName, KeyName, DefaultValue, strReturnValue, strReturnValue.Length, INIPath)
        If rc > 0 Then
            INIRead = strReturnValue.Substring(0, rc)
        Else
            INIRead = ""
        End If
    End Function
    ''' <summary>
    ''' Writes the value under the given section and key of the INI file at INIPath.
    ''' </summary>
    Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub
    ''' <summary>
    ''' The three sort-order options share the "OrderBy" section. Switching options raises both the
    ''' unchecked handler and the checked handler, so the file ends up with one True and False for
    ''' the other keys.
    ''' </summary>
    Private Sub rbparty_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbparty.CheckedChanged
        If rbparty.Checked = True Then
            INIWrite(sPath, "OrderBy", "Sal_Party", "True")
        Else
            INIWrite(sPath, "OrderBy", "Sal_Party", "False")
        End If
    End Sub
    Private Sub rbbilldate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbbilldate.CheckedChanged
        If rbbilldate.Checked = True Then
            INIWrite(sPath, "OrderBy", "Sal_billdate", "True")
        Else
            INIWrite(sPath, "OrderBy", "Sal_billdate", "False")
        End If
    End Sub
    Private Sub rbbillno_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbbillno.CheckedChanged
        If rbbillno.Checked = True Then
            INIWrite(sPath, "OrderBy", "Sal_billno", "True")
        Else
            INIWrite(sPath, "OrderBy", "Sal_billno", "False")
        End If
    End Sub
End Class
End Namespace
