' Lets the user edit grid columns 9 to 14 by laying a text box over the current cell when it is
' clicked or Enter is pressed.
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    Private Sub SetTextBox()
        ' Cell positions are in twips, so dividing by 15 turns them into pixels.
        txtset.Left = CInt(MSF1.Left + MSF1.CellLeft / 15)
        txtset.Top = CInt(MSF1.Top + MSF1.CellTop / 15)
        txtset.Height = CInt(MSF1.CellHeight / 15)
        txtset.Width = CInt(MSF1.CellWidth / 15)
        txtset.Visible = True
        txtset.Text = MSF1.Text
        ' Home then Shift+End selects the copied text, so typing replaces it.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub

    Private Sub MSF1_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        If MSF1.Col >= 9 And MSF1.Col <= 14 Then
            Call SetTextBox()
        End If
    End Sub

    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent

        ' Key code 13 is Enter.
        If e.keyAscii = 13 Then
            If MSF1.Col >= 9 And MSF1.Col <= 14 Then
                Call SetTextBox()
            End If
        End If
    End Sub

End Class
End Namespace
