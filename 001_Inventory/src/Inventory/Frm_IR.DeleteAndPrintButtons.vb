' Handles the remark box's caret placement, deleting an intimation entry and printing for the
' intimation form. Delete passes three gates in order before changing any data: the month must be
' open, the form must be in edit mode, and the user must confirm. It then blocks deletion if a
' completed inspection references the entry. Delete shares the form-level connection, command and
' reader.
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

#Region "TxtGotFocus"

    Private Sub txtremark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtremark.GotFocus
        ' Only texts longer than three characters move the caret, to two characters before the
        ' end; a length of 10 puts SelectionStart at 8.
        If txtremark.TextLength > 3 Then
            txtremark.SelectionStart = txtremark.TextLength - 2
            txtremark.SelectionLength = 0
        Else
            Exit Sub
        End If
    End Sub
#End Region

    Private Sub btndelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' The closed-month check runs before the mode check and any database access.
        If ChkMonthEnd("Intimation", mtbirdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, devlop)
            Exit Sub
        End If
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                ' This looks for a completed inspection ('C') for this entry number in the current
                ' branch; a null branchno is sent as DBNull.
                cmd = New SqlClient.SqlCommand("select IntimationEntno from TrnInspection where  IntimationEntno=@entno and iseditdel='C' and TrnInspection.branch=@branch", cn)
                cmd.Parameters.AddWithValue("@entno", txtentno.Text)
                cmd.Parameters.AddWithValue("@branch", If(CObj(branchno), DBNull.Value))
                ' Closing first keeps Open from throwing if the shared connection was left open.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                Dim entlbl As String
                Dim qrystr() As String
                If dr.Read = True Then
                    ReDim qrystr(4)
                    qrystr(0) = "Inspection Is Done of Intimation No="
                    qrystr(1) = txtirno.Text
                    qrystr(2) = " and Series="
                    qrystr(3) = gridtxtseries.TextBox1.Text
                    qrystr(4) = " So You Can't Delete"
                    entlbl = String.Concat(qrystr)
                    MsgBox(entlbl, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    Exit Sub
                Else
                    cn.Close()
                    ' This is a soft delete: the row stays, marked 'D', with the deleting user,
                    ' server time and host recorded.
                    cmd = New SqlClient.SqlCommand("update TrnIntimation set IsEditDel='D' ,DelCdUser=@user,DelUserDt=GetDate(),DelHost=@host where entno=@entno", cn)
                    cmd.Parameters.AddWithValue("@user", UserCode.ToString)
                    cmd.Parameters.AddWithValue("@host", host1.ToString)
                    cmd.Parameters.AddWithValue("@entno", intimationcd.ToString)
                    cn.Open()
                    del = cmd.ExecuteNonQuery()
                    cn.Close()
                    ' The form is cleared only when at least one row changed; zero rows shows no
                    ' message.
                    If del > 0 Then
                        MsgBox("Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        clear()
                    End If
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

#Region "Print Button Click Event"
    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Re-evaluated on every click: Printing = 0 disables the button and stops. cmbprint "1" or
        ' "2" picks a preview routine, and any other value prints nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        Else
            If cmbprint.Text = "1" Then
                printPeviewWin()
            ElseIf cmbprint.Text = "2" Then
                PRINTPREVIEW()
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
