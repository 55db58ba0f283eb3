' Handlers for the stock-wise item report form. They save the report type and item size to the INI
' file at sPath on every text change, filter item-size keystrokes, and switch the date and option
' controls when the daily choice changes.
Namespace Inventory
Partial Public Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        ' The typed key is swapped for whatever character code onlynumber returns for it and
        ' ItmSZ.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' Clearing the box stores WIN rather than a blank value.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", "WIN")
        Else
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        ' An emptied size box stores 25, so a blank is never saved.
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "25")
        Else
            INIWrite(sPath, "SWI_Itm_SZ", "SWI Itm SZ", ItmSZ.Text)
        End If
    End Sub
    Private Sub RbDailyTrj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDailyTrj.CheckedChanged
        ' Both branches set the same six controls, so any control added to one needs adding to the
        ' other.
        If RbDailyTrj.Checked = True Then
            Panel4.Enabled = False
            dtpickerfrom.Visible = False
            lblfrom.Visible = False

            rbAll.Enabled = False
            rbqty.Enabled = False
            rbamount.Enabled = False
        Else
            Panel4.Enabled = True
            dtpickerfrom.Visible = True
            lblfrom.Visible = True

            rbAll.Enabled = True
            rbqty.Enabled = True
            rbamount.Enabled = True
        End If
    End Sub
End Class
End Namespace
