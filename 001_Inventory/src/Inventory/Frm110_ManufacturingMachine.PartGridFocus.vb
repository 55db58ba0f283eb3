' Drives keyboard-led editing of the item grids on the manufacturing machine form, and loads a
' chosen machine with its item lists. Pressing Enter in one of the floating editors (a part-number
' lookup, a name lookup or a plain text box) does three things. It writes the editor's text into
' the current MSF2 cell, and during a lookup it fills the item's number or name and its unit from
' MstItm. It then steps to the next column and shows the editor that suits that column. TC1's
' Enter key opens the lookup editor on whichever grid the selected tab shows, and each editor is
' made visible on Enter and hidden on Leave. Clicking a row in dgvitem reads that machine from
' MstItm and refills MSF, MSF1 and MSF2 from MstMACL. All queries share the form's cn, cmd, sql,
' dr and dr1, and each opens cn only after closing it.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles Enter in the part-number editor over MSF2. The typed text goes into the current cell
    ''' first, so an empty entry clears the cell and then returns, leaving the editor where it is
    ''' with no lookup and no move.
    ''' </summary>
    Private Sub AtxtsetPNo2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = AtxtsetPNo2.TextBox1.Text
            If AtxtsetPNo2.TextBox1.Text = "" Then
                Exit Sub
            End If
            ' Only part-number mode runs a lookup here; in name mode the code goes straight to
            ' moving the cursor.
            If rbpartno.Checked = True Then
                Dim nm As New String("")
                Dim Unit As New String("")

                ' The lookup needs a part number in column 1 of the current row. Without one the
                ' user is warned and the part-number editor is reopened on column 1 of the same
                ' row, and the cursor does not move on.
                If MSF2.TextMatrix(MSF2.Row, 1) <> "" Then
                    ' This is a prefix match, so "12" also matches "120" and "1234". Only the
                    ' first row read is used; an exact match is read first, otherwise the server
                    ' decides which row that is.
                    sql = "Select ItemNmE,Unit from MstItm where CdItem like @CdItem + '%' order by case when CdItem like @CdItem then 0 else 1 end"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", AtxtsetPNo2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' If no item starts with the text, columns 2 and 4 keep what they held, and
                    ' the cursor still moves on below.
                    If dr.Read Then
                        nm = dr.GetString(0)
                        ' Because And evaluates both sides, Convert.ToString runs even on NULL,
                        ' where it yields an empty string; GetString is reached only for a
                        ' non-NULL value that is not exactly one space. So a unit of one space
                        ' becomes empty, while two spaces are copied as they are.
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then Unit = dr.GetString(1) Else Unit = ""

                        MSF2.TextMatrix(MSF2.Row, 2) = nm.ToString
                        MSF2.TextMatrix(MSF2.Row, 4) = Unit.ToString
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", , MsgTitle)
                    MSF2.Row = MSF2.Row

                    MSF2.Col = 1
                    SetATextBoxPNo2()
                    Exit Sub
                End If
            End If
            ' Enter moves through the columns in the order 1, 4, 5, then column 1 of the next row,
            ' so columns 2 and 3 are skipped. Any other column stays where it is.
            If MSF2.Col = 1 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                ' Enter on column 5 of the last row first adds a row: with Rows = 3 and Row = 2,
                ' Rows becomes 4 and the cursor goes to row 3.
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 1
            End If


            ' The editor shown follows the column now current: the part-number lookup for 1, the
            ' name lookup for 2, and the plain text box for anything else.
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else : SetTextBox2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter in the name editor over MSF2, mirroring the part-number handler with name and
    ''' number swapped. A name prefix finds the item number and unit, and the column cycle is 2, 4,
    ''' 5, then column 2 of the next row.
    ''' </summary>
    Private Sub Atxtset2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = Atxtset2.TextBox1.Text
            If Atxtset2.TextBox1.Text = "" Then
                ' Resetting TC1.Tag to 0 lets TC1_KeyPress act on Enter again; that handler
                ' ignores every key while Tag is 1.
                TC1.Tag = 0
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                Dim nm As New Integer
                Dim Unit As New String("")
                If MSF2.TextMatrix(MSF2.Row, 2) <> "" Then
                    ' There is no ORDER BY, so when several names share the prefix, the row used
                    ' is whichever the server returns first.
                    sql = "Select CdItem,Unit from MstItm where ItemNmE like @ItemNmE + '%'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        nm = dr.GetInt64(0)
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then Unit = dr.GetString(1) Else Unit = ""

                        MSF2.TextMatrix(MSF2.Row, 1) = nm.ToString
                        MSF2.TextMatrix(MSF2.Row, 4) = Unit.ToString
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", , MsgTitle)
                    MSF2.Row = MSF2.Row

                    MSF2.Col = 2
                    SetATextBox2()
                    Exit Sub
                End If
            End If
            If MSF2.Col = 2 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                ' Leaving column 4 also resets TC1.Tag, and it is the only column step in this
                ' handler that does.
                TC1.Tag = 0
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 2
            End If

            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else : SetTextBox2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter in the plain text box, used for columns 4 and 5 of MSF2. No lookup runs; the
    ''' text is stored. After column 5, a row is added at the end if needed, and the cursor wraps to
    ''' column 1 or 2 depending on which lookup mode is selected.
    ''' </summary>
    Private Sub txtset2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = txtset2.Text
            If MSF2.Col = 4 Then
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                If rbpartno.Checked = True Then
                    MSF2.Col = 1
                Else : MSF2.Col = 2
                End If
            End If

            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else : SetTextBox2()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each editor below is shown when it takes focus and hidden when it loses it, so only the one
    ''' in use floats over its grid.
    ''' </summary>
    Private Sub Atxtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Leave
        Atxtset.Visible = False
    End Sub

    Private Sub Atxtset_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Enter
        Atxtset.Visible = True
    End Sub

    Private Sub AtxtsetPNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo.Enter
        AtxtsetPNo.Visible = True
    End Sub

    Private Sub AtxtsetPNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo.Leave
        AtxtsetPNo.Visible = False
    End Sub

    Private Sub txtset_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Enter
        txtset.Visible = True
    End Sub

    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub

    Private Sub Atxtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset1.Leave
        Atxtset1.Visible = False
    End Sub

    Private Sub Atxtset1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset1.Enter
        Atxtset1.Visible = True
    End Sub

    Private Sub AtxtsetPNo1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo1.Enter
        AtxtsetPNo1.Visible = True
    End Sub

    Private Sub AtxtsetPNo1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo1.Leave
        AtxtsetPNo1.Visible = False
    End Sub

    Private Sub txtset1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.Enter
        txtset1.Visible = True
    End Sub

    Private Sub txtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.Leave
        txtset1.Visible = False
    End Sub

    Private Sub Atxtset2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset2.Leave
        Atxtset2.Visible = False
    End Sub

    Private Sub Atxtset2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset2.Enter
        Atxtset2.Visible = True
    End Sub

    Private Sub AtxtsetPNo2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo2.Enter
        AtxtsetPNo2.Visible = True
    End Sub

    Private Sub AtxtsetPNo2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo2.Leave
        AtxtsetPNo2.Visible = False
    End Sub

    Private Sub txtset2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset2.Enter
        txtset2.Visible = True
    End Sub

    Private Sub txtset2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset2.Leave
        txtset2.Visible = False
    End Sub

    ''' <summary>
    ''' Enter on the tab control opens the right editor on the grid of the selected tab, matched by
    ''' its trimmed title. Nothing happens while Tag is 1 or for a tab with any other title. With
    ''' the delete box unchecked, nothing happens either when the current column is not 1 or 2.
    ''' </summary>
    Private Sub TC1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TC1.KeyPress
        If TC1.Tag = 1 Then Exit Sub
        If Asc(e.KeyChar) = 13 Then
            If TC1.SelectedTab.Text.Trim = "Packing List Item (Group)" Then
                ' With the delete box unchecked, the cursor is put on column 1 (part-number mode)
                ' or column 2 (name mode) of the current row, and the matching lookup editor is
                ' opened.
                If chkdelete.Checked <> True Then
                    If MSF.Col = 1 Or MSF.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF.Row = MSF.Row
                            MSF.Col = 1
                            SetATextBoxPNo()
                        Else
                            MSF.Row = MSF.Row
                            MSF.Col = 2
                            SetATextBox()
                        End If
                    End If
                Else
                    ' With the delete box checked, no editor is opened; the grid itself takes
                    ' focus on row 1, column 2.
                    MSF.Row = 1
                    MSF.Col = 2
                    MSF.Select()
                End If
            ElseIf TC1.SelectedTab.Text.Trim = "Equipment Item" Then
                If chkdelete.Checked <> True Then
                    If MSF1.Col = 1 Or MSF1.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 1
                            SetATextBoxPNo1()
                        Else
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 2
                            SetATextBox1()
                        End If
                    End If
                Else
                    MSF1.Row = 1
                    MSF1.Col = 2
                    MSF1.Select()
                End If
            ElseIf TC1.SelectedTab.Text.Trim = "Other Consumable" Then
                If chkdelete.Checked <> True Then
                    If MSF2.Col = 1 Or MSF2.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF2.Row = MSF2.Row
                            MSF2.Col = 1
                            SetATextBoxPNo2()
                        Else
                            MSF2.Row = MSF2.Row
                            MSF2.Col = 2
                            SetATextBox2()
                        End If
                    End If
                Else
                    MSF2.Row = 1
                    MSF2.Col = 2
                    MSF2.Select()
                End If
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes the part-number dropdown to its rows at 20 pixels each, plus room for three more,
    ''' capped at 165. Two rows give h = (2 + 3) * 20 = 100, so the list is 60 high and the control
    ''' 80. Five rows give 160, still under the cap. Six rows give 180, so the control is fixed at
    ''' 165 and the list at 140.
    ''' </summary>
    Private Sub Atxtset_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.TTextChanged
        Atxtset.DataGridView1.Columns(0).Width = 120
        Dim h As Integer = Convert.ToInt32(Me.Atxtset.DataGridView1.Rows.Count + 3) * 20
        Atxtset.DataGridView1.Visible = True
        If h > 165 Then
            Atxtset.Height = 165
            Atxtset.DataGridView1.Height = 140
        Else : Atxtset.DataGridView1.Height = h - 40 : Atxtset.Height = h - 20
        End If
    End Sub

    ''' <summary>
    ''' Clicking a row of dgvitem loads that machine into the edit fields and its three item lists
    ''' into the grids.
    ''' </summary>
    Private Sub dgvitem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellClick
        ' Row index -1 is the column header, which holds no machine.
        If e.RowIndex < 0 Then Exit Sub
        lblmode.Text = "EDIT MODE"
        TC1.Tag = 0
        Dim id As String
        ' The machine's CdItem is read from the row's third cell.
        id = dgvitem.Rows(e.RowIndex).Cells(2).Value
        sql = "select CdItem,ItemNo,ItemNmE,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5 from MstItm where CdItem=@CdItem and data='MAC'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", id)
        dr = cmd.ExecuteReader
        ' If no MAC row matches, the text boxes keep what they showed before.
        If dr.Read Then
            ' A field is written only when the value is neither NULL nor a single space. Otherwise
            ' the text box is cleared.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then txtcdmachine.Text = dr.GetInt64(0).ToString Else txtcdmachine.Text = ""
            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then txtmachineno.Text = dr.GetString(1) Else txtmachineno.Text = ""
            If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then txtname.Text = dr.GetString(2) Else txtname.Text = ""
            If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then txtsaledesc.Text = dr.GetString(3) Else txtsaledesc.Text = ""
            If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then txtweight.Text = dr.GetDouble(4) Else txtweight.Text = ""
            If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then txtsize.Text = dr.GetString(5) Else txtsize.Text = ""
            If Convert.ToString(dr.GetValue(6)) <> " " And Not IsDBNull(dr.GetValue(6)) Then txtspec1.Text = dr.GetString(6) Else txtspec1.Text = ""
            If Convert.ToString(dr.GetValue(7)) <> " " And Not IsDBNull(dr.GetValue(7)) Then txtspec2.Text = dr.GetString(7) Else txtspec2.Text = ""
            If Convert.ToString(dr.GetValue(8)) <> " " And Not IsDBNull(dr.GetValue(8)) Then txtspec3.Text = dr.GetString(8) Else txtspec3.Text = ""
            If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then txtspec4.Text = dr.GetString(9) Else txtspec4.Text = ""
            If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then txtspec5.Text = dr.GetString(10) Else txtspec5.Text = ""


        End If
        ' Cutting the grid to one row drops the previous machine's lines; growing it back to two
        ' gives one empty row to start filling.
        MSF.Rows = 1
        MSF.Rows = 2
        ' Packing lines (Data 'PAK') take their name and column 4 text from the PRODUCT GROUP
        ' entry in MstGen whose MstID equals the part number, not from MstItm. The inner joins
        ' leave out any line without such an entry.
        sql = "SELECT MstMACL.PartNo, MstGen.Name, MstMACL.Type, MstGen.Det1Eng, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstGen ON MstMACL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstMACL.CdItem = MstItm.CdItem where MstMACL.Data = 'PAK' AND MstGen.MstName = 'PRODUCT GROUP' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", id)
        ' dr is still open from the machine query; closing cn ends it, so a new reader can run on
        ' the same connection.
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        Dim nm As New String("")
        Dim qt As Double
        Dim at As Double
        Dim aun As Long
        While dr1.Read
            ' Column 0 gets the row number. Columns 1 to 7 take part number, name, type, unit or
            ' detail, quantity, amount and AutoNo. A NULL or single-space value leaves that cell
            ' as it is.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                nm = dr1.GetInt64(0)
                MSF.TextMatrix(MSF.Row, 1) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                nm = dr1.GetString(1)
                MSF.TextMatrix(MSF.Row, 2) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                nm = dr1.GetString(2)
                MSF.TextMatrix(MSF.Row, 3) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                nm = dr1.GetString(3)
                MSF.TextMatrix(MSF.Row, 4) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                qt = dr1.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 5) = qt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                at = dr1.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 6) = at.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                aun = dr1.GetInt64(6)
                nm = aun.ToString
                MSF.TextMatrix(MSF.Row, 7) = nm.ToString
            End If
            ' Each record appends a row and moves down, so the grid ends with one spare row for
            ' new entry; two records take Rows from 2 to 4.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While

        MSF1.Rows = 1
        MSF1.Rows = 2
        ' Equipment lines (Data 'EQP') take their name from MstItm and their unit from MstMACL.
        ' Lines whose part number has no MstItm item are left out by the inner join.
        sql = "SELECT MstMACL.PartNo, MstItm.ItemNmE, MstMACL.Type, MstMACL.Unit, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstItm ON MstMACL.PartNo = MstItm.CdItem where MstMACL.Data = 'EQP' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", id)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader

        While dr1.Read
            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                nm = dr1.GetInt64(0)
                MSF1.TextMatrix(MSF1.Row, 1) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                nm = dr1.GetString(1)
                MSF1.TextMatrix(MSF1.Row, 2) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                nm = dr1.GetString(2)
                MSF1.TextMatrix(MSF1.Row, 3) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                nm = dr1.GetString(3)
                MSF1.TextMatrix(MSF1.Row, 4) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                qt = dr1.GetDouble(4)
                MSF1.TextMatrix(MSF1.Row, 5) = qt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                at = dr1.GetDouble(5)
                MSF1.TextMatrix(MSF1.Row, 6) = at.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                aun = dr1.GetInt64(6)
                nm = aun.ToString
                MSF1.TextMatrix(MSF1.Row, 7) = nm.ToString
            End If
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1
        End While

        MSF2.Rows = 1
        MSF2.Rows = 2
        ' Other consumables (Data 'OTH') are read the same way as equipment lines and fill MSF2.
        sql = "SELECT MstMACL.PartNo, MstItm.ItemNmE, MstMACL.Type, MstMACL.Unit, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstItm ON MstMACL.PartNo = MstItm.CdItem where MstMACL.Data = 'OTH' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", id)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader

        While dr1.Read
            MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                nm = dr1.GetInt64(0)
                MSF2.TextMatrix(MSF2.Row, 1) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                nm = dr1.GetString(1)
                MSF2.TextMatrix(MSF2.Row, 2) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                nm = dr1.GetString(2)
                MSF2.TextMatrix(MSF2.Row, 3) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                nm = dr1.GetString(3)
                MSF2.TextMatrix(MSF2.Row, 4) = nm.ToString
            End If
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                qt = dr1.GetDouble(4)
                MSF2.TextMatrix(MSF2.Row, 5) = qt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                at = dr1.GetDouble(5)
                MSF2.TextMatrix(MSF2.Row, 6) = at.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                aun = dr1.GetInt64(6)
                nm = aun.ToString
                MSF2.TextMatrix(MSF2.Row, 7) = nm.ToString
            End If
            MSF2.Rows = MSF2.Rows + 1
            MSF2.Row = MSF2.Row + 1
        End While
        ' Only the last reader is closed here; the earlier ones ended when cn was closed before
        ' each new query.
        dr1.Close()
        cn.Close()
        ' Save and delete are enabled unless the user's Edit or Del right is 0.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        txtmachineno.Focus()
    End Sub
End Class
End Namespace
