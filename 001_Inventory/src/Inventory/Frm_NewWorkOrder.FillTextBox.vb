' Loads one saved TrnTender entry into this form, and handles the search checkboxes, soft delete,
' panel painting and Enter-key movement. Fil_Textbox runs two queries in turn. The first fills the
' header controls and the second fills the MSF1 line-item grid. Both queries use the shared sql,
' cmd, cn and dr members. The connection is closed and reopened before each reader, so a reader
' still open from an earlier query does not block the next one. Delete works only when lblmode
' reads EDIT. It marks the row instead of removing it.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' no is the Entno to load. The header query joins the entry to MstLedger and to the MstGen row
    ''' with MstName DEPARTMENT. If either join finds no match, the reader is empty and every header
    ''' control keeps its current value. Only the first row returned is read.
    ''' </summary>
    Private Sub Fil_Textbox(ByVal no As Integer)
        Dim i As Integer
        Dim k As Integer = no
        Dim ui As Integer = 0
        Dim uj As Integer = 0
        Try
            sql = ""
            sql = "SELECT Distinct TrnTender.Entno, TrnTender.OrderNo, TrnTender.OrderDt, MstGen.Name, TrnTender.StartDt, TrnTender.EndDt, MstLedger.LedNmE, TrnTender.T1, TrnTender.T2, "
            sql = sql & " TrnTender.T3, TrnTender.T4, TrnTender.T5, TrnTender.T6, TrnTender.T7, TrnTender.T8, TrnTender.T9, TrnTender.T10, TrnTender.TotAmt, TrnTender.RefNo"
            sql = sql & " FROM TrnTender INNER JOIN"
            sql = sql & " MstLedger ON TrnTender.CdLed = MstLedger.CdLed INNER JOIN"
            sql = sql & " MstGen ON TrnTender.CdDepartment = MstGen.MstID"
            ' k is an Integer, so only digits reach the SQL text. This query compares ENTNO to a
            ' number, while the line-item query below quotes it as text.
            sql = sql & " WHERE MstGen.MstName = '" & "DEPARTMENT" & "' AND TRNTENDER.ENTNO=" & k.ToString & ""
            cmd = New SqlCommand(sql, cn)
            ' Calling Close on an already closed connection raises no error. Closing first lets
            ' Open always start from a closed state.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Every field uses this guard. Convert.ToString turns DBNull into an empty string,
                ' so comparing with a single space never fails, and And evaluates both sides. A
                ' value of exactly " " or a null skips the assignment and leaves the control's old
                ' text. An empty string passes the guard and is written.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    txtcode.Text = dr.Item(0).ToString
                End If
                If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    txtOrderno.Text = dr.Item(1).ToString
                End If
                If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    ' The stored date is assigned as a Date value with no text round trip, so the
                    ' day and month order does not depend on the machine settings.
                    DTPOrder.Value = CDate(dr.Item(2))
                End If
                ' Columns 3, 6 and 7 to 16 go into lookup controls. The text is set in TextBox1
                ' before gridvis is called. Columns 7 to 16 (T1 to T10) map in order to gridtxtpo1
                ' through gridtxtpo10.
                If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    gridtxtDepartment.TextBox1.Text = dr.Item(3).ToString
                    gridtxtDepartment.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                    DTPStart.Value = CDate(dr.Item(4))
                End If
                If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                    DTPEnd.Value = CDate(dr.Item(5))
                End If
                If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                    GridtxtPartyNm.TextBox1.Text = dr.Item(6).ToString
                    GridtxtPartyNm.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                    gridtxtpo1.TextBox1.Text = dr.Item(7).ToString
                    gridtxtpo1.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                    gridtxtpo2.TextBox1.Text = dr.Item(8).ToString
                    gridtxtpo2.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                    gridtxtpo3.TextBox1.Text = dr.Item(9).ToString
                    gridtxtpo3.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                    gridtxtpo4.TextBox1.Text = dr.Item(10).ToString
                    gridtxtpo4.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                    gridtxtpo5.TextBox1.Text = dr.Item(11).ToString
                    gridtxtpo5.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(12)) = " " And Not dr.IsDBNull(12) Then
                    gridtxtpo6.TextBox1.Text = dr.Item(12).ToString
                    gridtxtpo6.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(13)) = " " And Not dr.IsDBNull(13) Then
                    gridtxtpo7.TextBox1.Text = dr.Item(13).ToString
                    gridtxtpo7.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(14)) = " " And Not dr.IsDBNull(14) Then
                    gridtxtpo8.TextBox1.Text = dr.Item(14).ToString
                    gridtxtpo8.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(15)) = " " And Not dr.IsDBNull(15) Then
                    gridtxtpo9.TextBox1.Text = dr.Item(15).ToString
                    gridtxtpo9.gridvis()
                End If
                If Not Convert.ToString(dr.GetValue(16)) = " " And Not dr.IsDBNull(16) Then
                    gridtxtpo10.TextBox1.Text = dr.Item(16).ToString
                    gridtxtpo10.gridvis()
                End If
                ' TotAmt is shown with the default ToString of the stored type, with no number
                ' format applied.
                If Not Convert.ToString(dr.GetValue(17)) = " " And Not dr.IsDBNull(17) Then
                    Txttotamt.Text = dr.Item(17).ToString
                End If
                If Not Convert.ToString(dr.GetValue(18)) = " " And Not dr.IsDBNull(18) Then
                    TxtRefNo.Text = dr.Item(18).ToString
                End If
            End If

            ' Every line item of the entry is read, so two identical line items show as two grid
            ' rows. The auto and Entno columns are read but never placed; grid column 0 is left
            ' untouched.
            sql = "SELECT '' AS auto, Entno, NmOWork, Unit,Rate,Qty,  Amount FROM TRNTENDERL WHERE ENTNO='" & k.ToString & "'"
            ' The command is rebuilt on the same connection. Reassigning dr drops the header
            ' reader without closing it, which is why the close and reopen come next.
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' ui is the grid row being written and starts at 1, so row 0 is never written. i is
            ' the column, reset to 1 for each line item. For example, two line items add two rows
            ' to MSF1.Rows. They then write rows 1 and 2, columns 1 to 5 as NmOWork, Unit, Rate,
            ' Qty and Amount.
            i = 1
            ui = 1
            While dr.Read
                ' The row count grows before any cell is written, so set_TextMatrix at row ui is
                ' within range when the grid starts with just row 0.
                MSF1.Rows = MSF1.Rows + 1
                i = 1
                If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    MSF1.set_TextMatrix(ui, i, dr.Item(2).ToString)
                End If
                i += 1

                If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    MSF1.set_TextMatrix(ui, i, dr.Item(3).ToString)
                End If
                i += 1

                If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                    MSF1.set_TextMatrix(ui, i, dr.Item(4).ToString)
                End If
                i += 1

                If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                    MSF1.set_TextMatrix(ui, i, dr.Item(5).ToString)
                End If
                i += 1
                If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                    MSF1.set_TextMatrix(ui, i, dr.Item(6).ToString)
                End If

                ' Moves down one row for each line item. A field skipped by its guard leaves that
                ' cell as it was.
                ui += 1
            End While
        Catch ex As Exception
            ' Any failure shows the full exception text. Controls and rows filled before the error
            ' stay on screen.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each panel's Paint event passes the panel itself to GropboxRePaint.
    ''' </summary>
    Private Sub PnlSrch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PnlSrch.Paint
        GropboxRePaint(PnlSrch)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    ''' <summary>
    ''' Enabled is set before Focus because a disabled control cannot take focus. Both branches
    ''' clear the party search text. Only the unchecked branch calls gridvis after clearing.
    ''' </summary>
    Private Sub ChkPartyNm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPartyNm.CheckedChanged
        If ChkPartyNm.Checked Then
            Gridtxtledsrch.Enabled = True
            Gridtxtledsrch.TextBox1.Text = ""
            Gridtxtledsrch.Focus()
        Else
            Gridtxtledsrch.Enabled = False
            Gridtxtledsrch.TextBox1.Text = ""
            Gridtxtledsrch.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the party search handler, this one focuses first and then clears. The result is the
    ''' same: an empty, enabled box with focus.
    ''' </summary>
    Private Sub chkOrderno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOrderno.CheckedChanged
        If chkOrderno.Checked Then
            txtOrdnosrch.Enabled = True
            txtOrdnosrch.Focus()
            txtOrdnosrch.Text = ""
        Else
            txtOrdnosrch.Enabled = False
            txtOrdnosrch.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checking the box turns on amount search and unchecking turns it off. Either way the box is
    ''' left empty.
    ''' </summary>
    Private Sub ChkAmt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAmt.CheckedChanged
        If ChkAmt.Checked Then
            txtamountsrch.Enabled = True
            txtamountsrch.Focus()
            txtamountsrch.Text = ""
        Else
            txtamountsrch.Enabled = False
            txtamountsrch.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Any mode other than EDIT leaves the handler without doing anything. The INSERT check simply
    ''' exits earlier.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Dim ij As Integer
        Try
            If lblmode.Text = "INSERT" Then
                Exit Sub
            End If
            If lblmode.Text = "EDIT" Then
                If MsgBox("Are You Sure To Delete?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' This is a soft delete. IsEditDel becomes 'D' for the entry number shown in
                    ' txtcode, passed as a parameter. The TrnTender row and its TRNTENDERL lines
                    ' stay in the tables.
                    sql = "update TrnTender set IsEditDel='D' where entno=@entno"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@entno", txtcode.Text)
                    cn.Close()
                    cn.Open()
                    ij = cmd.ExecuteNonQuery
                    ' ij is the number of rows updated. The form is cleared through clr only when
                    ' at least one row matched. If no row matched, the user gets no message.
                    If ij > 0 Then
                        MsgBox("Record Deleted Successfully..")
                        clr()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Character 13 is Enter. Pressing Enter in each lookup box moves focus to the next box, from
    ''' gridtxtpo1 down to gridtxtpo10.
    ''' </summary>
    Private Sub gridtxtpo1_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo2.Focus()
        End If
    End Sub
    Private Sub gridtxtpo2_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo3.Focus()
        End If
    End Sub
    Private Sub gridtxtpo3_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo3.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo4.Focus()
        End If
    End Sub

    Private Sub gridtxtpo4_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo4.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo5.Focus()
        End If
    End Sub
    Private Sub gridtxtpo5_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo5.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo6.Focus()
        End If
    End Sub
    Private Sub gridtxtpo6_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo6.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo7.Focus()
        End If
    End Sub
    Private Sub gridtxtpo7_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo7.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo8.Focus()
        End If
    End Sub
    Private Sub gridtxtpo8_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo8.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo9.Focus()
        End If
    End Sub
    Private Sub gridtxtpo9_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo9.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo10.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the last box sends focus to the save button. Another Enter can then trigger the
    ''' save.
    ''' </summary>
    Private Sub gridtxtpo10_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo10.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

End Class
End Namespace
