' Backs the item grid MSF on the purchase form. It looks up item stock and details from the
' database, picks a cell editor when a cell is clicked, and moves between columns when Enter is
' pressed in the floating TxtSet editor. Enter writes the editor text into the current cell and
' checks quantity, rate and, for pesticide purchases, an expiry month/year. It then advances in a
' fixed column order that depends on cbpurchasetype and cbimtoimvat, adding a row after column 38.
' Database work shares the form-level cn, cmd, dr, dr1 and sql, and each method closes cn when it
' finishes.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills column 41 of every data row with the item's CurrStock, found by the item code in
    ''' column 0; row 0 is the header and is skipped.
    ''' </summary>
    Private Sub fillcurrstock1()
        For i = 1 To MSF.Rows - 1
            If MSF.TextMatrix(i, 0) <> "" Then
                Dim icode As Integer
                ' Column 0 is expected to hold a numeric item code. Rows whose code converts to 0
                ' are skipped and keep whatever is already in column 41.
                icode = MSF.TextMatrix(i, 0)
                If icode <> 0 Then
                    Dim currstock As Double = 0
                    sql = "SELECT CurrStock FROM MstItm WHERE (cditem = '" & icode.ToString & "')"
                    cmd = New SqlCommand(sql, cn)
                    ' Closing before opening resets the shared connection, whatever state another
                    ' method left it in, so Open does not fail on an already open connection.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        ' A NULL or empty CurrStock counts as 0, and so does an item code with no
                        ' matching row, because currstock starts at 0.
                        If IsDBNull(dr.GetValue(0)) Or dr.Item(0).ToString = "" Then
                            currstock = 0
                        Else
                            currstock = dr.GetDouble(0)
                        End If
                    End If
                    cn.Close()
                    MSF.TextMatrix(i, 41) = currstock
                End If
            End If
        Next
        cn.Close()
    End Sub
    Private Sub GridtxtPurHead_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Save is disabled only when the user has neither edit nor add rights; either one alone
        ' enables it.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
    End Sub

    Private Sub GridtxtPurHead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The lookup offers only ledger names whose Accty is 'PB' and approve is '1', and it
        ' returns the LedNme field.
        GridtxtPurHead.DbQuery = " SELECT MstLedger.LedNme FROM MstLedger Where Accty='PB' and approve='1'"
        GridtxtPurHead.fieldnm = "LedNme"
    End Sub

    Private Sub MSF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        Dim i As Integer
        For i = 1 To MSF.Rows
            If MSF.Row = i Then
                v = i + 1
                g = 1
            End If
            If MSF.Col = 4 Then
                v = i
                g = 1
            End If
        Next

        ' Whatever the loop above left in v and g, they end as the current row and 1.
        v = MSF.Row
        g = 1
        ' Columns 2 and 4 use SetATextBox and column 8 uses the combo box; every other column gets
        ' the plain text editor.
        If MSF.Col = 4 Or MSF.Col = 2 Then
            SetATextBox()
        ElseIf MSF.Col = 8 Then
            SetComboBox()
        Else
            SetTextBox()
        End If
        ' Looks up the item named in column 4 of the current row, passed as a parameter, to show
        ' its name, group, sub group and stock unit in the side labels. If no item matches, the
        ' labels are cleared.
        sql = " SELECT MstItm.ItemNmE,MstItm.UnitStock, MstGen.Name AS [Item Group], MstGen_1.Name AS [Sub Group] FROM MstItm INNER JOIN  MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN  MstGen MstGen_1 ON MstItm.ItSGrCd = MstGen_1.MstID  WHERE (MstGen.MstName = 'ITEM GROUP') AND (MstGen_1.MstName = 'COMPANY NAME')  And MstItm.ItemNme= @ItemNme ORDER BY MstItm.ItemNmE"
        ' Opens cn only when it is closed, so an open connection is reused; it is closed again at
        ' the end.
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", NullStr(MSF.TextMatrix(MSF.Row, 4)))
        dr1 = cmd.ExecuteReader
        If dr1.Read = True Then
            lbLeftitemnamedisp.Text = NullStr(dr1.Item("ItemNme"))
            lbLeftitemgrpdisp.Text = NullStr(dr1.Item("Item Group"))
            lbLeftitemsubgrpdisp.Text = NullStr(dr1.Item("Sub Group"))
            lblcurrstockdisp.Text = NullStr(dr1.Item("UnitStock"))
        Else
            lbLeftitemnamedisp.Text = ""
            lbLeftitemgrpdisp.Text = ""
            lbLeftitemsubgrpdisp.Text = ""
            lblcurrstockdisp.Text = ""
        End If
        cn.Close()
    End Sub

    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet.KeyPress
        ' Only Enter (character 13) is handled; other keys reach the text box unchanged.
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = TxtSet.Text
            ' And binds tighter than Or, so this reads as an empty quantity in column 22 or a rate
            ' of "0.00" in column 24. In both cases the column is not advanced, because all
            ' navigation is in the Else branch.
            If MSF.TextMatrix(MSF.Row, 22) = "" And MSF.Col = 22 Or MSF.TextMatrix(MSF.Row, 24) = "0.00" And MSF.Col = 24 Then
                If MSF.Col = 22 Then
                    MsgBox("Please Enter The Qty !!!")
                    Exit Sub
                ElseIf MSF.Col = 24 Then
                    MsgBox("Please Enter The Rate !!!")
                Else

                End If
            Else

                ' Moves along the editable columns: 4 to 6 to 8. REGULAR and unknown purchase
                ' types jump from 8 to 20, while PESTISIDE first visits 14, 16 and 18.
                If MSF.Col = 4 Then
                    MSF.Col = 6
                ElseIf MSF.Col = 6 Then
                    MSF.Col = 8
                ElseIf MSF.Col = 8 Then
                    If cbpurchasetype.Text = "REGULAR" Then
                        MSF.Col = 20
                    ElseIf cbpurchasetype.Text = "PESTISIDE" Then
                        MSF.Col = 14
                    Else
                        MSF.Col = 20
                    End If
                ElseIf MSF.Col = 14 Then
                    MSF.Col = 16
                ElseIf MSF.Col = 16 Then
                    MSF.Col = 18
                ElseIf MSF.Col = 18 Then
                    ' For PESTISIDE, column 18 must hold a month and year as M/YYYY or MM/YYYY.
                    ' The text is checked one character at a time, and each failure shows a
                    ' message, stays on column 18, reopens the editor and exits.
                    If cbpurchasetype.Text = "PESTISIDE" Then
                        Dim p As Integer = 0
                        ' q is the length of everything after the first two characters; it is used
                        ' when a one-digit month is padded to two digits.
                        Dim q As Integer = TxtSet.Text.Length - 2
                        If TxtSet.Text.Length = 6 Or TxtSet.Text.Length = 7 Then
                            ' The loop bound reads the current length, so it grows to 7 after
                            ' padding. Example: "3/2025" (length 6) becomes "03/2025" at p = 1,
                            ' and p then runs on to 6.
                            Do Until p = TxtSet.Text.Length
                                If p = 0 Then
                                    If Asc(TxtSet.Text.Substring(p, 1)) >= 48 And Asc(TxtSet.Text.Substring(p, 1)) <= 57 Then
                                        ' The first character must be the digit 0 or 1, the tens
                                        ' place of a month, unless a slash or backslash follows it.
                                        If CDbl(TxtSet.Text.Substring(p, 1)) = 0 Or CDbl(TxtSet.Text.Substring(p, 1)) = 1 Or Asc(TxtSet.Text.Substring(1, 1)) = 92 Or Asc(TxtSet.Text.Substring(1, 1)) = 47 Then

                                        Else
                                            MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                            MSF.Col = 18
                                            SetTextBox()
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                ElseIf p = 1 Then
                                    ' Character 92 is a backslash and 47 is a slash; a hyphen is
                                    ' not accepted here. A leading "0" becomes "01", so "0/2025"
                                    ' turns into "01/2025". Any other single digit gets a "0" in
                                    ' front.
                                    If Asc(TxtSet.Text.Substring(p, 1)) = 92 Or Asc(TxtSet.Text.Substring(p, 1)) = 47 Then
                                        If TxtSet.Text.Substring(0, 1) = "0" Then
                                            TxtSet.Text = "01" & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, q)
                                        Else
                                            TxtSet.Text = "0" & TxtSet.Text.Substring(0, 1) & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, q)
                                        End If
                                    ElseIf Asc(TxtSet.Text.Substring(p, 1)) >= 48 And Asc(TxtSet.Text.Substring(p, 1)) <= 57 Then
                                        ' After a leading 0 the second digit must be 1 to 9. After
                                        ' a leading 1 it must be 0 to 2, so "12/2025" passes and
                                        ' "13/2025" fails.
                                        If TxtSet.Text.Substring(0, 1) = "0" Then
                                            If CDbl(TxtSet.Text.Substring(p, 1)) >= 1 And CDbl(TxtSet.Text.Substring(p, 1)) <= 9 Then

                                            Else
                                                MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        Else
                                            If CDbl(TxtSet.Text.Substring(p, 1)) = 0 Or CDbl(TxtSet.Text.Substring(p, 1)) = 1 Or CDbl(TxtSet.Text.Substring(p, 1)) = 2 Then

                                            Else
                                                MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                ElseIf p = 2 Then
                                    ' The third character must be a separator; the hyphen (45) is
                                    ' also allowed at this position.
                                    If Asc(TxtSet.Text.Substring(p, 1)) = 92 Or Asc(TxtSet.Text.Substring(p, 1)) = 47 Or Asc(TxtSet.Text.Substring(p, 1)) = 45 Then

                                    Else
                                        MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                Else
                                    ' From p = 3 onward, the part after the separator must be
                                    ' exactly four digits forming a year of 1900 or later. For
                                    ' "05/2025", w(1) is "2025", which passes.
                                    Dim w As String() = TxtSet.Text.Split(New Char() {"/"c, "\"c, "-"c})
                                    If w(1).Length <> 4 Then
                                        MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                    Dim yr As Integer
                                    If Integer.TryParse(w(1), yr) AndAlso yr >= 1900 Then
                                        If Asc(TxtSet.Text.Substring(p, 1)) >= 48 And Asc(TxtSet.Text.Substring(p, 1)) <= 57 Then
                                            If CDbl(TxtSet.Text.Substring(p, 1)) >= 0 And CDbl(TxtSet.Text.Substring(p, 1)) <= 9 Then

                                            Else
                                                MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        Else
                                            MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                            MSF.Col = 18
                                            SetTextBox()
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                End If
                                p = p + 1
                            Loop
                        Else
                            MsgBox("Enter The Only Month And Year", MsgBoxStyle.OkOnly, MsgTitle)
                            MSF.Col = 18
                            SetTextBox()
                            Exit Sub
                        End If
                    Else
                        MSF.Col = 20
                    End If
                    ' GridRota runs after column 18 whatever the checkbox says. When the date was
                    ' valid for PESTISIDE, MSF.Col is still 18 at this point.
                    If cbimtoimvat.Checked = True Then
                        GridRota()
                    Else
                        GridRota()
                    End If
                ElseIf MSF.Col = 20 Then
                    MSF.Col = 22
                ElseIf MSF.Col = 22 Then
                    MSF.Col = 24
                ElseIf MSF.Col = 24 Then
                    ' With cbimtoimvat checked, Enter in column 24 goes to GridRota; otherwise it
                    ' jumps straight to column 38.
                    If cbimtoimvat.Checked = True Then
                        GridRota()
                    Else
                        MSF.Col = 38
                    End If
                ElseIf MSF.Col = 26 Then
                    GridRota()
                ElseIf MSF.Col = 28 Then
                    GridRota()
                ElseIf MSF.Col = 30 Then
                    GridRota()
                ElseIf MSF.Col = 32 Then
                    GridRota()
                ElseIf MSF.Col = 34 Then
                    GridRota()
                ElseIf MSF.Col = 36 Then
                    GridRota()
                ElseIf MSF.Col = 37 Then
                    GridRota()
                ElseIf MSF.Col = 38 Then
                    ' Leaving column 38 on the last row appends a row first, so that Row + 1
                    ' exists; entry then restarts at column 4 of the next row.
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 4
                End If

                ' The editor is chosen after the column changes, so it matches the new cell. Here
                ' only column 4 gets SetATextBox, while a click also uses it for column 2.
                If MSF.Col = 4 Then
                    SetATextBox()
                ElseIf MSF.Col = 8 Then
                    SetComboBox()
                Else
                    SetTextBox()
                End If

            End If
        Else

        End If
    End Sub

    Private Sub TxtSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet.Leave
        ' Hiding the editor when it loses focus keeps it from staying over a cell the user has
        ' left.
        TxtSet.Visible = False
    End Sub
End Class
End Namespace
