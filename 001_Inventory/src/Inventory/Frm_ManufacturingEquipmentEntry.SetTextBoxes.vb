' Overlays an editor control exactly on the current cell of grid MSF2 or MSF4, loads that cell's
' text into it, focuses it and selects its whole content. The grid's current cell must already be
' set before any of these methods is called, since every size and position is read from it.
Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    Private Sub SetTextBox()
        ' The cell's values are scaled down by 15 and added to the grid's own position. For
        ' example, CellLeft 1500 places the editor 100 pixels right of MSF2.Left.
        txtset.Left = CInt(MSF2.Left + MSF2.CellLeft / 15)
        txtset.Top = CInt(MSF2.Top + MSF2.CellTop / 15)
        txtset.Height = CInt(MSF2.CellHeight / 15)
        txtset.Width = CInt(MSF2.CellWidth / 15)
        txtset.Visible = True
        txtset.Text = MSF2.Text
        ' Home followed by Shift+End selects all the text. The keystrokes are queued, so they
        ' reach the control that holds focus once Focus below has run.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub

    Private Sub SetATextBox()
        ' The tc1 and ConsumableItem offsets are added because this editor is positioned in the
        ' coordinates of a container outside both, while the grid is nested inside them.
        Atxtset.Left = CInt(tc1.Left + ConsumableItem.Left + MSF2.Left + MSF2.CellLeft / 15)
        Atxtset.Top = CInt(tc1.Top + ConsumableItem.Top + MSF2.Top + MSF2.CellTop / 15)
        Atxtset.Height = CInt(MSF2.CellHeight / 15)
        Atxtset.Width = CInt(MSF2.CellWidth / 15)
        Atxtset.Visible = True
        Atxtset.Focus()
        ' The cell text goes to the inner TextBox1, not to the outer control.
        Atxtset.TextBox1.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetATextBoxPNo()
        AtxtsetPNo.Left = CInt(tc1.Left + ConsumableItem.Left + MSF2.Left + MSF2.CellLeft / 15)
        AtxtsetPNo.Top = CInt(tc1.Top + ConsumableItem.Top + MSF2.Top + MSF2.CellTop / 15)
        AtxtsetPNo.Height = CInt(MSF2.CellHeight / 15)
        AtxtsetPNo.Width = CInt(MSF2.CellWidth / 15)
        AtxtsetPNo.Visible = True
        AtxtsetPNo.Focus()
        AtxtsetPNo.TextBox1.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetTextBox1()
        txtset1.Left = CInt(MSF4.Left + MSF4.CellLeft / 15)
        txtset1.Top = CInt(MSF4.Top + MSF4.CellTop / 15)
        txtset1.Height = CInt(MSF4.CellHeight / 15)
        txtset1.Width = CInt(MSF4.CellWidth / 15)
        txtset1.Visible = True
        txtset1.Text = MSF4.Text
        SendKeys.Send("{Home}+{End}")
        txtset1.Focus()
    End Sub

    Private Sub SetATextBox1()
        ' Same placement as SetATextBox, but measured from the current cell of MSF4.
        Atxtset1.Left = CInt(tc1.Left + ConsumableItem.Left + MSF4.Left + MSF4.CellLeft / 15)
        Atxtset1.Top = CInt(tc1.Top + ConsumableItem.Top + MSF4.Top + MSF4.CellTop / 15)
        Atxtset1.Height = CInt(MSF4.CellHeight / 15)
        Atxtset1.Width = CInt(MSF4.CellWidth / 15)
        Atxtset1.Visible = True
        Atxtset1.Focus()
        Atxtset1.TextBox1.Text = MSF4.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetATextBoxPINo()
        AtxtsetPINo.Left = CInt(tc1.Left + ConsumableItem.Left + MSF4.Left + MSF4.CellLeft / 15)
        AtxtsetPINo.Top = CInt(tc1.Top + ConsumableItem.Top + MSF4.Top + MSF4.CellTop / 15)
        AtxtsetPINo.Height = CInt(MSF4.CellHeight / 15)
        AtxtsetPINo.Width = CInt(MSF4.CellWidth / 15)
        AtxtsetPINo.Visible = True
        AtxtsetPINo.Focus()
        AtxtsetPINo.TextBox1.Text = MSF4.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetMaskTextBox1()
        ' Placed like txtset1, with no container offsets, so that a masked entry can be made in
        ' the MSF4 cell.
        mtbdate.Left = CInt(MSF4.Left + MSF4.CellLeft / 15)
        mtbdate.Top = CInt(MSF4.Top + MSF4.CellTop / 15)
        mtbdate.Height = CInt(MSF4.CellHeight / 15)
        mtbdate.Width = CInt(MSF4.CellWidth / 15)
        mtbdate.Visible = True
        mtbdate.Text = MSF4.Text
        SendKeys.Send("{Home}+{End}")
        mtbdate.Focus()
    End Sub

End Class
End Namespace
