' Drives keyboard entry in three grids on the tab control TC1: MSF on the "Row Material Item
' (Group)" tab, MSF1 on "Direct Item" and MSF2 on "Packing List Item". Each grid is edited through
' floating editors: a part-number editor for column 1, a name editor for column 2 and a plain text
' box for the other columns. On Enter, an editor writes its text into the current cell and may
' look up the item in MstGen or MstItm to fill neighbouring columns. It then moves to the next
' column in a fixed order, appends a row when leaving the last column of the last row, and reopens
' the editor that matches the new column. All queries share the form-level sql, cmd, cn and dr
' fields. TC1.Tag is a flag that decides whether TC1_KeyPress handles Enter.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

#Region "PartNo"
    ''' <summary>
    ''' Enter handler for the part-number editor on MSF. In part-number mode it fills the name
    ''' (column 2) and Det1Eng (column 4) from the product group whose MstId equals the typed text,
    ''' then walks columns 1 → 4 → 5 → next row's column 1.
    ''' </summary>
    Private Sub AtxtsetPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo.TKeyPress
        ' Character 13 is the carriage return sent by the Enter key. Every other key is left to
        ' the editor.
        If Asc(e.KeyChar) = 13 Then
            Dim cdItem As String
            Dim cdName As String
            ' The typed text lands in the current cell before any check, so an empty entry also
            ' empties the cell before focus returns to TC1.
            MSF.Text = AtxtsetPNo.TextBox1.Text
            If AtxtsetPNo.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If
            If rbpartno.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 1) <> "" Then
                    ' Only the first matching row is read. If nothing matches, columns 2 and 4
                    ' keep whatever they held.
                    sql = "select Name,Det1Eng from MstGen where MstName='PRODUCT GROUP' and MstId=@MstId"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MstId", AtxtsetPNo.TextBox1.Text)
                    ' Closing first means Open never runs on a connection that an earlier handler
                    ' left open, which would throw.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        cdItem = dr.GetString(0)
                        cdName = dr.GetString(1)
                        MSF.TextMatrix(MSF.Row, 2) = cdItem.ToString()
                        MSF.TextMatrix(MSF.Row, 4) = cdName.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 1
                    Call SetATextBoxPNo()
                    Exit Sub
                End If
            End If
            ' Columns 2 and 3 are skipped in this walk because column 2 is filled by the lookup
            ' above. Any other column stays as it is, and the dispatch below reopens the editor on
            ' it.
            If MSF.Col = 1 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                ' Leaving column 5 of the last row (index Rows - 1) appends a row first. For
                ' example, with Rows = 4 and Row = 3, Rows becomes 5, and the cursor goes to row
                ' 4, column 1.
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 1
            End If
            ' The same dispatch appears in every handler of this grid: column 1 gets the
            ' part-number editor, column 2 the name editor, and any other column the plain text
            ' box.
            If MSF.Col = 1 Then
                Call SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                Call SetATextBox()
            Else
                Call SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each editor is shown while it has focus and hidden when it loses focus, so only the editor
    ''' of the active cell is visible.
    ''' </summary>
    Private Sub AtxtsetPNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo.Enter
        AtxtsetPNo.Visible = True
    End Sub
    Private Sub AtxtsetPNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo.Leave
        AtxtsetPNo.Visible = False
    End Sub
#End Region

#Region "Group"
    ''' <summary>
    ''' Enter handler for the name editor on MSF. In name mode it finds the product group whose Name
    ''' equals the typed text exactly and writes its MstId to column 1, Det1Eng to column 4 and
    ''' MstId again to column 8. It then walks columns 2 → 4 → 5 → next row's column 2.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim iMstId As Integer
            Dim cdItem As String
            Dim iMstItmId As Integer
            MSF.Text = Atxtset.TextBox1.Text
            If Atxtset.TextBox1.Text = "" Then
                ' Resetting the flag lets TC1_KeyPress react to the next Enter once focus is back
                ' on the tab control.
                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 2) <> "" Then
                    ' MstId is selected twice, so columns 1 and 8 get the same value.
                    sql = "select MstId,Det1Eng,MstID from MstGen where MstName='PRODUCT GROUP' and name=@Name"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Name", Atxtset.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        iMstId = dr.GetInt32(0)
                        cdItem = dr.GetString(1)
                        iMstItmId = dr.GetInt32(2)
                        MSF.TextMatrix(MSF.Row, 1) = iMstId.ToString
                        MSF.TextMatrix(MSF.Row, 4) = cdItem.ToString()
                        MSF.TextMatrix(MSF.Row, 8) = iMstItmId.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 2
                    Call SetATextBox()
                    Exit Sub
                End If
            End If
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                ' Tag is reset again on the step into column 5.
                TC1.Tag = 0
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 2
            End If
            If MSF.Col = 1 Then
                Call SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                Call SetATextBox()
            Else
                Call SetTextBox()
            End If
        End If
    End Sub
    Private Sub Atxtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Leave
        Atxtset.Visible = False
    End Sub
    Private Sub Atxtset_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Enter
        Atxtset.Visible = True
    End Sub

#End Region

#Region "ItemName"
    ''' <summary>
    ''' Enter handler for the plain editor on MSF, which only stores text. From column 5 it starts
    ''' the next row at column 1 or 2, depending on which entry mode is selected.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtset.Text
            If MSF.Col = 4 Then
                TC1.Tag = 0
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                If rbpartno.Checked = True Then
                    MSF.Col = 1
                Else
                    MSF.Col = 2
                End If
            End If
            If MSF.Col = 1 Then
                Call SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                Call SetATextBox()
            Else
                Call SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' As with the other editors, visibility follows focus.
    ''' </summary>
    Private Sub txtset_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Enter
        txtset.Visible = True
    End Sub
    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub
#End Region

#Region "Direct Item"

#Region "PartNo_Direct"
    ''' <summary>
    ''' Enter handler for the part-number editor on MSF1. It looks up MstItm by exact CdItem and
    ''' writes ItemNmE to column 2 and Unit to column 4. A NULL Unit becomes '' in the query itself.
    ''' It then walks columns 1 → 4 → 5 → next row's column 1.
    ''' </summary>
    Private Sub AtxtsetPNo1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim cditem As String
            Dim itmname As String
            MSF1.Text = AtxtsetPNo1.TextBox1.Text
            If AtxtsetPNo1.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If
            If rbpartno.Checked = True Then
                ' Column 1 here is the cell written just above.
                If MSF1.TextMatrix(MSF1.Row, 1) <> "" Then
                    sql = "Select ItemNmE,isnull(Unit,'') from MstItm where CdItem=@MstId"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MstId", AtxtsetPNo1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        cditem = dr.GetString(0)
                        itmname = dr.GetString(1)
                        MSF1.TextMatrix(MSF1.Row, 2) = cditem.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = itmname.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 1
                    Call SetATextBoxPNo1()
                    Exit Sub
                End If
            End If
            If MSF1.Col = 1 Then
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                MSF1.Col = 5

            ElseIf MSF1.Col = 5 Then
                If MSF1.Row = MSF1.Rows - 1 Then
                    MSF1.Rows = MSF1.Rows + 1
                End If
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 1
            End If
            If MSF1.Col = 1 Then
                Call SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                Call SetATextBox1()
            Else
                Call SetTextBox1()
            End If

        End If
    End Sub
    Private Sub AtxtsetPNo1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo1.Enter
        AtxtsetPNo1.Visible = True
    End Sub
    Private Sub AtxtsetPNo1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo1.Leave
        AtxtsetPNo1.Visible = False
    End Sub
