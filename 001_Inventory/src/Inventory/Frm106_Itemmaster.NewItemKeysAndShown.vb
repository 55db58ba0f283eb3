' Enter-key lookups find an item in MstItm by number or by name and, on a match, fill the other
' box and txtnewitemcode from that row, then move focus to btnsaveitem. Both lookups share the
' form-level cn, cmd, dr and sql fields, closing cn before reopening it for each query. Other
' handlers keep chkMaxQty in step with the typed maximum quantity, set up the grid and status on
' first display, and normalise item-grid column names.
Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    Private Sub Gridtxtnewitemno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtnewitemno.TKeyPress
        Dim flgRec As Integer
        ' Only Enter (character code 13) triggers a lookup; other keys pass through untouched.
        If Asc(e.KeyChar) = 13 Then
            If Gridtxtnewitemno.TextBox1.Text <> "" Then
                sql = "select ItemNo from MstItm where ItemNo=@ItemNo"
                ' Closing first lets Open succeed even if an earlier query left the shared
                ' connection open, since opening an already-open connection throws.
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", Gridtxtnewitemno.TextBox1.Text)
                dr = cmd.ExecuteReader
                ' flgRec stays 0 when no row matches; it becomes 1 only when the first row's
                ' ItemNo is non-null and not a single space.
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        flgRec = 1
                    Else
                        flgRec = 0
                    End If
                End If
                cn.Close()
                If flgRec = 1 Then
                    ' A second round trip reads the name and code for the same ItemNo once a match
                    ' is confirmed.
                    sql = "select ItemNmE,Cditem from MstItm where ItemNo=@ItemNo"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNo", Gridtxtnewitemno.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            Gridtxtnewitemname.TextBox1.Text = dr.GetString(0)
                            ' Cditem is read as a 64-bit integer and converted implicitly to text
                            ' for the code box.
                            txtnewitemcode.Text = dr.GetInt64(1)
                            Gridtxtnewitemname.gridvis()
                            btnsaveitem.Focus()
                        End If
                    End If
                    cn.Close()
                End If
            Else
                ' An empty item number sends the user to the name box, so an item can be found by
                ' name instead.
                Gridtxtnewitemname.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the number lookup with the roles swapped: it matches on ItemNmE and fills the number
    ''' box and code.
    ''' </summary>
    Private Sub Gridtxtnewitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtnewitemname.TKeyPress
        Dim flgSec As Integer
        If Asc(e.KeyChar) = 13 Then
            If Gridtxtnewitemname.TextBox1.Text <> "" Then
                sql = "select ItemNmE from MstItm where ItemNmE=@ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtnewitemname.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        flgSec = 1
                    Else
                        flgSec = 0
                    End If
                End If
                cn.Close()
                If flgSec = 1 Then
                    sql = "select ItemNo,Cditem from MstItm where ItemNmE=@ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtnewitemname.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            Gridtxtnewitemno.TextBox1.Text = dr.GetString(0)
                            txtnewitemcode.Text = dr.GetInt64(1)
                            Gridtxtnewitemno.gridvis()
                            btnsaveitem.Focus()
                        End If
                    End If
                    cn.Close()

                End If
            Else
                ' Reached only when the name box is empty on Enter, after the number box was
                ' skipped or also left empty.
                MsgBox("Please Enter The New Item No OR New Item Name !!", MsgBoxStyle.Information, MsgTitle)
                Gridtxtnewitemno.TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub txtmaxqty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmaxqty.TextChanged
        ' Val turns empty or non-numeric text into 0, which leaves the box enabled and its checked
        ' state unchanged. For example, "5" disables and checks it, and "-2" disables and unchecks
        ' it.
        If Val(txtmaxqty.Text) = 0 Then
            chkMaxQty.Enabled = True
        Else
            chkMaxQty.Enabled = False
            If Val(txtmaxqty.Text) > 0 Then
                chkMaxQty.Checked = True
            Else
                chkMaxQty.Checked = False
            End If
        End If
    End Sub

    Private Sub Frm106_Itemmaster_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Stops the item grid from showing a blank new row.
        dgvitem.AllowUserToAddRows = False

        cmbAPA.SelectedItem = "Pending"

        ' When the menu item's Tag is "104", the item list is not loaded and the form opens with
        ' the grid unfilled.
        If MenuItm.Tag = "104" Then
            Exit Sub
        Else
            DispItm()
        End If
    End Sub

    Private Sub dgvitem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvitem.GotFocus
    End Sub

    ''' <summary>Mono finds a grid column by its name case-sensitively: the item list's columns take the names the code reads them by.</summary>
    Private Sub dgvitem_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvitem.ColumnAdded
        ' A column that arrives as "cditem" is renamed "CdItem". Names matching neither entry are
        ' left as they are.
        If String.Equals(e.Column.Name, "CdItem", StringComparison.OrdinalIgnoreCase) Then e.Column.Name = "CdItem"
        If String.Equals(e.Column.Name, "ItemNme", StringComparison.OrdinalIgnoreCase) Then e.Column.Name = "ItemNme"
    End Sub

End Class
End Namespace
