' Builds a printable cash, payment or receipt voucher as an HTML page and opens it in FrmBrowser.
' printbl0 reads data in this order: the party's BilSta flag from MstLedger, then the company
' header from MstCmp, then the voucher row from TrnPayRec by entry number, then two ledger names
' from MstLedger by code. Every query reuses the shared form fields cn, cmd, dr and sql, and each
' explicit Open follows a Close. The voucher type and payment mode choose the heading, and a
' bill-wise party switches the query used to fill the shared dataset ds. The page is written to
' C:\Temp1\Cashreceipt.html, and its path is handed to FrmBrowser through iERepoFileName.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the voucher page for the entry in txtcode and the party in gridpaypartynm, then shows
    ''' it. MstCmp, TrnPayRec and MstLedger are read by column position, so reordering those tables'
    ''' columns changes what lands on the page.
    ''' </summary>
    Public Sub printbl0()


        ' expshead and cdacc start as "" and are filled from the voucher row. They become the
        ' ledger codes for the Expenses Head and Book Name lookups further down.
        Dim expshead As String = ""
        Dim amtpay1 As String
        Dim cdacc As String
        cdacc = ""
        ' Closing an already closed SqlConnection does nothing. Closing first makes the Open that
        ' follows safe whatever state cn was left in.
        cn.Close()
        ' The party is matched by its exact ledger name as typed in gridpaypartynm, with no
        ' trimming.
        sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @party "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@party", gridpaypartynm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' billstatus is a form field. With no matching ledger it is cleared, so it does not keep
        ' the value from the previous call.
        If dr.Read Then
            ' And evaluates both sides. Convert.ToString turns DBNull into "", so both a null and
            ' a single space end up as "".
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                ' Only the value "1" matters later, where it switches sql to the open-bills query
                ' before the fill.
                billstatus = dr.GetString(0)
            Else
                billstatus = ""
            End If
        Else
            billstatus = ""
        End If
        cn.Close()

        ' Each of these is assigned in the TrnPayRec branch before any use, because the only other
        ' branch exits the method.
        Dim vno As String
        Dim vouchertype As String
        Dim amt As Double
        Dim modbill As String
        Dim bankname As String
        Dim crbal As String

        ' The constructor truncates any earlier page. It runs before the Try, so a missing
        ' C:\Temp1 folder throws without reaching the Finally.
        Dim fh As StreamWriter = New StreamWriter("C:\Temp1\Cashreceipt.html")

        Try



            ' With no WHERE or ORDER BY, the company header comes from whichever MstCmp row the
            ' server returns first.
            cmd = New SqlCommand("Select * from mstcmp", cn)
            cn.Open()

            dr = cmd.ExecuteReader
            no = ""

            ' Only the first MstCmp row is read. GetString and GetDateTime throw if the column at
            ' that position holds another type.
            If dr.Read Then
                ' Columns 23 and 24 are tested against "" while the later MstCmp columns are
                ' tested against " ", so here a single space is kept as the value instead of being
                ' cleared.
                If Convert.ToString(dr.GetValue(23)) <> "" And Not IsDBNull(dr.GetValue(23)) Then
                    gstno = dr.GetString(23)
                Else
                    gstno = ""
                End If

                If Convert.ToString(dr.GetValue(24)) <> "" And Not IsDBNull(dr.GetValue(24)) Then
                    ' The VB6 pattern dd/mmm/yyyy gives a two-digit day, a three-letter month name
                    ' and a four-digit year.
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

                ' The company name is column 3. The address lines, city, phone, mobile and e-mail
                ' follow in columns 9 to 15.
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

                cn.Close()
                dr.Close()
            End If
            ' This Close also covers the case of no MstCmp row. The company fields are form
            ' fields, so without a row they keep whatever the previous print left in them.
            cn.Close()

            cn.Open()

            ' Entno is matched against txtcode exactly as typed. No matching row leads to the
            ' message below and an early exit.
            cmd = New SqlCommand("Select * from TrnPayRec where Entno=@entno ", cn)
            cmd.Parameters.AddWithValue("@entno", Me.txtcode.Text)
            dr = cmd.ExecuteReader()

            If dr.Read Then
                If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                    vno = dr.GetValue(1).ToString
                Else
                    vno = ""
                End If

                If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                    vouchertype = dr.GetString(2)
                Else
                    vouchertype = ""
                End If

                If Convert.ToString(dr.GetValue(3)) <> "" And Not IsDBNull(dr.GetValue(3)) Then
                    ' The cell value is converted to Double by late binding, so a non-numeric
                    ' value throws here, and the Finally still disposes the writer.
                    amt = dr.GetValue(3)
                Else
                    amt = 0
                End If

                If Convert.ToString(dr.GetValue(8)) <> "" And Not IsDBNull(dr.GetValue(8)) Then
                    modbill = dr.GetString(8)
                Else
                    modbill = ""
                End If


                If Convert.ToString(dr.GetValue(10)) <> "" And Not IsDBNull(dr.GetValue(10)) Then
                    ' crbal keeps the text form of column 10. The Date cell formats that text
                    ' again with dd/mm/yy.
                    crbal = dr.GetValue(10)
                Else
                    crbal = ""
                End If


                ' cdAcc is read by name rather than by position. The reader's name lookup falls
                ' back to a case-insensitive match, so "cdAcc" and "cdacc" find the same column.
                If Convert.ToString(dr("cdAcc")) <> "" And Not IsDBNull(dr("cdacc")) Then
                    ' cdacc is converted to String implicitly and becomes the @acc value for the
                    ' Book Name query.
                    cdacc = dr("cdacc")
                Else
                    cdacc = ""
                End If


                If Convert.ToString(dr.GetValue(12)) <> "" And Not IsDBNull(dr.GetValue(12)) Then
                    expshead = dr.GetValue(12)
                Else
                    expshead = ""
                End If

                If Convert.ToString(dr.GetValue(14)) <> "" And Not IsDBNull(dr.GetValue(14)) Then
                    ' amtpay1 is kept as text. VB6.Format with "0.00" on numeric text gives two
                    ' decimals, so a stored 1500 prints as 1500.00.
                    amtpay1 = dr.GetValue(14)
                Else
                    amtpay1 = ""
                End If



                If Convert.ToString(dr.GetValue(18)) <> "" And Not IsDBNull(dr.GetValue(18)) Then
                    ' bankname is printed after the word Being on the page.
                    bankname = dr.GetValue(18)
                Else
                    bankname = ""
                End If


            Else
                ' Leaving here still runs the Finally, which disposes the writer. An empty
                ' Cashreceipt.html remains on disk, since the constructor already truncated it.
                dr.Close()
                cn.Close()
                ' This message is shown only when no TrnPayRec row matches txtcode. The voucher's
                ' type and mode are not checked at this point.
                MsgBox("Record is not cash or Receipt")
                Exit Sub
            End If



            ' The reader and connection are released so the shared cn can be opened again for the
            ' Book Name lookup.
            dr.Close()
            cn.Close()

            cmd = New SqlCommand("Select Lednme from mstledger where cdLed = @acc", cn)
            cmd.Parameters.AddWithValue("@acc", cdacc)
            cn.Open()

            dr = cmd.ExecuteReader
            ' With no ledger for cdacc, bookname stays "".
            Dim bookname As String = ""

            ' When several ledgers share the code, only the first row returned supplies the Book
            ' Name.
            If dr.Read() Then bookname = dr("lednme")

            cn.Close()

            Dim Vouchertypenm, vchrtype As String

            Vouchertypenm = ""
            vchrtype = ""

            ' Column 2 of TrnPayRec, held in vouchertype, carries the PAY or REC type. Any other value
            ' leaves Vouchertypenm empty and the heading blank. Cash mode gives "Cash Voucher" for both
            ' types.
            If UCase(vouchertype) = "PAY" Then

                ' UCase makes the match case-insensitive, so a mode stored as cash or Cash also
                ' gives Cash Voucher.
                If UCase(modbill) = "CASH" Then
                    Vouchertypenm = "Cash Voucher"

                Else

                    Vouchertypenm = "Payment Voucher"

                    vchrtype = "Paid To : "
                End If
            End If

            ' The REC check runs independently of the PAY check, but a type can match only one of
            ' them, so the heading is never set twice.
            If UCase(vouchertype) = "REC" Then


                If UCase(modbill) = "CASH" Then

                    Vouchertypenm = "Cash Voucher"

                Else
                    Vouchertypenm = "Receipt Voucher"

                    vchrtype = "Receive From : "


                End If
            End If


            cn.Open()


            Dim ledname As String
            Dim addr1 As String
            Dim addr2 As String
            Dim addr3 As String


            ledname = ""
            addr1 = ""
            addr2 = ""
            addr3 = ""

            cmd = New SqlCommand("select LedNmE,Address1,Address1,city from MstLedger where CdLed=@led", cn)
            ' Column 12 of TrnPayRec is the ledger code for the expense head shown on the page.
            ' With no match, ledname stays "".
            cmd.Parameters.AddWithValue("@led", expshead)
            ' cn was opened above while the command was being built, and opening an open
            ' SqlConnection throws, so it is closed and reopened before the reader runs.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            ' The name and address fields are filled only when the expense head code matches a
            ' ledger. Otherwise they keep the "" set above.
            If dr.Read Then

                If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                    ledname = dr.GetValue(0).ToString
                Else
                    ledname = ""
                End If
                If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then

                    addr1 = dr.GetValue(1).ToString
                Else
                    addr1 = ""
                End If

                If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then

                    addr2 = dr.GetValue(2).ToString
                Else
                    addr2 = ""
                End If

                If Convert.ToString(dr.GetValue(3)) <> "" And Not IsDBNull(dr.GetValue(3)) Then

                    addr3 = dr.GetValue(3).ToString

                Else
                    addr3 = ""
                End If

            End If
            cn.Close()
            ' billstatus was set from BilSta at the top of this method, and only the text "1"
            ' picks the open-bills query.
            If billstatus = "1" Then

                ' The query lists the party's sale bills with TotAmt above zero, and Totalamount
                ' adds the interest, so TotAmt 1000 with IntAmt 50 gives 1050. The party is found
                ' through TrnBilToBil.CdParty and MstLedger.LedNmE.
                sql = "SELECT TrnSale.Ptyp, TrnSale.Invno, TrnSale.InvDt, TrnBilToBil.TotAmt, TrnBilToBil.IntAmt," & _
                     "TrnBilToBil.TotAmt + TrnBilToBil.IntAmt AS Totalamount, MstLedger_1.LedNmG  AS SaleHead FROM " & _
                      "TrnSale INNER JOIN TrnBilToBil ON TrnSale.salecode = TrnBilToBil.PurSalEntNo  INNER JOIN " & _
                       "MstLedger ON TrnBilToBil.CdParty = MstLedger.CdLed  INNER JOIN MstLedger " & _
                        "MstLedger_1 ON TrnSale.Entno = MstLedger_1.CdLed WHERE TrnBilToBil.TotAmt > 0 AND " & _
                         "MstLedger.LedNmE = @party "
            End If

            ' When billstatus is not "1", sql still holds the BilSta query from the top of the
            ' method. That query also takes @party, so the adapter runs it instead.
            da = New SqlDataAdapter(sql, cn)
            ' Both possible queries use @party, so the same parameter binding works for either
            ' one.
            da.SelectCommand.Parameters.AddWithValue("@party", gridpaypartynm.TextBox1.Text)
            ' Reset removes every table from ds, so the fill recreates TrnSale as the only table.
            ds.Reset()
            ' Fill opens cn itself when it is closed and closes it again afterwards, so no
            ' explicit Open is needed here.
            da.Fill(ds, "TrnSale")



            ' From here the page is written line by line, and the field values are inserted into
            ' the markup as they stand.
            fh.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>")

            fh.WriteLine("<html xmlns='http://www.w3.org/1999/xhtml' >")

            fh.WriteLine("<head>")
            fh.WriteLine("<title></title>")
            fh.WriteLine("</head>")

            fh.WriteLine("<body style='text-align: center'>")

            fh.WriteLine("<form action=''>")
            ' The table is 952 pixels wide, and the header cell below spans its five columns.
            fh.WriteLine("<table width='952' cellpadding='0' cellspacing='0' border='1' style='border-color :Black'>")

            fh.WriteLine("<tr style='font-size: 12pt'>")
            fh.WriteLine("<td colspan='5' style=' border-top : thin solid black;border-bottom : thin solid black; height: 50px; font-size: 12pt; vertical-align:baseline' align='center' >")
            fh.WriteLine("<strong>")
            fh.WriteLine("<span style='text-decoration: underline; font-family:Arial'> <font size='4'>" & Vouchertypenm)
            fh.WriteLine("</font></span></strong>")
            fh.WriteLine("<p><span style='font-family: Arial'>")
            fh.WriteLine("<strong><span>")
            ' compnm, add1, add2 and phone come from the MstCmp row read earlier in this method.
            fh.WriteLine("<font size='5'>" & compnm & "</font></span></strong></span></p>")

            fh.WriteLine("<p>")
            fh.WriteLine("<span style='font-family: Arial'><font size='2'>" & add1 & "</font></span><br/>")
            fh.WriteLine("<font size='2'><span style='font-family: Arial'>" & add2 & "</font></span><br/>")

            fh.WriteLine("<span style='font-size: 12pt'>")
            fh.WriteLine("<strongstyle='font-weight: 400'><span style='font-family: Arial;'>Phone No : " & phone & " </span></strong><p>")
            fh.WriteLine("<strongstyle='font-weight: 400'>")
            fh.WriteLine("</span>")
            ' Book Name shows the ledger found for the cdAcc column of the voucher row.
            fh.WriteLine("<span style='font-family: Arial;'> </span><span style='font-family: Arial ;'>Book Name : <b>" & bookname & "</b></span></strong>")

            fh.WriteLine("</span>")

            fh.WriteLine("</b>")

            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")

            fh.WriteLine("<tr style='font-size: 12pt'>")
            fh.WriteLine("<td style='height: 26px; text-align :left;border-bottom : black thin solid;font-family: Arial' colspan='3' >")
            ' The amount in figures, the amount in words and the received line all come from
            ' amtpay1 (column 14), not from amt.
            fh.WriteLine("&nbsp; Rs. <font size='4'><b>" & VB6.Format(amtpay1.ToString, "0.00") & "</b></font></td>")

            ' This cell spans five rows, the amount row and the four below it, so each of those
            ' rows adds only a three-column cell on the left.
            fh.WriteLine("<td style='height: 140px; border-bottom : thin solid black; ' rowspan='5' colspan='5'>")
            fh.WriteLine("<strong style='font-weight: 400'><span style='font-family: Arial'>&nbsp;&nbsp;")
            ' Voucher No. prints amt, which is read from column 3 of TrnPayRec.
            fh.WriteLine("Voucher No.&nbsp; : " & amt.ToString() & "&nbsp; </span></strong>")
            fh.WriteLine("<p><strong><span style='font-family: Arial; font-size: 12pt'>&nbsp; </span></strong>")
            fh.WriteLine("<b>&nbsp;</b>Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
            ' The Date cell shows crbal, column 10 of TrnPayRec, passed through VB6.Format with
            ' dd/mm/yy.
            fh.WriteLine(": <b>&nbsp;</b><strong><span style='font-family: Arial;font-size: 12pt;'>" & VB6.Format(crbal.ToString, "dd/mm/yy") & "</span></strong>")
            fh.WriteLine("<br />")
            fh.WriteLine("<strong><span style='font-family: Arial;font-size: 12pt;'>&nbsp</span></strong>")
            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")

            fh.WriteLine("<tr style='font-size: 12pt'>")
            fh.WriteLine("<td style='height: 25px; text-align :left;border-bottom : thin solid black;font-size:12pt' colspan='3' >")
            fh.WriteLine("<span style='font-size: 12pt; font-family: Arial'><strong>&nbsp; </strong></span>")
            ' Expenses Head prints ledname from the lookup on the column 12 code.
            fh.WriteLine("<font face='arial'><span style='font-size: 12pt; '>Expenses Head : </span></font><strong><span style='font-size: 12pt; font-family: Arial'> " & ledname & "</span></strong>&nbsp;<strong><span style='font-size: 12pt; font-family: Arial'>&nbsp</span></strong>&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")

            fh.WriteLine("<tr style='font-size: 12pt'>")

            fh.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='25'>")
            fh.WriteLine("&nbsp; With Rupees<strong><span style='text-align : center ; font-family:Arial; font-size: 12pt;'>&nbsp;&nbsp; ")
            ' CDbl needs amtpay1 to be numeric. An empty column 14 leaves "" here, and no
            ' words are written.
            fh.WriteLine(If(amtpay1 = "", "", ks002Lib.NumToText(CDbl(amtpay1.ToString))) & "</span></strong>")
            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")

            fh.WriteLine("<tr style='font-size: 12pt'>")
            fh.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='42' >")
            fh.WriteLine("&nbsp; Being&nbsp;")
            ' bankname is always assigned before this line, because a missing voucher row exits
            ' earlier.
            fh.WriteLine("<strong ><span style='text-align :left ;font-family: ; font-size: 12pt;'>" & bankname.ToString & "</span></strong>")

            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")
            fh.WriteLine("<tr style='font-size: 12pt'>")
            fh.WriteLine("<td style='text-align :left;border-bottom : thin solid black;font-family: Arial' colspan='3' height='23' >")
            ' The receipt line repeats the same two-decimal figure as the amount at the top of the
            ' page.
            fh.WriteLine("&nbsp; Received the above sum of rupees&nbsp;&nbsp; <b>" & VB6.Format(amtpay1.ToString, "0.00") & "</b>&nbsp;as ")
            fh.WriteLine("stated above</td>")
            fh.WriteLine("</tr>")

            ' The signature row spans all five columns and spaces out its three labels with
            ' non-breaking spaces.
            fh.WriteLine("<tr>")
            fh.WriteLine("<td colspan='5' style='text-align :left; font-size: 12pt;font-family: Arial; '>")
            fh.WriteLine("&nbsp;<p>&nbsp;</p>")
            fh.WriteLine("<p>&nbsp;</p>")
            fh.WriteLine("<p>&nbsp;</p>")
            fh.WriteLine("<p>&nbsp; Paid By&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; ")
            fh.WriteLine("Authorised By&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; ")
            fh.WriteLine("Receiver's Signature")
            fh.WriteLine("</td>")
            fh.WriteLine("</tr>")
            fh.WriteLine("</table>")
            fh.WriteLine("</form>")

            fh.WriteLine("</body>")

            fh.WriteLine("</html>")
            ' Close flushes the writer's buffer and releases the file, so the complete page is on
            ' disk before it is shown.
            fh.Close()

            ' The path is set only after fh.Close, so the full page is on disk when FrmBrowser is
            ' shown.
            iERepoFileName = "C:\Temp1\Cashreceipt.html"
            FrmBrowser.Show()
        Finally
            ' This runs on every exit path, including Exit Sub and exceptions. Disposing after
            ' Close is harmless.
            If Not fh Is Nothing Then fh.Dispose()
        End Try
    End Sub

End Class
End Namespace
