' Loads one equipment item when Enter is pressed in dgvitem, filling the header text boxes from
' MstItm and three flex grids from MstEQPL, one grid per Data tag: RMI in MSF, DI in MSF1 and PAK
' in MSF2. The load puts each line's MstEQPL AutoNo in column 7 of its grid. SelectRecordDelete
' reads that column when Delete is pressed in a grid while chkdelete is checked and the user holds
' a delete right. After a successful delete the matching grid is reloaded for the code in
' txtcdequipment, which the Enter load sets. Every query shares the form's cn, cmd, sql, dr and
' dr1 fields, and closes and reopens cn before it runs.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key press re-applies the button rights and clears TxtFoot and txts, but only Enter
    ''' (character code 13) loads an item.
    ''' </summary>
    Private Sub dgvitem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvitem.KeyPress

        ' A right value of 0 disables the button; any other value enables it.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        TxtFoot.Text = ""
        txts.Text = ""
        If Asc(e.KeyChar) = 13 Then
            lblmode.Text = "EDIT MODE"
            TC1.Tag = 0
            txtequipmentno.ReadOnly = True
            txtname.ReadOnly = True
            ' The mode label and read-only flags are already set when this exit is taken. A row
            ' whose column 2 is null therefore leaves the form in edit mode with nothing loaded.
            If (IsDBNull(dgvitem.Rows(rowind).Cells(2).Value)) Then Exit Sub
            dgvitem.Rows(rowind).Selected = True
            ' Column 2 of the chosen row is the CdItem used as @code for the item query and all
            ' three grid queries.
            Dim code As String = dgvitem.Rows(rowind).Cells(2).Value
            Dim no As String
            Dim itemname As String
            no = "" : itemname = ""
            ' Only items tagged 'MQP' match. If no row comes back, the text boxes keep whatever
            ' they held before.
            sql = "select CdItem,ItemNo,ItemNmE,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5 from MstItm where CdItem=@code and data='MQP'"
            ' Closing and reopening cn drops any reader still open on it. A SqlConnection carries
            ' only one open reader at a time unless multiple active result sets are enabled.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@code", code)
            dr = cmd.ExecuteReader
            If dr.Read Then
                txtsaledesc.Text = "" : txtweight.Text = "" : txtsize.Text = ""
                ' The " " test skips a field holding exactly one space, and IsDBNull skips nulls.
                ' And evaluates both sides, and Convert.ToString turns a DBNull into an empty
                ' string, so the first test does not fail on null.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then txtcdequipment.Text = dr.GetInt64(0).ToString
                If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then no = dr.GetString(1)
                If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then itemname = dr.GetString(2)
                If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then txtsaledesc.Text = dr.GetString(3)
                ' The Double from GetDouble is converted implicitly to text. GetDouble and
                ' GetInt64 do no type conversion, so these columns must come back as float and
                ' bigint.
                If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then txtweight.Text = dr.GetDouble(4)
                If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then txtsize.Text = dr.GetString(5)
                ' no and itemname start empty, so a null or single-space ItemNo or ItemNmE blanks
                ' these boxes.
                txtequipmentno.Text = no
                txtname.Text = itemname
            End If


            ' Rows = 1 removes every data row and Rows = 2 adds one blank row back. Each record
            ' then writes the current row and appends another, so 3 records leave Rows at 5 with
            ' the last row blank.
            MSF.Rows = 1 : MSF.Rows = 2
            ' RMI lines appear only if their PartNo matches a MstGen MstID under MstName 'PRODUCT
            ' GROUP'. The inner joins drop any line without that match.
            sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem=@code"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@code", code)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            Dim strs As String
            Dim amt As Double
            Dim strl As Long
            While dr1.Read
                ' Column 0 holds the grid row number as a serial. Columns 1 to 8 take the eight
                ' selected fields in order, with AutoNo in column 7 and ItemCode in column 8.
                MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)
                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then strs = dr1.GetString(0) : MSF.set_TextMatrix(MSF.Row, 1, strs.ToString)
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then strs = dr1.GetString(1) : MSF.set_TextMatrix(MSF.Row, 2, strs.ToString)
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then strs = dr1.GetString(2) : MSF.set_TextMatrix(MSF.Row, 3, strs.ToString)
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then strs = dr1.GetString(3) : MSF.set_TextMatrix(MSF.Row, 4, strs.ToString)
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then amt = dr1.GetDouble(4) : MSF.set_TextMatrix(MSF.Row, 5, amt.ToString)
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then amt = dr1.GetDouble(5) : MSF.set_TextMatrix(MSF.Row, 6, amt.ToString)
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then strl = dr1.GetInt64(6) : strs = strl.ToString : MSF.set_TextMatrix(MSF.Row, 7, strs.ToString)
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then strl = dr1.GetInt64(7) : strs = strl.ToString : MSF.set_TextMatrix(MSF.Row, 8, strs.ToString)

                ' The row is added before Row moves down, so Row always points at an existing
                ' blank row for the next record.
                MSF.Rows = MSF.Rows + 1 : MSF.Row = MSF.Row + 1
            End While

            MSF1.Rows = 1 : MSF1.Rows = 2
            ' DI lines join MstItm on PartNo = ItemNo, so column 2 shows the part's item name and
            ' column 3 its CalculatingString. A line whose PartNo matches no ItemNo is not shown.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.CalculatingString, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem=@code"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@code", code)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read
                MSF1.set_TextMatrix(MSF1.Row, 0, MSF1.Row.ToString)
                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then strs = dr1.GetString(0) : MSF1.set_TextMatrix(MSF1.Row, 1, strs.ToString)
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then strs = dr1.GetString(1) : MSF1.set_TextMatrix(MSF1.Row, 2, strs.ToString)
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then strs = dr1.GetString(2) : MSF1.set_TextMatrix(MSF1.Row, 3, strs.ToString)
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then strs = dr1.GetString(3) : MSF1.set_TextMatrix(MSF1.Row, 4, strs.ToString)
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then amt = dr1.GetDouble(4) : MSF1.set_TextMatrix(MSF1.Row, 5, amt.ToString)
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then amt = dr1.GetDouble(5) : MSF1.set_TextMatrix(MSF1.Row, 6, amt.ToString)
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then strl = dr1.GetInt64(6) : strs = strl.ToString : MSF1.set_TextMatrix(MSF1.Row, 7, strs.ToString)
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then strl = dr1.GetInt64(7) : strs = strl.ToString : MSF1.set_TextMatrix(MSF1.Row, 8, strs.ToString)
                MSF1.Rows = MSF1.Rows + 1 : MSF1.Row = MSF1.Row + 1
            End While

            MSF2.Rows = 1 : MSF2.Rows = 2
            ' PAK lines use the same query shape as DI, with the same column layout, so AutoNo
            ' again lands in column 7 for deletes from MSF2.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.CalculatingString, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem=@code"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@code", code)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            Dim strXs As String
            Dim amtx As Double
            Dim strlX As Long
            While dr1.Read
                MSF2.set_TextMatrix(MSF2.Row, 0, MSF2.Row.ToString)
                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then strXs = dr1.GetString(0) : MSF2.set_TextMatrix(MSF2.Row, 1, strXs.ToString)
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then strXs = dr1.GetString(1) : MSF2.set_TextMatrix(MSF2.Row, 2, strXs.ToString)
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then strXs = dr1.GetString(2) : MSF2.set_TextMatrix(MSF2.Row, 3, strXs.ToString)
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then strXs = dr1.GetString(3) : MSF2.set_TextMatrix(MSF2.Row, 4, strXs.ToString)
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then amtx = dr1.GetDouble(4) : MSF2.set_TextMatrix(MSF2.Row, 5, amtx.ToString)
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then amtx = dr1.GetDouble(5) : MSF2.set_TextMatrix(MSF2.Row, 6, amtx.ToString)
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then strlX = dr1.GetInt64(6) : strXs = strlX.ToString : MSF2.set_TextMatrix(MSF2.Row, 7, strXs.ToString)
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then strlX = dr1.GetInt64(7) : strXs = strlX.ToString : MSF2.set_TextMatrix(MSF2.Row, 8, strXs.ToString)
                MSF2.Rows = MSF2.Rows + 1 : MSF2.Row = MSF2.Row + 1
            End While
            ' Focus moves to TxtFoot only after all three grids are loaded.
            TxtFoot.Focus()
        End If
    End Sub

    Private Sub txtweight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtweight.KeyPress

        ' The typed character is replaced by the character whose code onlynumber returns for this
        ' key and txtweight.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtweight))
        ' Keys.Enter equals character code 13, so pressing Enter moves on to the size box.
        If Asc(e.KeyChar) = Keys.Enter Then
            txtsize.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Select Case runs a single branch. When Delete is pressed, intRowIndex still equals RowSel,
    ''' so the highlighted row is the one passed for deletion.
    ''' </summary>
    Private Sub MSF_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF.PreviewKeyDown

        Dim intRowIndex As Integer = MSF.RowSel
        Select Case e.KeyValue

            Case Keys.Down
                If Not (MSF.Rows - 1 = MSF.RowSel) Then
                    If MSF.RowSel = 0 Then
                        intRowIndex = MSF.RowSel + 1
                    Else
                        intRowIndex = MSF.RowSel + 1
                    End If
                End If
            Case Keys.Delete
                ' A delete needs both a nonzero delete right and chkdelete checked. Without both,
                ' the key does nothing here.
                If URights.Del <> 0 AndAlso chkdelete.Checked Then
                    SelectRecordDelete(intRowIndex, "MSF")
                End If
        End Select

    End Sub

    Private Sub MSF_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF.KeyUpEvent
        Select Case e.keyCode

            Case System.Windows.Forms.Keys.Up
                If e.keyCode = System.Windows.Forms.Keys.Delete Then
                    SelectRecordDelete(MSF.RowSel, "MSF")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Handles MSF1 the same way as MSF, so Delete on a DI line goes through SelectRecordDelete
    ''' with "MSF1".
    ''' </summary>
    Private Sub MSF1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF1.PreviewKeyDown
        Dim intRowIndex As Integer = MSF1.RowSel
        Select Case e.KeyValue

            Case Keys.Down
                If Not (MSF1.Rows - 1 = MSF1.RowSel) Then
                    If MSF1.RowSel = 0 Then
                        intRowIndex = MSF1.RowSel + 1
                    Else
                        intRowIndex = MSF1.RowSel + 1
                    End If
                End If
            Case Keys.Delete
                If URights.Del <> 0 AndAlso chkdelete.Checked Then
                    SelectRecordDelete(intRowIndex, "MSF1")
                End If
        End Select
    End Sub

    Private Sub MSF1_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF1.KeyUpEvent
        Select Case e.keyCode

            Case System.Windows.Forms.Keys.Up
                If e.keyCode = System.Windows.Forms.Keys.Delete Then
                    SelectRecordDelete(MSF1.RowSel, "MSF1")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Handles MSF2 the same way as MSF, so Delete on a PAK line goes through SelectRecordDelete
    ''' with "MSF2".
    ''' </summary>
    Private Sub MSF2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF2.PreviewKeyDown

        Dim intRowIndex As Integer = MSF2.RowSel
        Select Case e.KeyValue

            Case Keys.Down
                If Not (MSF2.Rows - 1 = MSF2.RowSel) Then
                    If MSF2.RowSel = 0 Then
                        intRowIndex = MSF2.RowSel + 1
                    Else
                        intRowIndex = MSF2.RowSel + 1
                    End If
                End If
            Case Keys.Delete
                If URights.Del <> 0 AndAlso chkdelete.Checked Then
                    SelectRecordDelete(intRowIndex, "MSF2")
                End If
        End Select

    End Sub

    Private Sub MSF2_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF2.KeyUpEvent
        Select Case e.keyCode

            Case System.Windows.Forms.Keys.Up
                If e.keyCode = System.Windows.Forms.Keys.Delete Then
                    SelectRecordDelete(MSF2.RowSel, "MSF2")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Checking the box hides Atxtset and tells the user how to delete. Unchecking it shows Atxtset
    ''' again.
    ''' </summary>
    Private Sub chkdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdelete.Click
        If chkdelete.Checked = True Then
            Atxtset.Visible = False

            MsgBox("Select {Item No.} And Then Press {Delete} Key !!", MsgBoxStyle.OkOnly, MsgTitle)
        Else
            Atxtset.Visible = True
        End If
    End Sub

    Private Sub chkdelete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdelete.KeyPress
        ' Enter on the checkbox moves focus to TC1.
        If Asc(e.KeyChar) = Keys.Enter Then
            TC1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes one MstEQPL line shown in the grid named by gridnm, at row ind, after a Yes/No
    ''' confirmation. On success it reloads that grid from the database.
    ''' </summary>
    Private Sub SelectRecordDelete(ByVal ind As Integer, ByVal gridnm As String)
        Dim a1, b1, c1 As Integer
        If gridnm.ToString = "MSF" Then

            ' An empty column 1 means no part is shown in that row. With 3 loaded records, Delete
            ' on the trailing blank row 4 asks nothing and deletes nothing.
            If MSF.TextMatrix(ind, 1) <> "" Then

                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' The Data = 'RMI' condition limits the delete to RMI lines, so an AutoNo
                    ' taken from MSF cannot remove a DI or PAK line.
                    sql = "delete from MstEQPL where AutoNo=@autono and Data='RMI'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    ' The AutoNo is taken as text from column 7 of the chosen row, where the loads
                    ' place it.
                    cmd.Parameters.AddWithValue("@autono", MSF.TextMatrix(ind, 7))
                    a1 = cmd.ExecuteNonQuery
                    ' The message and reload happen only when a row was actually removed. Zero
                    ' affected rows ends the method silently.
                    If a1 > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        ' txtcdequipment holds the CdItem set by the Enter load. Its text is
                        ' converted to Integer for fillgrid1's parameter.
                        fillgrid1(txtcdequipment.Text)
                        ' Exit Sub skips the remaining grid-name checks. Those checks could not
                        ' match anyway once "MSF" has matched.
                        Exit Sub
                    End If
                End If

            End If
        End If

        If gridnm.ToString = "MSF1" Then

            ' For MSF1 the same rule holds: a row with an empty part number in column 1 is
            ' ignored.
            If MSF1.TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' Limited to DI lines, so only the detail grid's own records can be removed
                    ' this way.
                    sql = "delete from MstEQPL where AutoNo=@autono and Data='DI'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@autono", MSF1.TextMatrix(ind, 7))
                    b1 = cmd.ExecuteNonQuery
                    If b1 > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        ' On success MSF1 is reloaded for the same equipment code.
                        fillgrid2(txtcdequipment.Text)
                        Exit Sub
                    End If
                End If


            End If
        End If

        If gridnm.ToString = "MSF2" Then

            ' For MSF2 the same rule holds: a row with an empty part number in column 1 is
            ' ignored.
            If MSF2.TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' Limited to PAK lines, matching what MSF2 displays.
                    sql = "delete from MstEQPL where AutoNo=@autono and Data='PAK'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@autono", MSF2.TextMatrix(ind, 7))
                    c1 = cmd.ExecuteNonQuery
                    If c1 > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        ' This is the last check, so the method ends after the reload without an
                        ' Exit Sub.
                        fillgrid3(txtcdequipment.Text)

                    Else
                    End If
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' This reload fills the same columns as loading the item with Enter, ItemCode in column 8.
    ''' </summary>
    Private Sub fillgrid1(ByVal CdEqp As Integer)
        ' The same reset as the Enter load: one blank data row, with one more appended per record.
        MSF.Rows = 1 : MSF.Rows = 2
        ' CdEqp is an Integer, so its text is written into the query inside quotes rather than
        ' passed as a parameter.
        sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem='" & CdEqp.ToString() & "'"
        ' The command is bound to cn before the reset. Closing and reopening cn keeps that binding
        ' while dropping any reader still open on it.
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        Dim strs As String
        Dim amt As Double
        Dim strl As Int64
        While dr1.Read
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then strs = dr1.GetString(0) : MSF.set_TextMatrix(MSF.Row, 1, strs.ToString)
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then strs = dr1.GetString(1) : MSF.set_TextMatrix(MSF.Row, 2, strs.ToString)
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then strs = dr1.GetString(2) : MSF.set_TextMatrix(MSF.Row, 3, strs.ToString)
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then strs = dr1.GetString(3) : MSF.set_TextMatrix(MSF.Row, 4, strs.ToString)
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then amt = dr1.GetDouble(4) : MSF.set_TextMatrix(MSF.Row, 5, amt.ToString)
            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then amt = dr1.GetDouble(5) : MSF.set_TextMatrix(MSF.Row, 6, amt.ToString)
            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then strl = dr1.GetInt64(6) : strs = strl.ToString : MSF.set_TextMatrix(MSF.Row, 7, strs.ToString)
            If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then strl = dr1.GetInt64(7) : strs = strl.ToString : MSF.set_TextMatrix(MSF.Row, 8, strs.ToString)
            ' Each record grows the grid by one row and advances Row, leaving a blank row last for
            ' SelectRecordDelete's empty-column check.
            MSF.Rows = MSF.Rows + 1 : MSF.Row = MSF.Row + 1
        End While
    End Sub

End Class
End Namespace
