' These handlers keep the GRN report option controls consistent with one another. Each report-type
' radio button sets the enabled and checked state of the supplier and item filters, the column
' checkboxes and the checked-list box Clb, so that only the options that fit the chosen layout can
' be changed. The column checkboxes then guard each other. Clearing chkitemname clears quantity,
' rate and amount. Quantity, rate, amount and new amount refuse to stay checked without item name.
' chkamount and chknewamount exclude each other, and chknewrate drives chknewamount.
Namespace Inventory
Partial Public Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, but this handler acts only when
    ''' supplier-wise becomes selected. It forces chksuppliernm on and locks it, so the supplier
    ''' filter is always part of this layout. gridtxtpartynm is not touched here.
    ''' </summary>
    Private Sub rdbtnsupplier_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnsupplier.CheckedChanged
        If rdbtnsupplier.Checked = True Then

            chksuppliernm.Checked = True
            chksuppliernm.Enabled = False
            chkitemnm.Checked = False
            chkitemnm.Enabled = False
            gridtxtitemnm.Enabled = False
            chkgrnno.Enabled = False
            chkgrndate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkPreparedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkunit.Enabled = False
            Clb.Enabled = False
            chkgrnno.Checked = False
            chkgrndate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkPreparedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkunit.Checked = False
            ' Clb is passed to UncheckAll only after it has been disabled above.
            UncheckAll(Clb)


        End If
    End Sub

    ''' <summary>
    ''' There is no Checked test here, so these resets run both when date-wise is selected and when
    ''' it is cleared by another choice in its group.
    ''' </summary>
    Private Sub rdbtndtwise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtndtwise.CheckedChanged

        chksuppliernm.Checked = False
        chksuppliernm.Enabled = False
        gridtxtpartynm.Enabled = False
        chkitemnm.Checked = False
        chkitemnm.Enabled = False
        gridtxtitemnm.Enabled = False
        chkgrnno.Enabled = False
        chkgrndate.Enabled = False
        chkbillno.Enabled = False
        chkbilldt.Enabled = False
        chkPreparedBy.Enabled = False
        chkitemname.Enabled = False
        chksuppliername.Enabled = False
        chkrate.Enabled = False
        chkunit.Enabled = False
        Clb.Enabled = False
        chkgrnno.Checked = False
        chkgrndate.Checked = False
        chkbillno.Checked = False
        chkbilldt.Checked = False
        chkPreparedBy.Checked = False
        chkitemname.Checked = False
        chksuppliername.Checked = False
        chkrate.Checked = False
        chkunit.Checked = False
        UncheckAll(Clb)

    End Sub
    ''' <summary>
    ''' This runs in both directions. Selecting month detail enables the column checkboxes, and
    ''' clearing it disables them again. Clb is disabled in the else branch and is never enabled by
    ''' this handler.
    ''' </summary>
    Private Sub rdbtnmonthdetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnmonthdetail.CheckedChanged

        If rdbtnmonthdetail.Checked = True Then
            chkgrnno.Enabled = True
            chkgrndate.Enabled = True
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkPreparedBy.Enabled = True
            chkitemname.Enabled = True
            chksuppliername.Enabled = True
            chkrate.Enabled = True
            chkunit.Enabled = True
        Else
            chkgrnno.Enabled = False
            chkgrndate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkPreparedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkunit.Enabled = False
            Clb.Enabled = False
        End If
        ' Whichever way the button changed, the supplier and item filters end up unchecked and
        ' locked.
        chksuppliernm.Checked = False
        chksuppliernm.Enabled = False
        gridtxtpartynm.Enabled = False
        chkitemnm.Checked = False
        chkitemnm.Enabled = False
        gridtxtitemnm.Enabled = False

    End Sub
    ''' <summary>
    ''' This acts only on selection. Month summary offers no filter or column choices, so every one
    ''' is cleared and disabled.
    ''' </summary>
    Private Sub rdbtnmonthsumm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnmonthsumm.CheckedChanged

        If rdbtnmonthsumm.Checked = True Then

            chksuppliernm.Checked = False
            chksuppliernm.Enabled = False
            gridtxtpartynm.Enabled = False
            chkitemnm.Checked = False
            chkitemnm.Enabled = False
            gridtxtitemnm.Enabled = False
            chkgrnno.Enabled = False
            chkgrndate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkPreparedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkunit.Enabled = False
            Clb.Enabled = False
            chkgrnno.Checked = False
            chkgrndate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkPreparedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkunit.Checked = False
            UncheckAll(Clb)
        End If

    End Sub
    ''' <summary>
    ''' Item-wise forces chkitemnm on and locks it. gridtxtitemnm keeps whatever enabled state it
    ''' already had.
    ''' </summary>
    Private Sub rdbtnitemwise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnitemwise.CheckedChanged

        If rdbtnitemwise.Checked = True Then
            chksuppliernm.Checked = False
            chksuppliernm.Enabled = False
            gridtxtpartynm.Enabled = False
            chkitemnm.Checked = True
            chkitemnm.Enabled = False
            chkgrnno.Enabled = False
            chkgrndate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkPreparedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkunit.Enabled = False
            Clb.Enabled = False
            chkgrnno.Checked = False
            chkgrndate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkPreparedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkunit.Checked = False
            UncheckAll(Clb)

        End If

    End Sub

    ''' <summary>
    ''' Clearing item name cascades through the column boxes. Each of the three assignments below
    ''' raises that box's own CheckedChanged handler, which then sees item name already off.
    ''' </summary>
    Private Sub chkitemname_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkitemname.CheckedChanged
        If chkitemname.Checked = False Then
            chkqty.Checked = False
            chkrate.Checked = False
            chkamount.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' The guard applies when summary is off or month detail is selected. The self-assignments
    ''' below it do not change the value, so they raise no further event. For example, with summary
    ''' off and item name off, ticking quantity sets it back to False. That change re-enters this
    ''' handler, which assigns False again with no change, so the box settles unchecked.
    ''' </summary>
    Private Sub chkqty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkqty.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then
                chkqty.Checked = False
            End If
            If chkqty.Checked = True Then
                chkqty.Checked = True
            Else
                chkqty.Checked = False
            End If
        End If
        If rdbtnmonthdetail.Checked = True Then
            If chkitemname.Checked = False Then
                chkqty.Checked = False
            End If
            If chkqty.Checked = True Then
                chkqty.Checked = True
            Else
                chkqty.Checked = False
            End If
        End If
    End Sub
    Private Sub chkrate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkrate.CheckedChanged
        ' This is the same rule as for quantity, written as one condition. With summary on and
        ' month detail off, the condition is false, so rate can stay ticked without item name.
        If (chksummary.Checked = False OrElse rdbtnmonthdetail.Checked = True) AndAlso chkitemname.Checked = False Then
            chkrate.Checked = False
        End If
        If chkrate.Checked = True Then
            chkrate.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Amount follows the quantity rule, and ticking it also clears new amount.
    ''' </summary>
    Private Sub chkamount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkamount.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then
                chkamount.Checked = False
            End If
            If chkamount.Checked = True Then
                chkamount.Checked = True
                ' Setting chknewamount to False runs its handler, which takes its else branch and
                ' leaves chkamount alone. The two boxes therefore end up mutually exclusive
                ' without bouncing back and forth.
                chknewamount.Checked = False
            Else
                chkamount.Checked = False
            End If
        End If

        If rdbtnmonthdetail.Checked = True Then
            If chkitemname.Checked = False Then
                chkamount.Checked = False
            End If
            If chkamount.Checked = True Then
                chkamount.Checked = True
                chknewamount.Checked = False
            Else
                chkamount.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' New rate first mirrors itself onto new amount, and only then applies the item-name guard.
    ''' Trace with item name off: ticking new rate sets new amount True, and new amount's own guard
    ''' may clear it again. Rate is then forced False, which re-enters this handler and clears new
    ''' amount too.
    ''' </summary>
    Private Sub chknewrate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chknewrate.CheckedChanged
        If chknewrate.Checked = True Then
            chknewamount.Checked = True
        Else
            chknewamount.Checked = False
        End If

        ' Unlike the other column guards, this check ignores summary and month detail, so new rate
        ' always needs item name.
        If chkitemname.Checked = False Then
            chknewrate.Checked = False

        End If
        If chknewrate.Checked = True Then
        End If
    End Sub
    ''' <summary>
    ''' New amount uses the same two-case guard as amount.
    ''' </summary>
    Private Sub chknewamount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chknewamount.CheckedChanged

        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then
                chknewamount.Checked = False
            End If
            If chknewamount.Checked = True Then
                chknewamount.Checked = True
                ' Clearing amount here is the other half of the exclusion kept by chkamount's
                ' handler at its own assignment.
                chkamount.Checked = False
            Else
                chknewamount.Checked = False
            End If
        End If

        If rdbtnmonthdetail.Checked = True Then
            If chkitemname.Checked = False Then
                chknewamount.Checked = False
            End If
            If chknewamount.Checked = True Then
                chknewamount.Checked = True
                chkamount.Checked = False
            Else
                chknewamount.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' This only closes the form. No option state is saved here.
    ''' </summary>
    Private Sub btnexit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit1.Click

        Me.Close()
    End Sub

End Class
End Namespace