#End Region

#Region "Itm_Direct"
    ''' <summary>
    ''' Enter handler for the name editor on MSF1. It resolves the typed name to a CdItem in two
    ''' queries and writes ItemNo to column 1, Unit to column 4 and CdItem to column 8.
    ''' </summary>
    Private Sub Atxtset1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim cditem As String
            Dim itemnm As String
            Dim itemnme As String
            MSF1.Text = Atxtset1.TextBox1.Text
            If Atxtset1.TextBox1.Text = "" Then
                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF1.TextMatrix(MSF1.Row, 2) <> "" Then
                    ' The first query matches the exact name among items with ChkActInact = 0 and
                    ' Approve = '1'. If no row matches, the handler warns, reopens the name editor
                    ' on column 2 and stops.
                    sql = "select cditem from mstitm where ChkActInact=0  and MstItm.Approve='1' And ItemNmE =@ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        ' A NULL or single-space CdItem is stored as 0. Otherwise the 64-bit value
                        ' is kept as its text, because cditem is a String.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            cditem = dr.GetInt64(0)
                        Else
                            cditem = 0
                        End If

                    Else
                        ' The connection is closed before the modal message box, so it is not held
                        ' open while the box waits.
                        cn.Close()
                        MsgBox("Please Enter Valid Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 2
                        Call SetATextBox1()
                        Exit Sub
                    End If
                    cn.Close()
                    ' The second query keys on the CdItem just found plus a prefix match on the
                    ' name. It does not repeat the active and approved filter. If it returns no
                    ' row, columns 1, 4 and 8 are left unchanged.
                    sql = "Select ItemNo,Unit from MstItm where cditem=@CdItem and  ItemNmE like @ItemNmE + '%'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", cditem)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        itemnm = dr.GetString(0)

                        ' A NULL or single-space Unit becomes an empty cell in column 4.
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            itemnme = dr.GetString(1)

                        Else
                            itemnme = ""
                        End If
                        MSF1.TextMatrix(MSF1.Row, 1) = itemnm.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = itemnme.ToString()
                        MSF1.TextMatrix(MSF1.Row, 8) = cditem.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 2
                    Call SetATextBox1()
                    Exit Sub
                End If
            End If
            ' Unlike MSF, this grid steps through column 3 as well: 2 → 3 → 4 → 5 → next row's
            ' column 2.
            If MSF1.Col = 2 Then
                MSF1.Col = 3
            ElseIf MSF1.Col = 3 Then
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                TC1.Tag = 0
                MSF1.Col = 5

            ElseIf MSF1.Col = 5 Then
                If MSF1.Row = MSF1.Rows - 1 Then
                    MSF1.Rows = MSF1.Rows + 1
                End If
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 2


            End If
            If MSF1.Col = 1 Then
                Call SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                Call SetATextBox1()
            Else
                Call SetTextBox1()
            End If
        End If
    End Sub
    Private Sub Atxtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset1.Leave
        Atxtset1.Visible = False
    End Sub
    Private Sub Atxtset1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset1.Enter
        Atxtset1.Visible = True
    End Sub

