' When Enter is pressed on the equipment list, the form loads one equipment master row from MstItm
' into the text boxes and fills three flex grids from MstEQPL: MSF with 'RMI' lines, MSF1 with
' 'DI' lines and MSF2 with 'PAK' lines, all keyed by the CdItem taken from the list. Each grid row
' keeps MstEQPL.AutoNo in column 7, and SelectRecordDelete uses it to delete that one line after
' confirmation, then calls fillgrid1, fillgrid2 or fillgrid3 with the code held in txtcdequipment.
' Every query shares the form-level cn, cmd, dr and dr1, so cn is closed and reopened before each
' reader; otherwise the reader left open by the previous query would block the next ExecuteReader
' on the same connection. Grid rows can be deleted from the keyboard only with the Del right and
' the chkdelete box ticked.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    Private Sub dgvitem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvitem.KeyPress
        ' The Save and Delete buttons are reset from the user's rights on every key press, not
        ' only on Enter; a zero flag disables the button.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        If Asc(e.KeyChar) = 13 Then
            lblmode.Text = "EDIT MODE"
            TC1.Tag = 0
            ' rowind is a form-level index that picks the list row. A DBNull code exits before
            ' anything is cleared, so the record shown earlier stays on screen.
            If IsDBNull(dgvitem.Rows(rowind).Cells(2).Value) Then Exit Sub
            dgvitem.Rows(rowind).Selected = True
            ' Column 2 holds the CdItem that is passed to every query below; the late-bound cell
            ' value is converted to String on assignment.
            Dim CDEQ As String = dgvitem.Rows(rowind).Cells(2).Value
            Dim EQUIPMENTNO As String = ""
            Dim EQUIPMENTDESC As String = ""

            ' Because of the data='EQP' filter, a code stored under another data kind reads no
            ' row. The text boxes then keep their old values, but the grids below still reload.
            sql = "select CdItem,ItemNo,ItemNmE,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5 from MstItm where CdItem=@CdItem and data='EQP'"
            cn.Close()

            cn.Open()
            cmd = New SqlCommand(sql, cn)
            ' If(CDEQ, "") sends an empty string in place of Nothing, so the parameter is never
            ' null.
            cmd.Parameters.AddWithValue("@CdItem", If(CDEQ, ""))
            dr = cmd.ExecuteReader
            If dr.Read() Then
                ' Only the eight detail boxes are cleared here. txtequipmentno and txtname are
                ' cleared through the empty defaults of EQUIPMENTNO and EQUIPMENTDESC, and
                ' txtcdequipment is written only when CdItem is not null.
                txtsaledesc.Text = "" : txtweight.Text = "" : txtsize.Text = "" : txtspec1.Text = "" : txtspec2.Text = "" : txtspec3.Text = "" : txtspec4.Text = "" : txtspec5.Text = ""

                ' And evaluates both operands, so Convert.ToString also runs on DBNull, where it
                ' returns an empty string. The IsDBNull test is what skips nulls. A null column
                ' leaves the text box empty.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    ' GetInt64 requires CdItem to be a bigint column. SelectRecordDelete later
                    ' parses this box with CInt, which throws for values above 2147483647.
                    txtcdequipment.Text = dr.GetInt64(0).ToString
                End If

                If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                    EQUIPMENTNO = dr.GetString(1)
                End If
                If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                    EQUIPMENTDESC = dr.GetString(2)
                End If
                If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                    txtsaledesc.Text = dr.GetString(3)
                End If
                If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                    ' The Double weight reaches Text through implicit conversion, so 12.5 shows as
                    ' "12.5" in the current culture's format.
                    txtweight.Text = dr.GetDouble(4)
                End If
                If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                    txtsize.Text = dr.GetString(5)
                End If
                If Convert.ToString(dr.GetValue(6)) <> " " And Not IsDBNull(dr.GetValue(6)) Then
                    txtspec1.Text = dr.GetString(6)
                End If
                If Convert.ToString(dr.GetValue(7)) <> " " And Not IsDBNull(dr.GetValue(7)) Then
                    txtspec2.Text = dr.GetString(7)
                End If

                If Convert.ToString(dr.GetValue(8)) <> " " And Not IsDBNull(dr.GetValue(8)) Then
                    txtspec3.Text = dr.GetString(8)
                End If
                If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then
                    txtspec4.Text = dr.GetString(9)
                End If
                If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then
                    txtspec5.Text = dr.GetString(10)
                End If

                txtequipmentno.Text = EQUIPMENTNO
                txtname.Text = EQUIPMENTDESC


            End If
            Dim parno As String
            Dim Qty As Double
            ' Setting Rows to 1 removes every data row and keeps only the header row. Setting it
            ' to 2 adds one blank row for the first record. When writing starts at row 1, n
            ' records leave n+2 rows, with a blank row at the bottom.
            MSF.Rows = 1
            MSF.Rows = 2
            ' The inner joins list only 'RMI' lines whose PartNo matches a MstGen entry under
            ' 'PRODUCT GROUP' and whose CdItem has an item row. Lines without both matches do not
            ' appear.
            sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(CDEQ, ""))
            cn.Close()

            cn.Open()
            dr1 = cmd.ExecuteReader
            Do While dr1.Read
                ' Column 0 receives the grid row number as a serial.
                MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)
                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                    ' Grid columns sit one place after the reader ordinals: 1 part, 2 name, 3
                    ' type, 4 Det1Eng, 5 qty, 6 amount, 7 AutoNo, 8 ItemCode. parno is reused as
                    ' scratch for each text column.
                    parno = dr1.GetString(0) : MSF.set_TextMatrix(MSF.Row, 1, parno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                    parno = dr1.GetString(1) : MSF.set_TextMatrix(MSF.Row, 2, parno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                    parno = dr1.GetString(2) : MSF.set_TextMatrix(MSF.Row, 3, parno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                    parno = dr1.GetString(3) : MSF.set_TextMatrix(MSF.Row, 4, parno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                    Qty = dr1.GetDouble(4) : MSF.set_TextMatrix(MSF.Row, 5, Qty.ToString)
                End If
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                    Qty = dr1.GetDouble(5) : MSF.set_TextMatrix(MSF.Row, 6, Qty.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                    ' SelectRecordDelete reads AutoNo from column 7 as the delete key, so it must
                    ' stay in this column.
                    parno = dr1.GetInt64(6).ToString : MSF.set_TextMatrix(MSF.Row, 7, parno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                    parno = dr1.GetInt64(7).ToString : MSF.set_TextMatrix(MSF.Row, 8, parno.ToString)
                End If
                ' Rows grows before Row advances because Row can only be set to a row that already
                ' exists.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            Loop
            'DISASSEMBLY
            Dim partno As String
            Dim Qtyd As Double
            MSF1.Rows = 1
            MSF1.Rows = 2
            ' Disassembly lines join MstItm on PartNo = ItemNo, so a part number with no matching
            ' item number is left out. Column 4 shows Unit here instead of Det1Eng.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(CDEQ, ""))
            cn.Close()

            cn.Open()
            dr1 = cmd.ExecuteReader
            Do While dr1.Read
                MSF1.set_TextMatrix(MSF1.Row, 0, MSF1.Row.ToString)

                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                    partno = dr1.GetString(0) : MSF1.set_TextMatrix(MSF1.Row, 1, partno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                    partno = dr1.GetString(1) : MSF1.set_TextMatrix(MSF1.Row, 2, partno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                    partno = dr1.GetString(2) : MSF1.set_TextMatrix(MSF1.Row, 3, partno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                    partno = dr1.GetString(3) : MSF1.set_TextMatrix(MSF1.Row, 4, partno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                    Qtyd = dr1.GetDouble(4) : MSF1.set_TextMatrix(MSF1.Row, 5, Qtyd.ToString)
                End If
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                    Qtyd = dr1.GetDouble(5) : MSF1.set_TextMatrix(MSF1.Row, 6, Qtyd.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                    ' AutoNo in column 7 of MSF1 is what the 'DI' delete in SelectRecordDelete
                    ' matches on.
                    partno = dr1.GetInt64(6).ToString : MSF1.set_TextMatrix(MSF1.Row, 7, partno.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                    partno = dr1.GetInt64(7).ToString : MSF1.set_TextMatrix(MSF1.Row, 8, partno.ToString)
                End If
                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
            Loop
            'PACKING
            Dim partnoP As String
            Dim QtyP As Double
            MSF2.Rows = 1
            MSF2.Rows = 2
            ' Packing lines use the same join and column layout as disassembly but select Data
            ' 'PAK', and they fill MSF2.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(CDEQ, ""))
            cn.Close()

            cn.Open()
            dr1 = cmd.ExecuteReader
            Do While dr1.Read
                MSF2.set_TextMatrix(MSF2.Row, 0, MSF2.Row.ToString)


                If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                    partnoP = dr1.GetString(0) : MSF2.set_TextMatrix(MSF2.Row, 1, partnoP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                    partnoP = dr1.GetString(1) : MSF2.set_TextMatrix(MSF2.Row, 2, partnoP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                    partnoP = dr1.GetString(2) : MSF2.set_TextMatrix(MSF2.Row, 3, partnoP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                    partnoP = dr1.GetString(3) : MSF2.set_TextMatrix(MSF2.Row, 4, partnoP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                    QtyP = dr1.GetDouble(4) : MSF2.set_TextMatrix(MSF2.Row, 5, QtyP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                    QtyP = dr1.GetDouble(5) : MSF2.set_TextMatrix(MSF2.Row, 6, QtyP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                    ' This AutoNo in MSF2 column 7 is the key for the 'PAK' delete.
                    partnoP = dr1.GetInt64(6).ToString : MSF2.set_TextMatrix(MSF2.Row, 7, partnoP.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                    partnoP = dr1.GetInt64(7).ToString : MSF2.set_TextMatrix(MSF2.Row, 8, partnoP.ToString)
                End If
                MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
            Loop

        End If
    End Sub

    Private Sub txtweight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtweight.KeyPress
        ' onlynumber gets the key code and the text box, and its return value replaces the typed
        ' character. If the result is Enter (13), focus moves on to txtsize.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtweight))
        If Asc(e.KeyChar) = 13 Then

            txtsize.Focus()
        End If
    End Sub
    Private Sub MSF_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF.PreviewKeyDown
        ' SrowIndex starts at the selected row and changes only on a Down key.
        Dim SrowIndex As Integer = MSF.RowSel
        If (e.KeyValue = Keys.Down) Then
            If ((MSF.Rows - 1) <> MSF.RowSel) Then
                ' On Down with rows still below the selection, either branch gives RowSel + 1. On
                ' the last row the index is unchanged.
                If (MSF.RowSel = 0) Then SrowIndex = MSF.RowSel + 1 Else SrowIndex = (MSF.RowSel + 1)
            End If
        End If
        ' With the Del right and DELETE ticked, Delete passes the row at RowSel, and
        ' SelectRecordDelete asks for confirmation before removing it.
        If (e.KeyValue = Keys.Delete) AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then SelectRecordDelete(SrowIndex, "MSF")
    End Sub
    Private Sub MSF_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF.KeyUpEvent
        If e.keyCode = Keys.Up Then
            If (e.keyCode = Keys.Delete) Then
                SelectRecordDelete(MSF.RowSel, "MSF")
            End If
        End If
    End Sub
    Private Sub MSF1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF1.PreviewKeyDown
        Dim SrowIndex As Integer = MSF1.RowSel
        If (e.KeyValue = Keys.Down) Then
            If ((MSF1.Rows - 1) <> MSF1.RowSel) Then
                If (MSF1.RowSel = 0) Then SrowIndex = MSF1.RowSel + 1 Else SrowIndex = (MSF1.RowSel + 1)
            End If
        End If
        ' Passing "MSF1" makes SelectRecordDelete delete only a 'DI' line and then reload with
        ' fillgrid2.
        If (e.KeyValue = Keys.Delete) AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then SelectRecordDelete(SrowIndex, "MSF1")
    End Sub
    Private Sub MSF1_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF1.KeyUpEvent
        If e.keyCode = Keys.Up Then
            If (e.keyCode = Keys.Delete) Then
                SelectRecordDelete(MSF1.RowSel, "MSF1")
            End If
        End If
    End Sub
    Private Sub MSF2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF2.PreviewKeyDown
        Dim SrowIndex As Integer = MSF2.RowSel
        If (e.KeyValue = Keys.Down) Then
            If ((MSF2.Rows - 1) <> MSF2.RowSel) Then
                If (MSF2.RowSel = 0) Then SrowIndex = MSF2.RowSel + 1 Else SrowIndex = (MSF2.RowSel + 1)
            End If
        End If
        ' Passing "MSF2" makes SelectRecordDelete delete only a 'PAK' line and then reload with
        ' fillgrid3.
        If (e.KeyValue = Keys.Delete) AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then SelectRecordDelete(SrowIndex, "MSF2")
    End Sub
    Private Sub MSF2_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF2.KeyUpEvent
        If e.keyCode = Keys.Up Then
            If (e.keyCode = Keys.Delete) Then
                SelectRecordDelete(MSF2.RowSel, "MSF2")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Click is raised after Checked toggles, so Checked already holds the new state. Ticking hides
    ''' Atxtset and prompts for a row, and unticking shows it again.
    ''' </summary>
    Private Sub chkdelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdelete.Click
        If chkdelete.Checked = True Then
            Atxtset.Visible = False
            MsgBox("First Select The Row !!", , MsgTitle)
        Else
            Atxtset.Visible = True
        End If
    End Sub

    Private Sub chkdelete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdelete.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter on the checkbox moves focus on to the tab control TC1.
            TC1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The grid name selects the grid, its Data value and its fillgrid method; any other name does
    ''' nothing. Because the delete matches both AutoNo and Data, an AutoNo taken from one grid
    ''' cannot remove a line of another kind.
    ''' </summary>
    Private Sub SelectRecordDelete(ByVal ind As Integer, ByVal gridnm As String)
        If (gridnm.ToString = "MSF") Then
            ' A row with an empty part number in column 1, such as the blank row at the bottom, is
            ' ignored without prompting.
            If MSF.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    sql = "delete from MstEQPL where AutoNo=@AutoNo and Data='RMI'"
                    Dim deletedcount As Integer
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    ' AutoNo is sent as the grid's text, for example "57", and SQL Server converts
                    ' it for the comparison. An empty cell sends "".
                    cmd.Parameters.AddWithValue("@AutoNo", If(MSF.get_TextMatrix(ind, 7), ""))
                    deletedcount = cmd.ExecuteNonQuery
                    ' If no row matched, no message is shown and the grid is not reloaded.
                    If deletedcount > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", , MsgTitle)
                        ' fillgrid1 receives the equipment code from txtcdequipment through CInt,
                        ' so that box must hold a whole number, which the Enter load on the list
                        ' writes there.
                        fillgrid1(CInt(txtcdequipment.Text))
                    Else

                    End If
                End If
            End If
        ElseIf (gridnm.ToString = "MSF1") Then
            If MSF1.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    sql = "delete from MstEQPL where AutoNo=@AutoNo and Data='DI'"
                    Dim deletedcount As Integer
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@AutoNo", If(MSF1.get_TextMatrix(ind, 7), ""))
                    deletedcount = cmd.ExecuteNonQuery
                    If deletedcount > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", , MsgTitle)
                        ' After a 'DI' delete, fillgrid2 is called with the same equipment code.
                        fillgrid2(CInt(txtcdequipment.Text))
                    Else

                    End If
                End If
            End If
        ElseIf (gridnm.ToString = "MSF2") Then
            If MSF2.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    sql = "delete from MstEQPL where AutoNo=@AutoNo and Data='PAK'"
                    Dim deletedcount As Integer
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@AutoNo", If(MSF2.get_TextMatrix(ind, 7), ""))
                    deletedcount = cmd.ExecuteNonQuery
                    If deletedcount > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", , MsgTitle)
                        ' After a 'PAK' delete, fillgrid3 is called with the same equipment code.
                        fillgrid3(CInt(txtcdequipment.Text))
                    Else

                    End If
                Else

                End If
            Else

            End If
        Else

        End If

    End Sub
End Class
End Namespace
