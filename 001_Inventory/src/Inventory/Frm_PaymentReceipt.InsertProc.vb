' Posts cash or cheque payments and receipts entered on the form. insertproc checks the inputs,
' then takes the payment or receipt path according to the selected tab, and the insert or update
' path according to the mode label. On insert, payproc or recproc writes one TrnPayRec header and
' two mirrored TrnLedger lines sharing the entry number, date and amount. MSFPAY or MSFREC then
' reads the saved header back into the MSF grid, and the voucher box is advanced by one. cn, cmd
' and dr are not declared in these methods and are reused by every step, with cn opened and closed
' around each statement, so the steps must run one after another in the order insertproc calls
' them.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    '---------------------------------------PAYMENT PROCEDURE-------------------------------------
    Public Sub payproc()
        ' Saves a payment as one TrnPayRec header with ETyp 'Pay' plus two TrnLedger lines
        ' carrying the same amount on opposite sides, then refreshes the grid and advances the
        ' voucher number. cd and cd1 are read right after findcode and codepartynm run, and a null
        ' in either is sent as an empty string.
        Dim o As String

        o = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

        findcode()
        codepartynm()
        ' When the cheque box is disabled, the literal text "Cash" is written to CheNo and ChqNo,
        ' so cash entries are told apart from cheque entries by that value.
        If txtpaycheque.Enabled = True Then
            ch = txtpaycheque.Text
        Else
            ch = "Cash"
        End If
        vou = txtpayvoucher.Text
        ' Every form value goes in as a parameter, while ETyp 'Pay' and IsEditDel 'C' are fixed in
        ' the SQL text. AddWithValue sends the text boxes as strings, so SQL Server converts the
        ' amount and date to the column types during the insert.
        cmd = New SqlCommand("insert into TrnPayRec(Entno,ETyp,RecTyp,CdAcc,CdPty,TrnDt,VouNo,Amt,CheNo,Descr,CdUser,Host,IsEditDel,Branchno,AgreementNo) values(" & _
                             "@entno,'Pay',@rectyp,@cdacc,@cdpty,@trndt,@vouno,@amt,@cheno,@descr,@cduser,@host,'C',@branchno,@agreementno)", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@rectyp", cmbpaycashbank.Text)
        cmd.Parameters.AddWithValue("@cdacc", If(cd, ""))
        cmd.Parameters.AddWithValue("@cdpty", If(cd1, ""))
        ' The typed date is reformatted with a month name before it is sent. For example,
        ' 15/03/2024 typed under a day-first culture is sent as 15/Mar/2024.
        cmd.Parameters.AddWithValue("@trndt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@vouno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@amt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@cheno", If(ch, ""))
        cmd.Parameters.AddWithValue("@descr", txtpayremarks.Text)
        cmd.Parameters.AddWithValue("@cduser", UserCode.ToString())
        cmd.Parameters.AddWithValue("@host", host1.ToString())
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString())
        cmd.Parameters.AddWithValue("@agreementno", gridtxtAgreeNo.TextBox1.Text)
        ' The header and the two ledger lines run as three separate commands, each committed on
        ' its own.
        cn.Open()
        ' Only this first insert's row count is kept, and it alone decides whether the success
        ' message appears at the end.
        Dim i As Integer = cmd.ExecuteNonQuery()
        cn.Close()
        ' Ledger serial 1 credits the full amount to the account in cd, with cd1 as the reference.
        ' Serial 2 below debits the same amount to cd1, with cd as the reference. With an amount
        ' of 500, CrAmt is 500 on cd and DrAmt is 500 on cd1, so the pair balances.
        cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc, DATA) values(" & _
                              "@entno,'Pay','1',@billno,@leddt,@cdacc,@cdref,'0',@cramt,'',@chqno,Null,'0',@leddesc,'PAY')", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@billno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@leddt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@cdacc", If(cd, ""))
        cmd.Parameters.AddWithValue("@cdref", If(cd1, ""))
        cmd.Parameters.AddWithValue("@cramt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@chqno", If(ch, ""))
        ' A trailing space is added to the description on both payment ledger lines, whereas the
        ' receipt lines store the remarks exactly as typed.
        cmd.Parameters.AddWithValue("@leddesc", txtpayremarks.Text & " ")

        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        ' Mirror of serial 1 with the accounts swapped: CdAcc takes cd1 and CdRef takes cd.
        cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(" & _
                            "@entno,'Pay','2',@billno,@leddt,@cdacc,@cdref,@dramt,'0','',@chqno,Null,'0',@leddesc, 'PAY')", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@billno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@leddt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@cdacc", If(cd1, ""))
        cmd.Parameters.AddWithValue("@cdref", If(cd, ""))
        cmd.Parameters.AddWithValue("@dramt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@chqno", If(ch, ""))
        cmd.Parameters.AddWithValue("@leddesc", txtpayremarks.Text & " ")
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        ' The grid is refreshed only after all three rows exist, because it selects by the entry
        ' number just written.
        MSFPAY()

        ' Any exception from the inserts leaves the method before this point, so reaching it means
        ' all three statements ran.
        If i > 0 Then
            MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
        End If
        ' The voucher text captured before the inserts is raised by one for the next entry. For
        ' example, a voucher of 25 leaves 26 in the box.
        vou = vou + 1
        txtpayvoucher.Text = vou
    End Sub
    Sub MSFPAY()
        ' Reads back the payment saved under the current entry number, joining TrnPayRec to
        ' MstLedger twice to get the account name and the party name, and copies the first row
        ' into the grid's current row. Both joins are inner joins, so if either code has no
        ' MstLedger match, or the account's TableName is not 'LEDGER', no row is read and the grid
        ' is left as it was.
        Dim str As String
        Dim Aa As Date
        cmd = New SqlCommand("SELECT dbo.MstLedger.LedNmE, MstLedger_1.LedNmE AS PartyName, dbo.TrnPayRec.TrnDt, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt,TrnPayRec.ETyp FROM dbo.TrnPayRec INNER JOIN dbo.MstLedger ON dbo.TrnPayRec.CdAcc = dbo.MstLedger.CdLed INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdPty = MstLedger_1.CdLed WHERE dbo.MstLedger.TableName = 'LEDGER' AND dbo.TrnPayRec.ETyp = 'PAY' AND TrnPayRec.ENTNO=@entno ORDER BY MstLedger_1.LedNmE", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            ' Column 0 gets the grid's own row index as a serial number, and the data goes only
            ' into columns 2, 4, 6, 8, 10 and 11.
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            ' A value counts as empty when it is DBNull or exactly one space. For DBNull,
            ' Convert.ToString gives "" but the IsDBNull test fails. Other blank strings, such as
            ' "", pass the test and are written as they are.
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0))) Then
                str = dr.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 2, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 2, str)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1))) Then
                str = dr.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 4, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 4, str)
            End If
            If (Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2))) Then
                ' The stored date-time is cut to the day and shown as dd/mm/yyyy, so 2024-03-15
                ' 14:30 becomes 15/03/2024.
                Aa = dr.GetDateTime(2)
                str = VB6.Format(Aa.Date, "dd/mm/yyyy")
                MSF.set_TextMatrix(MSF.Row, 6, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 6, str)

            End If
            If (Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3))) Then
                str = dr.GetString(3)
                MSF.set_TextMatrix(MSF.Row, 8, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 8, str)
            End If
            If (Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4))) Then
                ' The amount is read as a Double and becomes text by assignment, so 500.5 shows as
                ' "500.5". A missing amount shows 0.
                str = dr.GetDouble(4)
                MSF.set_TextMatrix(MSF.Row, 10, str)

            Else
                str = 0
                MSF.set_TextMatrix(MSF.Row, 10, str)

            End If
            If (Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5))) Then
                str = dr.GetString(5)
                MSF.set_TextMatrix(MSF.Row, 11, str)

            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 11, str)
            End If

            ' The grid gains a row and the current row moves onto it, so the next saved entry
            ' lands below this one.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        End If
        cn.Close()
    End Sub
    '-----------------------------------------RECEIPT PROCEDURE-----------------------------
    Public Sub recproc()

        ' Receipt counterpart of payproc: it writes the same header and ledger pair, but with ETyp
        ' 'Rec', an extra Against column filled from Aga, and the ledger sides reversed. The
        ' voucher counter here is vou1 rather than vou.
        findcode()
        codepartynm()
        If txtpaycheque.Enabled = True Then
            ch = txtpaycheque.Text
        Else
            ch = "Cash"
        End If
        vou1 = txtpayvoucher.Text
        sql = "insert into TrnPayRec(Entno,ETyp,RecTyp,CdAcc,CdPty,TrnDt,VouNo,Amt,CheNo,Descr,CdUser,Host,IsEditDel,Branchno,Against,AgreementNo) values(" & _
             "@entno,'Rec',@rectyp,@cdacc,@cdpty,@trndt,@vouno,@amt,@cheno,@descr,@cduser,@host,'C',@branchno,@against,@agreementno)"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@rectyp", cmbpaycashbank.Text)
        cmd.Parameters.AddWithValue("@cdacc", If(cd, ""))
        cmd.Parameters.AddWithValue("@cdpty", If(cd1, ""))
        cmd.Parameters.AddWithValue("@trndt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@vouno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@amt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@cheno", If(ch, ""))
        cmd.Parameters.AddWithValue("@descr", txtpayremarks.Text)
        cmd.Parameters.AddWithValue("@cduser", UserCode.ToString())
        cmd.Parameters.AddWithValue("@host", host1.ToString())
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString())
        cmd.Parameters.AddWithValue("@against", If(Aga, ""))
        cmd.Parameters.AddWithValue("@agreementno", gridtxtAgreeNo.TextBox1.Text)

        cn.Open()
        Dim i As Integer = cmd.ExecuteNonQuery()
        cn.Close()
        ' Serial 1 debits cd with cd1 as the reference, and serial 2 credits cd1 with cd as the
        ' reference, the opposite of the payment lines. With an amount of 500, DrAmt is 500 on cd
        ' and CrAmt is 500 on cd1.
        cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(" & _
                              "@entno,'Rec','1',@billno,@leddt,@cdacc,@cdref,@dramt,'0','',@chqno,Null,'0',@leddesc, 'REC')", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@billno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@leddt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@cdacc", If(cd, ""))
        cmd.Parameters.AddWithValue("@cdref", If(cd1, ""))
        cmd.Parameters.AddWithValue("@dramt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@chqno", If(ch, ""))
        cmd.Parameters.AddWithValue("@leddesc", txtpayremarks.Text)

        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()

        cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(" & _
                              "@entno,'Rec','2',@billno,@leddt,@cdacc,@cdref,'0',@cramt,'',@chqno,Null,'0',@leddesc,'REC')", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text.ToString())
        cmd.Parameters.AddWithValue("@billno", txtpayvoucher.Text.ToString())
        cmd.Parameters.AddWithValue("@leddt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@cdacc", If(cd1, ""))
        cmd.Parameters.AddWithValue("@cdref", If(cd, ""))
        cmd.Parameters.AddWithValue("@cramt", txtpayamt.Text.ToString())
        cmd.Parameters.AddWithValue("@chqno", If(ch, ""))
        cmd.Parameters.AddWithValue("@leddesc", txtpayremarks.Text)
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        MSFREC()

        If i > 0 Then
            MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
        End If
        vou1 = vou1 + 1
        txtpayvoucher.Text = vou1
    End Sub
    Sub MSFREC()
        ' Same read-back as MSFPAY, but filtered to ETyp 'REC' for the current entry number, and
        ' it writes into the same grid columns.
        Dim str As String
        Dim Aa As Date
        cmd = New SqlCommand("SELECT dbo.MstLedger.LedNmE, MstLedger_1.LedNmE AS PartyName, dbo.TrnPayRec.TrnDt, dbo.TrnPayRec.CheNo, dbo.TrnPayRec.Amt,TrnPayRec.ETyp FROM dbo.TrnPayRec INNER JOIN dbo.MstLedger ON dbo.TrnPayRec.CdAcc = dbo.MstLedger.CdLed INNER JOIN dbo.MstLedger MstLedger_1 ON dbo.TrnPayRec.CdPty = MstLedger_1.CdLed WHERE dbo.MstLedger.TableName = 'LEDGER' AND dbo.TrnPayRec.EntNo=@entno and  dbo.TrnPayRec.ETyp = 'REC' ORDER BY MstLedger_1.LedNmE", cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0))) Then
                str = dr.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 2, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 2, str)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1))) Then
                str = dr.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 4, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 4, str)
            End If
            If (Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2))) Then
                Aa = dr.GetDateTime(2)
                str = VB6.Format(Aa.Date, "dd/mm/yyyy")
                MSF.set_TextMatrix(MSF.Row, 6, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 6, str)
            End If
            If (Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3))) Then
                str = dr.GetString(3)
                MSF.set_TextMatrix(MSF.Row, 8, str)
            Else
                str = ""
                MSF.set_TextMatrix(MSF.Row, 8, str)
            End If
            If (Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4))) Then
                str = dr.GetDouble(4)
                MSF.set_TextMatrix(MSF.Row, 10, str)
            Else
                str = 0
                MSF.set_TextMatrix(MSF.Row, 10, str)
            End If
            If (Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5))) Then
                str = dr.GetString(5)
                MSF.set_TextMatrix(MSF.Row, 11, str)
            Else
                ' Unlike MSFPAY, an empty type column here is shown as 0 rather than as empty
                ' text.
                str = 0
                MSF.set_TextMatrix(MSF.Row, 11, str)
            End If
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End If
        cn.Close()
    End Sub

    Public Sub insertproc()

        ' Entry point for saving. The inputs are checked in a fixed order, and the first failure
        ' stops the save and moves focus to the control that needs fixing. When nothing is
        ' selected, SelectedItem is Nothing, which VB compares as equal to "", so the first test
        ' catches it.
        If cmbpaydetail.SelectedItem = "" Then
            MsgBox("Select Book Name ", , MsgTitle)
            cmbpaydetail.Focus()
            Exit Sub
        ElseIf gridpaypartynm.TextBox1.Text = "" Then
            MsgBox("Select The Party Name", , MsgTitle)
            gridpaypartynm.TextBox1.Focus()
            Exit Sub
        ElseIf IsDate(mktpaydate.Text.Trim()) = False Then
            MsgBox("Enter The Right Date", , MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        ElseIf mktpaydate.Text.Trim() = "/  /" Then
            MsgBox("Enter The Date", , MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        Else
            Dim str1 As String()
            ' The third slash-separated part is compared with "2000" as text. So "15/03/2024"
            ' passes because "2024" sorts after "2000", while 2000 itself, or any year that sorts
            ' before it such as 1999, is refused.
            str1 = mktpaydate.Text.Split("/")
            If str1(2) <= "2000" Then
                MsgBox("Enter the Year After 2000")
                mktpaydate.Focus()
                Exit Sub

            ElseIf txtpayvoucher.Text = "" Then
                MsgBox("Enter The Voucher No.", , MsgTitle)
                txtpayvoucher.Focus()
                Exit Sub
            ElseIf txtpayamt.Text = "" Then
                MsgBox("Enter The Amount", , MsgTitle)
                txtpayamt.Focus()
                Exit Sub
            Else
                ' A cheque number is required only while the cheque box is enabled, matching the
                ' "Cash" value used in payproc and recproc when it is disabled.
                If txtpaycheque.Enabled = True Then
                    If txtpaycheque.Text = "" Then
                        MsgBox("Enter The Cheque No.", , MsgTitle)
                        txtpaycheque.Focus()
                        Exit Sub
                    End If
                End If
                ' The tab caption picks the path: "Payment/Contra" leads to payments and any other
                ' tab leads to receipts. lblmode then chooses between insert and update.
                If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                    code()
                    If lblmode.Text = "INSERT MODE" Then
                        If MsgBox("Are You Sure Want To Insert The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then

                            code()
                            increvoucher()
                            For I As Integer = 0 To 2

                                code()
                                increvoucher()

                                ' "use tempdb" switches the session's database before the
                                ' procedure call, so NEw_entno is looked up in tempdb.
                                sql = "use tempdb " & vbNewLine & " exec NEw_entno 'Pay',@entno,@dbname "

                                cmd.CommandText = sql

                                cmd.Connection = cn

                                ' cmd still holds parameters from earlier commands, so they are
                                ' cleared before new ones are added.
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@entno", txtcode.Text)
                                cmd.Parameters.AddWithValue("@dbname", If(DbName, ""))

                                ' Closing cn before opening it lets Open succeed whether cn was
                                ' left open or closed.
                                cn.Close()

                                cn.Open()
                                dr = cmd.ExecuteReader()
                                If dr.Read Then
                                    ' The payment is posted only when the procedure's first
                                    ' returned value equals the number on the form. On a mismatch
                                    ' the loop tries again, and after the third mismatch the user
                                    ' is told to try later. If the procedure returns no row, the
                                    ' loop ends without saving or showing a message.
                                    If dr(0) = txtcode.Text Then

                                        ' fillledpayment and InsertBilToBilData run before payproc
                                        ' writes the header and ledger rows.
                                        fillledpayment()
                                        InsertBilToBilData()
                                        payproc()

                                        ' After posting, this deletes rows in
                                        ' tempdb.dbo.ins_Entno_Dup_Cheking that match this
                                        ' database name, type 'pay' and the current host_name().
                                        cn1.Execute("delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='pay' and host=host_name()")
                                        Exit For
                                    Else
                                        If I <> 2 Then
                                            Continue For
                                        Else
                                            MsgBox("Please try after sometime")
                                            Exit For
                                        End If
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' The payment update path has no entry-number check: it runs
                        ' fillledpayment, then UpdateBilToBilData, then payupdateproc.
                        If MsgBox("Are You Sure Want To Update The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                            fillledpayment()
                            UpdateBilToBilData()
                            payupdateproc()
                        End If
                    End If
                Else
                    ' Receipts are inserted directly with the form's current entry number, without
                    ' the tempdb retry loop used for payments.
                    If lblmode.Text = "INSERT MODE" Then
                        If MsgBox("Are You Sure Want To Insert The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                            fillledreceipt()
                            InsertBilToBilData()
                            recproc()
                        End If
                    Else
                        If MsgBox("Are You Sure Want To Update The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                            fillledreceipt()
                            UpdateBilToBilData()
                            recupdateproc()
                        End If
                    End If
                End If

            End If
        End If
    End Sub

End Class
End Namespace