#End Region

#Region "Itm_Desc_Direct"

    ''' <summary>
    ''' Enter handler for the plain editor on MSF1. It walks columns 3 → 4 → 9 and treats column 9
    ''' as a gate.
    ''' </summary>
    Private Sub txtset1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = txtset1.Text
            If MSF1.Col = 3 Then
                TC1.Tag = 0
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                ' From column 4 the cursor jumps straight to column 9, skipping columns 5 to 8.
                MSF1.Col = 9
            ElseIf MSF1.Col = 9 Then
                ' Only "C" or "P" in column 9 lets the cursor leave the row. Any other value, such
                ' as "X", keeps the editor on column 9 until one of those is entered. After "C" or
                ' "P", the next row starts at column 1 or 2 depending on the entry mode.
                If MSF1.TextMatrix(MSF1.Row, 9) = "C" Or MSF1.TextMatrix(MSF1.Row, 9) = "P" Then
                    If MSF1.Row = MSF1.Rows - 1 Then
                        MSF1.Rows = MSF1.Rows + 1
                    End If
                    MSF1.Row = MSF1.Row + 1
                    If rbpartno.Checked = True Then
                        MSF1.Col = 1
                    Else
                        MSF1.Col = 2
                    End If
                Else
                    MSF1.Col = 9
                End If
            End If
            If MSF1.Col = 1 Then
                Call SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                Call SetATextBox1()
            Else
                Call SetTextBox1()
            End If
        End If
    End Sub
    Private Sub txtset1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.Enter
        txtset1.Visible = True
    End Sub
    Private Sub txtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.Leave
        txtset1.Visible = False
    End Sub

#End Region

#End Region

#Region "PackingList"

