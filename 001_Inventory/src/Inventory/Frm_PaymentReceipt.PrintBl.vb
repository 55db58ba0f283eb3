' Builds a printable HTML voucher for one payment or receipt entry and opens it for viewing.
' printbl reads the party's bill status and the company header from mstcmp. It then reads the
' entry from TrnPayRec, keyed by the form's entry code, and the book and party names from
' MstLedger. Every query goes through the cn, cmd and dr fields declared outside this method, and
' cn is closed before each Open. The voucher table is written to C:\Temp1\Cashreceipt.html, and
' that path is handed to FrmBrowser through iERepoFileName. Company details are stored in outer
' fields such as compnm and add1, so they stay set after the call.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects txtcode to hold a TrnPayRec Entno and gridpaypartynm's text box to hold a ledger
    ''' name. If no entry matches, it shows a message and returns without showing the browser form.
    ''' </summary>
    Public Sub printbl()
        Dim hdpartycode, partycode As String
        Dim amt As String
        Dim vdt As String
        Dim vno As Double
        Dim headname As String
        Dim bookname As String
        Dim partyname As String
        Dim vouchertypecd As String
        Dim Vouchertypenm As String
        Dim Title1 As String
        Dim Comm As String
        Dim vouchertype As String
        Dim reverse As String
        Dim particular As String
        Dim narration As String
        hdpartycode = ""
        partycode = ""
        ' Each Open in this method is preceded by a Close because SqlConnection.Open throws when
        ' the connection is already open, whatever state earlier code left it in.
        cn.Close()
        sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNmE "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' When no ledger has this name, billstatus is cleared, so it does not keep the value of
        ' an earlier print.
        If dr.Read() Then
            ' Convert.ToString turns DBNull into an empty string, which differs from the single
            ' space, so the IsDBNull test is what sends null values to the else branch. And
            ' evaluates both sides, which does no harm here because neither side throws. A stored
            ' single space also ends up as an empty string.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                billstatus = dr.GetString(0)
            Else
                billstatus = ""
            End If
        Else
            billstatus = ""
        End If
        cn.Close()
        ' The StreamWriter overwrites any earlier Cashreceipt.html, and the constructor throws if
        ' C:\Temp1 does not exist. All later queries run inside this Using, so an exception in any
        ' of them still disposes the writer.
        Using sw As StreamWriter = New StreamWriter("C:\Temp1\Cashreceipt.html")

            ' Only the first mstcmp row is read, and its columns are taken by ordinal position.
            ' Reordering the table's columns would change which values land in gstno, compnm, the
            ' address fields and the rest.
            cmd = New SqlCommand("Select * from mstcmp", cn)
            cn.Open()
            dr = cmd.ExecuteReader
            no = ""
            If dr.Read Then

                If Convert.ToString(dr.GetValue(23)) <> "" And Not IsDBNull(dr.GetValue(23)) Then
                    gstno = dr.GetString(23)
                Else
                    gstno = ""
                End If

                If Convert.ToString(dr.GetValue(24)) <> "" And Not IsDBNull(dr.GetValue(24)) Then
                    ' GetDateTime requires the column to hold a date, so a non-date value throws
                    ' here. The dd/mmm/yyyy pattern gives a two-digit day, a three-letter month
                    ' abbreviation and a four-digit year.
                    gstdt = VB6.Format(dr.GetDateTime(24).Date, "dd/mmm/yyyy")
                Else
                    gstdt = ""
                End If

                If Convert.ToString(dr.GetValue(25)) <> " " And Not IsDBNull(dr.GetValue(25)) Then
                    cstno = dr.GetString(25)
                Else
                    cstno = ""
                End If

                If Convert.ToString(dr.GetValue(26)) <> " " And Not IsDBNull(dr.GetValue(26)) Then
                    cstdt = VB6.Format(dr.GetDateTime(26).Date, "dd/mmm/yyyy")
                Else
                    cstdt = ""
                End If

                If Convert.ToString(dr.GetValue(27)) <> " " And Not IsDBNull(dr.GetValue(27)) Then
                    regno = dr.GetString(27)
                Else
                    regno = ""
                End If

                If Convert.ToString(dr.GetValue(28)) <> " " And Not IsDBNull(dr.GetValue(28)) Then
                    regdt = VB6.Format(dr.GetDateTime(28).Date, "dd/mmm/yyyy")
                Else
                    regdt = ""
                End If

                If Convert.ToString(dr.GetValue(31)) <> " " And Not IsDBNull(dr.GetValue(31)) Then
                    licno = dr.GetString(31)
                Else
                    licno = ""
                End If


                If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                    compnm = dr.GetString(3)
                Else
                    compnm = ""
                End If

                If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then
                    add1 = dr.GetString(9)
                Else
                    add1 = ""
                End If

                If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then
                    add2 = dr.GetString(10)
                Else
                    add2 = ""
                End If

                If Convert.ToString(dr.GetValue(11)) <> " " And Not IsDBNull(dr.GetValue(11)) Then
                    add3 = dr.GetString(11)
                Else
                    add3 = ""
                End If

                If Convert.ToString(dr.GetValue(12)) <> " " And Not IsDBNull(dr.GetValue(12)) Then
                    city = dr.GetString(12)
                Else
                    city = ""
                End If

                If Convert.ToString(dr.GetValue(13)) <> " " And Not IsDBNull(dr.GetValue(13)) Then
                    phone = dr.GetString(13)
                Else
                    phone = ""
                End If

                If Convert.ToString(dr.GetValue(14)) <> " " And Not IsDBNull(dr.GetValue(14)) Then
                    mobile = dr.GetString(14)
                Else
                    mobile = ""
                End If

                If Convert.ToString(dr.GetValue(15)) <> " " And Not IsDBNull(dr.GetValue(15)) Then
                    emailid = dr.GetString(15)
                Else
                    emailid = ""
                End If
                ' When mstcmp has no row these assignments are skipped, and the header fields keep
                ' whatever values they held before this call. Only no is reset ahead of the read.
                cn.Close()
                dr.Close()

            End If

            ' Both earlier branches can leave cn open or closed, so it is closed again to reach a
            ' known state before Open.
            cn.Close()
            cn.Open()
            ' TrnPayRec columns are read by ordinal (1, 2, 3, 8, 10, 12, 14 and 18), except cdAcc,
            ' which is read by name.
            cmd = New SqlCommand("Select * from TrnPayRec where Entno=@Entno ", cn)
            cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
            dr = cmd.ExecuteReader()
            If dr.Read() Then

                If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                    reverse = dr.GetValue(1).ToString()
                Else
                    reverse = ""
                End If

                If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                    vouchertype = dr.GetString(2)
                Else
                    vouchertype = ""
                End If

                If Convert.ToString(dr.GetValue(3)) <> "" And Not IsDBNull(dr.GetValue(3)) Then
                    ' vno is a Double, so the stored voucher number is converted implicitly. A
                    ' value such as 25 later prints as 25 through vno.ToString().
                    vno = dr.GetValue(3)
                Else
                    vno = 0
                End If

                If Convert.ToString(dr.GetValue(8)) <> "" And Not IsDBNull(dr.GetValue(8)) Then
                    particular = dr.GetString(8)
                Else
                    particular = ""
                End If

                If Convert.ToString(dr.GetValue(10)) <> "" And Not IsDBNull(dr.GetValue(10)) Then
                    vdt = dr.GetValue(10)
                Else
                    vdt = ""
                End If

                ' SqlDataReader name lookup falls back to a case-insensitive match, so "cdAcc" and
                ' "cdacc" reach the same column.
                If Convert.ToString(dr("cdAcc")) <> "" And Not IsDBNull(dr("cdacc")) Then
                    hdpartycode = dr("cdacc")
                Else
                    hdpartycode = ""
                End If

                If Convert.ToString(dr.GetValue(12)) <> "" And Not IsDBNull(dr.GetValue(12)) Then
                    partycode = dr.GetValue(12)
                Else
                    partycode = ""
                End If

                If Convert.ToString(dr.GetValue(14)) <> "" And Not IsDBNull(dr.GetValue(14)) Then
                    amt = dr.GetValue(14)
                Else
                    amt = ""

                End If
                If Convert.ToString(dr.GetValue(18)) <> "" And Not IsDBNull(dr.GetValue(18)) Then
                    narration = dr.GetValue(18)
                Else
                    narration = ""

                End If

            Else
                ' No entry matches. The reader and connection are closed before the message, and
                ' Exit Sub leaves through the Using block, so the writer is still disposed.
                dr.Close()
                cn.Close()
                MsgBox("Record is not cash or Receipt")
                Exit Sub
            End If
            dr.Close()
            cn.Close()
            ' hdpartycode, taken from cdAcc, selects the ledger whose name prints as Book Name. A
            ' code with no matching ledger prints an empty name.
            cmd = New SqlCommand("Select Lednme from mstledger where cdLed = @cdLed", cn)
            cmd.Parameters.AddWithValue("@cdLed", hdpartycode)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                bookname = dr("lednme")
            Else
                bookname = ""
            End If
            cn.Close()
            Vouchertypenm = ""
            Title1 = ""
            ' Comparisons go through UCase, so stored case does not matter. For example, "pay"
            ' with particular "Bank" gives Payment Voucher, and "REC" with "cash" gives Cash
            ' Voucher. Any other voucher type leaves Vouchertypenm empty, and the title prints
            ' blank.
            If UCase(vouchertype) = "PAY" Then
                If UCase(particular) = "CASH" Then
                    Vouchertypenm = "Cash Voucher"
                Else
                    Vouchertypenm = "Payment Voucher"
                    Title1 = "Paid To : "
                End If

            End If

            If UCase(vouchertype) = "REC" Then
                If UCase(particular) = "CASH" Then
                    Vouchertypenm = "Cash Voucher"
                Else
                    Vouchertypenm = "Receipt Voucher"
                    Title1 = "Receive From : "
                End If

            End If
            cn.Open()
            vouchertypecd = ""
            headname = ""
            Comm = ""
            partyname = ""
            ' The party ledger row is mapped by position. LedNmE goes to vouchertypecd, which is
            ' printed as Expenses Head. Address1 is selected twice, filling headname and Comm, and
            ' city goes to partyname.
            cmd = New SqlCommand("select LedNmE,Address1,Address1,city from MstLedger where CdLed=@CdLed", cn)
            cmd.Parameters.AddWithValue("@CdLed", partycode)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                    vouchertypecd = dr.GetValue(0).ToString()
                Else
                    vouchertypecd = ""
                End If

                If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                    headname = dr.GetValue(1).ToString()
                Else
                    headname = ""
                End If

                If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                    Comm = dr.GetValue(2).ToString()
                Else
                    Comm = ""
                End If

                If Convert.ToString(dr.GetValue(3)) <> "" And Not IsDBNull(dr.GetValue(3)) Then
                    partyname = dr.GetValue(3).ToString()
                Else
                    partyname = ""
                End If
            End If
            cn.Close()
            ' When billstatus is not "1", sql still holds the BilSta query set at the start, so
            ' the adapter reruns that query with the same @LedNmE value. With "1", the join lists
            ' the party's sale invoices whose TotAmt is above zero, and Totalamount adds IntAmt to
            ' it, so 1000 plus 50 gives 1050.
            If billstatus = "1" Then
                sql = "SELECT TrnSale.Ptyp, TrnSale.InvNo, TrnSale.InvDt, TrnBilToBil.TotAmt, " & _
 "TrnBilToBil.IntAmt,TrnBilToBil.TotAmt + TrnBilToBil.IntAmt AS Totalamount, MstLedger_1.LedNmE  AS SaleHead " & _
