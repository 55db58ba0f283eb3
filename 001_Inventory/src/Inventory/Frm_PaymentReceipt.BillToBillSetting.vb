' Fills the bill-to-bill grid MSF1 with a party's outstanding purchase or sale bills, showing each
' bill's age and simple interest. It also keeps the running Paymentbal and Receiptbal figures in
' MstLedger in step with a payment or receipt entry. Other routines switch the form between
' payment and receipt modes, build the next entry number for the branch, and reset the form. All
' SQL work shares the form-level connection cn and the cmd, dr and dr1 fields, and most steps
' close cn before reopening it. fillledpayment calls findcode and codepartynm first because its
' ledger queries need the cd and cd1 codes they set.
Imports System.Data.SqlClient
Imports System
Imports System.data
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the party's bill-to-bill settings, then loads unpaid bills into MSF1 for the active
    ''' tab. It stops early when Against is NONE, when BilSta is blank or null, or when BilSta is
    ''' not "1". In each of those cases except NONE it also hides the bill-to-bill panel.
    ''' </summary>
    Private Sub biltobilsetting()
        Dim chequedays As Integer
        Dim final_Rec, final_Pay As Double
        Dim Intrest_amt As Double
        Dim days As Long
        Dim BilDt, PayDt As Date
        Dim Intresetper As Double

        ' NONE means the entry is not matched against bills, so no grid is built.
        If cmbAgainst.SelectedItem = "NONE" Then Exit Sub

        sql = "SELECT BilSta,DueDay,DuePer FROM MstLedger WHERE LedNmE = @LedNmE "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' If no ledger row matches, the method goes on with zero cheque days and zero interest
        ' percent, and the panel's visibility is left unchanged.
        If dr.Read Then
            ' Convert.ToString turns DBNull into an empty string, so a null BilSta fails the null
            ' test and takes the hide-and-focus branch.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                If dr.GetString(0) = "1" Then
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                        ' DueDay is a grace period in days. Only the Receipt branch subtracts it
                        ' from each bill's age.
                        chequedays = dr.GetInt32(1)
                    Else
                        chequedays = 0
                    End If
                    ' DuePer is the yearly interest percent passed to GetIntrest. A null value
                    ' gives 0, which makes every computed interest 0.
                    Intresetper = If(IsDBNull(dr.GetValue(2)), 0, dr.GetDouble(2))
                    lblpartyname.Text = gridpaypartynm.TextBox1.Text
                    panbilltobill.Visible = True
                    lblbilltobill.Visible = True
                Else
                    panbilltobill.Visible = False
                    lblbilltobill.Visible = False
                    Exit Sub
                End If

            Else
                txtpayamt.Focus()
                panbilltobill.Visible = False
                lblbilltobill.Visible = False
                Exit Sub
            End If
        End If

        cn.Close()


        ' clear() leaves MSF1 with two rows, a header and one blank row. Each loaded bill adds a
        ' row, so this test lets the grid fill only once until it is cleared again.
        If MSF1.Rows < 3 Then

            If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then

                ' The first row of MstIntPer is copied into the form-level days1..days4 and
                ' per1..per4 fields by column position 2 to 9, so the table's column order
                ' matters.
                sql = "select * from MstIntPer"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr1 = cmd.ExecuteReader()
                If dr1.Read Then
                    days1 = dr1.GetInt32(2)
                    per1 = dr1.GetDouble(3)
                    days2 = dr1.GetInt32(4)
                    per2 = dr1.GetDouble(5)
                    days3 = dr1.GetInt32(6)
                    per3 = dr1.GetDouble(7)
                    days4 = dr1.GetInt32(8)
                    per4 = dr1.GetDouble(9)
                End If
                cn.Close()


                ' A null RecPayemt would make Ta15-RecPayemt null, and the WHERE test would drop
                ' that bill. Setting it to 0 first keeps such bills in the list.
                sql = "UPDATE TRNPUR SET RecPayemt=0 WHERE RecPayemt IS NULL"
                cn1.Execute(sql)

                ' Selects the party's purchase bills that still have an unpaid balance, with
                ' IsEditDel 'C', dated on or before the payment date, and with status other than
                ' 'Y'. isnull maps a null status to a blank so it passes the test.
                sql = " SELECT TrnPur.InvDT, TrnPur.InvNo, TrnPur.Ta15, TrnPur.RecPayemt, TrnPur.PenPayment, TrnPur.BSta, TrnPur.IntSta FROM TrnPur  INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed WHERE (TrnPur.Ta15-TrnPur.RecPayemt) > 0 and (MstLedger.LedNmE = @LedNmE) AND (TrnPur.IsEditDel = 'C') AND TrnPur.InvDT <= @InvDt and isnull(trnpur.status,' ') <> 'Y'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
                ' The month is sent as a name (dd/MMM/yyyy), so SQL Server cannot swap day and
                ' month when it reads the string.
                cmd.Parameters.AddWithValue("@InvDt", VB6.Format(mktpaydate.Text, "dd/MMM/yyyy"))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                While dr.Read
                    ' Bills with BSta 'Y' fall into the empty Then branch and are skipped. A null
                    ' BSta converts to "" and is therefore loaded.
                    If Convert.ToString(dr.GetValue(5)).ToUpper = "Y" And Not IsDBNull(dr.GetValue(5)) Then
                    Else
                        ' Grid columns are: 0 serial, 1 bill date, 2 bill number, 3 bill total, 4
                        ' days, 5 interest %, 6 already paid, 7 outstanding, 8 interest, 14 IntSta
                        ' flag and 15 a copy of outstanding. Each bill is written to the current
                        ' MSF1.Row.
                        MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                        MSF1.TextMatrix(MSF1.Row, 1) = Format(dr.GetDateTime(0).Date, "dd/MM/yy")
                        MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(1)
                        MSF1.TextMatrix(MSF1.Row, 3) = Format(dr.GetDouble(2), "0.00")
                        PayDt = mktpaydate.Text
                        BilDt = dr.GetDateTime(0).Date
                        ' Whole days from bill date to payment date, with no grace period on
                        ' purchases. Example: bill 01/03, payment 31/03 gives 30.
                        days = DateDiff(DateInterval.Day, BilDt, PayDt)
                        days = days
                        MSF1.TextMatrix(MSF1.Row, 4) = days.ToString
                        MSF1.TextMatrix(MSF1.Row, 5) = VB6.Format(Intresetper, "0.00")
                        If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                            final_Pay = dr.GetDouble(3)
                        Else
                            final_Pay = 0
                        End If
                        MSF1.TextMatrix(MSF1.Row, 6) = VB6.Format(final_Pay, "0.00")
                        ' Outstanding is taken from the formatted cells, so it is rounded to two
                        ' decimals. Example: 1000.00 total minus 400.00 paid gives 600.00.
                        final_Rec = Val(MSF1.TextMatrix(MSF1.Row, 3)) - Val(MSF1.TextMatrix(MSF1.Row, 6))
                        MSF1.TextMatrix(MSF1.Row, 7) = VB6.Format(final_Rec, "0.00")
                        MSF1.TextMatrix(MSF1.Row, 15) = VB6.Format(final_Rec, "0.00")

                        ' Example: 600 outstanding for 30 days at 12% gives 600*12/100 = 72, then
                        ' 72*30/365, about 5.92.
                        Intrest_amt = GetIntrest(Val(MSF1.TextMatrix(MSF1.Row, 7)), days, Intresetper)
                        ' When IntSta is 'Y', interest is shown as 0 and the flag is kept in
                        ' column 14. Otherwise a negative day count also shows 0 interest.
                        If Convert.ToString(dr.GetValue(6)).ToUpper = "Y" And Not IsDBNull(dr.GetValue(6)) Then
                            MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(0, "0.00")
                            MSF1.TextMatrix(MSF1.Row, 14) = dr.GetValue(6)
                        Else
                            If Val(MSF1.TextMatrix(MSF1.Row, 4)) < 0 Then
                                MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(0, "0.00")
                            Else
                                MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(Intrest_amt, "0.00")
                            End If
                        End If
                        ' Adding a row and moving to it means the next bill lands on a fresh line,
                        ' and one empty row is left at the end.
                        MSF1.Rows = MSF1.Rows + 1
                        MSF1.Row = MSF1.Row + 1
                    End If
                End While
                cn.Close()

            ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then

                sql = "select * from MstIntPer"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr1 = cmd.ExecuteReader()
                If dr1.Read Then
                    days1 = dr1.GetInt32(2)
                    per1 = dr1.GetDouble(3)
                    days2 = dr1.GetInt32(4)
                    per2 = dr1.GetDouble(5)
                    days3 = dr1.GetInt32(6)
                    per3 = dr1.GetDouble(7)
                    days4 = dr1.GetInt32(8)
                    per4 = dr1.GetDouble(9)
                End If
                cn.Close()


                sql = "UPDATE TRNSALE SET RecPayemt=0 WHERE recpayemt IS NULL"
                cn1.Execute(sql)

                ' Sale bills are matched on the PartyNm text rather than the ledger code. The bill
                ' number is shown as PTyp-Invno, e.g. "S" and 15 give "S-15".
                sql = "SELECT InvDt, PTyp, Invno, Ta15, RecPayemt, PenPayment,BSta,IntSta FROM TrnSale WHERE (ta15-recpayemt) > 0 and PartyNm = @PartyNm AND InvDt <= @InvDt and isnull(trnsale.status,' ') <> 'Y' "
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@PartyNm", gridpaypartynm.TextBox1.Text)
                cmd.Parameters.AddWithValue("@InvDt", VB6.Format(mktpaydate.Text, "dd/MMM/yyyy"))
                cn.Close()
                cn.Open()

                dr = cmd.ExecuteReader()
                While dr.Read
                    If Convert.ToString(dr.GetValue(6)).ToUpper = "Y" And Not IsDBNull(dr.GetValue(6)) Then
                    Else
                        MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                        MSF1.TextMatrix(MSF1.Row, 1) = Format(dr.GetDateTime(0).Date, "dd/MM/yy")
                        MSF1.TextMatrix(MSF1.Row, 2) = dr.GetValue(1).ToString & "-" & dr.GetValue(2).ToString
                        MSF1.TextMatrix(MSF1.Row, 3) = Format(dr.GetDouble(3), "0.00")
                        PayDt = mktpaydate.Text
                        BilDt = dr.GetDateTime(0).Date
                        days = DateDiff(DateInterval.Day, BilDt, PayDt)
                        ' The grace days are subtracted here. Example: a 60-day-old bill with
                        ' DueDay 45 gives 15. A 30-day-old bill gives -15, which shows 0 interest
                        ' below.
                        days = days - chequedays
                        MSF1.TextMatrix(MSF1.Row, 4) = days.ToString
                        MSF1.TextMatrix(MSF1.Row, 5) = VB6.Format(Intresetper, "0.00")
                        If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                            final_Pay = dr.GetDouble(4)
                        Else
                            final_Pay = 0
                        End If
                        MSF1.TextMatrix(MSF1.Row, 6) = VB6.Format(final_Pay, "0.00")
                        final_Rec = Val(MSF1.TextMatrix(MSF1.Row, 3)) - Val(MSF1.TextMatrix(MSF1.Row, 6))
                        MSF1.TextMatrix(MSF1.Row, 7) = VB6.Format(final_Rec, "0.00")
                        MSF1.TextMatrix(MSF1.Row, 15) = VB6.Format(final_Rec, "0.00")

                        Intrest_amt = GetIntrest(Val(MSF1.TextMatrix(MSF1.Row, 7)), days, Intresetper)

                        If Convert.ToString(dr.GetValue(7)).ToUpper = "Y" And Not IsDBNull(dr.GetValue(7)) Then
                            MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(0, "0.00")
                            MSF1.TextMatrix(MSF1.Row, 14) = dr.GetValue(7)
                        Else
                            If Val(MSF1.TextMatrix(MSF1.Row, 4)) < 0 Then
                                MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(0, "0.00")
                            Else
                                MSF1.TextMatrix(MSF1.Row, 8) = VB6.Format(Intrest_amt, "0.00")
                            End If
                        End If
                        ' Back-computes the yearly rate from the rounded interest. Example: 600
                        ' outstanding for 15 days at 12% gives interest 2.96, so per =
                        ' 2.96*36500/(600*15), about 12.00. If days or outstanding is 0, this
                        ' Double division gives Infinity or NaN rather than raising an error.
                        per = (Val(MSF1.TextMatrix(MSF1.Row, 8)) * 100 * 365) / (Val(MSF1.TextMatrix(MSF1.Row, 7)) * Val(MSF1.TextMatrix(MSF1.Row, 4)))
                        MSF1.Rows = MSF1.Rows + 1
                        MSF1.Row = MSF1.Row + 1
                    End If
                End While
                cn.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Simple interest on a 365-day year: amount times percent over 100, times days, over 365.
    ''' Negative days give a negative result, which callers replace with 0.
    ''' </summary>
    Private Function GetIntrest(ByVal amt As Double, ByVal days As Integer, ByVal interestPer As Double) As Double
        GetIntrest = (((amt * interestPer) / 100) * days) / 365
    End Function

    ''' <summary>
    ''' Rebuilds the Against choices for the selected tab. SelectedIndex 0 makes PURCHASE or SALE
    ''' the default, so biltobilsetting goes ahead unless NONE is picked. The agreement-number
    ''' controls are shown only on the Receipt tab.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            lbltitle.Text = "P  A  Y  M  E  N  T"
            cmbpaycashbank.Focus()
            cmbAgainst.Items.Clear()
            cmbAgainst.Text = ""
            cmbAgainst.Items.Add("PURCHASE")
            cmbAgainst.Items.Add("NONE")
            cmbAgainst.SelectedIndex = 0
            If cmbpaydetail.Items.Count > 0 Then cmbpaydetail.SelectedIndex = 0
            lblAgreeNo.Visible = False
            gridtxtAgreeNo.Visible = False
        ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
            lbltitle.Text = "R  E  C  E  I  P  T"
            cmbAgainst.Items.Clear()
            cmbAgainst.Text = ""
            cmbAgainst.Items.Add("SALE")
            cmbAgainst.Items.Add("AgreementNo")
            cmbAgainst.Items.Add("NONE")
            cmbAgainst.SelectedIndex = 0
            cmbpaycashbank.Focus()
            cmbAgainst.Visible = True
            lblAgainst.Visible = True
            lblAgreeNo.Visible = True
            gridtxtAgreeNo.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Backspace (8) never triggers the length warning. At 250 characters any other key shows the
    ''' message, but the key itself is not changed by that check.
    ''' </summary>
    Private Sub txtpayremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpayremarks.KeyPress
        If Asc(e.KeyChar) = 8 Then
        Else
            If txtpayremarks.Text.Length = 250 Then
                MsgBox("Maximum 250 Character Allowed ", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        End If
        ' The apostrophe (39) and the double quote (34) are replaced with ChrW(1), so neither
        ' reaches the text.
        If Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 34 Then
            MsgBox("Not Allowed " & e.KeyChar, MsgBoxStyle.OkOnly, MsgTitle)
            e.KeyChar = ChrW(1)
        End If
        ' Enter (13) moves focus to the save button.
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets txtcode to the next entry number for the branch. The query treats Entno divided by
    ''' 1000000 as the branch and pauses two seconds before running. With no entries, branch 3 gives
    ''' "3000001"; with 3000041 as the last entry, it gives 3000042.
    ''' </summary>
    Public Sub code()
        Try

            cn.Close()
            cmd = New SqlClient.SqlCommand(" waitfor delay '00:00:02' select top 1 Entno from TrnPayRec where Entno/1000000=@branch order by Entno desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Open()
            Dim sta As String
            sta = Convert.ToString(cmd.ExecuteScalar())
            ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns that
            ' into "", which selects the first-number branch.
            If sta = "" Then
                txtcode.Text = Convert.ToString(branch) & "000001"
            Else
                txtcode.Text = Convert.ToString(Convert.ToInt64(sta) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any error, the connection is closed and the error is passed to the caller.
            cn.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry fields and mode. Setting Rows to 1 and then 2 drops every data row and
    ''' leaves one blank row, which lets biltobilsetting fill MSF1 again.
    ''' </summary>
    Public Sub clear()

        gridpaypartynm.TextBox1.Text = ""
        gridpaypartynm.gridvis()
        txtpayvoucher.Text = ""
        mktpaydate.Text = ""
        txtpayamt.Text = ""
        txtpaycheque.Text = ""
        txtpayremarks.Text = ""
        lblmode.Text = "INSERT MODE"
        increvoucher()
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        lblpartyname.Text = ""
        txtpayamt.ReadOnly = False

    End Sub


    Public Sub Clear1()

        lblbal1.Text = ""
        lblbal2.Text = ""
    End Sub

    ''' <summary>
    ''' Puts the ledger code for the cmbpaydetail name into cd, or an empty string when no ledger
    ''' has that name.
    ''' </summary>
    Public Sub findcode()
        cn.Close()
        cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        cmd.Parameters.AddWithValue("@lednme", cmbpaydetail.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            cd = dr.GetInt64(0)
        Else
            cd = ""
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Same lookup as findcode, but for the party name, with the result going into cd1.
    ''' </summary>
    Public Sub codepartynm()
        cn.Close()
        cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        cmd.Parameters.AddWithValue("@lednme", gridpaypartynm.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            cd1 = dr.GetInt64(0)
        Else
            cd1 = ""
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Updates Paymentbal for the cash/bank ledger and Receiptbal for the party ledger. Insert mode
    ''' adds the amount. Edit mode first removes this entry's saved Amt so a re-save does not count
    ''' it twice. Example: balance 5000, saved 1000, edited to 1200 gives 5000-1000+1200 = 6200.
    ''' </summary>
    Public Sub fillledpayment()
        Dim i As Double
        Dim a As Integer
        Dim a1 As Integer
        Dim Tamt1 As Double = 0
        Dim bal1 As Double = 0
        Dim i1 As Double
        Dim Tamt As Double = 0
        Dim bal As Double = 0
        Dim newBal As Double = 0

        If cmbpaydetail.Text <> "" Then
            findcode()

            cn.Close()
            cmd = New SqlClient.SqlCommand("select Paymentbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", cd)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    Tamt1 = dr.GetDouble(0)
                Else
                    Tamt1 = 0
                End If
            End If
            cn.Close()

            ' Reads the amount already saved under this entry number. It must run before the
            ' update, and it stays 0 when the entry is not yet saved.
            cmd = New SqlClient.SqlCommand("select Amt from TrnPayRec where Entno = @Entno", cn)
            cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    bal1 = dr.GetDouble(0)
                Else
                    bal1 = 0
                End If
            End If
            cn.Close()

            If lblmode.Text = "INSERT MODE" Then
                ' The amount text is converted implicitly to Double. An empty or non-numeric
                ' amount makes this conversion throw.
                newBal = Tamt1 + txtpayamt.Text
            Else
                ' When the stored balance is 0, the saved amount is not subtracted, and the new
                ' balance is simply the entered amount.
                If Tamt1 <> 0 Then
                    i1 = Tamt1 - bal1
                    newBal = txtpayamt.Text + i1
                Else
                    newBal = txtpayamt.Text + Tamt1
                End If
            End If
            cn.Close()
            ' Formatting to "0.00" and converting back rounds to two decimals, e.g. 6200.456
            ' becomes 6200.46.
            newBal = VB6.Format(newBal.ToString, "0.00")

            cmd = New SqlClient.SqlCommand("update mstledger set Paymentbal=@Paymentbal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@Paymentbal", newBal.ToString)
            cmd.Parameters.AddWithValue("@cdled", cd)
            cn.Close()
            cn.Open()
            a = cmd.ExecuteNonQuery()
            cn.Close()

        End If

        'ledgerpaymentreceipt end
        If gridpaypartynm.TextBox1.Text <> "" Then
            ' Repeats the balance steps for Receiptbal, using the party ledger code cd1 that
            ' codepartynm sets.
            codepartynm()
            cn.Close()

            cmd = New SqlClient.SqlCommand("select Receiptbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", cd1)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    Tamt = dr.GetDouble(0)
                Else
                    Tamt = 0
                End If
            End If
            cn.Close()

            cmd = New SqlClient.SqlCommand("select Amt from TrnPayRec where Entno = @Entno", cn)
            cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    bal = dr.GetDouble(0)
                Else
                    bal = 0
                End If
            End If
            cn.Close()

            If lblmode.Text = "INSERT MODE" Then
                newBal = Tamt + txtpayamt.Text
            Else
                ' Same edit-mode rule as above: the saved amount is removed only when the stored
                ' Receiptbal is not 0.
                If Tamt <> 0 Then
                    i = Tamt - bal
                    newBal = i + txtpayamt.Text
                Else
                    newBal = txtpayamt.Text + Tamt
                End If
            End If
            cn.Close()
            newBal = VB6.Format(newBal.ToString, "0.00")
            cmd = New SqlClient.SqlCommand("update mstledger set Receiptbal=@Receiptbal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@Receiptbal", newBal.ToString)
            cmd.Parameters.AddWithValue("@cdled", cd1)
            cn.Close()
            cn.Open()
            a1 = cmd.ExecuteNonQuery()
            cn.Close()

        End If

    End Sub

End Class
End Namespace
