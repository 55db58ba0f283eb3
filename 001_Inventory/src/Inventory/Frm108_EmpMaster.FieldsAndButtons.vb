' Drives keyboard entry on the employee master form. Each KeyPress handler moves focus to the next
' field when Enter (character code 13) is pressed and updates the LBMessage prompt for that field,
' so the fields fill in a fixed chain that ends at the save button. The two date boxes are
' validated before the chain moves on. Enter/Leave pairs swap a field's background between go_txt
' and lo_txt to mark the active field. The button handlers enable save and delete from the URights
' flags and pass the work to newdata, savedata and deletedata.
Option Strict Off
Option Explicit On
Imports ADODB
Namespace Inventory
Partial Public Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form

    Private Sub txtpremobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpremobile.KeyPress
        ' The typed character is replaced by the character whose code onlynum returns. The Enter
        ' test below checks this filtered character, so the field advances only if onlynum hands
        ' back 13 for Enter.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtpreemail.Focus()
            LBMessage.Text = "Enter The Present Email Address"
        End If
    End Sub

    Private Sub txtpreemail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpreemail.KeyPress
        ' This link goes to tbc and sets no prompt, so the previous LBMessage text stays until the
        ' next field sets its own.
        If Asc(e.KeyChar) = 13 Then
            tbc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The permanent-address chain runs address1 → address2 → city → district → state → phone →
    ''' mobile → email → reference → birth date. Each handler sets the prompt for the field it moves
    ''' to.
    ''' </summary>
    Private Sub txtperadd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperadd1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtperadd2.Focus()
            LBMessage.Text = "Enter The Permanent Address1"
        End If
    End Sub

    Private Sub txtperadd2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperadd2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpercity.Focus()
            LBMessage.Text = "Enter The Permanent City"
        End If
    End Sub

    Private Sub txtpercity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpercity.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtperdistrict.Focus()
            LBMessage.Text = "Enter The Permanent District"
        End If
    End Sub

    Private Sub txtperdistrict_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperdistrict.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtperstate.Focus()
            LBMessage.Text = "Enter The Permanent State"
        End If
    End Sub

    Private Sub txtperstate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperstate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtperphone.Focus()
            LBMessage.Text = "Enter The Permanent Phone No."
        End If
    End Sub

    Private Sub txtperphone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperphone.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpermob.Focus()
            LBMessage.Text = "Enter The Permanent Mobile No."
        End If
    End Sub

    Private Sub txtpermob_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpermob.KeyPress
        ' The mobile number is filtered the same way as the present mobile, with the same
        ' dependence on onlynum passing Enter through.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtperemail.Focus()
            LBMessage.Text = "Enter The Permanent Email Address"
        End If
    End Sub

    Private Sub txtperemail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtperemail.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtref.Focus()
            LBMessage.Text = "Enter The Reference"
        End If
    End Sub

    Private Sub txtref_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtref.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Focus moves into the masked birth-date box, whose own handler validates the date
            ' before the chain continues.
            mktbirthdt.Focus()
            LBMessage.Text = "Enter The Birth Date"
        End If
    End Sub

    Private Sub mktbirthdt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktbirthdt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' "/  /" is the trimmed text of an untouched date mask. An empty birth date is
            ' allowed, so it skips every check and goes straight on to the join date.
            If mktbirthdt.Text.Trim = "/  /" Then
                mktjoindt.Focus()
                LBMessage.Text = "Enter The Join Date"
            ElseIf Not IsDate(mktbirthdt.Text.Trim) Then
                MsgBox("Enter The Date In Right Format")
                mktbirthdt.Focus()
                Exit Sub
            ElseIf mktbirthdt.Text.Trim <> "/  /" Then
                Dim strArr() As String
                ' The parsed text is split on "/" and the third part is taken as the year. For
                ' "15/08/1990" the parts are "15", "08", "1990".
                strArr = mktbirthdt.Text.Split("/")
                ' This is a string comparison, not a numeric one. For four-digit years it still
                ' orders correctly: "1945" is rejected because it equals the limit, and "1990"
                ' passes because it sorts after "1945".
                If strArr(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                    mktbirthdt.Focus()
                    Exit Sub
                Else
                    ' Only a birth date that passes all checks is copied into the dtpbirthdt
                    ' picker. A rejected date leaves the picker unchanged.
                    dtpbirthdt.Text = mktbirthdt.Text
                End If
            End If
            ' This runs for a valid date. The blank-mask branch has already set the same focus and
            ' prompt, and repeating them is harmless.
            mktjoindt.Focus()
            LBMessage.Text = "Enter The Join Date"
        End If
    End Sub

    Private Sub mktjoindt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktjoindt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Unlike the birth date, there is no blank-mask shortcut before IsDate. The join date
            ' must parse as a date before Enter can move on.
            If Not IsDate(mktjoindt.Text) Then
                MsgBox("Enter The Date In Right Format")
                mktjoindt.Focus()
                Exit Sub
            ElseIf mktjoindt.Text.Trim <> "/  /" Then
                Dim strArr() As String
                strArr = mktjoindt.Text.Split("/")
                ' This is the same text comparison as the birth year, with a limit of "2000". A
                ' join year of "2000" is rejected and "2001" passes. This handler does not copy
                ' the value into dtpjoindt.
                If strArr(2) <= "2000" Then
                    MsgBox("Enter the Year After 2000", MsgBoxStyle.OkOnly, MsgTitle)
                    mktjoindt.Focus()
                    Exit Sub
                End If
            End If
            txtbloodgrp.Focus()
            LBMessage.Text = "Enter The Blood Group"
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the resignation date skips straight to the blood group, with no date
    ''' check.
    ''' </summary>
    Private Sub mktresdt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktresdt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtbloodgrp.Focus()
            LBMessage.Text = "Enter The Blood Group"
        End If
    End Sub

    Private Sub txtbloodgrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbloodgrp.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cmbstatus.Focus()
            LBMessage.Text = "Select The Status"
        End If
    End Sub

    Private Sub cmbstatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbstatus.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The status combo is the last link in the chain. Enter moves focus to the save button
            ' and clears the prompt.
            btnsave1.Focus()
            LBMessage.Text = ""
        End If

    End Sub

    Private Sub dtpbirthdt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpbirthdt.GotFocus
        ' When the birth-date picker gains focus, the masked box is overwritten with the picker's
        ' text. The two controls are synced in both directions: the mask pushes a valid date to
        ' the picker on Enter, and the picker pushes back on focus.
        mktbirthdt.Text = dtpbirthdt.Text
    End Sub

    Private Sub dtpjoindt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpjoindt.GotFocus
        ' The join-date picker syncs only in this direction, overwriting the masked join date
        ' whenever the picker is focused.
        mktjoindt.Text = dtpjoindt.Text
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Choosing a file in the dialog writes its path to txtimgfilenm. That raises TextChanged,
        ' which loads the preview.
        txtimgfilenm.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub txtimgfilenm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtimgfilenm.TextChanged
        ' The preview follows whatever text is in the box, so a path typed by hand also loads into
        ' PictureBox1, not only one picked through the dialog.
        PictureBox1.ImageLocation = txtimgfilenm.Text
    End Sub

    ''' <summary>
    ''' Every Enter/Leave pair below follows the same pattern. go_txt colours the field that has
    ''' focus and lo_txt restores it on exit, so only the active field stands out.
    ''' </summary>
    Private Sub txtusernm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.Enter
        txtusernm.BackColor = go_txt
    End Sub

    Private Sub txtusernm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.Leave
        txtusernm.BackColor = lo_txt
    End Sub

    Private Sub txtpreadd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreadd1.Enter
        txtpreadd1.BackColor = go_txt
    End Sub

    Private Sub txtpreadd1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreadd1.Leave
        txtpreadd1.BackColor = lo_txt
    End Sub

    Private Sub txtpreadd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreadd2.Enter
        txtpreadd2.BackColor = go_txt
    End Sub

    Private Sub txtpreadd2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreadd2.Leave
        txtpreadd2.BackColor = lo_txt
    End Sub

    Private Sub txtprecity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprecity.Enter
        txtprecity.BackColor = go_txt
    End Sub

    Private Sub txtprecity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprecity.Leave
        txtprecity.BackColor = lo_txt
    End Sub

    Private Sub txtpredistrict_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpredistrict.Enter
        txtpredistrict.BackColor = go_txt
    End Sub

    Private Sub txtpredistrict_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpredistrict.Leave
        txtpredistrict.BackColor = lo_txt
    End Sub

    Private Sub txtprestate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprestate.Enter
        txtprestate.BackColor = go_txt
    End Sub

    Private Sub txtprestate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprestate.Leave
        txtprestate.BackColor = lo_txt
    End Sub

    Private Sub txtprephone_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprephone.Enter
        txtprephone.BackColor = go_txt
    End Sub

    Private Sub txtprephone_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprephone.Leave
        txtprephone.BackColor = lo_txt
    End Sub

    Private Sub txtpremobile_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpremobile.Enter
        txtpremobile.BackColor = go_txt
    End Sub

    Private Sub txtpremobile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpremobile.Leave
        txtpremobile.BackColor = lo_txt
    End Sub

    Private Sub txtpreemail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreemail.Enter
        txtpreemail.BackColor = go_txt
    End Sub

    Private Sub txtpreemail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpreemail.Leave
        txtpreemail.BackColor = lo_txt
    End Sub

    Private Sub txtperadd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperadd1.Enter
        txtperadd1.BackColor = go_txt
    End Sub

    Private Sub txtperadd1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperadd1.Leave
        txtperadd1.BackColor = lo_txt
    End Sub

    Private Sub txtperadd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperadd2.Enter
        txtperadd2.BackColor = go_txt
    End Sub

    Private Sub txtperadd2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperadd2.Leave
        txtperadd2.BackColor = lo_txt
    End Sub

    Private Sub txtpercity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpercity.Enter
        txtpercity.BackColor = go_txt
    End Sub

    Private Sub txtpercity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpercity.Leave
        txtpercity.BackColor = lo_txt
    End Sub

    Private Sub txtperdistrict_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperdistrict.Enter
        txtperdistrict.BackColor = go_txt
    End Sub

    Private Sub txtperdistrict_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperdistrict.Leave
        txtperdistrict.BackColor = lo_txt
    End Sub

    Private Sub txtperstate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperstate.Enter
        txtperstate.BackColor = go_txt
    End Sub

    Private Sub txtperstate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperstate.Leave
        txtperstate.BackColor = lo_txt
    End Sub

    Private Sub txtperphone_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperphone.Enter
        txtperphone.BackColor = go_txt
    End Sub

    Private Sub txtperphone_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperphone.Leave
        txtperphone.BackColor = lo_txt
    End Sub

    Private Sub txtpermob_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpermob.Enter
        txtpermob.BackColor = go_txt
    End Sub

    Private Sub txtpermob_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpermob.Leave
        txtpermob.BackColor = lo_txt
    End Sub

    Private Sub txtperemail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperemail.Enter
        txtperemail.BackColor = go_txt
    End Sub

    Private Sub txtperemail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtperemail.Leave
        txtperemail.BackColor = lo_txt
    End Sub

    Private Sub txtref_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtref.Enter
        txtref.BackColor = go_txt
    End Sub

    Private Sub txtref_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtref.Leave
        txtref.BackColor = lo_txt
    End Sub

    Private Sub mktbirthdt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktbirthdt.Enter
        mktbirthdt.BackColor = go_txt
    End Sub

    Private Sub mktbirthdt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktbirthdt.Leave
        mktbirthdt.BackColor = lo_txt
    End Sub

    Private Sub mktjoindt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktjoindt.Enter
        mktjoindt.BackColor = go_txt
    End Sub

    Private Sub mktjoindt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktjoindt.Leave
        mktjoindt.BackColor = lo_txt
    End Sub

    Private Sub mktresdt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktresdt.Enter
        mktresdt.BackColor = go_txt
    End Sub

    Private Sub mktresdt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mktresdt.Leave
        mktresdt.BackColor = lo_txt
    End Sub

    Private Sub txtbloodgrp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbloodgrp.Enter
        txtbloodgrp.BackColor = go_txt
    End Sub

    Private Sub txtbloodgrp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbloodgrp.Leave
        txtbloodgrp.BackColor = lo_txt
    End Sub

    Private Sub cmbstatus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbstatus.Enter
        cmbstatus.BackColor = go_txt
    End Sub

    Private Sub cmbstatus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbstatus.Leave
        cmbstatus.BackColor = lo_txt
    End Sub

    Private Sub lboxregistration_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lboxregistration.KeyPress
        ' Save and delete are re-enabled from the Edit and Del rights on every keypress in the
        ' list, before Enter is checked. A right of 0 disables the button and any other value
        ' enables it.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Enter on the list starts entry at the user name field.
        If Asc(e.KeyChar) = 13 Then txtusernm.Focus()

    End Sub

    ''' <summary>
    ''' TKeyPress is the grid control's own key event. Enter moves focus into the category grid's
    ''' inner TextBox1.
    ''' </summary>
    Private Sub gridtxtdesig_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtdesig.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridcate.TextBox1.Focus()
            LBMessage.Text = "Enter The Category"
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Each panel and tab handler repaints through GropboxRePaint with its own container, so
        ' every repaint of that container reapplies the shared styling.
        GropboxRePaint(Panel1)

    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)

    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        ' newdata runs before the Add right is applied, so the save button's state reflects insert
        ' permission for the new record.
        Call newdata()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The mode label is upper-cased before comparing, so "Insert Mode" in any case selects the
        ' Add right. Any other label text falls to the Edit right.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        ' If the user lacks the right for the current mode, newdata is called and the handler
        ' exits without calling savedata. The rights check must stay before savedata for this
        ' guard to work.
        If btnsave1.Enabled = False Then Call newdata()
        If btnsave1.Enabled = False Then Exit Sub
        Call savedata()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' All delete logic is in deletedata. btndelete1 is only enabled from the Del right when
        ' the registration list handles a keypress.
        Call deletedata()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub tbc1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbc1.Paint
        GropboxRePaint(tbc1)

    End Sub

    Private Sub tbc2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbc2.Paint
        GropboxRePaint(tbc2)

    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        ' The dialog's return value is not used here. The chosen path arrives only through the
        ' FileOk handler.
        OpenFileDialog1.ShowDialog()

    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)

    End Sub

    Private Sub Frm108_EmpMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The whole form is restyled through FormRePaint on each paint, separately from the
        ' per-panel GropboxRePaint calls.
        Call FormRePaint(Me)
    End Sub


End Class
End Namespace
