' Builds and prints the payment advice letter for the voucher selected in the search grid, and
' holds the form's smaller event handlers. payadvice reads the branch's company header and the
' chosen 'Pay' voucher, lays them out line by line into a string array, writes that array to a
' text file and hands the file to an external print program. PayRec_date_check compares the latest
' saved voucher date with the entered date and leaves the result in datestate for other code to
' act on. The other handlers move focus between entry controls, check the cash balance, set the
' Against code and fill the cheque-print form.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base size of the advice line array, and the divisor used to count pages when the array is
    ''' resized.
    ''' </summary>
    Private Const MaxLine As Integer = 34
    Private Const ESC As String = Chr(27)
    ''' <summary>
    ''' Each block of the letter is written at index t, and t and the form-level Pline counter
    ''' advance together, so both count the lines produced. Any failure, such as no selected row or
    ''' no company row, is caught and shown in full in a message box.
    ''' </summary>
    Private Sub payadvice()

        Dim t As Integer = 0
        Dim ssval As String
        Try

            Pline = 0
            Dim cnt As Integer = 1
            Dim l1 As Integer
            l1 = MaxLine
            Dim adv(l1) As String
            Dim d As Integer
            Dim dd As String
            Dim ii As String

            ' The header comes from the company row matching branchno; only row 0 is read, so a
            ' missing row makes Rows(0) throw into the Catch.
            adp = New System.Data.SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", "" & branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' The row index goes through String and Int16 and back into the String ssval, which VB
            ' then converts again to index Rows; Cells(0) is taken as the voucher entry number.
            ssval = Convert.ToString(dgvsearch.CurrentRow.Index)
            ssval = Convert.ToInt16(ssval)

            no = dgvsearch.Rows(ssval).Cells(0).Value

            ' Only committed ('C') payment ('Pay') rows of this branch and entry number are read.
            ' The ItemArray indexes used below (0 = VouNo through 8 = Descr) depend on this column
            ' order, so adding or reordering columns here shifts every printed field.
            sql = "SELECT TrnPayRec.VouNo, TrnPayRec.TrnDt, MstLedger.LedNmE AS partyname, MstLedger.Address1, MstLedger.Address2, MstLedger.City, TrnPayRec.Amt, " _
                              & " TrnPayRec.CheNo, TrnPayRec.Descr FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed" _
                              & " WHERE TrnPayRec.IsEditDel = 'C' AND TrnPayRec.Branchno = @Branchno AND TrnPayRec.Entno = @Entno AND TrnPayRec.ETyp = 'Pay'"
            adp = New System.Data.SqlClient.SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@Entno", no.ToString)
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")

            ' An empty result stops before any file is written or printed.
            If dsetV.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If

            d = dsetV.Tables(0).Rows.Count
            ' The division goes into a String. Example: one voucher row gives (1 + 34) / 34 =
            ' 1.029..., so dd > 1, ii becomes "1" (the text before the '.'), and adv is resized to
            ' 34 + 1 + (1 + 1) * 5 = 45, i.e. 46 slots.
            dd = (dsetV.Tables(0).Rows.Count + l1) / MaxLine

            If dd > 1 Then
                ii = If(InStr(dd, ".") > 0, Mid(dd, 1, InStr(dd, ".") - 1), dd)
                ReDim adv(l1 + dsetV.Tables(0).Rows.Count + (CInt(ii) + 1) * 5)
            Else

                ReDim adv(l1 + dsetV.Tables(0).Rows.Count)
            End If

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            ' The width is picked by name length: up to 40 characters is centred in 40 columns, 41
            ' to 48 is centred in 48 columns between dchr.C96 and dchr.C80, and longer names are
            ' centred in 80 columns with dchr.Bon and dchr.Boff.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                adv(t) = dchr.BBon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), (40)), (40)) + dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                adv(t) = dchr.C96 + dchr.BBon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), (48)), (48)) + dchr.BBoff + dchr.C80
            Else
                adv(t) = dchr.Bon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), (80)), (80)) + dchr.Boff
            End If

            t = t + 1
            Pline = Pline + 1

            adv(t) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), (80)), (80))
            t = t + 1
            Pline = Pline + 1

            adv(t) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), (80)), (80))
            t = t + 1
            Pline = Pline + 1

            adv(t) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            ' Space(53) and Space(52) right-align the number and date labels so their colons line
            ' up.
            adv(t) = Space(53) & "No. : " & dchr.BBon & dsetV.Tables(0).Rows(0).ItemArray(0).ToString & dchr.BBoff
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = Space(52) & "Date : " & VB6.Format(dsetV.Tables(0).Rows(0).ItemArray(1), "dd/mm/yyyy")
            t = t + 1
            Pline = Pline + 1


            adv(t) = ""
            t = t + 1
            Pline = Pline + 1


            adv(t) = "-----------------------------------------------------------------------------"
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1


            adv(t) = (Space(7) + "To ,")
            t = t + 1
            Pline = Pline + 1

            adv(t) = (Space(10) + dchr.Bon + dsetV.Tables(0).Rows(0).ItemArray(2).ToString + dchr.Boff)
            t = t + 1
            Pline = Pline + 1


            adv(t) = (Space(10) + dsetV.Tables(0).Rows(0).ItemArray(3).ToString)
            t = t + 1
            Pline = Pline + 1


            adv(t) = (Space(10) + dsetV.Tables(0).Rows(0).ItemArray(4).ToString)
            t = t + 1
            Pline = Pline + 1

            adv(t) = (Space(10) + dsetV.Tables(0).Rows(0).ItemArray(5).ToString)
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = (Space(7) + "Dear Sir ,")
            t = t + 1
            Pline = Pline + 1

            adv(t) = (Space(16) + "Please Find Enclosed Herewith The Cheque/DD in Payment")
            t = t + 1
            Pline = Pline + 1

            adv(t) = (Space(16) + "of Your Bills, as per Details Given Below.")
            t = t + 1
            Pline = Pline + 1
            adv(t) = ""
            t = t + 1
            Pline = Pline + 1


            ' The amount is shown with two decimals, e.g. 1500 prints as "1500.00", and the next
            ' line gives the same value in words through NumToText.
            adv(t) = ("The Sum Of Rupees " + Space(49) + dchr.Bon + Format(dsetV.Tables(0).Rows(0).ItemArray(6), "0.00") + dchr.Boff)
            t = t + 1
            Pline = Pline + 1

            adv(t) = (dchr.Con + ks002Lib.NumToText(dsetV.Tables(0).Rows(0).ItemArray(6)) + dchr.Coff)
            t = t + 1
            Pline = Pline + 1


            adv(t) = ""
            t = t + 1
            Pline = Pline + 1


            adv(t) = (Space(5) + "By     Cheque/DD : " + dchr.Bon + dsetV.Tables(0).Rows(0).ItemArray(7).ToString + dchr.Boff)
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1


            ' Descr is printed on its own line with no label or indent.
            adv(t) = (dsetV.Tables(0).Rows(0).ItemArray(8).ToString)
            t = t + 1
            Pline = Pline + 1


            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = ""
            t = t + 1
            Pline = Pline + 1

            adv(t) = Space(60) + ("Yours Faithfully")
            t = t + 1
            Pline = Pline + 1


            ' WriteAllLines writes every slot of adv, and slots past index t are still Nothing, so
            ' they come out as empty lines. If the C:\Temp1 folder does not exist, the write
            ' throws and the Catch reports it.
            If System.IO.File.Exists("C:\Temp1\payrec.txt") Then
                System.IO.File.WriteAllLines("C:\Temp1\payrec.txt", adv)
            Else
                ' Create the file.
                Dim fs As New IO.StreamWriter("C:\Temp1\payrec.txt")
                fs.Close()
                System.IO.File.WriteAllLines("C:\Temp1\payrec.txt", adv)
            End If
            ' The print program is started with the file path plus ",,,0" as one argument string,
            ' and the code does not wait for it to finish.
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\payrec.txt,,,0")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets datestate to Date.Compare(latest saved date, entered date) when the PAYREC check_date
    ''' property is 1. That is 1 if the last saved voucher is later than the date in mktpaydate, 0
    ''' if they match and -1 if it is earlier. datestate is 2 when the check is off or the branch
    ''' has no committed vouchers. If the property row is missing, datestate keeps its old value.
    ''' </summary>
    Public Sub PayRec_date_check()
        cn.Close()
        cn.Open()
        Dim dt1, dt2 As Date
        Try
        cmd = New SqlClient.SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'PAYREC')", cn)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            Dim value As Integer
            value = Convert.ToInt32(dr.GetValue(0))
            If value = 1 Then
                cn.Close()
                ' Closing and reopening the connection also closes the first reader, which must be
                ' done before a second reader can run on cn.
                cn.Open()
                cmd = New SqlClient.SqlCommand("SELECT TOP 1 TrnDt FROM TrnPayRec where IsEditDel='C' And Branchno=@Branchno ORDER BY TrnDt DESC", cn)
                cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    dt1 = dr.GetDateTime(0).Date
                    ' A mktpaydate text that cannot be read as a date throws here; the Finally
                    ' still closes the reader and connection, and the exception then reaches the
                    ' caller.
                    dt2 = Convert.ToDateTime(mktpaydate.Text).Date
                    ' lastdate keeps the latest saved date so later code can report it.
                    lastdate = dr.GetDateTime(0).Date
                    datestate = Date.Compare(dt1, dt2)
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
        Finally
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checkbox state in the INI file at sPath as the text "True" or "False" under
    ''' PayRecchk / PayRec_chk.
    ''' </summary>
    Private Sub chksaveprint_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chksaveprint.CheckedChanged
        If chksaveprint.Checked = True Then
            INIWrite(sPath, "PayRecchk", "PayRec_chk", "True")
        Else
            INIWrite(sPath, "PayRecchk", "PayRec_chk", "False")
        End If
    End Sub
    ''' <summary>
    ''' Refreshes both balance displays, showbal1 first and then showbal.
    ''' </summary>
    Private Sub TabControl1_TabIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.TabIndexChanged
        showbal1()
        showbal()
    End Sub
    Private Sub Frm_PaymentReceipt_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        cmbpaycashbank.Focus()
    End Sub
    ''' <summary>
    ''' On the Payment/Contra tab with Cash selected, an amount above the balance in lblbal1 brings
    ''' a warning and returns focus to the amount box. Val reads only the leading number, so text
    ''' that is not a number counts as 0, and an amount equal to the balance passes.
    ''' </summary>
    Private Sub txtpayamt_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtpayamt.Validating
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            If cmbpaycashbank.Text = "Cash" Then
                If Val(txtpayamt.Text) <= Val(lblbal1.Text) Then

                Else
                    MsgBox("Check Balance ", MsgBoxStyle.OkOnly, MsgTitle)
                    txtpayamt.Focus()

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The balance is refreshed before the check. Choosing the same ledger as the party already
    ''' entered brings a warning and sends focus back to the party grid, while an empty selection
    ''' does nothing.
    ''' </summary>
    Private Sub cmbpaydetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbpaydetail.SelectedIndexChanged
        showbal1()
        If cmbpaydetail.SelectedItem = "" Then
        ElseIf cmbpaydetail.SelectedItem = Me.gridpaypartynm.TextBox1.Text Then
            MsgBox("Selected Ledger Is Same ! ! !", MsgBoxStyle.OkOnly, MsgTitle)
            Me.gridpaypartynm.Focus()
        Else
        End If
    End Sub
    ''' <summary>
    ''' The list opens as soon as the box gets focus; the Leave handler closes it again.
    ''' </summary>
    Private Sub cmbAgainst_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAgainst.GotFocus
        Me.cmbAgainst.DroppedDown = True
    End Sub
    ''' <summary>
    ''' Enter moves on to the payment date.
    ''' </summary>
    Private Sub cmbAgainst_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmbAgainst.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            Me.mktpaydate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Maps the chosen type to a code: PURCHASE or SALE give SL, AgreementNo (listed as "Agreement
    ''' No" for a loaded voucher) gives WO, and anything else, including no selection, gives NA.
    ''' </summary>
    Private Sub cmbAgainst_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAgainst.Leave
        Me.cmbAgainst.DroppedDown = False
        If Me.cmbAgainst.SelectedItem = "PURCHASE" Or Me.cmbAgainst.SelectedItem = "SALE" Then
            Aga = "SL"
        ElseIf Me.cmbAgainst.SelectedItem = "AgreementNo" Or Me.cmbAgainst.SelectedItem = "Agreement No" Then
            Aga = "WO"
        Else
            Aga = "NA"
        End If
    End Sub
    ''' <summary>
    ''' Looks up the entry number of the committed work order with the typed agreement number and
    ''' stores it in WOEntNo. ExecuteScalar returns the first column of the first row, or Nothing
    ''' when no row matches, before NullNum is applied.
    ''' </summary>
    Private Sub GridtxtAgreeNo_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles gridtxtAgreeNo.Leave
        sql = "Select Entno from TrnWorkOrder Where IsEditDel='C' and AgreementNo=@AgreementNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@AgreementNo", Me.gridtxtAgreeNo.TextBox1.Text)
        cn.Close()
        cn.Open()
        WOEntNo = NullNum(cmd.ExecuteScalar)
        cn.Close()
    End Sub
    ''' <summary>
    ''' Enter goes to the cheque number when that box is enabled, otherwise to the remarks.
    ''' </summary>
    Private Sub GridtxtAgreeNo_TKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles gridtxtAgreeNo.TKeyPress
        If e.KeyChar = ChrW(Keys.Return) Then

            If txtpaycheque.Enabled = True Then
                txtpaycheque.Focus()
            Else
                txtpayremarks.Focus()
            End If


        End If
    End Sub
    ''' <summary>
    ''' Fills the cheque print form from the selected search row: cell 1 is the party, 5 the amount,
    ''' 6 the remark, 3 the date and 7 the account code. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub btnchequeprint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnchequeprint.Click
        Dim iRowCnt As String
        If dgvsearch.CurrentRow Is Nothing Then Exit Sub
        iRowCnt = Convert.ToString(dgvsearch.CurrentRow.Index)
        iRowCnt = Convert.ToInt16(iRowCnt)

        FrmChequePrint.MdiParent = MDIParent1
        FrmChequePrint.lblprtynm.Text = dgvsearch.Rows(iRowCnt).Cells(1).Value.ToString
        ' The "***" prefix comes before the formatted amount, e.g. 2500 prints as "***2500.00".
        FrmChequePrint.lblamtnum.Text = "***" & VB6.Format(dgvsearch.Rows(iRowCnt).Cells(5).Value.ToString, "0.00")
        FrmChequePrint.lblremark.Text = IIf(IsDBNull(dgvsearch.Rows(iRowCnt).Cells(6).Value.ToString), "", dgvsearch.Rows(iRowCnt).Cells(6).Value.ToString)
        FrmChequePrint.lblamtword.Text = ks002Lib.NumToText(dgvsearch.Rows(iRowCnt).Cells(5).Value.ToString.Trim)
        FrmChequePrint.lbldate.Text = dgvsearch.Rows(iRowCnt).Cells(3).Value.ToString
        ' The "Not Over" limit is one more than the amount, so 2500 gives " Not Over Rs.2501.00".
        FrmChequePrint.lblntover.Text = " Not Over Rs." & VB6.Format((dgvsearch.Rows(iRowCnt).Cells(5).Value + 1).ToString, "0.00")

        FrmChequePrint.AccCode = dgvsearch.Rows(iRowCnt).Cells(7).Value.ToString
        FrmChequePrint.Show()
    End Sub

    Private Sub dgvsearch_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvsearch.CellContentClick

    End Sub

    Private Sub txtpaycheque_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtpaycheque.TextChanged

    End Sub

    Private Sub txtpayamt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtpayamt.TextChanged

    End Sub

    Private Sub gridpaypartynm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles gridpaypartynm.Load

    End Sub

    Private Sub lblbal1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblbal1.Click

    End Sub

    Private Sub TextBox4_BorderStyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.BorderStyleChanged

    End Sub

    Private Sub txtcode_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtcode.TextChanged

    End Sub

End Class
End Namespace