"FROM TrnSale INNER JOIN " & _
 "TrnBilToBil ON TrnSale.Entno = TrnBilToBil.PurSalEntNo  INNER JOIN " & _
"MstLedger ON TrnBilToBil.CdParty = MstLedger.CdLed  INNER JOIN " & _
 "MstLedger MstLedger_1 ON TrnSale.Entno = MstLedger_1.CdLed " & _
 "WHERE TrnBilToBil.TotAmt > 0 AND MstLedger.LedNmE = @LedNmE "
            End If
            da = New SqlDataAdapter(sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
            ' Reset drops any tables and schema from an earlier fill, so TrnSale is rebuilt from
            ' this query instead of merging with old rows.
            ds.Reset()
            ' The HTML written below draws on the values read earlier, not on this filled table.
            da.Fill(ds, "TrnSale")

            ' The page is one 750-pixel, three-column table. A header cell spans all three
            ' columns, followed by a row with amount, voucher number and date. Full-width rows
            ' then hold the expenses head, the amount in words, the narration, the acknowledgement
            ' and the signatures.
            sw.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>")
            sw.WriteLine("<html xmlns='http://www.w3.org/1999/xhtml' >")
            sw.WriteLine("<head>")
            sw.WriteLine("<title></title>")
            sw.WriteLine("</head>")
            sw.WriteLine("<body style='text-align: center'>")
            sw.WriteLine("<form action=''>")
            sw.WriteLine("<table width='750' cellpadding='0' cellspacing='0' border='1' style='border-color :Black'>")

            'Title 
            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<td style=' border-top : thin solid black;border-bottom : thin solid black; height: 40px; font-size: 10pt; vertical-align:baseline' align='center' colspan='3' >")
            sw.WriteLine("<strong>")
            sw.WriteLine("<span style='text-decoration: underline; font-family:Arial'> <font size='6'>" & Vouchertypenm)
            sw.WriteLine("</font></span></strong>")
            sw.WriteLine("<p><span style='font-family: Arial'>")
            sw.WriteLine("<strong><span>")
            sw.WriteLine("<font size='6'>" & compnm & "</font></span></strong></span></p>")
            sw.WriteLine("<p>")
            sw.WriteLine("<span style='font-family: Arial'><font size='4'>" & add1 & "</font></span><br/>")
            sw.WriteLine("<span style='font-family: Arial'><font size='4'>" & add2 & "</font></span><br/></p>")
            sw.WriteLine("<span style='font-family: Arial;'> </span><span style='font-family: Arial ;'>Book Name : <b>" & bookname & "</b></span></strong>")
            sw.WriteLine("</span>")
            sw.WriteLine("</b>")
            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")


            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")


            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<td style='height: 24px; text-align :left;border-bottom : black thin solid;font-family: Arial' width='339' >")
            ' amt is a string, and VB6.Format with "0.00" reads it as a number and fixes two
            ' decimals, so "1500" prints as 1500.00. The same formatting is repeated in the
            ' acknowledgement row.
            sw.WriteLine("&nbsp; Rs. <font size='4'><b>" & VB6.Format(amt.ToString(), "0.00") & "</b></font>")
            sw.WriteLine("<strong style='font-weight: 400'><span style='font-family: Arial'>&nbsp;&nbsp; </span></strong>&nbsp;</td>")
            sw.WriteLine("<td style='height: 24px; text-align :left;border-bottom : black thin solid;font-family: Arial' width='266' >")
            sw.WriteLine("&nbsp; Voucher No. :&nbsp; <b>" & vno.ToString() & "</b></td>")
            sw.WriteLine("<td style='height: 24px; text-align :left;border-bottom : black thin solid;font-family: Arial' width='339' >")
            ' vdt holds the string form of the entry date, and the dd/mm/yy pattern prints it as
            ' two-digit day, month and year.
            sw.WriteLine("&nbsp; Date   :&nbsp; <b>" & VB6.Format(vdt.ToString(), "dd/mm/yy") & "</b></td>")
            sw.WriteLine("</tr>")

            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<tr style='font-size: 10pt'>")

            sw.WriteLine("<td style='height: 25px; text-align :left;border-bottom : thin solid black;font-size:10pt' colspan='3' >")
            sw.WriteLine("<span style='font-size: 10pt; font-family: Arial'><strong>&nbsp; </strong></span>")
            sw.WriteLine("<font face='arial'><span style='font-size: 10pt; '>Expenses Head : </span></font><strong><span style='font-size: 10pt; font-family: Arial'> " & vouchertypecd & "</span></strong>&nbsp;<strong><span style='font-size: 10pt; font-family: Arial'>&nbsp</span></strong>&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")

            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='25'>")
            sw.WriteLine("&nbsp; With Rupees<strong><span style='text-align : center ; font-family:Arial; font-size: 10pt;'>&nbsp;&nbsp; ")
            ' ks002Lib.NumToText receives the same unformatted amount string, and its result is
            ' written as the amount in words.
            sw.WriteLine(ks002Lib.NumToText(amt.ToString()) & "</span></strong>")
            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")

            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='100' valign='top' >")
            sw.WriteLine("&nbsp; Being&nbsp;")
            sw.WriteLine("<strong ><span style='text-align :left ;font-family: ; font-size: 10pt;'>" & narration.ToString() & "</span></strong>")
            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")

            sw.WriteLine("<tr style='font-size: 10pt'>")
            sw.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='25' >")
            sw.WriteLine("&nbsp; Received the above sum of rupees&nbsp;&nbsp; <b>" & VB6.Format(amt.ToString, "0.00") & "</b>&nbsp;as ")
            sw.WriteLine("stated above</td>")
            sw.WriteLine("</tr>")

            sw.WriteLine("<tr>")
            sw.WriteLine("<td style='text-align :left; font-size: 10pt;font-family: Arial; ' colspan='3' >")
            sw.WriteLine("&nbsp;<p>&nbsp;</p>")
            sw.WriteLine("<p>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Paid By &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; ")
            sw.WriteLine("Authorised By&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; ")
            sw.WriteLine("Receiver's Signature")
            sw.WriteLine("</td>")
            sw.WriteLine("</tr>")
            sw.WriteLine("</table>")
            sw.WriteLine("</form>")
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
            ' Closing here flushes everything to disk before the browser form is shown, leaving
            ' nothing for the Using block's disposal to write.
            sw.Close()
            ' iERepoFileName is given the same path the writer used, and it is set before
            ' FrmBrowser.Show so the value is in place when the form appears.
            iERepoFileName = "C:\Temp1\Cashreceipt.html"
            FrmBrowser.Show()

        End Using
    End Sub
End Class
End Namespace
