' Handles keyboard, focus and text events for the ledger master form. Typing in the ledger name
' box runs a prefix search on the ledger table and refills lboxledger. The query depends on
' MenuItm.Tag ("103" or "115") and on the ChkAllType checkbox or the cmbAPA combo, and each search
' reuses the shared sql and cmd fields. Pressing Enter in many fields moves focus to a fixed next
' control and writes a prompt for it into LBMessage. Entering and leaving each input swaps its
' background between go_txt and lo_txt, and chbbill copies its checked state into the chk string.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

#Region "for validation of ledger master"
    ''' <summary>
    ''' Runs on every key press in the ledger list, not only on Enter, so the save and delete
    ''' buttons are set again from URights each time the user types there. Under tag "103", save
    ''' follows the Edit right and delete follows the Del right.
    ''' </summary>
    Private Sub lboxledger_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lboxledger.KeyPress
        If MenuItm.Tag = "103" Then
            ' IIf returns Object, so its result is converted to Boolean on assignment. A right
            ' value of 0 disables the button and any other value enables it.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End If
        ' Under tag "115", save follows the Add right and the delete button keeps whatever state
        ' it already had. Under any other tag, neither button is touched here.
        If MenuItm.Tag = "115" Then btnsave1.Enabled = IIf(URights.Add = 0, False, True)

        ' Character code 13 is the Enter key. Only Enter moves focus to the name box; other keys
        ' reach the list unchanged.
        If Asc(e.KeyChar) = 13 Then
            txtlegnme.Focus()
        End If
    End Sub
#End Region

#Region "master part of the ledger"
    ''' <summary>
    ''' chk stores the state as the text "1" or "0" rather than a Boolean, and is rewritten on every
    ''' change, so any reader of chk sees the value set by the last toggle.
    ''' </summary>
    Private Sub chbbill_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbbill.CheckedChanged
        If chbbill.Checked = True Then
            chk = "1"
        Else
            chk = "0"
        End If
    End Sub
#End Region

#Region "Adding text into Legger Box"
    ''' <summary>
    ''' Fires on every edit of the name box, including Text assignments made from code. The lookup
    ''' below runs only while fl is True, so code that sets fl to False before writing the box skips
    ''' the search.
    ''' </summary>
    Private Sub txtlegnme_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlegnme.TextChanged
        If MenuItm.Tag = "103" Then
            ' Trim makes a name of only spaces count as blank, so under tag "103" such a name
            ' keeps save disabled.
            If txtlegnme.Text.Trim = "" Then
                btnsave1.Enabled = False
            Else
                btnsave1.Enabled = True
            End If

        End If

        Try
            If fl = True Then
                ' If MenuItm.Tag is neither "103" nor "115", no branch assigns sql, and the
                ' command below is built from whatever text sql already holds.
                If MenuItm.Tag = "103" Then
                    If ChkAllType.Checked = True Then
                        ' The three-part database.dbo.table name reads that named database
                        ' whatever database the connection currently points at. The unqualified
                        ' MstLedger in the other branch resolves against the current database.
                        sql = "select LedNme from sms001.dbo.mstledger where lednme like @lednme and tablename='Ledger' order by LedNme"

                    Else
                        sql = "select LedNme from MstLedger where LedNme LIKE @lednme and tablename='Ledger' order by LedNme"

                    End If
                ElseIf MenuItm.Tag = "115" Then
                    ' cmbAPA.Text is matched as exact text. "Approved" keeps rows with approve =
                    ' 1, "Pending" keeps approve<>1, and any other text lists all ledgers. A row
                    ' whose approve is NULL passes neither filter, because a comparison with NULL
                    ' is not true in SQL, so it appears only in the fallback list.
                    If cmbAPA.Text = "Approved" Then
                        ' The [Ledger Name] alias changes only the column caption. The loop below
                        ' reads by ordinal 0, so every query here must keep the ledger name as its
                        ' first selected column.
                        sql = "select lednme [Ledger Name]  from mstledger where approve = 1 AND LedNme LIKE @lednme and tablename='Ledger' order by lednme "
                    ElseIf cmbAPA.Text = "Pending" Then
                        sql = "select lednme [Ledger Name]  from mstledger where approve<>1 AND LedNme LIKE @lednme and tablename='Ledger' order by lednme "
                    Else
                        sql = "select LedNme from MstLedger where LedNme LIKE @lednme and tablename='Ledger' order by LedNme"
                    End If
                End If

                ' A new SqlCommand is built on each keystroke and stored in the shared cmd field,
                ' replacing the one from the previous search.
                cmd = New SqlCommand(sql, cn)
                ' The trimmed text plus a trailing % gives a prefix match. Typing "  Ra" sends
                ' "Ra%", which matches "Radius" but not "Ultra". Any % or _ the user types also
                ' acts as a LIKE wildcard. An empty box sends "%", which lists every ledger the
                ' chosen query allows.
                cmd.Parameters.AddWithValue("@lednme", txtlegnme.Text.Trim & "%")
                ' Closing before opening lets Open succeed even if an earlier search left it open,
                ' because Close on an already closed SqlConnection does nothing.
                cn.Close()
                cn.Open()

                dr = cmd.ExecuteReader
                ' The list is cleared only after ExecuteReader succeeds. A failed query clears it
                ' in the handler below.
                lboxledger.Items.Clear()
                ' Adds column 0 of each row as a string. GetString throws on a NULL value, which
                ' sends control to the Catch, and the Catch empties the list.
                Do While dr.Read = True
                    lboxledger.Items.Add(dr.GetString(0))
                Loop
                ' Reached only when the loop completes. If an exception is thrown, the Catch does
                ' the closing instead.
                cn.Close()
            End If
        Catch ex As Exception
            ' On any failure the list is emptied and the exception text appears in LBMessage
            ' rather than being raised, so a failed query does not interrupt typing.
            cn.Close()
            lboxledger.Items.Clear()
            LBMessage.Text = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Every Enter/Leave pair in this region follows one pattern: entering paints the control with
    ''' go_txt and leaving restores lo_txt, so the focused control is the one shown in go_txt.
    ''' </summary>
    Private Sub txtlegnme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlegnme.Enter
        txtlegnme.BackColor = go_txt
    End Sub

    Private Sub txtlegnme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlegnme.Leave
        txtlegnme.BackColor = lo_txt
    End Sub
    Private Sub txtaliase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.Enter
        txtaliase.BackColor = go_txt
    End Sub

    Private Sub txtaliase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.Leave
        txtaliase.BackColor = lo_txt
    End Sub

    Private Sub comboacctype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboacctype.Enter
        comboacctype.BackColor = go_txt
    End Sub

    Private Sub comboacctype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboacctype.Leave
        comboacctype.BackColor = lo_txt
    End Sub

    Private Sub txtaddress1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaddress1.Enter
        txtaddress1.BackColor = go_txt
    End Sub

    Private Sub txtaddress1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtaddress1.KeyPress
        ' TxtCase receives the box and the raw character code, and its result replaces the typed
        ' key. The Enter test runs on the replaced character, so TxtCase must return 13 unchanged
        ' for focus to move on to Address-2.
        e.KeyChar = Chr(TxtCase(txtaddress1, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Address-2"
            txtaddress2.Focus()
        End If
    End Sub

    Private Sub txtaddress1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaddress1.Leave
        txtaddress1.BackColor = lo_txt
    End Sub

    Private Sub txtaddress2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaddress2.Enter
        txtaddress2.BackColor = go_txt
    End Sub

    Private Sub txtaddress2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtaddress2.KeyPress
        e.KeyChar = Chr(TxtCase(txtaddress2, Asc(e.KeyChar), "T"))
        ' Pressing Enter walks a fixed chain: Address-1, Address-2, City, District, State, then
        ' Phone, with each step also writing the next prompt into LBMessage.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The City"
            txtcity.Focus()
        End If
    End Sub

    Private Sub txtaddress2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaddress2.Leave
        txtaddress2.BackColor = lo_txt
    End Sub

    Private Sub txtcity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcity.Enter
        txtcity.BackColor = go_txt
    End Sub

    Private Sub txtcity_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtcity.KeyPress
        e.KeyChar = Chr(TxtCase(txtcity, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The District"
            txtdistrict.Focus()
        End If
    End Sub

    Private Sub txtcity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcity.Leave
        txtcity.BackColor = lo_txt
    End Sub

    Private Sub txtdistrict_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdistrict.Enter
        txtdistrict.BackColor = go_txt
    End Sub

    ''' <summary>
    ''' District and State keep keys exactly as typed, without the TxtCase step used by the address
    ''' and city boxes.
    ''' </summary>
    Private Sub txtdistrict_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtdistrict.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The State"
            txtstate.Focus()
        End If
    End Sub

    Private Sub txtdistrict_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdistrict.Leave
        txtdistrict.BackColor = lo_txt
    End Sub

    Private Sub txtstate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstate.Enter
        txtstate.BackColor = go_txt
    End Sub

    Private Sub txtstate_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtstate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Phone No."
            txtphone.Focus()
        End If
    End Sub

    Private Sub txtstate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstate.Leave
        txtstate.BackColor = lo_txt
    End Sub

    Private Sub txtphone_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtphone.Enter
        txtphone.BackColor = go_txt
    End Sub

    Private Sub txtphone_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtphone.Leave
        txtphone.BackColor = lo_txt
    End Sub

    Private Sub txtmobile_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.Enter
        txtmobile.BackColor = go_txt
    End Sub

    ''' <summary>
    ''' Here the Enter test runs on the raw key, before onlynum is applied. Enter therefore moves
    ''' focus to email whatever onlynum later returns for code 13.
    ''' </summary>
    Private Sub txtmobile_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtmobile.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Email Address"
            txtemail.Focus()
        End If
        ' The value onlynum returns becomes the character the box receives.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Private Sub txtmobile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.Leave
        txtmobile.BackColor = lo_txt
    End Sub

    Private Sub txtemail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.Enter
        txtemail.BackColor = go_txt
    End Sub

    Private Sub txtemail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.Leave
        txtemail.BackColor = lo_txt
    End Sub

    Private Sub txtgst_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtgst.Enter
        txtgst.BackColor = go_txt
    End Sub

    Private Sub txtgst_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtgst.KeyPress
        ' The GST, CST and Stax number boxes each pass Enter to their own date control
        ' (mktgstdate, mktcstdate, mktstaxdate) and show a matching prompt.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The GST Date"
            mktgstdate.Focus()
        End If
    End Sub

    Private Sub txtgst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtgst.Leave
        txtgst.BackColor = lo_txt
    End Sub
    Private Sub txtcst_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcst.Enter
        txtcst.BackColor = go_txt
    End Sub

    Private Sub txtcst_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtcst.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The CST Date"
            mktcstdate.Focus()
        End If
    End Sub

    Private Sub txtcst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcst.Leave
        txtcst.BackColor = lo_txt
    End Sub

    Private Sub txtstax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstax.Enter
        txtstax.BackColor = go_txt
    End Sub

    Private Sub txtstax_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtstax.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Stax Date"
            mktstaxdate.Focus()
        End If
    End Sub

    Private Sub txtstax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstax.Leave
        txtstax.BackColor = lo_txt
    End Sub

    Private Sub txtpanno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpanno.Enter
        txtpanno.BackColor = go_txt
    End Sub

    Private Sub txtpanno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtpanno.KeyPress
        ' Enter in the PAN box moves to txtother. Leaving txtother then forwards focus to the save
        ' button, as handled below.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Other"
            txtother.Focus()
        End If
    End Sub

    Private Sub txtpanno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpanno.Leave
        txtpanno.BackColor = lo_txt
    End Sub

    Private Sub txtother_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother.Enter
        txtother.BackColor = go_txt
    End Sub

    Private Sub txtother_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother.Leave
        txtother.BackColor = lo_txt
        ' Leaving this box always forces focus to btnsave1, whether the user pressed Tab or
        ' clicked another field. Focus therefore cannot go straight from here to any other
        ' control.
        btnsave1.Focus()
    End Sub
    Private Sub txtbal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbal.Enter
        txtbal.BackColor = go_txt
    End Sub

    Private Sub txtbal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbal.Leave
        txtbal.BackColor = lo_txt
    End Sub

    Private Sub combocrdr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles combocrdr.Enter
        combocrdr.BackColor = go_txt
    End Sub

    Private Sub combocrdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combocrdr.Leave
        combocrdr.BackColor = lo_txt
    End Sub

    Private Sub chbbill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbbill.Enter
        ' The checkbox uses the same focus colors as the text inputs, applied through its
        ' BackColor.
        chbbill.BackColor = go_txt
    End Sub

    Private Sub chbbill_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbbill.Leave
        chbbill.BackColor = lo_txt
    End Sub

    Private Sub combosaletype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles combosaletype.Enter
        combosaletype.BackColor = go_txt
    End Sub

    Private Sub combosaletype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combosaletype.Leave
        combosaletype.BackColor = lo_txt
    End Sub

    Private Sub combosalestatus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles combosalestatus.Enter
        combosalestatus.BackColor = go_txt
    End Sub

    Private Sub combosalestatus_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles combosalestatus.KeyPress
        ' Enter on the sale status combo moves focus to the group rate combo and prompts for it.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Select The Group Rate"
            combogrprate.Focus()
        End If
    End Sub

    Private Sub combosalestatus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combosalestatus.Leave
        combosalestatus.BackColor = lo_txt
    End Sub

    Private Sub combogrprate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles combogrprate.Enter
        combogrprate.BackColor = go_txt
    End Sub

    Private Sub combogrprate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combogrprate.Leave
        combogrprate.BackColor = lo_txt
    End Sub

    Private Sub txtduedays_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtduedays.Enter
        txtduedays.BackColor = go_txt
    End Sub

    Private Sub txtduedays_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtduedays.Leave
        txtduedays.BackColor = lo_txt
    End Sub

    Private Sub txtdueper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdueper.Enter
        txtdueper.BackColor = go_txt
    End Sub

    Private Sub txtdueper_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtdueper.KeyPress
        ' onlynumber receives the box itself as well as the key code, and its result replaces the
        ' key. The Enter test runs after that replacement, so 13 must come back unchanged for
        ' focus to reach the area box.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtdueper))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Area"
            txtarea.Focus()
        End If
    End Sub

    Private Sub txtdueper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdueper.Leave
        txtdueper.BackColor = lo_txt
    End Sub

    Private Sub txtarea_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtarea.Enter
        txtarea.BackColor = go_txt
    End Sub

    Private Sub txtarea_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtarea.KeyPress
        ' Area uses the same TxtCase step as the address boxes. Enter then moves focus to the
        ' broker box.
        e.KeyChar = Chr(TxtCase(txtarea, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Broker Name"
            txtbroker.Focus()
        End If
    End Sub

    Private Sub txtarea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtarea.Leave
        txtarea.BackColor = lo_txt
    End Sub

    Private Sub txtbroker_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbroker.Enter
        txtbroker.BackColor = go_txt
    End Sub

    Private Sub txtbroker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbroker.Leave
        txtbroker.BackColor = lo_txt
    End Sub

    Private Sub txtsalesman_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalesman.Enter
        txtsalesman.BackColor = go_txt
    End Sub

    Private Sub txtsalesman_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalesman.Leave
        txtsalesman.BackColor = lo_txt
    End Sub

    Private Sub txtauthname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtauthname.Enter
        txtauthname.BackColor = go_txt
    End Sub

    Private Sub txtauthname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtauthname.Leave
        txtauthname.BackColor = lo_txt
    End Sub

    Private Sub txtrefname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtrefname.Enter
        txtrefname.BackColor = go_txt
    End Sub

    Private Sub txtrefname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtrefname.Leave
        txtrefname.BackColor = lo_txt
    End Sub

    Private Sub txtbankdet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbankdet.Enter
        txtbankdet.BackColor = go_txt
    End Sub

    Private Sub txtbankdet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbankdet.Leave
        txtbankdet.BackColor = lo_txt
        ' Like txtother, leaving the bank details box always sends focus to the save button,
        ' whatever control the user was heading for.
        btnsave1.Focus()
    End Sub

    Private Sub txtother1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother1.Enter
        txtother1.BackColor = go_txt
    End Sub
    Private Sub txtother1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother1.Leave
        txtother1.BackColor = lo_txt
    End Sub

    Private Sub txtother2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother2.Enter
        txtother2.BackColor = go_txt
    End Sub
    Private Sub txtother2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtother2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The prompt is built from lbother3's current caption, so the message follows whatever
            ' text that label shows at the time.
            LBMessage.Text = "Enter The " & lbother3.Text
            txtother3.Focus()
        End If
    End Sub
    Private Sub txtother2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother2.Leave
        txtother2.BackColor = lo_txt
    End Sub

    Private Sub txtother3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother3.Enter
        txtother3.BackColor = go_txt
    End Sub

    Private Sub txtother3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother3.Leave
        txtother3.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' The fourth and fifth extra fields get only the color swap here; pressing Enter in them does
    ''' not move focus.
    ''' </summary>
    Private Sub txtother4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother4.Enter
        txtother4.BackColor = go_txt
    End Sub

    Private Sub txtother4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother4.Leave
        txtother4.BackColor = lo_txt
    End Sub

    Private Sub txtother5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother5.Enter
        txtother5.BackColor = go_txt
    End Sub

#End Region

End Class
End Namespace
