' When a row of the item grid is clicked, this loads that item's master record into the form's
' text boxes and fills three flex grids with its part lines. MSF gets the 'RMI' lines, MSF1 the
' 'DI' lines and MSF2 the 'PAK' lines, all read from MstEQPL. It then calls fillgrid and enables
' save and delete from the user's rights. The handler works through the class-level connection cn
' and the shared sql, cmd, dr and dr1 variables, reusing them for each query in turn. A second
' handler tracks the selected row in rowind.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    Private Sub dgvitem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellClick
        ' A click on the header row (RowIndex -1) is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' These resets and the switch to edit mode happen before the DBNull check below, so they
        ' take effect even when the clicked row has no item code.
        TxtFoot.Text = "" : txts.Text = ""
        lblmode.Text = "EDIT MODE"
        TC1.Tag = 0
        dgvitem.RowHeadersVisible = False
        ' The equipment number and name become read-only here; in edit mode they show the loaded
        ' record's identity rather than accepting typed input.
        txtequipmentno.ReadOnly = True
        txtname.ReadOnly = True

        ' Column 2 of the clicked row carries the item code that every query below filters on.
        ' When it is DBNull, nothing is loaded and the grids keep their old contents.
        If IsDBNull(dgvitem.Rows(e.RowIndex).Cells(2).Value) Then
        Else
            Dim item As String = dgvitem.Rows(e.RowIndex).Cells(2).Value
            Dim itemno, itemname, itemnode As String : itemno = "" : itemname = "" : itemnode = ""
            Dim a As Integer : a = 0
            ' The 'MQP' filter restricts the lookup to that kind of master row. Only the first
            ' matching row is read.
            sql = "select CdItem,ItemNo,ItemNmE,SaleDesc,ItWeight,ItSize,phydisp" & _
                        " from MstItm where CdItem=@CdItem and data='MQP'"
            ' Close before Open lets this work whether or not cn was left open. Closing an already
            ' closed SqlConnection raises no error.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            ' If(item, "") sends an empty string instead of Nothing when item is Nothing.
            cmd.Parameters.AddWithValue("@CdItem", If(item, ""))
            dr = cmd.ExecuteReader

            ' When no master row matches, the text boxes keep whatever they showed before. Only a
            ' found row clears and refills them.
            If dr.Read Then
                txtsaledesc.Text = "" : txtweight.Text = "" : txtsize.Text = ""

                ' A field is skipped when it is DBNull or exactly one space, and a skipped field
                ' leaves its text box empty. Because And does not short-circuit, both tests
                ' always run.
                If Convert.ToString((dr.GetValue(0))) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    ' GetInt64 expects a bigint column; a value of another type raises
                    ' InvalidCastException.
                    txtcdequipment.Text = dr.GetInt64(0).ToString
                End If

                If Convert.ToString((dr.GetValue(1))) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                    itemno = dr.GetString(1)
                End If
                If Convert.ToString((dr.GetValue(2))) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                    ' ItemNmE is collected here and shown in txtname below.
                    itemnode = dr.GetString(2)
                End If
                If Convert.ToString((dr.GetValue(3))) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                    txtsaledesc.Text = dr.GetString(3)
                End If
                If Convert.ToString((dr.GetValue(4))) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                    ' The Double is turned into text by implicit conversion when assigned to Text.
                    txtweight.Text = dr.GetDouble(4)
                End If
                If Convert.ToString((dr.GetValue(5))) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                    txtsize.Text = dr.GetString(5)
                End If
                If Convert.ToString((dr.GetValue(6))) <> " " And Not IsDBNull(dr.GetValue(6)) Then
                    ' phydisp is read as a string and implicitly converted to Integer, so "1"
                    ' gives 1.
                    a = dr.GetString(6)
                End If
                ' a starts at 0, so a skipped phydisp unticks the box. Any value other than 0 or 1
                ' leaves the checkbox as it was.
                If (a) = 1 Then
                    chkphydis.Checked = True
                ElseIf (a) = 0 Then
                    chkphydis.Checked = False
                End If

                txtequipmentno.Text = itemno
                txtname.Text = itemnode

            End If
            Dim acmir As String : Dim acmdi As String : Dim acmpak As String
            Dim acmat, sngDINROW, acmpakqty As Double : Dim acmpac, cdini, cdpak As Long
            ' Shrinking to 1 row drops all data rows below the header. Growing back to 2 leaves
            ' one empty row for the loop to write into.
            MSF.Rows = 1
            MSF.Rows = 2
            ' RMI lines take their name from MstGen entries of group 'PRODUCT GROUP'. The MstItm
            ' join only requires that the item exists in MstItm.
            sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode" & _
                " FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem" & _
                " where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(item, ""))
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read
                ' Each record is written at the current Row, then a row is appended and Row moves
                ' onto it. Starting at row 1, three records leave Rows at 5 with row 4 blank.
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row.ToString
                If Convert.ToString((dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    acmir = dr1.GetString(0)
                    ' Columns 1 to 8 hold PartNo, Name, Type, Det1Eng, Qty, Amount, AutoNo and
                    ' ItemCode, in query order.
                    MSF.TextMatrix(MSF.Row, 1) = acmir.ToString
                End If
                If Convert.ToString((dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    acmir = dr1.GetString(1)
                    MSF.TextMatrix(MSF.Row, 2) = acmir.ToString
                End If
                If Convert.ToString((dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    acmir = dr1.GetString(2)
                    MSF.TextMatrix(MSF.Row, 3) = acmir.ToString
                End If
                If Convert.ToString((dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    acmir = dr1.GetString(3)
                    MSF.TextMatrix(MSF.Row, 4) = acmir.ToString
                End If
                If Convert.ToString((dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    ' Qty and Amount must be float columns for GetDouble. They are shown with
                    ' Double.ToString formatting.
                    acmat = dr1.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 5) = acmat.ToString
                End If
                If Convert.ToString((dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    acmat = dr1.GetDouble(5)
                    MSF.TextMatrix(MSF.Row, 6) = acmat.ToString
                End If
                If Convert.ToString((dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    ' AutoNo and ItemCode are read as Int64 and shown as plain digits.
                    acmpac = dr1.GetInt64(6)
                    acmir = acmpac.ToString
                    MSF.TextMatrix(MSF.Row, 7) = acmir.ToString
                End If
                If Convert.ToString((dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    acmpac = dr1.GetInt64(7)
                    acmir = acmpac.ToString
                    MSF.TextMatrix(MSF.Row, 8) = acmir.ToString
                End If

                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1 'move empty row down 1 point
            End While

            ' MSF1 is cleared the same way as MSF, leaving a header and one empty row.
            MSF1.Rows = 1
            MSF1.Rows = 2
            ' DI lines link to MstItm by PartNo = ItemNo, not by CdItem. They also bring the item
            ' category and the line Type.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.CalculatingString, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode, MstItm.ItCate, MstEQPL.Type" & _
                " FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem=@CdItem"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(item, ""))
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read
                ' Column mapping matches MSF, except that column 3 holds CalculatingString and
                ' column 4 holds Unit.
                MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row.ToString
                If Convert.ToString((dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    acmdi = dr1.GetString(0)
                    MSF1.TextMatrix(MSF1.Row, 1) = acmdi.ToString
                End If
                If Convert.ToString((dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    acmdi = dr1.GetString(1)
                    MSF1.TextMatrix(MSF1.Row, 2) = acmdi.ToString
                End If
                If Convert.ToString((dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    acmdi = dr1.GetString(2)
                    MSF1.TextMatrix(MSF1.Row, 3) = acmdi.ToString
                End If
                If Convert.ToString((dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    acmdi = dr1.GetString(3)
                    MSF1.TextMatrix(MSF1.Row, 4) = acmdi.ToString
                End If
                If Convert.ToString((dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    sngDINROW = dr1.GetDouble(4)
                    MSF1.TextMatrix(MSF1.Row, 5) = sngDINROW.ToString
                End If
                If Convert.ToString((dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    sngDINROW = dr1.GetDouble(5)
                    MSF1.TextMatrix(MSF1.Row, 6) = sngDINROW.ToString
                End If
                If Convert.ToString((dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    cdini = dr1.GetInt64(6)
                    acmdi = cdini.ToString
                    MSF1.TextMatrix(MSF1.Row, 7) = acmdi.ToString
                End If
                If Convert.ToString((dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    cdini = dr1.GetInt64(7)
                    acmdi = cdini.ToString
                    MSF1.TextMatrix(MSF1.Row, 8) = acmdi.ToString
                End If

                If Convert.ToString((dr1.GetValue(8))) <> " " And Not dr1.IsDBNull(8) Then
                    ' Only the exact text "FINISH GOODS" matches; the comparison is
                    ' case-sensitive.
                    If dr1.GetString(8) = "FINISH GOODS" Then
                        MSF1.Row = MSF1.Row
                        ' CellBackColor paints the grid's current cell, which is on this row at
                        ' whatever column Col points to.
                        MSF1.CellBackColor = Color.Pink
                    End If
                End If
                If Convert.ToString((dr1.GetValue(9))) <> " " And Not dr1.IsDBNull(9) Then
                    acmdi = dr1.GetString(9)
                    ' Type goes to column 9, a column only MSF1 fills.
                    MSF1.TextMatrix(MSF1.Row, 9) = acmdi.ToString
                End If

                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1 'move empty row down 1 point
            End While

            ' MSF2 is reset like the other grids before the 'PAK' lines are loaded.
            MSF2.Rows = 1 : MSF2.Rows = 2
            ' PAK lines use the DI query's joins and columns, minus category and Type.
            sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.CalculatingString, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode" & _
               " FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem=@CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", If(item, ""))
            cn.Close()
            cn.Open()
            dr1 = cmd.ExecuteReader

            While dr1.Read
                MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row.ToString
                If Convert.ToString((dr1.GetValue(0))) <> " " And Not dr1.IsDBNull(0) Then
                    acmpak = dr1.GetString(0)
                    MSF2.TextMatrix(MSF2.Row, 1) = acmpak.ToString
                End If
                If Convert.ToString((dr1.GetValue(1))) <> " " And Not dr1.IsDBNull(1) Then
                    acmpak = dr1.GetString(1)
                    MSF2.TextMatrix(MSF2.Row, 2) = acmpak.ToString
                End If
                If Convert.ToString((dr1.GetValue(2))) <> " " And Not dr1.IsDBNull(2) Then
                    acmpak = dr1.GetString(2)
                    MSF2.TextMatrix(MSF2.Row, 3) = acmpak.ToString
                End If
                If Convert.ToString((dr1.GetValue(3))) <> " " And Not dr1.IsDBNull(3) Then
                    acmpak = dr1.GetString(3)
                    MSF2.TextMatrix(MSF2.Row, 4) = acmpak.ToString
                End If
                If Convert.ToString((dr1.GetValue(4))) <> " " And Not dr1.IsDBNull(4) Then
                    acmpakqty = dr1.GetDouble(4)
                    MSF2.TextMatrix(MSF2.Row, 5) = acmpakqty.ToString
                End If
                If Convert.ToString((dr1.GetValue(5))) <> " " And Not dr1.IsDBNull(5) Then
                    acmpakqty = dr1.GetDouble(5)
                    MSF2.TextMatrix(MSF2.Row, 6) = acmpakqty.ToString
                End If
                If Convert.ToString((dr1.GetValue(6))) <> " " And Not dr1.IsDBNull(6) Then
                    cdpak = dr1.GetInt64(6)
                    acmpak = cdpak.ToString
                    MSF2.TextMatrix(MSF2.Row, 7) = acmpak.ToString
                End If
                If Convert.ToString((dr1.GetValue(7))) <> " " And Not dr1.IsDBNull(7) Then
                    cdpak = dr1.GetInt64(7)
                    acmpak = cdpak.ToString
                    MSF2.TextMatrix(MSF2.Row, 8) = acmpak.ToString
                End If
                ' As in the other loops, the grid ends with one blank row after the last record.
                MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1 'move empty row down 1 point
            End While

            ' fillgrid runs only after all three grids are loaded. Focus then moves to the footer
            ' box cleared at the start.
            fillgrid() : TxtFoot.Focus()
            ' An Edit right of 0 disables saving; any other value enables it.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            ' An Del right of 0 disables deleting; any other value enables it.
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End If

    End Sub
    ''' <summary>
    ''' rowind keeps its previous value whenever the test below fails, including when the grid holds
    ''' a single row.
    ''' </summary>
    Private Sub dgvitem_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvitem.SelectionChanged
        ' This runs only when the grid holds more than one row.
        ' Mono also raises SelectionChanged while the grid is refilled and has no current row.
        If dgvitem.Rows.Count > 1 AndAlso dgvitem.CurrentRow IsNot Nothing Then
            ' rowind is the current row's index less one, except at index 0: Index=7 gives 6. It is
            ' read from CurrentRow.Index, since the row's ToString text differs between frameworks.
            rowind = If(dgvitem.CurrentRow.Index = 0, 0, dgvitem.CurrentRow.Index - 1)
        End If
    End Sub

End Class
End Namespace
