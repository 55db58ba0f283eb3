' Handles three events of the manufacturing equipment form: sizing the Atxtset drop-down list to
' its row count, moving focus from the equipment number to the name on Enter, and loading a
' clicked equipment record. The click handler reads the item's header from MstItm by its CdItem
' key. It then runs three queries against MstEQPL, filtered by the Data values RMI, DI and PAK,
' and fills the MSF, MSF1 and MSF2 grids in that order. All queries share the form-level
' connection cn, the command cmd and the readers dr and dr1, so cn is closed and reopened before
' each query. The selection handler keeps rowind in step with the grid's current row.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the drop-down part of Atxtset to its rows, allowing 20 pixels per row plus three rows
    ''' of padding, with the control's height capped at 165 pixels.
    ''' </summary>
    Private Sub Atxtset_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.TTextChanged


        Atxtset.DataGridView1.Columns(0).Width = 120
        Dim ng As Integer
        ' Example: 3 rows give (3+3)*20 = 120, which is under the cap, so the grid becomes 80 high
        ' and the control 100; 6 rows give 180, so the heights are capped at 140 and 165.
        ng = Convert.ToInt32((Atxtset.DataGridView1.Rows.Count + 3)) * 20
        Atxtset.DataGridView1.Visible = True
        If ng > 165 Then
            Atxtset.Height = 165
            Atxtset.DataGridView1.Height = 140
        Else
            Atxtset.DataGridView1.Height = ng - 40
            Atxtset.Height = ng - 20
        End If
        ' Column 0 ends at the text box width, replacing the 120 set at the start; column 1 stays
        ' a fixed 100.
        Atxtset.DataGridView1.Columns(0).Width = Atxtset.TextBox1.Width
        Atxtset.DataGridView1.Columns(1).Width = 100

    End Sub

    Private Sub txtequipmentno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtequipmentno.KeyPress
        ' Character code 13 is Enter, so pressing Enter in the equipment number moves on to the
        ' name field.
        If Asc(e.KeyChar) = 13 Then
            txtname.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads the clicked equipment row into the form and refills the raw material, supporting
    ''' material and packaging grids. Cell 2 of the row holds the CdItem key. A click on the header
    ''' row (RowIndex -1) is ignored.
    ''' </summary>
    Private Sub dgvitem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellClick
        If e.RowIndex < 0 Then Exit Sub

        ' The mode label and TC1.Tag are set before the null check, so a row whose key cell is
        ' null still switches to edit mode without loading anything.
        lblmode.Text = "EDIT MODE"
        TC1.Tag = 0
        dgvitem.RowHeadersVisible = False
        If IsDBNull(dgvitem.Rows(e.RowIndex).Cells(2).Value) = True Then
        Else
            Dim itno, itnm, time As String
            Dim cont As Integer
            Dim act As Boolean
            ' The key cell is assigned to a String, so CdItem is passed to every query below as
            ' text and the server converts it for the comparison.
            time = dgvitem.Rows(e.RowIndex).Cells(2).Value
            itno = "" : itnm = ""
            ' The data='EQP' filter limits the lookup to equipment items. If no row matches,
            ' dr.Read fails and the text boxes keep what they showed before, while the three grids
            ' are still cleared and refilled.
            sql = "select CdItem,ItemNo,ItemNmE,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5,ChkActInact, phydisp from MstItm where CdItem=@CdItem and data='EQP'"
            ' A SqlConnection without multiple active result sets allows only one open reader, so
            ' closing and reopening the shared connection before each query releases any reader
            ' still open on it.
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", time)
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Only these eight boxes are cleared first; the equipment key box and the active
                ' check box keep their previous values when their column is null or a single
                ' space.
                txtsaledesc.Text = "" : txtweight.Text = "" : txtsize.Text = "" : txtspec1.Text = "" : txtspec2.Text = "" : txtspec3.Text = "" : txtspec4.Text = "" : txtspec5.Text = ""
                ' Convert.ToString turns DBNull into an empty string, so the IsDBNull test is what
                ' filters nulls; a value of a single space is also skipped. A skipped column
                ' leaves its text box empty.
                If (Convert.ToString(dr.GetValue(0))) <> " " And Not IsDBNull(dr.GetValue(0)) Then txtcdequipment.Text = dr.GetInt64(0).ToString
                ' itno and itnm start as empty strings, so a skipped number or name clears
                ' txtequipmentno and txtname when they are written below.
                If (Convert.ToString(dr.GetValue(1))) <> " " And Not IsDBNull(dr.GetValue(1)) Then itno = dr.GetString(1)
                If (Convert.ToString(dr.GetValue(2))) <> " " And Not IsDBNull(dr.GetValue(2)) Then itnm = dr.GetString(2)
                If (Convert.ToString(dr.GetValue(3))) <> " " And Not IsDBNull(dr.GetValue(3)) Then txtsaledesc.Text = dr.GetString(3)
                ' GetDouble needs a float column; the Double is turned into text using the current
                ' culture.
                If (Convert.ToString(dr.GetValue(4))) <> " " And Not IsDBNull(dr.GetValue(4)) Then txtweight.Text = dr.GetDouble(4)
                If (Convert.ToString(dr.GetValue(5))) <> " " And Not IsDBNull(dr.GetValue(5)) Then txtsize.Text = dr.GetString(5)
                If (Convert.ToString(dr.GetValue(6))) <> " " And Not IsDBNull(dr.GetValue(6)) Then txtspec1.Text = dr.GetString(6)
                If (Convert.ToString(dr.GetValue(7))) <> " " And Not IsDBNull(dr.GetValue(7)) Then txtspec2.Text = dr.GetString(7)
                If (Convert.ToString(dr.GetValue(8))) <> " " And Not IsDBNull(dr.GetValue(8)) Then txtspec3.Text = dr.GetString(8)
                If (Convert.ToString(dr.GetValue(9))) <> " " And Not IsDBNull(dr.GetValue(9)) Then txtspec4.Text = dr.GetString(9)
                If (Convert.ToString(dr.GetValue(10))) <> " " And Not IsDBNull(dr.GetValue(10)) Then txtspec5.Text = dr.GetString(10)
                If (Convert.ToString(dr.GetValue(11))) <> " " And Not IsDBNull(dr.GetValue(11)) Then
                    act = dr.GetBoolean(11)
                    ' Checked simply mirrors the Boolean; a null column leaves the check box
                    ' unchanged.
                    If act.ToString.ToUpper = "TRUE" Then
                        chkactinact.Checked = True
                    Else
                        chkactinact.Checked = False
                    End If
                End If
                cont = 0
                ' cont starts at 0, so a null or blank phydisp counts as off; only the value 1
                ' ticks chkphyDisp and every other value clears it.
                If (Convert.ToString(dr.GetValue(12))) <> " " And Not IsDBNull(dr.GetValue(12)) Then cont = dr.Item(12)
                If cont = 1 Then
                    chkphyDisp.Checked = True
                ElseIf cont = 0 Then
                    chkphyDisp.Checked = False
                Else
                    chkphyDisp.Checked = False
                End If
                txtequipmentno.Text = itno
                txtname.Text = itnm
            End If
            'list bahan baku
            MSF.Rows = 1
            ' Setting Rows to 1 and then 2 drops every old line and leaves the header plus one
            ' empty row for the first record.
            MSF.Rows = 2
            ' Raw material lines take their name and column 4 text from MstGen entries of the
            ' PRODUCT GROUP list. The inner joins drop any line whose part or item has no match.
            sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", time)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read

                ' Column 0 shows the grid row number, and columns 1 to 8 take the query's eight
                ' fields in order; a null or single-space field leaves its cell untouched.
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row.ToString
                Dim qty As Double
                Dim amo As Double
                Dim std As String
                Dim auto As Long
                If (Convert.ToString(dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    std = dr1.GetString(0)
                    MSF.TextMatrix(MSF.Row, 1) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    std = dr1.GetString(1)
                    MSF.TextMatrix(MSF.Row, 2) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    std = dr1.GetString(2)
                    MSF.TextMatrix(MSF.Row, 3) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    std = dr1.GetString(3)
                    MSF.TextMatrix(MSF.Row, 4) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    qty = dr1.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 5) = qty.ToString
                End If
                If (Convert.ToString(dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    amo = dr1.GetDouble(5)
                    MSF.TextMatrix(MSF.Row, 6) = amo.ToString
                End If
                If (Convert.ToString(dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    ' GetInt64 expects bigint AutoNo and ItemCode columns; any other numeric type
                    ' raises an InvalidCastException.
                    auto = dr1.GetInt64(6)
                    std = auto.ToString
                    MSF.TextMatrix(MSF.Row, 7) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    auto = dr1.GetInt64(7)
                    std = auto.ToString
                    MSF.TextMatrix(MSF.Row, 8) = std.ToString
                End If
                ' After each record a row is added and Row moves down to it, so the next record
                ' goes below and an empty row follows the last one.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            End While
            'Bahan pendukung 
            MSF1.Rows = 1
            MSF1.Rows = 2
            ' Supporting material lines join MstItm on ItemNo, so column 2 shows the item's
            ' English name and column 4 shows the line's own Unit.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", time)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read

                ' Fills the grid column for column like the raw material grid, with the same row
                ' numbering and skip rules.
                MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row.ToString
                Dim qty As Double
                Dim amo As Double
                Dim std As String
                Dim auto As Long
                If (Convert.ToString(dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    std = dr1.GetString(0)
                    MSF1.TextMatrix(MSF1.Row, 1) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    std = dr1.GetString(1)
                    MSF1.TextMatrix(MSF1.Row, 2) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    std = dr1.GetString(2)
                    MSF1.TextMatrix(MSF1.Row, 3) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    std = dr1.GetString(3)
                    MSF1.TextMatrix(MSF1.Row, 4) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    qty = dr1.GetDouble(4)
                    MSF1.TextMatrix(MSF1.Row, 5) = qty.ToString
                End If
                If (Convert.ToString(dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    amo = dr1.GetDouble(5)
                    MSF1.TextMatrix(MSF1.Row, 6) = amo.ToString
                End If
                If (Convert.ToString(dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    auto = dr1.GetInt64(6)
                    std = auto.ToString
                    MSF1.TextMatrix(MSF1.Row, 7) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    auto = dr1.GetInt64(7)
                    std = auto.ToString
                    MSF1.TextMatrix(MSF1.Row, 8) = std.ToString
                End If
                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
            End While
            'Bahan Kemasan
            MSF2.Rows = 1
            MSF2.Rows = 2
            ' Packaging lines use the same join and columns as the supporting materials and differ
            ' only in Data = 'PAK'.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", time)
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read

                MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row.ToString
                Dim qty As Double
                Dim amo As Double
                Dim std As String
                Dim auto As Long
                If (Convert.ToString(dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    std = dr1.GetString(0)
                    MSF2.TextMatrix(MSF2.Row, 1) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    std = dr1.GetString(1)
                    MSF2.TextMatrix(MSF2.Row, 2) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    std = dr1.GetString(2)
                    MSF2.TextMatrix(MSF2.Row, 3) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    std = dr1.GetString(3)
                    MSF2.TextMatrix(MSF2.Row, 4) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    qty = dr1.GetDouble(4)
                    MSF2.TextMatrix(MSF2.Row, 5) = qty.ToString
                End If
                If (Convert.ToString(dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    amo = dr1.GetDouble(5)
                    MSF2.TextMatrix(MSF2.Row, 6) = amo.ToString
                End If
                If (Convert.ToString(dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    auto = dr1.GetInt64(6)
                    std = auto.ToString
                    MSF2.TextMatrix(MSF2.Row, 7) = std.ToString
                End If
                If (Convert.ToString(dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    auto = dr1.GetInt64(7)
                    std = auto.ToString
                    MSF2.TextMatrix(MSF2.Row, 8) = std.ToString
                End If
                MSF2.Rows = MSF2.Rows + 1
                ' Row and Rows advance together here as in the other two grids, so the trailing
                ' empty row stays below the last packaging record.
                MSF2.Row = MSF2.Row + 1
            End While
            ' fillgrid runs only after all three grids are filled and their readers are done.
            fillgrid()
            ' Save and delete follow the user's rights: a value of 0 disables the button and any
            ' other value enables it. A null key cell skips this, leaving the buttons as they
            ' were.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End If

    End Sub

    Private Sub dgvitem_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvitem.SelectionChanged

        ' Mono also raises SelectionChanged while the grid is refilled and has no current row.
        If dgvitem.Rows.Count > 1 AndAlso dgvitem.CurrentRow IsNot Nothing Then
            ' rowind is one less than the current row index, floored at 0: row 3 gives 2, while
            ' rows 0 and 1 both give 0. It is only updated when the grid has more than one row.
            rowind = If(dgvitem.CurrentRow.Index = 0, 0, dgvitem.CurrentRow.Index - 1)
        End If
    End Sub
End Class
End Namespace
