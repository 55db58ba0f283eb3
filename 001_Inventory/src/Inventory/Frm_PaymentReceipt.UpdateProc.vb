' Edits a saved payment or receipt by retiring the old entry and writing a replacement, with all
' database writes in one SQL Server transaction. Each procedure stamps the old TrnPayRec row
' (found by oldcode) with 'E' and audit columns, inserts a new row under the number in txtcode
' that points back through CdOldEnt, deletes the old entry's TrnLedger rows, and writes two
' balancing ledger rows. The form fields cn, cmd, sql, ch, cd and cd1 are shared between the steps
' and are read only after findcode, codepartynm and code have run. The two procedures differ in
' entry type, in which ledger row carries the debit, and in the receipt's Against and AgreementNo
' columns.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If no TrnPayRec row matches oldcode, the update affects zero rows, the transaction is rolled
    ''' back, a message is shown and nothing else is written.
    ''' </summary>
    Public Sub payupdateproc()

        ' count receives the row count of the replacement insert and decides the success message;
        ' rcount receives the row count of the retiring update.
        Dim count As Integer
        Dim rcount As Integer
        Dim Aga As String = ""
        '-------------------code-----------------------
        Call findcode()

        '-------------------coss----------------------

        Call codepartynm()

        ' A cheque number is stored only when the cheque box is enabled; otherwise the word "Cash"
        ' goes into both CheNo and the ledger ChqNo.
        If txtpaycheque.Enabled = True Then
            ch = txtpaycheque.Text
        Else
            ch = "Cash"
        End If

        '---code used for entrying new item -----------'----------------------------
        Call code()

        ' The command is built before the connection is reopened and joins the transaction
        ' afterward, because SqlClient refuses to run a command without its Transaction set on a
        ' connection that has a pending local transaction.
        sql = "Update TrnPayRec set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
        cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
        cmd.Parameters.AddWithValue("@EntNo", oldcode & "")
        ' Closing first makes Open start from a closed connection whatever state earlier calls
        ' left it in.
        cn.Close()
        cn.Open()
        Dim trn As SqlTransaction = cn.BeginTransaction()
        Try
        cmd.Transaction = trn
        rcount = cmd.ExecuteNonQuery
        ' The empty branch is the normal path: at least one old row was marked, so the replacement
        ' steps continue.
        If rcount > 0 Then

        Else
            trn.Rollback()
            cn.Close()
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If

        ' The new row records oldcode in CdOldEnt and is flagged 'C', unlike the retired row
        ' flagged 'E', so both versions stay in the table.
        sql = "insert into TrnPayRec(Entno,ETyp,RecTyp,CdAcc,CdPty,TrnDt,VouNo,Amt,CheNo,Descr,CdUser,Host,IsEditDel,CdOldEnt,Branchno) values(@EntNo,'Pay',@RecTyp,@CdAcc,@CdPty,@TrnDt,@VouNo,@Amt,@CheNo,@Descr,@CdUser,@Host,'C',@CdOldEnt,@Branchno)"

        cmd = New SqlCommand(sql, cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@RecTyp", cmbpaycashbank.Text)
        cmd.Parameters.AddWithValue("@CdAcc", cd & "")
        cmd.Parameters.AddWithValue("@CdPty", cd1 & "")
        ' The date goes in as text with day, abbreviated month name and four-digit year, and SQL
        ' Server converts it to the column's type.
        cmd.Parameters.AddWithValue("@TrnDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@VouNo", txtpayvoucher.Text.ToString)
        ' The amount is passed as text; text that SQL Server cannot convert throws, and the Catch
        ' rolls back the update as well.
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@CheNo", ch)
        cmd.Parameters.AddWithValue("@Descr", txtpayremarks.Text)
        cmd.Parameters.AddWithValue("@CdUser", UserCode.ToString)
        cmd.Parameters.AddWithValue("@Host", host1.ToString)
        cmd.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
        cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
        count = cmd.ExecuteNonQuery

        ' Ledger rows are deleted under the old entry number, not the new one; the exists guard
        ' makes this a no-op when the old entry had no ledger lines.
        sql = "If exists(Select Entno From TrnLedger Where Entno= @EntNo And Etyp='Pay') " _
         & "Delete From TrnLedger Where Entno= @EntNo and Etyp = 'Pay'"
        cmd = New SqlCommand(sql, cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", oldcode)
        cmd.ExecuteNonQuery()

        ' Serial 1 credits cd with cd1 as reference, and serial 2 debits cd1 with cd as reference
        ' for the same amount, so the two lines balance.
        Me.cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'Pay','1',@BillNo,@LedDt,@CdAcc,@CdRef,'0',@Amt,'',@ChqNo,'','0',@LedDesc,'Pay')", cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@BillNo", txtpayvoucher.Text.ToString)
        cmd.Parameters.AddWithValue("@LedDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@CdAcc", cd & "")
        cmd.Parameters.AddWithValue("@CdRef", cd1 & "")
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@ChqNo", ch)
        cmd.Parameters.AddWithValue("@LedDesc", txtpayremarks.Text)
        cmd.ExecuteNonQuery()

        Me.cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'Pay','2',@BillNo,@LedDt,@CdAcc,@CdRef,@Amt,'0','',@ChqNo,'','0',@LedDesc,'Pay')", cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@BillNo", txtpayvoucher.Text.ToString)
        cmd.Parameters.AddWithValue("@LedDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@CdAcc", cd1 & "")
        cmd.Parameters.AddWithValue("@CdRef", cd & "")
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@ChqNo", ch)
        cmd.Parameters.AddWithValue("@LedDesc", txtpayremarks.Text)
        cmd.ExecuteNonQuery()
        trn.Commit()
        Catch
            trn.Rollback()
            cn.Close()
            Throw
        End Try
        cn.Close()

        ' MSFPAY runs only after a successful commit, never after a rollback.
        MSFPAY()
        If count > 0 Then
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' The receipt version follows the same sequence with entry type 'Rec', and it adds Against and
    ''' AgreementNo to the new TrnPayRec row.
    ''' </summary>
    Public Sub recupdateproc()

        Dim count, rcount As Integer
        '-------------------code-----------------------
        Call findcode()

        '-------------------coss----------------------

        Call codepartynm()

        ' As with payments, a disabled cheque box stores "Cash" as the cheque number.
        If txtpaycheque.Enabled = True Then
            ch = txtpaycheque.Text
        Else
            ch = "Cash"
        End If

        '---code used for entrying new item -----------'----------------------------
        Call code()

        ' The same retire step as for payments, under the same zero-row rule.
        sql = "Update TrnPayRec set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
        cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
        cmd.Parameters.AddWithValue("@EntNo", oldcode & "")
        cn.Close()
        cn.Open()
        Dim trn As SqlTransaction = cn.BeginTransaction()
        Try
        cmd.Transaction = trn
        rcount = cmd.ExecuteNonQuery
        If rcount > 0 Then

        Else
            trn.Rollback()
            cn.Close()
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If

        sql = "insert into TrnPayRec(Entno,ETyp,RecTyp,CdAcc,CdPty,TrnDt,VouNo,Amt,CheNo,Descr,CdUser,Host,IsEditDel,CdOldEnt,Branchno,Against,AgreementNo) values(@EntNo,'Rec',@RecTyp,@CdAcc,@CdPty,@TrnDt,@VouNo,@Amt,@CheNo,@Descr,@CdUser,@Host,'C',@CdOldEnt,@Branchno,@Against,@AgreementNo)"

        cmd = New SqlCommand(sql, cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@RecTyp", cmbpaycashbank.Text)
        cmd.Parameters.AddWithValue("@CdAcc", cd & "")
        cmd.Parameters.AddWithValue("@CdPty", cd1 & "")
        cmd.Parameters.AddWithValue("@TrnDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@VouNo", txtpayvoucher.Text.ToString)
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@CheNo", ch)
        cmd.Parameters.AddWithValue("@Descr", txtpayremarks.Text)
        cmd.Parameters.AddWithValue("@CdUser", UserCode.ToString)
        cmd.Parameters.AddWithValue("@Host", host1.ToString)
        cmd.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
        cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
        ' Concatenating with an empty string turns Nothing into an empty string before it is
        ' passed as a parameter.
        cmd.Parameters.AddWithValue("@Against", Aga & "")
        cmd.Parameters.AddWithValue("@AgreementNo", gridtxtAgreeNo.TextBox1.Text)
        count = cmd.ExecuteNonQuery

        ' The delete is limited to Etyp 'Rec', so the ledger lines of a payment entry with the
        ' same number are kept.
        sql = "If exists (Select Entno From TrnLedger Where Entno= @EntNo and Etyp='Rec') " _
         & "Delete From TrnLedger Where Entno= @EntNo and Etyp='Rec'"
        cmd = New SqlCommand(sql, cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", oldcode)
        cmd.ExecuteNonQuery()

        ' For receipts the sides are reversed compared with payments: serial 1 debits cd and
        ' serial 2 credits cd1, and DATA is written as 'REC'.
        Me.cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'Rec','1',@BillNo,@LedDt,@CdAcc,@CdRef,@Amt,'0','',@ChqNo,'','0',@LedDesc,'REC')", cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@BillNo", txtpayvoucher.Text.ToString)
        cmd.Parameters.AddWithValue("@LedDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@CdAcc", cd & "")
        cmd.Parameters.AddWithValue("@CdRef", cd1 & "")
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@ChqNo", ch)
        cmd.Parameters.AddWithValue("@LedDesc", txtpayremarks.Text)
        cmd.ExecuteNonQuery()

        Me.cmd = New SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'Rec','2',@BillNo,@LedDt,@CdAcc,@CdRef,'0',@Amt,'',@ChqNo,'','0',@LedDesc,'REC')", cn, trn)
        cmd.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        cmd.Parameters.AddWithValue("@BillNo", txtpayvoucher.Text.ToString)
        cmd.Parameters.AddWithValue("@LedDt", VB6.Format(mktpaydate.Text, "dd/mmm/yyyy"))
        cmd.Parameters.AddWithValue("@CdAcc", cd1 & "")
        cmd.Parameters.AddWithValue("@CdRef", cd & "")
        cmd.Parameters.AddWithValue("@Amt", txtpayamt.Text.ToString)
        cmd.Parameters.AddWithValue("@ChqNo", ch)
        cmd.Parameters.AddWithValue("@LedDesc", txtpayremarks.Text)
        cmd.ExecuteNonQuery()
        trn.Commit()
        Catch
            trn.Rollback()
            cn.Close()
            Throw
        End Try
        cn.Close()

        ' MSFREC is called after commit; the success message depends only on the replacement
        ' insert's row count.
        MSFREC()
        If count > 0 Then
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
        End If
        cn.Close()
    End Sub


End Class
End Namespace