#Region "PackingList_PartNo"

    ''' <summary>
    ''' Enter handler for the part-number editor on MSF2. Unlike the other grids, an empty entry
    ''' just stops without moving focus back to TC1.
    ''' </summary>
    Private Sub AtxtsetPNo2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo2.TKeyPress

        If Asc(e.KeyChar) = 13 Then
            Dim cditem As String
            Dim itmname As String
            MSF2.Text = AtxtsetPNo2.TextBox1.Text
            If AtxtsetPNo2.TextBox1.Text = "" Then
                Exit Sub
            End If
            If rbpartno.Checked = True Then
                If MSF2.TextMatrix(MSF2.Row, 1) <> "" Then
                    ' Here the part number is a prefix match on CdItem and the first row wins. For
                    ' example, "12" matches items "12", "120" and "1234", and the shortest code, the
                    ' exact one when present, is read first. ItemNmE goes to column 2 and Unit to
                    ' column 4.
                    sql = "Select ItemNmE,Unit from MstItm where CdItem like @CdItem + '%' order by len(CdItem)"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", AtxtsetPNo2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        cditem = dr.GetString(0)


                        ' A NULL or single-space Unit becomes an empty cell in column 4.
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            itmname = dr.GetString(1)

                        Else
                            itmname = ""
                        End If
                        MSF2.TextMatrix(MSF2.Row, 2) = cditem.ToString()
                        MSF2.TextMatrix(MSF2.Row, 4) = itmname.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = MSF2.Row
                    MSF2.Col = 1
                    Call SetATextBoxPNo2()
                    Exit Sub
                End If
            End If
            ' The walk is columns 1 → 4 → 5 → next row's column 1, the same as the other
            ' part-number editors.
            If MSF2.Col = 1 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                MSF2.Col = 5

            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then
                    MSF2.Rows = MSF2.Rows + 1
                End If
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 1
            End If
            If MSF2.Col = 1 Then
                Call SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                Call SetATextBox2()
            Else
                Call SetTextBox2()
            End If
        End If

    End Sub
    Private Sub AtxtsetPNo2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo2.Enter
        AtxtsetPNo2.Visible = True
    End Sub
    Private Sub AtxtsetPNo2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo2.Leave
        AtxtsetPNo2.Visible = False
    End Sub

#End Region

