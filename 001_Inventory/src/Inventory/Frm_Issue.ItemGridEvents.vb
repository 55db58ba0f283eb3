' Handles Enter and clicks on the item grid MSF1 by picking an overlay editor from the current
' column, from whether rbdtnitemcode or rbdtnitemnm is checked and, for clicks, from whether
' cmblifofifo reads FIFO. Choosing the item column (2 when rbdtnitemcode is checked, 4 when
' rbdtnitemnm is checked) runs FILLGRIDAGAIN. FILLGRIDAGAIN rebuilds MSF2 from the MSF3 lines
' whose column 2 matches column 16 of the current MSF1 row, then opens the first copied quantity
' for editing. Before choosing, both handlers set the form fields v and g from the current row and
' column. Leaving the item code or item name editor hides it again.
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only on Enter (key code 13). A row up to Rows - 2 gets the item code, item name and
    ''' txtmsf1 editors shown and enabled. The last grid row hides and disables them and leaves, so
    ''' Enter there does nothing more. With 5 rows, rows 1 to 3 go on and row 4 exits.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent

        If e.keyAscii = 13 Then

            If MSF1.Row <= MSF1.Rows - 2 Then

                gridtxtitemcode.Visible = True
                gridtxtitemname.Visible = True
                txtmsf1.Visible = True
                gridtxtitemcode.Enabled = True
                gridtxtitemname.Enabled = True
                txtmsf1.Enabled = True

            Else
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                txtmsf1.Visible = False
                gridtxtitemcode.Enabled = False
                gridtxtitemname.Enabled = False
                txtmsf1.Enabled = False
                Exit Sub
            End If

            ' Together the three loops set g to 1 and v to the current row plus one, except in
            ' column 13, where v is the row itself. The third loop matches any column and runs
            ' last, so it overrides the first two. Row 3 in column 2 ends with v = 4; row 3 in
            ' column 13 ends with v = 3. A row outside 1 to Rows matches nothing, and v and g keep
            ' their earlier values.
            For K As Integer = 1 To MSF1.Rows
                If MSF1.Row = K And MSF1.Col = 2 Then
                    v = K + 1
                    g = 1
                    If MSF1.Col = 2 Then
                        v = K
                        g = 1
                    End If
                End If
            Next
            For K As Integer = 1 To MSF1.Rows
                If MSF1.Row = K And MSF1.Col = 4 Then
                    v = K + 1
                    g = 1
                    If MSF1.Col = 13 Then
                        v = K
                        g = 1
                    End If
                End If
            Next
            For K As Integer = 1 To MSF1.Rows
                If MSF1.Row = K Then
                    v = K + 1
                    g = 1
                    If MSF1.Col = 13 And MSF1.Col = 13 Then
                        v = K
                        g = 1
                    End If
                End If
            Next

            ' With neither radio button checked, the three editors shown above stay visible. In
            ' code mode, column 2 refills MSF2 before the code editor is placed. Column 13 goes to
            ' SetGridTextBox3 and, unlike the other branches, leaves gridtxtcosthead as it is.
            ' Every other column hides all editors.
            If rbdtnitemcode.Checked = True Then
                If MSF1.Col = 2 Then
                    FILLGRIDAGAIN()
                    Call SetGridTextBox1()
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                    gridtxtcosthead.Visible = False

                ElseIf MSF1.Col = 13 Then
                    Call SetGridTextBox3()
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                Else
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                    gridtxtcosthead.Visible = False
                End If

            ElseIf rbdtnitemnm.Checked = True Then
                ' Name mode mirrors the code-mode branch, with column 4 taking the place of column
                ' 2.
                If MSF1.Col = 4 Then
                    Call FILLGRIDAGAIN()
                    Call SetGridTextBox2()
                    gridtxtitemcode.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                    gridtxtcosthead.Visible = False

                ElseIf MSF1.Col = 13 Then
                    Call SetGridTextBox3()
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                Else
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                    gridtxtcosthead.Visible = False
                End If
            End If


        End If
    End Sub

    Private Sub MSF1_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent

        ' The FIFO test picks the quantity editor for the row: txtmsf1 at column 11 under FIFO,
        ' txtstock at column 13 otherwise.
        If cmblifofifo.Text = "FIFO" Then

            ' A row empty in columns 2, 11, 4 and 13 counts as unused, and only row 1 may be
            ' edited while empty. An empty row further down hides txtmsf1 and ends the click,
            ' while an empty row 1 falls through to the loops and dispatch below.
            If MSF1.TextMatrix(MSF1.Row, 2) = "" And MSF1.TextMatrix(MSF1.Row, 11) = "" And MSF1.TextMatrix(MSF1.Row, 4) = "" And MSF1.TextMatrix(MSF1.Row, 13) = "" Then

                If MSF1.Row = 1 Then
                    txtmsf1.Visible = True
                    txtmsf1.Enabled = True
                Else
                    txtmsf1.Visible = False
                    txtmsf1.Enabled = False

                    Exit Sub

                End If
            Else
                If MSF1.Col = 11 Then
                    txtmsf1.Visible = True
                    txtmsf1.Enabled = True
                ElseIf MSF1.Col = 2 Then
                    If rbdtnitemcode.Checked = True Then
                        gridtxtitemcode.Visible = True
                        gridtxtitemcode.Enabled = True
                    End If
                ElseIf MSF1.Col = 4 Then
                    If rbdtnitemnm.Checked = True Then
                        gridtxtitemname.Visible = True
                        gridtxtitemname.Enabled = True
                    End If
                End If

            End If

        Else

            ' Outside FIFO, column 11 is left out of the emptiness test and txtstock takes the
            ' place of txtmsf1.
            If MSF1.TextMatrix(MSF1.Row, 2) = "" And MSF1.TextMatrix(MSF1.Row, 4) = "" And MSF1.TextMatrix(MSF1.Row, 13) = "" Then

                If MSF1.Row = 1 Then
                    txtstock.Visible = True
                    txtstock.Enabled = True
                Else
                    txtstock.Visible = False
                    txtstock.Enabled = False

                    Exit Sub
                End If
            Else

                If MSF1.Col = 13 Then
                    txtstock.Visible = True
                    txtstock.Enabled = True
                ElseIf MSF1.Col = 2 Then
                    If rbdtnitemcode.Checked = True Then
                        gridtxtitemcode.Visible = True
                        gridtxtitemcode.Enabled = True
                    End If
                ElseIf MSF1.Col = 4 Then
                    If rbdtnitemnm.Checked = True Then
                        gridtxtitemname.Visible = True
                        gridtxtitemname.Enabled = True
                    End If
                End If
            End If
        End If

        ' Unlike the key handler, these loops leave v at the row itself for columns 2 and 13 and
        ' at row plus one for column 4, with g set to 1. Any other column leaves v and g
        ' untouched. Row 3 in column 4 gives v = 4.
        For K As Integer = 1 To MSF1.Rows
            If MSF1.Row = K And MSF1.Col = 2 Then
                v = K + 1
                g = 1
                If MSF1.Col = 2 Then
                    v = K
                    g = 1
                End If
            End If
        Next
        For K As Integer = 1 To MSF1.Rows
            If MSF1.Row = K And MSF1.Col = 4 Then
                v = K + 1
                g = 1
                If MSF1.Col = 13 Then
                    v = K
                    g = 1
                End If
            End If
        Next

        For K As Integer = 1 To MSF1.Rows
            If MSF1.Row = K And MSF1.Col = 13 Then
                v = K + 1
                g = 1
                If MSF1.Col = 13 Then
                    v = K
                    g = 1
                End If
            End If
        Next

        If rbdtnitemcode.Checked = True Then
            If MSF1.Col = 2 Then
                FILLGRIDAGAIN()
                Call SetGridTextBox1()
                gridtxtitemname.Visible = False
                txtstock.Visible = False
                txtmsf1.Visible = False
                gridtxtcosthead.Visible = False
            ElseIf MSF1.Col = 13 Then
                ' In code mode an empty column 13 cell ends the click without calling
                ' SetGridTextBox3; the name-mode branch below has no such check.
                If MSF1.TextMatrix(MSF1.Row, 13).ToString = "" Then
                    Exit Sub
                Else

                    Call SetGridTextBox3()
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    txtmsf1.Visible = False
                End If

            ElseIf MSF1.Col = 11 Then
                ' Column 11 calls SetTextBox2 only under FIFO; otherwise that column shows and
                ' hides nothing.
                If cmblifofifo.Text = "FIFO" Then
                    Call SetTextBox2()
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    gridtxtcosthead.Visible = False
                End If
            Else
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                txtstock.Visible = False
                txtmsf1.Visible = False
                gridtxtcosthead.Visible = False
            End If

        ElseIf rbdtnitemnm.Checked = True Then
            If MSF1.Col = 4 Then
                FILLGRIDAGAIN()
                Call SetGridTextBox2()
                gridtxtitemcode.Visible = False
                txtstock.Visible = False
                txtmsf1.Visible = False
                gridtxtcosthead.Visible = False
            ElseIf MSF1.Col = 13 Then
                Call SetGridTextBox3()
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                txtstock.Visible = False
                txtmsf1.Visible = False

            ElseIf MSF1.Col = 11 Then
                If cmblifofifo.Text = "FIFO" Then
                    Call SetTextBox2()
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    txtstock.Visible = False
                    gridtxtcosthead.Visible = False
                End If
            Else
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                txtstock.Visible = False
                txtmsf1.Visible = False
                gridtxtcosthead.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds MSF2 with one row for each MSF3 line whose column 2 equals column 16 of the current
    ''' MSF1 row. It scans MSF3 rows 1 to Rows - 2, so the last MSF3 row is never read. Matches are
    ''' written in MSF3 order to MSF2 rows 1, 2, 3 and on, and each write adds a row, so a blank row
    ''' always trails the data. Two matches leave MSF2 with 4 rows: row 0, two lines and a blank.
    ''' </summary>
    Sub FILLGRIDAGAIN()

        ' MSF2 is shown and emptied even when no MSF3 line matches.
        MSF2.Visible = True
        MSF2.Rows = 1
        MSF2.Rows = 2

        Dim firstLot As Integer = 1
        Dim ColCounter As Integer = 1
        Dim lotRow As Integer = 1

        For i As Integer = 1 To MSF3.Rows - 2

            If MSF3.TextMatrix(i, 2) = MSF1.TextMatrix(MSF1.Row, 16) Then

                If firstLot = 1 Then
                    ' Setting Rows to 1 and then 2 drops the rows left from an earlier item before
                    ' the first match is written. With no match, MSF2 is left with no data rows.
                    MSF2.Rows = 1
                    MSF2.Rows = 2
                End If
                Dim rowOffset As Integer
                ' Columns 4, 6, 8, 10 and 19 are turned into Double by implicit string conversion,
                ' which raises an exception on text that is not numeric. Columns 21 to 23 go
                ' through Val instead, which gives 0 for such text.
                Dim stockQty As Double = MSF3.TextMatrix(i, 4)
                Dim issuedQty As Double = MSF3.TextMatrix(i, 6)
                Dim issueQty As Double = MSF3.TextMatrix(i, 8)
                Dim rate As Double = MSF3.TextMatrix(i, 10)
                Dim docDate As String = MSF3.TextMatrix(i, 12)
                Dim docNo As String = MSF3.TextMatrix(i, 14)
                Dim balanceQty As Double
                Dim entNo As String
                Dim itemCode As String
                entNo = MSF3.TextMatrix(i, 17)
                itemCode = MSF3.TextMatrix(i, 2)

                Dim poNo As String
                poNo = MSF3.TextMatrix(i, 18)
                Dim returnQty As Double
                Dim poEntNo As String
                Dim recdQty As Double
                Dim newRate As Double
                Dim purchIssueQty As Double


                recdQty = Val(MSF3.TextMatrix(i, 21))
                newRate = Val(MSF3.TextMatrix(i, 22))
                purchIssueQty = Val(MSF3.TextMatrix(i, 23))


                poEntNo = MSF3.TextMatrix(i, 20)
                returnQty = MSF3.TextMatrix(i, 19)

                ' balanceQty is column 4 minus column 8 and lands in MSF2 column 14. For example, 100 -
                ' 30 gives 70.
                balanceQty = stockQty - issueQty

                If i = 1 Then

                    ' MSF2 has just been reset to two rows, so rowOffset works out to 0 and rows are
                    ' written from row 1 down. If i = 1 does not match, rowOffset keeps its default of
                    ' 0.
                    rowOffset = MSF2.Rows - 2

                End If

                ' MSF3 columns land in different MSF2 columns: 4 to 2, 6 to 4, 8 to both 6 and 7,
                ' 10 to 8, 12 to 10, 14 to 12, 2 to 15, 18 to 17, 19 to 19, 17 to 20, 20 to 21,
                ' and 21 to 23 to 22 to 24. Column 6 is the cell opened for editing at the end,
                ' and column 7 receives the same copied value.
                MSF2.TextMatrix(lotRow + rowOffset, 2) = stockQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 4) = issuedQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 6) = issueQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 7) = issueQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 8) = rate.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 10) = docDate.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 12) = docNo
                MSF2.TextMatrix(lotRow + rowOffset, 14) = balanceQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 15) = itemCode.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 17) = poNo.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 19) = returnQty

                MSF2.TextMatrix(lotRow + rowOffset, 20) = entNo.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 21) = poEntNo.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 22) = recdQty.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 23) = newRate.ToString
                MSF2.TextMatrix(lotRow + rowOffset, 24) = purchIssueQty.ToString

                ' Adding a row after each write makes the index lotRow + rowOffset exist before
                ' the next match writes to it, and it leaves a blank row below the last line.
                MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1

                firstLot = 0
                lotRow = lotRow + 1
            End If
        Next


        ' firstLot is 0 only after at least one match, so the first MSF2 quantity cell opens for
        ' editing only when lines were found.
        If firstLot = 0 Then
            ' Row and Col are set first so that the current cell is the first line's quantity in
            ' column 6 when SetTextBox1 runs.
            MSF2.Row = 1
            MSF2.Col = 6

            Call SetTextBox1()

        End If


    End Sub

    ''' <summary>
    ''' Losing focus hides the item name editor and clears LBLEFTINFO.
    ''' </summary>
    Private Sub gridtxtitemname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemname.Leave
        gridtxtitemname.Visible = False
        LBLEFTINFO.Text = ""

    End Sub


    ''' <summary>
    ''' Only hides the editor; unlike the item name editor, it clears no label.
    ''' </summary>
    Private Sub gridtxtitemcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemcode.Leave
        gridtxtitemcode.Visible = False

    End Sub

End Class
End Namespace
