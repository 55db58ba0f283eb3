Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overlays TxtSet on the grid's current cell so it can be edited in place, so the target cell
    ''' must already be selected. The Cell* properties are in twips, and dividing by 15 turns them
    ''' into pixels on the assumption of 96 DPI (1440 twips per inch / 96). Adding MSF.Left and
    ''' MSF.Top gives the right spot only if TxtSet shares MSF's container.
    ''' </summary>
    Private Sub SetTextBox()
        ' Sets the size and position of the TxtSet TextBox control
        ' to be precisely overlaid on a MSFlexGrid cell.
        TxtSet.Left = CInt(MSF.Left + (MSF.CellLeft / 15))
        ' For example, a cell whose CellTop is 1500 twips in a grid at Top 40 gives 40 + 100 = 140
        ' pixels. CInt rounds any fractional result to the nearest whole pixel.
        TxtSet.Top = CInt(MSF.Top + (MSF.CellTop / 15))
        ' The box takes the cell's own height and width, so a 1500 × 300 twip cell yields a 100 ×
        ' 20 pixel box.
        TxtSet.Height = CInt(MSF.CellHeight / 15)
        ' Width follows the column's current size, so a resized column still gets a box that fits
        ' it.
        TxtSet.Width = CInt(MSF.CellWidth / 15)
        ' Shows the TextBox control.
        TxtSet.Visible = True
        ' Pastes contents of cell into TextBox.
        TxtSet.Text = MSF.Text
        ' Sends keystrokes to select text in TextBox.
        SendKeys.Send("{Home}+{End}")
        ' Sets the focus to the TextBox.
        TxtSet.Focus()
    End Sub


End Class
End Namespace
