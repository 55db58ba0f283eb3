' Handles keyboard and mouse editing for three flex grids, one per tab of TC1: MSF, MSF1 and MSF2.
' A click, or Enter in a grid, calls that grid's helper for the current column: SetATextBoxPNo*
' for column 1, SetATextBox* for column 2 and SetTextBox* for any other column. Pressing Enter in
' one of those editors writes its text into the current cell. It may then look the entry up in
' MstGen or MstItm to fill sibling columns, moves the cursor on (adding a row at the end) and
' reopens an editor. rbpartno and rbpartname choose whether rows are keyed by item number in
' column 1 or by name in column 2, and chkdelete stops grid events from opening editors. While
' TC1.Tag is 1, TC1_KeyPress ignores every key, and several editor handlers reset it to 0; all
' lookups reuse the form's sql, cmd, cn and dr fields.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (key code 13) on the first grid opens the editor that matches the current column.
    ''' Other keys do nothing here, and so does every key while chkdelete is checked; delete mode is
    ''' driven from TC1_KeyPress instead.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If chkdelete.Checked = False Then


            If e.keyAscii = 13 Then


                If MSF.Col = 1 Then
                    SetATextBoxPNo()
                ElseIf MSF.Col = 2 Then
                    SetATextBox()
                Else
                    SetTextBox()
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Column is forced to 2 before the dispatch, so while delete mode is off a click always
    ''' reaches SetATextBox on the clicked row; the column 1 and other-column branches are not taken
    ''' from a click.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        MSF.Col = 2

        If chkdelete.Checked = False Then

            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for MSF1: column 2 is forced first, so SetATextBox1 is the helper a click
    ''' reaches while chkdelete is unchecked.
    ''' </summary>
    Private Sub MSF1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        MSF1.Col = 2

        If chkdelete.Checked = False Then
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Enter on MSF1 dispatches by column to SetATextBoxPNo1, SetATextBox1 or SetTextBox1; keys are
    ''' ignored in delete mode.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then

                If MSF1.Col = 1 Then
                    SetATextBoxPNo1()
                ElseIf MSF1.Col = 2 Then
                    SetATextBox1()
                Else
                    SetTextBox1()
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for MSF2: column 2 is forced first, so a click reaches SetATextBox2 while
    ''' chkdelete is unchecked.
    ''' </summary>
    Private Sub MSF2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF2.ClickEvent
        MSF2.Col = 2

        If chkdelete.Checked = False Then
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else
                SetTextBox2()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Enter on MSF2 dispatches by column to SetATextBoxPNo2, SetATextBox2 or SetTextBox2; keys are
    ''' ignored in delete mode.
    ''' </summary>
    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then


                If MSF2.Col = 1 Then
                    SetATextBoxPNo2()
                ElseIf MSF2.Col = 2 Then
                    SetATextBox2()
                Else
                    SetTextBox2()
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Commits the first grid's item-number editor. The text is written into the current cell
    ''' before anything else, so the check below reads the committed value. For example, typing 17
    ''' while the cursor is in column 1 makes TextMatrix(Row, 1) equal "17", and the lookup runs.
    ''' </summary>
    Private Sub AtxtsetPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = AtxtsetPNo.TextBox1.Text
            ' An empty entry ends row entry: focus goes back to the tab control, with no lookup
            ' and no cursor move.
            If AtxtsetPNo.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If
            ' The lookup runs only in item-number mode; in name mode the entry stays as typed and
            ' only the cursor moves.
            If rbpartno.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 1) <> "" Then
                    Dim dtype, partno As String

                    ' Matches a PRODUCT GROUP row of MstGen by its id, then copies Name into
                    ' column 2 and Det1Eng into column 4. If no row matches, those cells keep
                    ' their old contents.
                    sql = "select Name,Det1Eng from MstGen where MstName='PRODUCT GROUP' and MstId=@MstId"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MstId", AtxtsetPNo.TextBox1.Text)
                    ' Closing first lets Open succeed whether or not an earlier handler left the
                    ' shared connection open, because SqlConnection.Open throws on a connection
                    ' that is already open.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then

                        ' GetString throws on a NULL value, so these reads expect both Name and
                        ' Det1Eng to be filled.
                        dtype = dr.GetString(0)
                        partno = dr.GetString(1)

                        MSF.TextMatrix(MSF.Row, 2) = dtype.ToString()
                        MSF.TextMatrix(MSF.Row, 4) = partno.ToString()
                    End If
                    cn.Close()
                Else
                    ' Reached only when column 1 of the current row is still empty. This editor's
                    ' own write prevents that while the cursor is in column 1. The cursor is set
                    ' back to column 1 and the item-number editor is reopened without moving on.
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF.Row = MSF.Row

                    MSF.Col = 1
                    SetATextBoxPNo()

                    Exit Sub
                End If
            End If

            ' Cursor order for item-number entry is column 1, then 4, then 5, then column 1 of the
            ' next row. Column 2 and other columns are left as they are, so the editor reopens on
            ' the same cell. At column 5 of the last row a row is appended first, so Row + 1 stays
            ' inside the grid.
            If MSF.Col = 1 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                MSF.Col = 1
            End If
            ' Reopens the editor for the cursor's new position, so a whole row can be filled with
            ' Enter alone.
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Commits the first grid's name editor. It mirrors the item-number handler but is keyed by
    ''' name. An empty name clears TC1.Tag, so TC1_KeyPress responds to Enter again, and returns
    ''' focus to the tab control.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = Atxtset.TextBox1.Text

            If Atxtset.TextBox1.Text = "" Then

                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 2) <> "" Then
                    Dim dtype As String
                    Dim partno As Integer
                    Dim crccode As Integer

                    ' Finds the PRODUCT GROUP row whose Name equals the entry exactly. MstId is
                    ' read twice, into column 1 and column 8, and Det1Eng goes into column 4. Both
                    ' MstId reads use GetInt32, so that column must hold a 32-bit integer.
                    sql = "select MstId,Det1Eng,MstID from MstGen where MstName='PRODUCT GROUP' and name=@name"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@name", Atxtset.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then

                        partno = dr.GetInt32(0)
                        dtype = dr.GetString(1)
                        crccode = dr.GetInt32(2)


                        MSF.TextMatrix(MSF.Row, 1) = partno.ToString()
                        MSF.TextMatrix(MSF.Row, 4) = dtype.ToString()

                        MSF.TextMatrix(MSF.Row, 8) = crccode.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF.Row = MSF.Row

                    MSF.Col = 2
                    SetATextBox()

                    Exit Sub
                End If
            End If

            ' Name-mode order is column 2, then 4, then 5, then column 2 of the next row,
            ' appending a row at the end. Moving from 4 to 5 also resets TC1.Tag to 0.
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                TC1.Tag = 0
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                MSF.Col = 2

            End If
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Commits the plain editor used for columns other than 1 and 2. From column 5 the next row
    ''' starts at column 1 or 2, depending on rbpartno, so the new row opens the key editor for the
    ''' chosen mode. Any column other than 4 or 5 keeps the cursor where it is.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtset.Text


            If MSF.Col = 4 Then
                TC1.Tag = 0
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                If rbpartno.Checked = True Then
                    MSF.Col = 1
                Else
                    MSF.Col = 2
                End If

            End If
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item-number commit for MSF1. The lookup reads MstItm by exact CdItem and puts ItemNmE in
    ''' column 2. It puts Unit in column 4; isnull turns a NULL unit into an empty string, so
    ''' GetString cannot fail on that column.
    ''' </summary>
    Private Sub AtxtsetPNo1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = AtxtsetPNo1.TextBox1.Text

            If AtxtsetPNo1.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If
            If rbpartno.Checked = True Then
                If MSF1.TextMatrix(MSF1.Row, 1) <> "" Then
                    Dim dtype, partno As String

                    sql = "Select ItemNmE,isnull(Unit,'') from MstItm where CdItem=@MstId"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MstId", AtxtsetPNo1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then

                        dtype = dr.GetString(0)
                        partno = dr.GetString(1)

                        MSF1.TextMatrix(MSF1.Row, 2) = dtype.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = partno.ToString()

                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF1.Row = MSF1.Row

                    MSF1.Col = 1
                    SetATextBoxPNo1()

                    Exit Sub
                End If
            End If

            ' From column 1 this grid moves to column 3, not 4, so the column-3 value checked by
            ' txtset1 is entered next. An editor already on column 3 leaves the cursor alone and
            ' defers to txtset1.
            If MSF1.Col = 1 Then
                MSF1.Col = 3
            ElseIf MSF1.Col = 4 Then
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then
                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 1
            End If
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Name commit for MSF1, done with two queries. The first finds the code of an active, approved
    ''' item whose ItemNmE equals the entry. If there is no match, a warning is shown and the name
    ''' editor reopens on column 2 without moving on.
    ''' </summary>
    Private Sub Atxtset1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = Atxtset1.TextBox1.Text
            If Atxtset1.TextBox1.Text = "" Then

                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF1.TextMatrix(MSF1.Row, 2) <> "" Then
                    Dim strmicno, strpartno, strpartname As String
                    sql = "select cditem from mstitm where ChkActInact=0  and MstItm.Approve='1' and ItemNmE =@ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        ' The code is kept only when it is neither DBNull nor a single space.
                        ' GetInt64 requires cditem to be stored as a 64-bit integer.
                        If System.Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            strpartname = CStr(dr.GetInt64(0))


                        Else

                            strpartname = 0
                        End If

                    Else
                        ' The connection is closed before the message box, so it is not held open
                        ' while the dialog waits for the user.
                        cn.Close()
                        MsgBox("Please Enter The Valid Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF1.Row = MSF1.Row

                        MSF1.Col = 2
                        SetATextBox1()

                        Exit Sub
                    End If
                    cn.Close()

                    ' The second query fetches ItemNo and Unit for that code and also requires the
                    ' name to start with the entry. ItemNo goes to column 1 and Unit to column 4,
                    ' empty when NULL or a single space, and the code goes to column 8. If this
                    ' query returns no row, none of those cells change.
                    sql = "Select ItemNo,Unit from MstItm where cditem=@cditem and  ItemNmE like @ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@cditem", strpartname)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text & "%")
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        strmicno = dr.GetString(0)
                        If System.Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            strpartno = dr.GetString(1)
                        Else

                            strpartno = ""
                        End If



                        MSF1.TextMatrix(MSF1.Row, 1) = strmicno.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = strpartno.ToString()


                        MSF1.TextMatrix(MSF1.Row, 8) = strpartname.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF1.Row = MSF1.Row

                    MSF1.Col = 2
                    SetATextBox1()

                    Exit Sub
                End If
            End If

            ' Name-mode order in this grid visits every column: 2, 3, 4, 5, then column 2 of the
            ' next row, adding a row at the end.
            If MSF1.Col = 2 Then
                MSF1.Col = 3
            ElseIf MSF1.Col = 3 Then
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                TC1.Tag = 0
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then
                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 2
            End If
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Commits the plain editor for MSF1. Column 3 only moves on to column 4 when the cell holds
    ''' exactly C or P. Anything else, for example X or an empty entry, keeps the cursor on column 3
    ''' so the editor reopens there until a valid value is typed.
    ''' </summary>
    Private Sub txtset1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = txtset1.Text
            If MSF1.Col = 3 Then
                If MSF1.TextMatrix(MSF1.Row, 3) = "C" Or MSF1.TextMatrix(MSF1.Row, 3) = "P" Then
                    MSF1.Col = 4
                Else
                    MSF1.Col = 3
                End If

            ElseIf MSF1.Col = 4 Then
                ' Leaving column 4 resets TC1.Tag, as in the other grids.
                TC1.Tag = 0
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then
                ' From column 5 a row is appended when needed, and the next row starts at column 1
                ' or 2 according to rbpartno.
                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                If rbpartno.Checked = True Then
                    MSF1.Col = 1
                Else
                    MSF1.Col = 2
                End If

            End If
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item-number commit for MSF2. Unlike the other two grids, an empty entry only returns and
    ''' leaves focus and TC1.Tag unchanged.
    ''' </summary>
    Private Sub AtxtsetPNo2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = AtxtsetPNo2.TextBox1.Text

            If AtxtsetPNo2.TextBox1.Text = "" Then
                Exit Sub
            End If
            If rbpartno.Checked = True Then
                If MSF2.TextMatrix(MSF2.Row, 1) <> "" Then
                    Dim nam, itemtyp As String
                    ' CdItem is matched as a prefix with LIKE, and only the first row read is
                    ' used. For example, "12" matches codes 12, 120 and 1234, and the shortest
                    ' code, the exact one when present, is read first.
                    sql = "Select ItemNmE,Unit from MstItm where CdItem like @CdItem order by len(CdItem)"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", AtxtsetPNo2.TextBox1.Text & "%")
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        nam = dr.GetString(0)
                        ' Unit is written only when it is neither DBNull nor a single space;
                        ' otherwise column 4 gets an empty string. ItemNmE is read with GetString,
                        ' so a NULL name would throw.
                        If System.Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            itemtyp = dr.GetString(1)
                        Else

                            itemtyp = ""
                        End If

                        MSF2.TextMatrix(MSF2.Row, 2) = nam.ToString()
                        MSF2.TextMatrix(MSF2.Row, 4) = itemtyp.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = MSF2.Row

                    MSF2.Col = 1
                    SetATextBoxPNo2()

                    Exit Sub
                End If
            End If

            ' Same order as the first grid: column 1, 4, 5, then column 1 of the next row,
            ' appending a row at the end.
            If MSF2.Col = 1 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 1
            End If
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else
                SetTextBox2()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Name commit for MSF2, with the same two-query lookup as Atxtset1: an exact active, approved
    ''' name gives the code, then ItemNo, Unit and the code fill columns 1, 4 and 8. An empty entry
    ''' resets TC1.Tag and moves focus to txtspec1 instead of the tab control.
    ''' </summary>
    Private Sub Atxtset2_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = Atxtset2.TextBox1.Text

            If Atxtset2.TextBox1.Text = "" Then

                TC1.Tag = 0
                txtspec1.Focus()
                Exit Sub
            End If
            If rbpartname.Checked = True Then
                If MSF2.TextMatrix(MSF2.Row, 2) <> "" Then
                    Dim strmicno, strpartno, strpartname As String
                    sql = "select cditem from mstitm where ChkActInact=0  and MstItm.Approve='1' and ItemNmE =@ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset2.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        If System.Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            strpartname = CStr(dr.GetInt64(0))


                        Else

                            strpartname = 0
                        End If

                    Else
                        ' An unknown name closes the connection, warns and reopens the name editor
                        ' on column 2 of the same row.
                        cn.Close()
                        MsgBox("Please Enter The Valid Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF2.Row = MSF2.Row

                        MSF2.Col = 2
                        SetATextBox2()

                        Exit Sub
                    End If
                    cn.Close()

                    sql = "Select ItemNo,Unit from MstItm where cditem=@cditem and  ItemNmE like @ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@cditem", strpartname)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset2.TextBox1.Text & "%")
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() Then
                        strmicno = dr.GetString(0)
                        If System.Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            strpartno = dr.GetString(1)
                        Else

                            strpartno = ""
                        End If


                        MSF2.TextMatrix(MSF2.Row, 1) = strmicno.ToString()
                        MSF2.TextMatrix(MSF2.Row, 4) = strpartno.ToString()


                        MSF2.TextMatrix(MSF2.Row, 8) = strpartname.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = MSF2.Row

                    MSF2.Col = 2
                    SetATextBox2()

                    Exit Sub
                End If
            End If

            ' Name-mode order here skips column 3: 2, 4, 5, then column 2 of the next row.
            If MSF2.Col = 2 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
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
            Else
                SetTextBox2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Plain editor commit for MSF2. Column 4 moves to 5 and resets TC1.Tag. Column 5 starts the
    ''' next row at column 1 or 2 according to rbpartno, and other columns keep the cursor in place.
    ''' </summary>
    Private Sub txtset2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = txtset2.Text
            If MSF2.Col = 4 Then
                TC1.Tag = 0
                MSF2.Col = 5
            ElseIf MSF2.Col = 5 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                If rbpartno.Checked = True Then
                    MSF2.Col = 1
                Else
                    MSF2.Col = 2
                End If

            End If
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else
                SetTextBox2()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Every editor is shown on Enter and hidden on Leave, so only the editor that has focus is
    ''' visible over its grid.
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
    ''' Enter on the tab control restarts entry in the grid of the selected tab. The tab is
    ''' identified by its trimmed caption, so changing a tab's text stops that tab from responding.
    ''' While TC1.Tag is 1 every key is ignored here; the editor handlers set it back to 0.
    ''' </summary>
    Private Sub TC1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TC1.KeyPress
        If TC1.Tag = 1 Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 13 Then

            If TC1.SelectedTab.Text.Trim = "Row Material Item (Group)" Then
                If chkdelete.Checked = False Then

                    ' The editor opens only when the cursor is on a key column, 1 or 2. It then
                    ' moves to the key column that the radio buttons choose, so a cursor left on
                    ' column 2 in item-number mode goes to column 1. On any other column Enter
                    ' does nothing.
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
                    ' In delete mode no editor opens; the cursor goes to row 1, column 2 and the
                    ' grid takes focus.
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
                            SetATextBoxPNo1()
                        Else
                            MSF1.Row = MSF1.Row

                            MSF1.Col = 2
                            SetATextBox1()
                        End If

                    End If
                Else
                    ' Same delete-mode behaviour for the Direct Item grid.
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
                            SetATextBoxPNo2()
                        Else
                            MSF2.Row = MSF2.Row

                            MSF2.Col = 2
                            SetATextBox2()
                        End If
                    End If
                Else
                    ' Same delete-mode behaviour for the Packing List grid.
                    MSF2.Row = 1

                    MSF2.Col = 2
                    MSF2.Select()
                End If
            Else

                ' Enter is ignored on any other tab.
                Exit Sub
            End If
        End If
    End Sub

End Class
End Namespace
