' Decides, on Enter and on mouse clicks in the purchase-order grid msf, which floating editor to
' show for the current cell: txtpomsf, gridtxtitemcode, gridtxtitemname or txtdesc. The choice
' depends on the PO type in cmbpotype ("Direct" or "Indent") and, for columns 2 and 4, on whether
' rbdtnitemcd or rbdtnitemnm is checked. Placing each editor is left to SetTextBox,
' SetGridTextBox1 and SetGridTextBox2. Both handlers also set the form-level v and g from the
' current row and column. Both handlers recompute columns 18 and 20 whenever column 17 is entered.
Imports ADODB
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub msf_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles msf.KeyPressEvent
        ' Only Enter (key code 13) is handled; every other key leaves the grid and editors
        ' untouched.
        If e.keyAscii = 13 Then
            If cmbpotype.Text = "Direct" Then

                ' A Direct row counts as blank when cells 2, 4, 14, 16, 17 and 20 are all empty.
                ' Row 1 may still get txtpomsf, but any later blank row hides it and exits, so
                ' none of the code below runs for it. Unlike the click handler, column 18 is not
                ' part of this test.
                If msf.get_TextMatrix(msf.Row, 2) = "" And msf.get_TextMatrix(msf.Row, 4) = "" And msf.get_TextMatrix(msf.Row, 14) = "" And msf.get_TextMatrix(msf.Row, 16) = "" And msf.get_TextMatrix(msf.Row, 17) = "" And msf.get_TextMatrix(msf.Row, 20) = "" Then
                    If msf.Row = 1 Then
                        txtpomsf.Visible = True
                        txtpomsf.Enabled = True
                    Else
                        txtpomsf.Visible = False
                        txtpomsf.Enabled = False
                        Exit Sub
                    End If
                Else
                    ' A filled row enables txtpomsf for columns 14, 16, 17 and 20. Columns 2 and 4
                    ' enable the item-code or item-name editor only when the matching lookup radio
                    ' button is checked.
                    If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Then
                        txtpomsf.Visible = True
                        txtpomsf.Enabled = True

                    ElseIf msf.Col = 2 Then
                        If rbdtnitemcd.Checked = True Then
                            gridtxtitemcode.Visible = True
                            gridtxtitemcode.Enabled = True
                        End If
                    ElseIf msf.Col = 4 Then
                        If rbdtnitemnm.Checked = True Then
                            gridtxtitemname.Visible = True
                            gridtxtitemname.Enabled = True
                        End If
                    End If
                End If

            End If
            ' Each of these three loops matches r to msf.Row and sets g to 1. It sets v to that
            ' row when the column is in its set, otherwise to the next row. Because they run in
            ' order, the last loop decides v. For example, row 3, column 2 gives 3, then 4, then
            ' 4, so v ends as 4.
            For r As Integer = 1 To msf.Rows
                If msf.Row = r Then
                    v = r + 1
                    g = 1
                    If msf.Col = 2 Then
                        v = r
                        g = 1
                    End If
                End If
            Next

            For r As Integer = 1 To msf.Rows
                If msf.Row = r Then
                    v = r + 1
                    g = 1
                    If msf.Col = 4 Then
                        v = r
                        g = 1
                    End If
                End If
            Next

            ' This set (5, 14, 16, 17, 20) is the one that counts for v, since this loop runs
            ' last.
            For r As Integer = 1 To msf.Rows
                If msf.Row = r Then
                    v = r + 1
                    g = 1
                    If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Or msf.Col = 5 Then
                        v = r
                        g = 1
                    End If
                End If
            Next
            If cmbpotype.Text = "Indent" Then
                ' Column 5 is edited in txtdesc rather than a grid editor. Like the click handler,
                ' this one copies the cell text in first.
                If msf.Col = 5 Then txtdesc.Text = msf.get_TextMatrix(msf.Row, 5) : txtdesc.Focus()
                ' In Indent mode, columns 14, 16 and 20 only get txtpomsf placed over the cell.
                If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 20 Then
                    SetTextBox()
                ElseIf msf.Col = 17 Then
                    SetTextBox()
                    Dim tot1 As Double
                    ' Column 18 is column 17 taken as a percentage of column 14 times column 16,
                    ' and column 20 is that product minus column 18. With 10, 25 and 8 the product
                    ' is 250, column 18 becomes 20 and column 20 becomes 230. Val turns blank or
                    ' non-numeric text into 0.
                    tot1 = Val(msf.get_TextMatrix(msf.Row, 14)) * Val(msf.get_TextMatrix(msf.Row, 16))
                    Dim newamt As Double
                    newamt = Val(msf.get_TextMatrix(msf.Row, 17)) * tot1 / 100
                    msf.set_TextMatrix(msf.Row, 18, newamt.ToString)
                    Dim tshow As Double
                    ' Column 18 is read back from the cell text rather than reusing newamt, so
                    ' column 20 is based on the value the grid now holds.
                    tshow = Val(msf.get_TextMatrix(msf.Row, 18))
                    Dim gqty As Double
                    gqty = tot1 - tshow
                    msf.set_TextMatrix(msf.Row, 20, gqty.ToString)
                Else
                    ' Any other column hides all three grid editors; txtdesc is left as it is.
                    txtpomsf.Visible = False
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                End If

            ElseIf cmbpotype.Text = "Direct" Then
                ' Direct mode repeats the Indent handling and adds the item lookups for columns 2
                ' and 4.
                If msf.Col = 5 Then txtdesc.Text = msf.get_TextMatrix(msf.Row, 5) : txtdesc.Focus()
                If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 20 Then
                    SetTextBox()
                ElseIf msf.Col = 17 Then
                    SetTextBox()
                    Dim tot1 As Double
                    tot1 = Val(msf.get_TextMatrix(msf.Row, 14)) * Val(msf.get_TextMatrix(msf.Row, 16))
                    Dim newamt As Double
                    newamt = Val(msf.get_TextMatrix(msf.Row, 17)) * tot1 / 100
                    msf.set_TextMatrix(msf.Row, 18, newamt.ToString)
                    Dim tshow As Double
                    tshow = Val(msf.get_TextMatrix(msf.Row, 18))
                    Dim gqty As Double
                    gqty = tot1 - tshow
                    msf.set_TextMatrix(msf.Row, 20, gqty.ToString)
                ElseIf msf.Col = 2 Then
                    ' On Enter, the item-code editor is placed without checking rbdtnitemcd here.
                    ' The enabling step above did check it.
                    SetGridTextBox1()
                ElseIf msf.Col = 4 Then
                    SetGridTextBox2()
                Else
                    txtpomsf.Visible = False
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Enter handler for clicks, with three differences. Column 18 joins the blank-row
    ''' test. The v loops stop at msf.Rows - 2. In Direct mode the radio buttons are checked again
    ''' before an item editor is placed.
    ''' </summary>
    Private Sub msf_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msf.ClickEvent
        If cmbpotype.Text = "Direct" Then
            If msf.get_TextMatrix(msf.Row, 2) = "" And msf.get_TextMatrix(msf.Row, 4) = "" And msf.get_TextMatrix(msf.Row, 14) = "" And msf.get_TextMatrix(msf.Row, 16) = "" And msf.get_TextMatrix(msf.Row, 17) = "" And msf.get_TextMatrix(msf.Row, 18) = "" And msf.get_TextMatrix(msf.Row, 20) = "" Then
                If msf.Row = 1 Then
                    txtpomsf.Visible = True
                    txtpomsf.Enabled = True
                Else
                    txtpomsf.Visible = False
                    txtpomsf.Enabled = False
                    Exit Sub
                End If
            Else
                If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Then
                    txtpomsf.Visible = True
                    txtpomsf.Enabled = True
                ElseIf msf.Col = 2 Then
                    If rbdtnitemcd.Checked = True Then
                        gridtxtitemcode.Visible = True
                        gridtxtitemcode.Enabled = True
                    End If
                ElseIf msf.Col = 4 Then
                    If rbdtnitemnm.Checked = True Then
                        gridtxtitemname.Visible = True
                        gridtxtitemname.Enabled = True
                    End If
                End If
            End If
        End If


        ' The loop bound is msf.Rows - 2, so clicks on the last two row indices leave v and g
        ' unchanged. A matching row in column 2 ends with v equal to that row.
        If rbdtnitemcd.Checked = True Then
            For r As Integer = 1 To msf.Rows - 2
                If msf.Row = r And msf.Col = 2 Then
                    v = r + 1
                    g = 1
                    If msf.Col = 2 Then
                        v = r
                        g = 1
                    End If
                End If
            Next
        End If
        If rbdtnitemnm.Checked = True Then
            For c As Integer = 1 To msf.Rows - 2
                If msf.Row = c And msf.Col = 4 Then
                    v = c + 1
                    g = 1
                    If msf.Col = 4 Then
                        v = c
                        g = 1
                    End If
                End If
            Next
        End If

        For c As Integer = 1 To msf.Rows - 2
            ' And binds tighter than Or, so any iteration is true for columns 14, 16 and 17
            ' whatever the row. For column 5 it is true only on the clicked row. v becomes msf.Row
            ' in those cases. Column 20 is outside the outer test, so clicking it does not set v
            ' here.
            If msf.Row = c And msf.Col = 5 Or msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Then
                v = msf.Row
                g = 1
                If msf.Col = 5 Or msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Then
                    v = msf.Row
                    g = 1
                End If
            End If
        Next
        If cmbpotype.Text = "Indent" Then
            If msf.Col = 5 Then txtdesc.Focus()

            ' Column 5 is edited in txtdesc. The cell text, or an empty string, is copied in
            ' before focus moves there.
            If msf.Col = 5 Then
                If msf.get_TextMatrix(msf.Row, 5) = "" Then
                    txtdesc.Text = ""
                Else
                    txtdesc.Text = msf.get_TextMatrix(msf.Row, 5)
                End If
                txtdesc.Focus()
            End If

            If msf.Col = 16 Then
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                SetTextBox()
            ElseIf (msf.Col = 14) Then
                ' Only a column-14 click in Indent mode calls showdata, and it does so before the
                ' editor is placed.
                showdata()
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                If lblmode.Text = "INSERT MODE" Then
                    SetTextBox()
                Else
                    SetTextBox()
                End If
            ElseIf msf.Col = 17 Then
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                SetTextBox()
                ' Same percentage split as on Enter: columns 18 and 20 are rewritten as soon as
                ' column 17 is clicked, before any new value is typed.
                Dim tot1 As Double
                tot1 = Val(msf.get_TextMatrix(msf.Row, 14)) * Val(msf.get_TextMatrix(msf.Row, 16))

                Dim newamt As Double
                newamt = Val(msf.get_TextMatrix(msf.Row, 17)) * tot1 / 100
                msf.set_TextMatrix(msf.Row, 18, newamt.ToString)
                Dim tshow As Double
                tshow = Val(msf.get_TextMatrix(msf.Row, 18))
                Dim gqty As Double
                gqty = tot1 - tshow
                msf.set_TextMatrix(msf.Row, 20, gqty.ToString)
            Else
                txtpomsf.Visible = False
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
            End If
        ElseIf cmbpotype.Text = "Direct" Then
            ' Direct mode loads txtdesc from column 5 the same way as Indent.
            If msf.Col = 5 Then
                If msf.get_TextMatrix(msf.Row, 5) = "" Then
                    txtdesc.Text = ""
                Else
                    txtdesc.Text = msf.get_TextMatrix(msf.Row, 5)
                End If
                txtdesc.Focus()
            End If
            ' For these columns the item editors are hidden after txtpomsf is placed, so only the
            ' numeric editor stays in view.
            If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 20 Then
                SetTextBox()
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
            ElseIf msf.Col = 17 Then
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False
                SetTextBox()

                Dim tot1 As Double
                tot1 = Val(msf.get_TextMatrix(msf.Row, 14)) * Val(msf.get_TextMatrix(msf.Row, 16))

                Dim newamt As Double
                newamt = Val(msf.get_TextMatrix(msf.Row, 17)) * tot1 / 100
                msf.set_TextMatrix(msf.Row, 18, newamt.ToString)
                Dim tshow As Double
                tshow = Val(msf.get_TextMatrix(msf.Row, 18))
                Dim gqty As Double
                gqty = tot1 - tshow
                msf.set_TextMatrix(msf.Row, 20, gqty.ToString)
            ElseIf msf.Col = 2 Then

                ' The item-code editor opens only when lookup by code is selected. txtpomsf is
                ' hidden either way, so it never overlaps the item editors.
                If rbdtnitemcd.Checked = True Then
                    SetGridTextBox1()
                End If
                txtpomsf.Visible = False


            ElseIf msf.Col = 4 Then

                ' The same rule applies to column 4 with lookup by name.
                If rbdtnitemnm.Checked = True Then
                    SetGridTextBox2()
                End If
                txtpomsf.Visible = False

            Else

                ' Clicking any other column hides all three grid editors.
                txtpomsf.Visible = False
                gridtxtitemcode.Visible = False
                gridtxtitemname.Visible = False

            End If
        End If
    End Sub

End Class
End Namespace
