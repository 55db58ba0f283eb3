' Fills the GRN search grid from a prepared query, moves focus between search and entry controls
' on Enter, checks the bill number, derives a per-unit rate for each item row, and resets the
' entry form. findrecords runs whatever command cmd already holds on the shared connection cn, so
' cmd must be prepared before it is called. checkrate and clearform both work on the item grid MSF
' and the tax grid MSFTax. checkrate fills column 38 of MSF from column 26 divided by column 12,
' and may add a share of the net tax adjustment. clearform zeroes ModAmt and tax column 4, the
' values that checkrate reads.
Imports Inventory.Module1

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every record of cmd's result into DGV, one grid row per record. k is a 1-based
    ''' counter, so k - 1 is the grid index. Columns 0 and 1 are joined into the first cell, and
    ''' columns 2 to 7 fill cells 1 to 6 in order. Only column 5 is summed into the total shown in
    ''' lbltotal.
    ''' </summary>
    Sub findrecords()
        Dim totalamount As Double = 0.0
        Dim tamount As Double = 0.0
        Dim amount As String
        Dim ic As Int32
        Dim dtfrom, dtto As Date
        ' Closing first means Open always starts from a closed connection, whatever state an
        ' earlier call left it in.
        cn.Close()

        cn.Open()

        k = 1

        dr = cmd.ExecuteReader
        Try
        ' Setting Rows to 1 and then 2 drops every MSF1 data row and leaves one blank row. MSF1
        ' then grows by one row per record, but only DGV receives values.
        MSF1.Rows = 1
        MSF1.Rows = 2
        Dim tmp As String = ""
        Dim tmpint As Int32 = 0
        ' Clearing DGV means a new search replaces the earlier results instead of adding to them.
        DGV.Rows.Clear()
        Do While dr.Read
            DGV.Rows.Add()
            ' ic, tmp and tmpint are reset for each record so that values from the previous record
            ' do not carry into the first cell.
            ic = 0
            tmp = ""
            tmpint = 0
            j = 2


            MSF1.Rows = MSF1.Rows + 1

            ' And evaluates both sides. A null column fails the IsDBNull test and leaves tmp
            ' empty for this row.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                tmp = dr.GetString(0)
            End If


            ' A null in column 1 leaves tmpint at 0, so the cell still ends in 0. For example,
            ' "GRN" and 15 give "GRN     15".
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                tmpint = dr.GetInt64(1)
            End If
            DGV.Rows.Item(k - 1).Cells(ic).Value = tmp + Space(5) + tmpint.ToString
            ic = ic + 1
            tmp = tmp + tmpint.ToString()


            j = 4

            ' Only the date part is shown, in the short date format of the current culture.
            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                dtfrom = dr.GetDateTime(2)
                tmp = dtfrom.ToShortDateString()
                DGV.Rows.Item(k - 1).Cells(ic).Value = tmp.ToString
            End If
            ic = ic + 1
            j = 6
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                tmp = dr.GetString(3)
                DGV.Rows(k - 1).Cells(ic).Value = tmp.ToString
            End If
            ic = ic + 1
            j = 8

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                tmp = dr.GetString(4)
                DGV.Rows(k - 1).Cells(ic).Value = tmp.ToString
            End If
            ic = ic + 1
            j = 10
            ' Assigning the Double to the String tmp converts it to text, and adding tmp to
            ' totalamount converts it back to a number. For example, rows of 100.5 and 49.5 give
            ' 150, which lbltotal shows as 150.00.
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                tmp = dr.GetDouble(5)
                totalamount = totalamount + tmp
                DGV.Rows(k - 1).Cells(ic).Value = tmp.ToString
            End If
            ic = ic + 1

            j = 12
            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                tmp = dr.GetInt64(6)
                DGV.Rows(k - 1).Cells(ic).Value = tmp.ToString
            End If
            ic = ic + 1

            j = 14
            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                tmp = dr.GetDouble(7)
                DGV.Rows(k - 1).Cells(ic).Value = tmp.ToString
            End If

            ' k advances only after all cells of the row are written, so every write above targets
            ' the row that was just added.
            k = k + 1
        Loop
        Finally
            ' The reader is closed before the connection, and both are closed even when a read or
            ' a type cast throws.
            dr.Close()
            cn.Close()
        End Try

        tamount = totalamount

        ' With no records, totalamount stays 0 and the label shows 0.00.
        lbltotal.Text = Format(tamount, "0.00")
    End Sub

    ''' <summary>
    ''' Each Enter handler here treats character 13 as a move to the next control. The chain runs
    ''' from series to GRN number, then to the party check box. From party name it goes to the date
    ''' check box, then from date, to date and the bill number check box. Other keys pass through.
    ''' </summary>
    Private Sub gridtxtseriessearch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseriessearch.TKeyPress

        If Asc(e.KeyChar) = 13 Then
            gridtxtGRNNo.Focus()
        End If
    End Sub

    Private Sub gridtxtGRNNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtGRNNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            chkpartynm.Focus()
        End If
    End Sub

    Private Sub gridtxtsrchpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtsrchpartynm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            chkdatewise.Focus()
        End If
    End Sub

    Private Sub dtpfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpfrom.KeyPress
        If Asc(e.KeyChar) = 13 Then
            dtpto.Focus()
        End If
    End Sub

    Private Sub dtpto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            chkbillno.Focus()
        End If
    End Sub

    Private Sub txtsrchbillno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchbillno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            chkamount.Focus()
        End If
    End Sub

    Private Sub txtsrchamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchamt.KeyPress
        ' The character returned by OnlyNumlgp replaces the typed key before the Enter test. A key
        ' that it maps to 13 therefore also moves focus to btnfind1.
        e.KeyChar = Chr(OnlyNumlgp(Asc(e.KeyChar), txtsrchamt))

        If Asc(e.KeyChar) = 13 Then
            btnfind1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves four check boxes. Sending Tab moves focus to the next control in tab
    ''' order, not to a fixed target.
    ''' </summary>
    Private Sub chkgrno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdatewise.KeyPress _
                                                                                                                , chkbillno.KeyPress _
                                                                                                                , chkgrno.KeyPress _
                                                                                                                , chkpartynm.KeyPress
        If Asc(e.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub chkamount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkamount.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnfind1.Focus()
        End If
    End Sub

    Private Sub txtbillno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbillno.Leave
        ' Only these five exact strings are rejected, each with a message and a return of focus. A
        ' value such as "00000" passes.
        If txtbillno.Text = "" Or txtbillno.Text = "0" Or _
           txtbillno.Text = "00" Or txtbillno.Text = "000" Or _
           txtbillno.Text = "0000" Then
            MsgBox("Please Enter Bill No", MsgBoxStyle.Information)
            txtbillno.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when a row's rate is above column 13, and True in every other case. The function
    ''' has no declared type, so callers get an Object of either kind.
    ''' </summary>
    Private Function checkrate()

        Dim RoundOffTax As Double
        Dim k1 As Int32
        If chkrate.Checked = True Then
            If cbimtoimvat.Checked = True Then
                ' The loop stops at Rows - 2, so the last row of MSF is never processed.
                For j = 1 To MSF.Rows - 2
                    avat = 0
                    ' For example, column 26 = 1000 and column 12 = 8 give 125. If column 13 is
                    ' 120, the message appears and the loop stops. A column 13 of zero skips the
                    ' comparison but still stores the amount.
                    Dim amt As Double = Val(MSF.TextMatrix(j, 26)) / Val(MSF.TextMatrix(j, 12))
                    If Val(MSF.TextMatrix(j, 13)) = 0 Then
                    ElseIf amt > Val(MSF.TextMatrix(j, 13)) Then
                        MsgBox("Rate is Greter then PO Rate !!", , MsgTitle)
                        ' avat saves column 24 before SetTextBox runs with the cursor at row j,
                        ' column 14, and writes the saved value back afterwards.
                        avat = MSF.TextMatrix(j, 24)
                        MSF.Row = j
                        MSF.Col = 14
                        SetTextBox()
                        checkrate = 1
                        MSF.TextMatrix(j, 24) = avat
                        Return checkrate
                    End If

                    MSF.TextMatrix(j, 38) = Format(amt, "0.00")

                Next

            Else
                Dim str As String = ""
                ' Each tax row with "+" in column 2 adds its column 4 value and each row with "-"
                ' subtracts it. Rows with any other sign are ignored.
                For i = 1 To MSFTax.Rows - 1
                    If MSFTax.TextMatrix(i, 2) = "+" Then
                        RoundOffTax = RoundOffTax + Val(MSFTax.TextMatrix(i, 4))

                    ElseIf MSFTax.TextMatrix(i, 2) = "-" Then
                        RoundOffTax = RoundOffTax - Val(MSFTax.TextMatrix(i, 4))
                    End If
                Next
                RoundOffTax = RoundOffTax + Val(txtExpenses.Text) - ModAmt


                ' A zero net adjustment leaves columns 36 and 38 as they were.
                If RoundOffTax <> 0 Then
                    For j = 1 To MSF.Rows - 2
                        ' For example, an adjustment of 50 with txtassval 1000 and a row amount of
                        ' 200 puts 10 in column 36. With column 14 = 20 and column 12 = 5, the
                        ' rate is 20 + 10 / 5 = 22.
                        Dim TmpAmt As Double = Val(MSF.TextMatrix(j, 26)) * Val(RoundOffTax) / Val(txtassval.Text)
                        MSF.TextMatrix(j, 36) = Format(TmpAmt, "0.00")
                        Dim nr As Double = Val(MSF.TextMatrix(j, 14)) + Val(MSF.TextMatrix(j, 36)) / Val(MSF.TextMatrix(j, 12))
                        MSF.TextMatrix(j, 38) = Format(nr, "0.00")
                    Next
                End If
            End If
        Else
            ' Without chkrate, the per-unit amount is still stored in column 38 but never compared
            ' with column 13.
            If cbimtoimvat.Checked = True Then

                For j = 1 To MSF.Rows - 2
                    avat = 0
                    Dim amt As Double = Val(MSF.TextMatrix(j, 26)) / Val(MSF.TextMatrix(j, 12))
                    MSF.TextMatrix(j, 38) = Format(amt, "0.00")
                Next
            Else
                ' This branch repeats the adjustment above with its own accumulator, and it never
                ' returns 1.
                Dim RoundOffTax2 As Double
                For i = 1 To MSFTax.Rows - 1
                    If MSFTax.TextMatrix(i, 2) = "+" Then
                        RoundOffTax2 = RoundOffTax2 + Val(MSFTax.TextMatrix(i, 4))

                    ElseIf MSFTax.TextMatrix(i, 2) = "-" Then
                        RoundOffTax2 = RoundOffTax2 - Val(MSFTax.TextMatrix(i, 4))
                    End If
                Next
                RoundOffTax2 = RoundOffTax2 + Val(txtExpenses.Text) - ModAmt

                If RoundOffTax2 <> 0 Then
                    For j = 1 To MSF.Rows - 2
                        Dim TmpAmt As Double = Val(MSF.TextMatrix(j, 26)) * Val(RoundOffTax2) / Val(txtassval.Text)
                        MSF.TextMatrix(j, 36) = Format(TmpAmt, "0.00")
                        Dim nr As Double = Val(MSF.TextMatrix(j, 14)) + Val(MSF.TextMatrix(j, 36)) / Val(MSF.TextMatrix(j, 12))
                        MSF.TextMatrix(j, 38) = Format(nr, "0.00")
                    Next
                End If

            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the form to insert mode. It clears the header, amount and journal fields and cuts
    ''' MSF, MSFTax, MSF001 and MSFWo to one empty row. It then reloads series, codes and lists.
    ''' </summary>
    Private Sub clearform()


        lblmode.Text = "INSERT MODE"

        codegenerate()
        gridtxtseries.Enabled = True

        txtgrnno.Enabled = True


        filldefaultseries()

        mtbgrndate.Text = Convert.ToString(ServerDateTime)
        cbimtoimvat.Checked = False
        txtbillno.Text = ""
        mtbbilldate.Text = ""
        txtrmks.Text = ""

        gridtxtpartynm.TextBox1.Text = ""

        gridtxtpreparedby.TextBox1.Text = ""

        txtassval.Text = ""
        txtamount.Text = ""
        txtrndoff.Clear()
        txtnetamount.Text = ""
        TxtBillAmt.Clear()
        TxtBillAmtRmk.Clear()
        TxtBillAmtRmk.Visible = False
        LbbillAmtRmk.Visible = False

        txtExpenses.Text = ""
        txtExcAmount.Text = ""
        txtpassingamount.Text = ""
        ' ModAmt is zeroed so that the next run of checkrate does not subtract a value left over
        ' from the previous entry.
        ModAmt = 0
        CheckedListBox1.Items.Clear()

        gridtxtpartynm.gridvis()

        gridtxtpreparedby.gridvis()

        changecommidity("COMMIDITY_TYPE")

        MSF.Rows = 1
        MSF.Rows = 2
        MSFTax.Rows = 1
        MSFTax.Rows = 2
        GridtxtAcHd.TextBox1.Clear()
        GridtxtAcHd.gridvis()

        TxtJvRmk.Clear()

        LblJvRndOff.Text = 0

        LblDt.Text = Convert.ToString(ServerDateTime)


        TxtJvDiffAmt.Clear()
        TxtJvAmt.Clear()

        MSF001.Rows = 1
        MSF001.Rows = 2

        Flex_Data()
        Flex_Data_1()
        GridTxtPartynmQuery()
        LBMessage.Text = "Message"
        cmbbilltype.Text = ""
        cmbbilltype.SelectedIndex = -1
        cmbRevCap.SelectedItem = "Revenue"
        ' This runs after Flex_Data and Flex_Data_1, so each tax row present at this point starts
        ' at 0.00 in column 4, the value that checkrate sums.
        For i = 1 To MSFTax.Rows - 1
            MSFTax.TextMatrix(i, 4) = "0.00"
        Next
        Txtset.Visible = False
        If lblmode.Text = "INSERT MODE" Then
            mtbgrndate.Enabled = True
        End If
        ' Only an admin login may change the GRN date, through mtbgrndate or dtp1. Series and GRN
        ' number stay read-only in both branches, and gridtxtentno is hidden only for non-admins.
        If ADminlog = False Then


            gridtxtseries.TextBox1.ReadOnly = True
            txtgrnno.ReadOnly = True
            mtbgrndate.ReadOnly = True
            dtp1.Enabled = False
            gridtxtentno.Visible = False
        Else

            gridtxtseries.TextBox1.ReadOnly = True
            txtgrnno.ReadOnly = True

            mtbgrndate.ReadOnly = False
            dtp1.Enabled = True
        End If
        gridtxtseries.TextBox1.Focus()
        fillCmbGrnHd()
        ' After fillCmbGrnHd refills the list, -1 leaves no head selected.
        CmbGrnHd.SelectedIndex = -1
        PanelJv.Visible = False
        MSFWo.Rows = 1
        MSFWo.Rows = 2

    End Sub

End Class
End Namespace
