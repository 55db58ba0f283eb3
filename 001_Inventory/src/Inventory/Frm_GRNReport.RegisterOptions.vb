' Keeps the GRN report form's options in step with its controls. Text changes in the report-type
' combo box and the two size boxes are written at once through INIWrite to sPath, with a default
' stored when the box is emptied. Key presses in the size boxes are routed through onlynumber.
' Check boxes enable or disable their lookup grid controls and clear their text. Tab pages call
' GropboxRePaint on click and paint. No handler keeps state of its own; each works only on form
' controls and sPath.
Namespace Inventory
Partial Public Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every text change, so each typed character causes a write; the stored value always
    ''' tracks the current combo text.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' An empty combo stores "WIN" instead of a blank, so clearing the box still leaves a
        ' usable report type in the settings.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "GRN_RPT_Type", "GRN RPT Type", "WIN")
        Else
            INIWrite(sPath, "GRN_RPT_Type", "GRN RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub SupSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SupSZ.KeyPress
        ' The typed character is replaced by whatever code onlynumber returns for it, so that
        ' helper decides what reaches the box; the same pattern is used for ItmSZ below.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), SupSZ))
    End Sub

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    Private Sub SupSZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupSZ.TextChanged
        ' Clearing the box stores "25" rather than an empty value, so the saved size is never
        ' blank.
        If SupSZ.Text = "" Then
            INIWrite(sPath, "GRN_Sup_SZ", "GRN Sup SZ", "25")
        Else
            INIWrite(sPath, "GRN_Sup_SZ", "GRN Sup SZ", SupSZ.Text)
        End If
    End Sub

    Private Sub ItmSZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "GRN_Itm_SZ", "GRN Itm SZ", "25")
        Else
            INIWrite(sPath, "GRN_Itm_SZ", "GRN Itm SZ", ItmSZ.Text)
        End If
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Click
        GropboxRePaint(TabPage2)
    End Sub

    ''' <summary>
    ''' Paint fires on every redraw, not just on click, so GropboxRePaint runs again each time the
    ''' page is repainted.
    ''' </summary>
    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub rbgrnreg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbgrnreg.CheckedChanged

    End Sub

    Private Sub rbpendgrnreg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbpendgrnreg.CheckedChanged

    End Sub

    Private Sub rbgrnregclr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbgrnregclr.CheckedChanged

    End Sub

    Private Sub rbgrnregparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbgrnregparty.CheckedChanged

    End Sub

    Private Sub rbgrnregitem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbgrnregitem.CheckedChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbgrnrejection.CheckedChanged

    End Sub

    Private Sub RbMonthPur_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbMonthPur.CheckedChanged
        ' Checking RbMonthPur unchecks and hides CmbPrtyWise. Unchecking it only shows the box
        ' again and leaves it unchecked. For example, if CmbPrtyWise was checked, it stays
        ' unchecked after RbMonthPur is turned off.
        If RbMonthPur.Checked Then
            CmbPrtyWise.Checked = False
            CmbPrtyWise.Visible = False
        Else
            CmbPrtyWise.Visible = True
        End If
    End Sub


    Private Sub chkitem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitem.CheckedChanged
        ' Both branches clear TextBox1 before calling gridvis, so gridvis always sees empty search
        ' text. Focus is moved only when the control is enabled.
        If chkitem.Checked Then
            Gridtxtitem.Enabled = True
            Gridtxtitem.TextBox1.Text = ""
            Gridtxtitem.Focus()
            Gridtxtitem.gridvis()
        Else
            ' Disabling still clears the text, so an item filter typed earlier is not kept while
            ' the check box is off.
            Gridtxtitem.Enabled = False
            Gridtxtitem.TextBox1.Text = ""
            Gridtxtitem.gridvis()
        End If
    End Sub

    Private Sub chkparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkparty.CheckedChanged
        ' Follows the same enable, clear and gridvis sequence as chkitem, applied to the party
        ' lookup.
        If chkparty.Checked Then
            Gridtxtparty.Enabled = True
            Gridtxtparty.TextBox1.Text = ""
            Gridtxtparty.Focus()
            Gridtxtparty.gridvis()
        Else
            Gridtxtparty.Enabled = False
            Gridtxtparty.TextBox1.Text = ""
            Gridtxtparty.gridvis()
        End If
    End Sub

    Private Sub TabPage3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Click
        GropboxRePaint(TabPage3)
    End Sub

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub

    Private Sub Chkindent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chkindent.CheckedChanged
        ' Follows the same sequence again for the indent-number lookup, gridtxtIndNo.
        If Chkindent.Checked Then
            gridtxtIndNo.Enabled = True
            gridtxtIndNo.TextBox1.Text = ""
            gridtxtIndNo.Focus()
            gridtxtIndNo.gridvis()
        Else
            gridtxtIndNo.Enabled = False
            gridtxtIndNo.TextBox1.Text = ""
            gridtxtIndNo.gridvis()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIcNo.CheckedChanged

    End Sub
End Class
End Namespace
