' Saves the form's report settings to the INI file at sPath on each edit, writing a default when a
' box is cleared. It filters keystrokes in the two size boxes through onlynumber and repaints the
' group boxes of both tab pages on click and paint.
Option Strict Off
Option Explicit On
Namespace Inventory
Partial Public Class Frm_MINReport
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' Clearing the type box saves WIN rather than an empty value.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "MIN_RPT_Type", "MIN RPT Type", "WIN")
        Else
            INIWrite(sPath, "MIN_RPT_Type", "MIN RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub SupSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SupSZ.KeyPress
        ' The typed character's code and the box go to onlynumber, and the returned code replaces
        ' the keystroke.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), SupSZ))
    End Sub

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    Private Sub SupSZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupSZ.TextChanged
        ' Clearing the box saves 25 instead of an empty string, and ItmSZ below keeps the same
        ' rule.
        If SupSZ.Text = "" Then
            INIWrite(sPath, "Sup_SZ", "Sup SZ", "25")
        Else
            INIWrite(sPath, "Sup_SZ", "Sup SZ", SupSZ.Text)
        End If
    End Sub

    Private Sub ItmSZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "Itm_SZ", "Itm SZ", "25")
        Else
            INIWrite(sPath, "Itm_SZ", "Itm SZ", ItmSZ.Text)
        End If
    End Sub


    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        ' Click and Paint both call GropboxRePaint, so either event redraws the page's group
        ' boxes.
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub
    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub
    Private Sub TabPage2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Click
        GropboxRePaint(TabPage2)
    End Sub
End Class
End Namespace
