' Builds printer-ready text slips for the payment or receipt entry selected in dgvsearch.
' CashVouchar handles 'Pay' entries and PaymentReceipt handles 'Rec' entries, and both follow the
' same path. Each loads the company header for branchno into dsCname and takes the entry number
' from the first cell of the current grid row. It then loads the matching TrnPayRec row joined to
' MstLedger into dsetV and fills a string array one line at a time, with z as the array index and
' Pline counting lines in step. The array is written to C:\Temp1\payrec.txt and handed to
' C:\Temp1\dpnt.exe.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints a cash voucher for the selected 'Pay' entry, using only the first matching row.
    ''' </summary>
    Private Sub CashVouchar()
        Try
            Dim z As Integer = 0
            Pline = 0
            Dim Lcount As Integer = 1
            ' lines starts with MaxLine + 1 elements and is resized below once the row count is
            ' known.
            Dim L As Integer = MaxLine
            Dim lines(L) As String

            ' Only row 0 of this result is read later, so a branchno with no MstCmp row fails at
            ' Rows(0) and ends up in the Catch.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno.ToString)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            Dim str As String
            ' The row index goes through Int16 before being used as a row index, so an index above
            ' 32767 raises an overflow. A grid with no current row raises a null reference, and
            ' both are reported by the Catch.
            str = CStr(dgvsearch.CurrentRow.Index)
            str = Convert.ToString(Convert.ToInt16(str))

            no = dgvsearch.Rows(str).Cells(0).Value

            ' The SELECT order fixes the ItemArray positions used below: 0 VouNo, 1 TrnDt, 2 Amt,
            ' 3 party ledger name, 4 Descr.
            sql = "SELECT TrnPayRec.VouNo, TrnPayRec.TrnDt, TrnPayRec.Amt, MstLedger.LedNmE AS partyname, " &
                "TrnPayRec.Descr FROM TrnPayRec INNER JOIN MstLedger ON " &
                "TrnPayRec.CdPty = MstLedger.CdLed WHERE TrnPayRec.IsEditDel = 'C' AND " &
                "TrnPayRec.Branchno = @Branchno AND TrnPayRec.Entno = @Entno AND " &
                "TrnPayRec.ETyp = 'Pay'"


            adp = New SqlClient.SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@Entno", no.ToString)
            ' Reset drops earlier tables and schema, so Tables(0) is always this query's result
            ' and never an older one.
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")

            ' With no matching entry the method stops here, before any file is written or printed.
            If dsetV.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If

            Dim SumRow As Integer
            SumRow = dsetV.Tables(0).Rows.Count

            Dim pg As String
            Dim p As String

            ' pg is a String holding the quotient. Because L equals MaxLine and at least one row
            ' exists here, the quotient is above 1 whenever MaxLine is positive. For example, with
            ' MaxLine 60 and one row, 61 / 60 gives "1.0166...".
            pg = (dsetV.Tables(0).Rows.Count + L) / MaxLine

            If pg > 1 Then
                p = pg
                Dim st = 1
                Dim sp = InStr(pg, ".")
                Dim chk = If(sp > 0, Mid(p, st, sp - 1), p)

                ' ReDim without Preserve is harmless here because nothing has been stored yet.
                ' Elements left unfilled are Nothing and are written out as empty lines.
                ReDim lines(L + dsetV.Tables(0).Rows.Count + (CInt(chk) + 1) * 5)
            Else
                ReDim lines(L + dsetV.Tables(0).Rows.Count)
            End If

            '--------------Print Head-----------

            lines(z) = ""
            z = z + 1
            Pline = Pline + 1

            ' The company name layout depends on its length. Up to 40 characters it is centred in
            ' 40 between BBon and BBoff. From 41 to 48 characters it is centred in 48 and also
            ' wrapped in C96 and C80. Anything longer is centred in 80 between Bon and Boff. A
            ' 45-character name takes the middle branch.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                lines(z) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                lines(z) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                lines(z) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If

            z = z + 1
            Pline = Pline + 1
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)

            z = z + 1
            Pline = Pline + 1
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)

            z = z + 1
            Pline = Pline + 1
            lines(z) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The title is wrapped in ESC sequences before centring, so those control characters
            ' count toward the width of 80.
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(ESC & "-1" & ESC & "ECASH VOUCHAR" & ESC & "F" & ESC & "-0", 80), 80)

            '----------------------------------
            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The leading spaces push the voucher number toward the right side of the slip.
            lines(z) = Space(53) & "No. : " & dchr.BBon & dsetV.Tables(0).Rows(0).ItemArray(0).ToString & dchr.BBoff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""
            z = z + 1
            Pline = Pline + 1
            ' In VB6.Format, "mm" after "dd" means month, so TrnDt prints as day/month/year.
            lines(z) = Space(52) & "Date : " & VB6.Format(dsetV.Tables(0).Rows(0).ItemArray(1), "dd/mm/yyyy")

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The amount always prints with two decimals, so 1500 becomes "1500.00".
            lines(z) = "             Rs : " & dchr.Bon & Format(dsetV.Tables(0).Rows(0).ItemArray(2), "0.00") & dchr.Boff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""
            z = z + 1
            Pline = Pline + 1
            ' The Name line is printed as a label with no value after it.
            lines(z) = "           Name : "

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The party ledger name from MstLedger fills the Expenses Head line.
            lines(z) = "  Expenses Head : " & dchr.Bon & dsetV.Tables(0).Rows(0).ItemArray(3).ToString & dchr.Boff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = "        Remarks : " & dsetV.Tables(0).Rows(0).ItemArray(4).ToString

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The same Amt value from column 2 is passed to NumToText for the words line.
            lines(z) = " Amount In Word : " & dchr.Bon & ks002Lib.NumToText(dsetV.Tables(0).Rows(0).ItemArray(2)) & dchr.Boff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""
            z = z + 1
            Pline = Pline + 1
            lines(z) = ""
            z = z + 1
            Pline = Pline + 1
            lines(z) = Space(8) & "Paid By" & Space(15) & "Authorised By" & Space(15) & "Received By"

            z = z + 1
            Pline = Pline + 1
            ' Either branch ends with WriteAllLines replacing the file's contents. Both branches
            ' need the C:\Temp1 folder to exist, or the exception goes to the Catch.
            If IO.File.Exists("C:\Temp1\payrec.txt") Then
                IO.File.WriteAllLines("C:\Temp1\payrec.txt", lines)
            Else
                Dim sw As StreamWriter = New StreamWriter("C:\Temp1\payrec.txt")
                sw.Close()
                IO.File.WriteAllLines("C:\Temp1\payrec.txt", lines)
            End If

            ' The file path and ",,,0" reach dpnt.exe as a single argument string. Process.Start
            ' does not wait for the program to finish.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\payrec.txt,,,0")

        Catch ex As Exception
            ' Any failure, from the queries to the file write, shows the full exception text, and
            ' nothing is printed.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a cheque receipt for the selected 'Rec' entry, following the same steps as
    ''' CashVouchar with a different query and body.
    ''' </summary>
    Private Sub PaymentReceipt()
        Try
            Dim z As Integer = 0
            Pline = 0
            Dim Lcount As Integer = 1
            Dim L As Integer = MaxLine
            Dim lines(L) As String


            ' As in the cash voucher, this header row must exist, because its name is used both in
            ' the header and in the "For" line near the end.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno.ToString)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            Dim str As String
            str = CStr(dgvsearch.CurrentRow.Index)
            str = Convert.ToString(Convert.ToInt16(str))

            no = dgvsearch.Rows(str).Cells(0).Value

            ' The column positions here differ from the cash voucher: 0 VouNo, 1 TrnDt, 2 CheNo, 3
            ' LedNmE, 4 Amt, 5 Descr.
            sql = "SELECT TrnPayRec.VouNo, TrnPayRec.TrnDt, TrnPayRec.CheNo, MstLedger.LedNmE, TrnPayRec.Amt, " &
                "TrnPayRec.Descr FROM TrnPayRec INNER JOIN MstLedger ON " &
                "TrnPayRec.CdPty = MstLedger.CdLed WHERE TrnPayRec.IsEditDel = 'C' AND " &
                "TrnPayRec.Branchno = @Branchno AND TrnPayRec.Entno = @Entno AND " &
                "TrnPayRec.ETyp = 'Rec'"


            adp = New SqlClient.SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@Entno", no.ToString)

            ' Resetting first keeps the cash voucher's or an earlier call's tables out of
            ' Tables(0).
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")
            dsetV.Reset()
            adp.Fill(dsetV, "Trn Payrec")

            If dsetV.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If

            Dim SumRow As Integer
            SumRow = dsetV.Tables(0).Rows.Count

            Dim pg As String
            Dim p As String

            ' Sizing works the same way as in CashVouchar. pg is above 1 for any positive MaxLine
            ' once a row exists, so the first ReDim branch is the one taken.
            pg = (dsetV.Tables(0).Rows.Count + L) / MaxLine

            If pg > 1 Then
                p = pg
                Dim st = 1
                Dim sp = InStr(pg, ".")
                Dim chk = If(sp > 0, Mid(p, st, sp - 1), p)

                ReDim lines(L + dsetV.Tables(0).Rows.Count + (CInt(chk) + 1) * 5)
            Else
                ReDim lines(L + dsetV.Tables(0).Rows.Count)
            End If

            '--------------Print Head-----------

            lines(z) = ""
            z = z + 1
            Pline = Pline + 1

            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                lines(z) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                lines(z) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                lines(z) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If

            z = z + 1
            Pline = Pline + 1
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)

            z = z + 1
            Pline = Pline + 1
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)

            z = z + 1
            Pline = Pline + 1
            lines(z) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = ks002Lib.StrCenter(ks002Lib.TxtL(ESC & "-1" & ESC & "EPAYMENT RECEIPT" & ESC & "F" & ESC & "-0", 80), 80)

            '----------------------------------
            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = Space(53) & "No. : " & dchr.BBon & dsetV.Tables(0).Rows(0).ItemArray(0).ToString & dchr.BBoff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""
            z = z + 1
            Pline = Pline + 1
            lines(z) = Space(52) & "Date : " & VB6.Format(dsetV.Tables(0).Rows(0).ItemArray(1), "dd/mm/yyyy")

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' CheNo is printed through ToString, so an empty cheque number leaves the brackets
            ' empty rather than failing.
            lines(z) = "The Payment is Received By Cheque " &
                "(CH. No. :- " & dsetV.Tables(0).Rows(0).ItemArray(2).ToString & " ) From "

            z = z + 1
            Pline = Pline + 1
            ' The ledger name goes on its own line between Bon and Boff, directly after the "From"
            ' line.
            lines(z) = dchr.Bon & dsetV.Tables(0).Rows(0).ItemArray(3).ToString & dchr.Boff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' Amt sits after 42 spaces on the same line as the label, formatted to two decimals.
            lines(z) = "The Sum Of Rupees " & Space(42) &
                dchr.Bon & Format(dsetV.Tables(0).Rows(0).ItemArray(4), "0.00") & dchr.Boff

            z = z + 1
            Pline = Pline + 1
            ' The amount in words uses the same Amt column as the figure above it.
            lines(z) = dchr.Con & ks002Lib.NumToText(dsetV.Tables(0).Rows(0).ItemArray(4)) & dchr.Coff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' Unlike the other lines, Descr is joined with + and without ToString.
            lines(z) = dchr.Con + dsetV.Tables(0).Rows(0).ItemArray(5) + dchr.Coff

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            ' The company name from dsCname row 0 is printed after "For", above the signature
            ' line.
            lines(z) = (Space(24) & "For ") + dsCname.Tables(0).Rows(0).ItemArray(0)

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = ""

            z = z + 1
            Pline = Pline + 1
            lines(z) = Space(35) & " Authorised Signature"

            z = z + 1
            Pline = Pline + 1

            ' This writes to the same payrec.txt as the cash voucher, so each print replaces the
            ' previous slip's content.
            If IO.File.Exists("C:\Temp1\payrec.txt") Then
                IO.File.WriteAllLines("C:\Temp1\payrec.txt", lines)
            Else
                Dim sw As StreamWriter = New StreamWriter("C:\Temp1\payrec.txt")
                sw.Close()
                IO.File.WriteAllLines("C:\Temp1\payrec.txt", lines)
            End If

            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\payrec.txt,,,0")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