#Region "PackingList_Itm"

    ''' <summary>
    ''' Enter handler for the name editor on MSF2. It runs the same two-step name-to-CdItem lookup
    ''' as the Direct Item grid, writing ItemNo to column 1, Unit to column 4 and CdItem to column
    ''' 8.
    ''' </summary>
    Private Sub Atxtset2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim cditem As String
            Dim itemnm As String
            Dim itemnme As String
            MSF2.Text = Atxtset2.TextBox1.Text
            If Atxtset2.TextBox1.Text = "" Then
                TC1.Tag = 0
                ' An empty name ends entry on this grid by moving focus to btnsave1 rather than to
                ' TC1.
                btnsave1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF2.TextMatrix(MSF2.Row, 2) <> "" Then
                    ' If no active, approved item has exactly this name, the handler warns and
                    ' reopens the name editor on column 2.
                    sql = "select cditem from mstitm where ChkActInact=0  and MstItm.Approve='1' And ItemNmE =@ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            cditem = dr.GetInt64(0)
                        Else
                            cditem = 0
                        End If

                    Else
                        cn.Close()
                        MsgBox("Please Enter Valid Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF2.Row = MSF2.Row
                        MSF2.Col = 2
                        Call SetATextBox2()
                        Exit Sub
                    End If
                    cn.Close()
                    ' The prefix match runs only within the CdItem found above. If no row is
                    ' found, the row's columns 1, 4 and 8 are left unchanged.
                    sql = "Select ItemNo,Unit from MstItm where cditem=@CdItem and  ItemNmE like @ItemNmE + '%'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", cditem)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read() Then
                        itemnm = dr.GetString(0)

                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            itemnme = dr.GetString(1)

                        Else
                            itemnme = ""
                        End If
                        MSF2.TextMatrix(MSF2.Row, 1) = itemnm.ToString()
                        MSF2.TextMatrix(MSF2.Row, 4) = itemnme.ToString()
                        MSF2.TextMatrix(MSF2.Row, 8) = cditem.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = MSF2.Row
                    MSF2.Col = 2
                    Call SetATextBox2()
                    Exit Sub
                End If
            End If
            ' The walk is columns 2 → 3 → 4 → 5 → next row's column 2.
            If MSF2.Col = 2 Then
                MSF2.Col = 3

            ElseIf MSF2.Col = 3 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                TC1.Tag = 0
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then
                    MSF2.Rows = MSF2.Rows + 1
                End If
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 2
            End If

            If MSF2.Col = 1 Then
                Call SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                Call SetATextBox2()
            Else
                Call SetTextBox2()
            End If
        End If
    End Sub
    Private Sub Atxtset2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset2.Leave
        Atxtset2.Visible = False
    End Sub
    Private Sub Atxtset2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset2.Enter
        Atxtset2.Visible = True
    End Sub

#End Region

#Region "PackingList_Itm_Desc"

    ''' <summary>
    ''' Enter handler for the plain editor on MSF2. It walks columns 3 → 4 → 5, and from column 5 it
    ''' starts the next row at column 1 or 2 depending on the entry mode.
    ''' </summary>
    Private Sub txtset2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = txtset2.Text
            If MSF2.Col = 3 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                TC1.Tag = 0
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then
                    MSF2.Rows = MSF2.Rows + 1
                End If
                MSF2.Row = MSF2.Row + 1
                If rbpartno.Checked = True Then
                    MSF2.Col = 1
                Else
                    MSF2.Col = 2
                End If
            End If
            If MSF2.Col = 1 Then
                Call SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                Call SetATextBox2()
            Else
                Call SetTextBox2()
            End If
        End If
    End Sub
    Private Sub txtset2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset2.Enter
        txtset2.Visible = True
    End Sub
    Private Sub txtset2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset2.Leave
        txtset2.Visible = False
    End Sub
#End Region

#End Region

#Region "Tabcontrol"
    ''' <summary>
    ''' While Tag is 1, the tab control ignores all keys. The editor handlers reset Tag to 0 at the
    ''' points where focus can return here.
    ''' </summary>
    Private Sub TC1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TC1.KeyPress
        If TC1.Tag = 1 Then Exit Sub
        If Asc(e.KeyChar) = 13 Then
            ' The grid is chosen by the selected tab's trimmed caption, so renaming a tab without
            ' updating these strings silently disables this handler for that tab.
            If TC1.SelectedTab.Text.Trim = "Row Material Item (Group)" Then
                ' Outside delete mode, Enter reopens the entry editor on the current row, but only
                ' when the grid sits on column 1 or 2. It uses column 1 in part-number mode and
                ' column 2 otherwise.
                If chkdelete.Checked = False Then
                    If MSF.Col = 1 Or MSF.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF.Row = MSF.Row
                            MSF.Col = 1
                            Call SetATextBoxPNo()
                        Else
                            MSF.Row = MSF.Row
                            MSF.Col = 2
                            Call SetATextBox()
                        End If
                    End If
                Else
                    ' In delete mode no editor is opened. The grid itself gets focus at row 1,
                    ' column 2.
                    MSF.Row = 1
                    MSF.Col = 2
                    MSF.Select()
                End If
            ElseIf TC1.SelectedTab.Text.Trim = "Direct Item" Then
                If chkdelete.Checked = False Then
                    If MSF1.Col = 1 Or MSF1.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 1
                            Call SetATextBoxPNo1()
                        Else
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 2
                            Call SetATextBox1()
                        End If
                    End If
                Else
                    MSF1.Row = 1
                    MSF1.Col = 2
                    MSF1.Select()

                End If
            ElseIf TC1.SelectedTab.Text.Trim = "Packing List Item" Then
                If chkdelete.Checked = False Then
                    If MSF2.Col = 1 Or MSF2.Col = 2 Then
                        If rbpartno.Checked = True Then
                            MSF2.Row = MSF2.Row
                            MSF2.Col = 1
                            Call SetATextBoxPNo2()
                        Else
                            MSF2.Row = MSF2.Row
                            MSF2.Col = 2
                            Call SetATextBox2()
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
#End Region

    ''' <summary>
    ''' Sizes the name editor's drop-down list to its row count at 20 pixels per row plus 3 rows of
    ''' padding, capped at a 165-pixel control with a 140-pixel list. For example, 2 rows give l =
    ''' 100, so the list gets 60 and the control 80. 6 rows give 180, which is over the cap.
    ''' </summary>
    Private Sub Atxtset_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.TTextChanged
        Atxtset.DataGridView1.Columns(0).Width = 120
        Dim l As Integer = Convert.ToInt32(Atxtset.DataGridView1.Rows.Count + 3) * 20
        Atxtset.DataGridView1.Visible = True
        If l > 165 Then
            Atxtset.Height = 165
            Atxtset.DataGridView1.Height = 140
        Else
            Atxtset.DataGridView1.Height = l - 40
            Atxtset.Height = l - 20
        End If
        ' Column 0 ends up as wide as the editor's text box, and column 1 gets a fixed 100 pixels.
        Atxtset.DataGridView1.Columns(0).Width = Atxtset.TextBox1.Width
        Atxtset.DataGridView1.Columns(1).Width = 100

    End Sub

    ''' <summary>
    ''' Enter in the equipment number box moves on to the name box.
    ''' </summary>
    Private Sub txtequipmentno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtequipmentno.KeyPress
        If Asc(e.KeyChar) = 13 Then txtname.Focus()
    End Sub
End Class
End Namespace
