' Posts a GRN's ledger entries to TrnLedger through the shared CmdCommit command on ConCommit.
' Insert_TrnLed always writes a balancing pair of 'Pur' rows (serials 1 and 2) between the
' purchase account CdPurchase and the party for one amount. When the bill amount is nonzero and
' differs from the passing amount, it then writes a second pair (serials 3 and 4) between the
' party and the ledger named in the account head box. Each row's SQL text is built by
' concatenation, with the GRN code, bill number and date read from the form's controls.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    Private Sub Insert_TrnLed(ByVal partycode As Integer)
        Dim Pamount As String = ""
        ' The posted amount is the bill amount unless that box is blank or exactly "0", in which
        ' case the passing amount is used. A bill of "" and a passing amount of 1200 posts 1200.
        Pamount = IIf(TxtBillAmt.Text = "" Or TxtBillAmt.Text = "0", txtpassingamount.Text, TxtBillAmt.Text)
        '''''party side
        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,data)" + _
        " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pur") + "','1','" + Replace(txtbillno.Text, "'", "''") + "',"
        ' A blank masked date reads "/  /" and is stored as NULL. Any other text goes through
        ' Support.Format as dd/mmm/yyyy in quotes.
        CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
        ' Serial 1 puts the amount in DrAmt on CdPurchase and names the party in CdRef. Serial 2
        ' below puts the same amount in CrAmt on the party and names CdPurchase, so the pair
        ' balances.
        CmdCommit.CommandText = CmdCommit.CommandText + ",'" + CdPurchase.ToString + "','" + partycode.ToString + "','" + Replace(Pamount, "'", "''") + "','0','','',Null,'0','','GRN')"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        '''purchase side

        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,data)" + _
            " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pur") + "','2','" + Replace(txtbillno.Text, "'", "''") + "',"
        CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
        CmdCommit.CommandText = CmdCommit.CommandText + ",'" + partycode.ToString + "','" + CdPurchase.ToString + "','0','" + Replace(Pamount, "'", "''") + "','','',Null,'0','','GRN')"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()


        ''''Purchase Difference
        If Val(TxtBillAmt.Text) <> Val(txtpassingamount.Text) And Val(TxtBillAmt.Text) <> 0 Then
            ' Bill minus passing: a bill of 1200 and a passing amount of 1000 gives 200, which
            ' takes the 'Pdr' branch.
            Pamount = Val(TxtBillAmt.Text) - Val(txtpassingamount.Text)
            ' Looks up the CdLed of the ledger whose name is in the account head box. Both
            ' branches post their difference pair against this code.
            sql = "Set Transaction Isolation Level Read Uncommitted Select CdLed From MstLedger Where LedNme = '" & Replace(GridtxtAcHd.TextBox1.Text, "'", "''") & "'"
            Dim CdDifference As String = CmdExeScalar(sql, "")
            Dim CdDifference1 As String = CdDifference

            ' Pamount holds the difference as text here, and the comparison with 0 converts it
            ' back to a number.
            If Pamount > 0 Then
                ''debit side of perticular head
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" + _
        " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pdr") + "','3','" + Replace(txtbillno.Text, "'", "''") + "',"
                CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
                ' In 'Pdr' the difference head's row carries the amount in CrAmt and the party's
                ' row carries it in DrAmt. The JV remark goes into LedDesc on both rows.
                CmdCommit.CommandText = CmdCommit.CommandText + ",'" + CdDifference1.ToString + "','" + partycode.ToString + "','0','" + Pamount + "','','',Null,'0','" & Replace(TxtJvRmk.Text, "'", "''") & "','GRN')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                '''party side against in perticular head
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" + _
             " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pdr") + "','4','" + Replace(txtbillno.Text, "'", "''") + "',"
                CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
                CmdCommit.CommandText = CmdCommit.CommandText + ",'" + partycode.ToString + "','" + CdDifference1.ToString + "','" + Pamount + "','0','','',Null,'0','" & Replace(TxtJvRmk.Text, "'", "''") & "','GRN')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            Else
                ' This is recomputed as passing minus bill so the posted figure is positive. A
                ' bill of 1000 and a passing amount of 1200 gives -200 above, and 200 here.
                Pamount = Val(txtpassingamount.Text) - Val(TxtBillAmt.Text)
                '''Credit side of perticular head
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" + _
        " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pcr") + "','3','" + Replace(txtbillno.Text, "'", "''") + "',"
                CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
                ' In 'Pcr' the sides swap: the difference head's row carries the amount in DrAmt,
                ' and serial 4 puts it in CrAmt on the party.
                CmdCommit.CommandText = CmdCommit.CommandText + ",'" + CdDifference.ToString + "','" + partycode.ToString + "','" + Pamount + "','0','','',Null,'0','" & Replace(TxtJvRmk.Text, "'", "''") & "','GRN')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                ''against in party side' perticular head
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" + _
       " values('" + Replace(txtcode.Text, "'", "''") + "','" + ("Pcr") + "','4','" + Replace(txtbillno.Text, "'", "''") + "',"
                CmdCommit.CommandText = CmdCommit.CommandText & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & Support.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'")
                CmdCommit.CommandText = CmdCommit.CommandText + ",'" + partycode.ToString + "','" + CdDifference.ToString + "','0','" + Pamount + "','','',Null,'0','" & Replace(TxtJvRmk.Text, "'", "''") & "','GRN')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            End If
        End If
    End Sub
End Class
End Namespace
