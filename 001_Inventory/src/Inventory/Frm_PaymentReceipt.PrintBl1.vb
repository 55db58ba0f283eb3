' Builds an HTML payment or receipt voucher for the entry in txtcode and opens it in FrmBrowser.
' It reads the party's bill status from MstLedger, company details from mstcmp, the entry row from
' TrnPayRec, the account ledger name and the party address. It then writes either a bill-wise
' table from TrnSale joined to TrnBilToBil, or an amount-in-words and remarks block. The
' connection, command, reader, adapter, dataset, sql and the company fields are form-level and
' shared, so each query closes cn before the next one opens it. The page is written to
' C:\Temp1\Cashreceipt.html, and iERepoFileName is set to that path before the browser form is
' shown.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Math

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form
#Region "Print HTML File Code"

    ''' <summary>
    ''' Needs gridpaypartynm.TextBox1.Text to hold the party name and txtcode.Text to hold the entry
    ''' number. Also needs the C:\Temp1 folder to exist, because the StreamWriter creates the file
    ''' but not the folder.
    ''' </summary>
    Public Sub printbl1()

        Dim EntryNo As String
        Dim I As Double
        Dim CDLedS As String
        Dim BillDate As String
        Dim x As Integer
        Dim RemarksD As String
        Dim Entry As String
        Dim type1 As String
        Dim narrdesc As String
        Dim EntT As String = ""
        Dim Ledh As String
        CDLedS = ""
        ' Closing an already closed SqlConnection has no effect. Closing first means the Open
        ' below cannot fail on a connection left open by an earlier query on the shared cn.
        cn.Close()
        ' The party is matched by its name text, not by its code. This statement stays in sql
        ' afterwards and is reused by the adapter when billstatus is not "1".
        sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNmE "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If (dr.Read() = True) Then
            ' A value of a single space counts as empty. If no ledger row matches, billstatus
            ' is cleared. Only "1" selects the bill-wise layout.
            If (Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0))) = True Then billstatus = dr.GetString(0) Else billstatus = ""
        Else
            billstatus = ""
        End If
        ' Closing the connection also ends the open reader, so dr needs no separate Close here.
        cn.Close()

        ' The writer overwrites any earlier Cashreceipt.html. It is created before the Try, so an
        ' exception here leaves the method without reaching Finally.
        Dim fs As New StreamWriter("C:\Temp1\Cashreceipt.html")
        Try
            ' Every field below is read by column position from Select *, so adding or reordering
            ' columns in mstcmp shifts which value lands in each variable.
            cmd = New SqlClient.SqlCommand("Select * from mstcmp", cn)
            cn.Open()
            dr = cmd.ExecuteReader()
            no = ""
            If dr.Read() = True Then
                ' Columns 23 and 24 are tested against "", and the others against a single space.
                ' Convert.ToString turns DBNull into "", so for the space-tested columns the
                ' IsDBNull part is what catches a null.
                If (Not Convert.ToString(dr.GetValue(23)) = "" And Not IsDBNull(dr.GetValue(23))) = True Then gstno = dr.GetString(23) Else gstno = ""
                ' GetDateTime needs the column to hold a datetime, or it throws. VB6.Format
                ' "dd/mmm/yyyy" gives a two-digit day, an abbreviated month name and a four-digit
                ' year.
                If (Not Convert.ToString(dr.GetValue(24)) = "" And Not IsDBNull(dr.GetValue(24))) = True Then gstdt = VB6.Format(dr.GetDateTime(24).Date, "dd/mmm/yyyy") Else gstdt = ""
                If (Not Convert.ToString(dr.GetValue(25)) = " " And Not IsDBNull(dr.GetValue(25))) = True Then cstno = dr.GetString(25) Else cstno = ""
                If (Not Convert.ToString(dr.GetValue(26)) = " " And Not IsDBNull(dr.GetValue(26))) = True Then cstdt = VB6.Format(dr.GetDateTime(26).Date, "dd/mmm/yyyy") Else cstdt = ""
                If (Not Convert.ToString(dr.GetValue(27)) = " " And Not IsDBNull(dr.GetValue(27))) = True Then regno = dr.GetString(27) Else regno = ""
                If (Not Convert.ToString(dr.GetValue(28)) = " " And Not IsDBNull(dr.GetValue(28))) = True Then regdt = VB6.Format(dr.GetDateTime(28).Date, "dd/mmm/yyyy") Else regdt = ""
                If (Not Convert.ToString(dr.GetValue(31)) = " " And Not IsDBNull(dr.GetValue(31))) = True Then licno = dr.GetString(31) Else licno = ""
                If (Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3))) = True Then compnm = dr.GetString(3) Else compnm = ""
                If (Not Convert.ToString(dr.GetValue(9)) = " " And Not IsDBNull(dr.GetValue(9))) = True Then add1 = dr.GetString(9) Else add1 = ""
                If (Not Convert.ToString(dr.GetValue(10)) = " " And Not IsDBNull(dr.GetValue(10))) = True Then add2 = dr.GetString(10) Else add2 = ""
                If (Not Convert.ToString(dr.GetValue(11)) = " " And Not IsDBNull(dr.GetValue(11))) = True Then add3 = dr.GetString(11) Else add3 = ""
                If (Not Convert.ToString(dr.GetValue(12)) = " " And Not IsDBNull(dr.GetValue(12))) = True Then city = dr.GetString(12) Else city = ""
                If (Not Convert.ToString(dr.GetValue(13)) = " " And Not IsDBNull(dr.GetValue(13))) = True Then phone = dr.GetString(13) Else phone = ""
                If (Not Convert.ToString(dr.GetValue(14)) = " " And Not IsDBNull(dr.GetValue(14))) = True Then mobile = dr.GetString(14) Else mobile = ""
                If (Not Convert.ToString(dr.GetValue(15)) = " " And Not IsDBNull(dr.GetValue(15))) = True Then emailid = dr.GetString(15) Else emailid = ""
                cn.Close()
                dr.Close()
            End If

            cn.Close()


            cn.Open()
            ' Only the first matching row is used. The entry number gets a leading space, so
            ' txtcode "15" searches for " 15", and stored Entno values must carry that space to
            ' match.
            cmd = New SqlClient.SqlCommand("Select * from TrnPayRec where Entno=@EntNo ", cn)
            cmd.Parameters.AddWithValue("@EntNo", " " & txtcode.Text)
            dr = cmd.ExecuteReader
            If dr.Read() Then
                ' Column 1 lands in EntryNo, 2 in Entry (compared with PAY and REC below), 3 in
                ' the voucher number, 8 in type1 (compared with CASH), 10 in BillDate, 12 in EntT
                ' (the party ledger code), 14 in narrdesc (the amount printed) and 18 in RemarksD.
                If Not Convert.ToString(dr.GetValue(1)) = "" And Not IsDBNull(dr.GetValue(1)) = True Then EntryNo = dr.GetValue(1).ToString Else EntryNo = ""
                If (Not Convert.ToString(dr.GetValue(2)) = "" And Not IsDBNull(dr.GetValue(2))) = True Then Entry = dr.GetString(2) Else Entry = ""
                ' The Object is converted to Double implicitly, so non-numeric text in column 3
                ' throws InvalidCastException.
                If (Not Convert.ToString(dr.GetValue(3)) = "" And Not IsDBNull(dr.GetValue(3))) = True Then I = dr.GetValue(3) Else I = 0
                If (Not Convert.ToString(dr.GetValue(8)) = "" And Not IsDBNull(dr.GetValue(8))) = True Then type1 = dr.GetString(8) Else type1 = ""
                If (Not Convert.ToString(dr.GetValue(10)) = "" And Not IsDBNull(dr.GetValue(10))) = True Then BillDate = dr.GetValue(10) Else BillDate = ""
                ' SqlDataReader's name lookup falls back to a case-insensitive match, so "cdAcc"
                ' and "cdacc" find the same column.
                If (Not Convert.ToString(dr("cdAcc")) = "" And Not IsDBNull(dr("cdacc"))) = True Then CDLedS = dr("cdacc") Else CDLedS = ""

                If (Not Convert.ToString(dr.GetValue(12)) = "" And Not IsDBNull(dr.GetValue(12))) = True Then EntT = dr.GetValue(12) Else EntT = ""
                If (Not Convert.ToString(dr.GetValue(14)) = "" And Not IsDBNull(dr.GetValue(14))) = True Then narrdesc = dr.GetValue(14) Else narrdesc = ""


                If (Not Convert.ToString(dr.GetValue(18)) = "" And Not IsDBNull(dr.GetValue(18))) = True Then RemarksD = dr.GetValue(18) Else RemarksD = ""
            Else
                ' With no matching entry, the method exits after the message. Finally still
                ' disposes fs, which leaves Cashreceipt.html as an empty file.
                dr.Close()
                cn.Close()
                MsgBox("Record is not cash or Receipt")
                Exit Sub
            End If
            dr.Close()
            cn.Close()

            ' Looks up the name of the account ledger (cdAcc), which is printed under the company
            ' address. The code is used as read, with no padding added.
            cmd = New SqlClient.SqlCommand("Select Lednme from mstledger where cdLed = @CdLed", cn)
            cmd.Parameters.AddWithValue("@CdLed", CDLedS)
            cn.Open()
            dr = cmd.ExecuteReader
            ' A DBNull lednme would throw on the assignment to String. cn.Close on the next line
            ' also ends this reader.
            If dr.Read() Then Ledh = dr("lednme") Else Ledh = ""
            cn.Close()
            Dim vouname As String
            vouname = ""
            Dim paidto As String
            paidto = ""
            ' In a single-line If, the Else part covers both statements joined by ":". So paidto
            ' is set only for non-cash entries. For example, "pay" with "BANK" gives "Payment
            ' Voucher" and "Paid To : ", "PAY" with "CASH" gives "Cash Voucher" and an empty
            ' paidto, and any other Entry leaves both empty.
            If UCase(Entry) = "PAY" Then
                If UCase(type1) = "CASH" Then vouname = "Cash Voucher" Else vouname = "Payment Voucher" : paidto = "Paid To : "
            End If
            If UCase(Entry) = "REC" Then
                If UCase(type1) = "CASH" Then vouname = "Cash Voucher" Else vouname = "Receipt Voucher" : paidto = "Receive From : "
            End If
            ' The Open, Close and Open sequence around the command ends with cn open exactly once
            ' before ExecuteReader.
            cn.Open()
            Dim ledn As String
            ledn = ""
            Dim adress As String
            adress = ""
            Dim adress2 As String
            adress2 = ""
            Dim ledCity As String
            ledCity = ""

            cmd = New SqlClient.SqlCommand("select LedNmE,Address1,Address2,city from MstLedger where CdLed=@CdLed", cn)
            ' Unlike the cdAcc lookup, the party code gets a trailing space, so "L1" is searched
            ' as "L1 ".
            cmd.Parameters.AddWithValue("@CdLed", EntT & " ")
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                If Not Convert.ToString(dr.GetValue(0)) = "" And Not IsDBNull(dr.GetValue(0)) = True Then ledn = dr.GetValue(0).ToString Else ledn = ""
                If Not Convert.ToString(dr.GetValue(1)) = "" And Not IsDBNull(dr.GetValue(1)) = True Then adress = dr.GetValue(1).ToString Else adress = ""
                If Not Convert.ToString(dr.GetValue(2)) = "" And Not IsDBNull(dr.GetValue(2)) = True Then adress2 = dr.GetValue(2).ToString Else adress2 = ""
                If Not Convert.ToString(dr.GetValue(3)) = "" And Not IsDBNull(dr.GetValue(3)) = True Then ledCity = dr.GetValue(3).ToString Else ledCity = ""
            End If
            cn.Close()
            ' Column order is Ptyp, InvNo, InvDt, TotAmt, IntAmt, Totalamount and SaleHead, read
            ' later by position 0 to 6. Totalamount is TotAmt plus IntAmt, so 1000 and 50 give
            ' 1050. Rows with TotAmt of zero or less are left out.
            If billstatus = "1" Then sql = "SELECT TrnSale.Ptyp, TrnSale.InvNo, TrnSale.InvDt, TrnBilToBil.TotAmt, TrnBilToBil.IntAmt,TrnBilToBil.TotAmt + TrnBilToBil.IntAmt AS Totalamount, MstLedger_1.LedNmG  AS SaleHead FROM TrnSale INNER JOIN TrnBilToBil ON TrnSale.Entno = TrnBilToBil.PurSalEntNo  INNER JOIN MstLedger ON TrnBilToBil.CdParty = MstLedger.CdLed  INNER JOIN MstLedger MstLedger_1 ON TrnSale.EntNo = MstLedger_1.CdLed WHERE TrnBilToBil.TotAmt > 0 AND MstLedger.LedNmE = @LedNmE "
            da = New SqlClient.SqlDataAdapter(sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
            ' Reset drops every table from earlier calls. Without it, Fill would add rows to the
            ' existing TrnSale table, and Tables(0) would mix vouchers.
            ds.Reset()
            da.Fill(ds, "TrnSale")

            fs.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>")
            fs.WriteLine("<html xmlns='http://www.w3.org/1999/xhtml' >")
            fs.WriteLine("<head>")
            fs.WriteLine("<title></title>")
            fs.WriteLine("</head>")
            fs.WriteLine("<body style='text-align: center'>")
            fs.WriteLine("<form action=''>")
            ' The outer table has six columns: a reg/mobile row, a company block spanning all six,
            ' then the party cell spanning four beside the voucher number and date cells.
            fs.WriteLine("<table width='650' cellpadding='0' cellspacing='0' border='1' style='border-color :Black'>")
            fs.WriteLine("<tr>")
            fs.WriteLine("<td style='width: 90px ; '>")
            fs.WriteLine("<strong><span style='font-family: Arial; font-size: 12pt;'>Reg No : </span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("<td style='font-family: Arial ; width: 115px'>")
            fs.WriteLine("<strong><span style='font-size: 12pt;'>" & regno & "</span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("<td colspan='2' style='width :1000px; font-size: 12pt; '>")
            fs.WriteLine("</td>")
            fs.WriteLine("<td style='width: 90px; '>")
            fs.WriteLine("<strong><span style='font-family: Arial; font-size: 12pt;'>Mob No : </span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("<td style='font-family: Arial ; width: 100px';>")
            fs.WriteLine("<strong><span style='font-size: 12pt;'>" & mobile & "</span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("</tr>")
            fs.WriteLine("<tr style='font-size: 12pt'>")
            fs.WriteLine("<td colspan='6' style=' border-top : black thin solid;border-bottom : black thin solid; height: 62px; font-size: 12pt' >")
            fs.WriteLine("<span style='font-size: 12pt'><strong><span style='font-family: Arial'>")
            fs.WriteLine("<span>")
            fs.WriteLine("<span style='font-size: 24pt;text-decoration: underline'> " & vouname & " <br /></span>")
            fs.WriteLine("" & compnm & "<br /></span>")
            ' add1 and add2 are joined with no separator. The five spaces before add3 collapse
            ' into one when the browser renders them.
            fs.WriteLine("<span>" & add1 & add2 & Space(5) & add3 & "     &nbsp;</span></span></strong>")
            fs.WriteLine("<br />")
            fs.WriteLine("<strong><span style='font-family: Arial'>City :<span>" & city & "</span></span>")
            fs.WriteLine("<span style='font-family: Arial;'>Phone No :</span><span style='font-family: Arial ;'>" & phone & "</span></strong>")
            fs.WriteLine("<br />")
            fs.WriteLine("</span>")
            ' Prints the account ledger name found through cdAcc beneath the company city and
            ' phone.
            fs.WriteLine("<span style='font-family: Arial;'> </span><span style='font-family: Arial ;'>" & Ledh & "</span></strong>")
            fs.WriteLine("</span>")
            fs.WriteLine("</td>")
            fs.WriteLine("</tr>")
            fs.WriteLine("<tr style='font-size: 12pt'>")
            fs.WriteLine("<td style='height: 24px; text-align :left;border-bottom : black thin solid;font-family: Arial' colspan='4' >")
            fs.WriteLine("<strong><span style='font-size: 12pt; font-family: Arial'> </span></strong>")
            fs.WriteLine("<strong><span style='font-size: 12pt; font-family: Arial'>&nbsp" & paidto & ledn & "</span></strong>&nbsp;<br />")
            fs.WriteLine("<strong><span style='font-size: 12pt; font-family: Arial'>&nbsp Add : </span>")
            fs.WriteLine("<span style='text-align :left ; font-size: 12pt;font-family: Arial'>" & adress & "</span></strong>&nbsp;")
            fs.WriteLine("<br />")
            fs.WriteLine("&nbsp &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; " & adress2 & "")
            fs.WriteLine("</td>")
            fs.WriteLine("<td style='width: 90px; height: 24px; border-bottom : black thin solid'>")
            fs.WriteLine("<strong><span style='font-size: 12pt'><span style='font-family: Arial'>")
            fs.WriteLine("<span>Vou No : <br /></span>")
            fs.WriteLine("Date : </span>")
            fs.WriteLine("</span></strong>&nbsp;")
            fs.WriteLine("<br />")
            fs.WriteLine("<strong><span style=' font-size: 12pt; font-family: Arial; '>&nbsp</span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("<td style='width: 100px; height: 24px; border-bottom : black thin solid'>")
            fs.WriteLine("<span style='font-family: Arial ; font-size: 12pt;'><strong>" & I.ToString & "</strong></span>")
            fs.WriteLine("<br />")
            ' The stored text is parsed back into a date and printed as two-digit day, month and
            ' year.
            fs.WriteLine("<strong><span style='font-family: Arial;font-size: 12pt;'>" & VB6.Format(BillDate.ToString, "dd/mm/yy") & "</span></strong>")
            fs.WriteLine("<br />")
            fs.WriteLine("<strong><span style='font-family: Arial;font-size: 12pt;'>&nbsp</span></strong>")
            fs.WriteLine("</td>")
            fs.WriteLine("</tr>")
            ' The bill-wise block is a nested table of eight columns. The header has seven cells,
            ' with the second spanning two, and each data row below writes eight cells.
            If billstatus = "1" Then
                fs.WriteLine("<tr>")
                fs.WriteLine("<td colspan='6' style='border-bottom : black thin solid'> ")
                fs.WriteLine("<table align='left' >")
                fs.WriteLine("<tr>")
                fs.WriteLine("<td style='font-size: 15pt; width: 30px; border-bottom : black thin solid'><b>#</b></td>")
                fs.WriteLine("<td style=' font-size: 15pt; font-family: Arial; width: 100px; border-bottom : black thin solid' colspan='2'><b>AL,</b><b> G\AZ</b></td>")
                fs.WriteLine("<td style='width: 110px; font-size: 15pt; font-family: Arial; border-bottom : black thin solid'><b>AL, TFZLB</b></td>")
                fs.WriteLine("<td style='width: 110px; font-size: 15pt; font-family: Arial; border-bottom : black thin solid'><b>;[, C[0</b></td>")
                fs.WriteLine("<td style='width: 130px; font-size: 15pt; font-family: Arial; border-bottom : black thin solid'><b>AL, ZSD</b></td>")
                fs.WriteLine("<td style='width: 130px; font-size: 15pt; font-family: Arial; border-bottom : black thin solid'><b>jIFH</b></td>")
                fs.WriteLine("<td style='width: 150px; font-size: 15pt; font-family: Arial; border-bottom : black thin solid'><b>S], ZSD</b></td>")
                fs.WriteLine("</tr>")
                Dim y As Double
                y = 0
                ' With no matching bills the loop body never runs. y stays 0 and the total row
                ' shows 0.00.
                For x = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                    fs.WriteLine("<tr>")
                    fs.WriteLine("<td style='font-size: 10pt; width: 30px; font-family: Arial;'>" & x + 1 & "</td>")
                    ' Column 0 (Ptyp) is followed by " - ", and column 1 (InvNo) goes in the next
                    ' cell, so the pair reads like "type - number".
                    fs.WriteLine("<td style=' font-size: 10pt;  width: 70px;'>" & ds.Tables(0).Rows(x).ItemArray(0) & " - " & "</td>")
                    fs.WriteLine("<td style=' font-size: 10pt; text-align :left ; font-family: Arial ; width: 100px;'>" & ds.Tables(0).Rows(x).ItemArray(1) & "</td>")
                    fs.WriteLine("<td style='width: 110px; font-size: 10pt; font-family: Arial; '>" & VB6.Format(ds.Tables(0).Rows(x).ItemArray(2), "dd/mm/yy") & "</td>")
                    ' Column 6 (SaleHead) is printed before the amounts, so cell order differs
                    ' from query order: 6, 3, 4, 5.
                    fs.WriteLine("<td style='width: 130px; font-size: 10pt; font-family: Arial; '>" + "" & ds.Tables(0).Rows(x).ItemArray(6) & "</td>")
                    fs.WriteLine("<td style='width: 130px; font-size: 10pt; font-family: Arial; '>" & ds.Tables(0).Rows(x).ItemArray(3) & "</td>")
                    fs.WriteLine("<td style='width: 130px; font-size: 10pt; font-family: Arial; '>" & ds.Tables(0).Rows(x).ItemArray(4) & "</td>")
                    fs.WriteLine("<td style='width: 150px; font-size: 10pt; font-family: Arial; '>" & ds.Tables(0).Rows(x).ItemArray(5) & "</td>")
                    fs.WriteLine("</tr>")

                    ' The running total adds Totalamount. Rows of 1050 and 200.5 give 1250.5. If
                    ' IntAmt is NULL, the SQL sum is NULL too, and CDbl throws on the DBNull.
                    y = y + CDbl(ds.Tables(0).Rows(x).ItemArray(5))
                Next
                fs.WriteLine(" <tr>")
                fs.WriteLine(" <td colspan='2' style='font-size: 12pt;font-family: Arial; border-top :black thin solid'> <b>S], ZSD</b></td>")


                ' The total row spans 2 + 5 + 1 = 8 columns. NumToWord gets the raw total y, and
                ' its text is placed in the five-column cell with its own font family.
                fs.WriteLine(" <td colspan='5' style='font-size: 12pt;font-family: G-Shefali Licensed2YP; border-top :black thin solid'> <b>" + NumToWord(y) + "</b></td>")

                ' y is turned into a string and parsed again by VB6.Format, so 1250.5 prints as
                ' 1250.50.
                fs.WriteLine("<td style='width: 150px; font-size: 15pt; font-family: Arial;border-top :black thin solid'><b>" & VB6.Format(y.ToString, "0.00") & "</b></td>")
                fs.WriteLine(" </tr>")
                fs.WriteLine(" <tr>")
                fs.WriteLine(" <td colspan='7' style='font-size: 12pt;'>&nbsp")
                fs.WriteLine("</td>")
                fs.WriteLine("</tr>")
                fs.WriteLine("<tr>")
                fs.WriteLine(" <td colspan='7' style='font-size: 12pt;'>&nbsp")
                fs.WriteLine(" </td>")
                fs.WriteLine(" </tr>")
                fs.WriteLine(" <tr>")


                ' The closing label is pushed right by chains of &nbsp;, because ordinary spaces
                ' would collapse to one.
                fs.WriteLine(" <td colspan='8' style='text-align :left ; font-family: Arial; font-size :25px'>")
                fs.WriteLine(" &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; <b>;[S|[8ZL</b>  ")
                fs.WriteLine(" </td>")
                fs.WriteLine(" </tr>")
                fs.WriteLine(" </table> ")
                fs.WriteLine(" </td>")
                fs.WriteLine("</tr>")

            Else
                ' The non-bill-wise rows use colspan 5 plus one cell, or colspan 6, so they line
                ' up with the six-column outer table.
                fs.WriteLine("<tr>")
                fs.WriteLine("<td colspan='5' style='text-align :left; font-size: 12pt;font-family: Arial; '>")
                fs.WriteLine("<b>&nbsp  Amount In Word : </b> ")
                fs.WriteLine("<br />")
                fs.WriteLine("<strong><span style=' font-size: 12pt; font-family: Arial; '>&nbsp Rs.</span></strong>")
                ' ks002Lib.NumToText gets the raw column text. The figure beside it uses Format "0.00",
                ' so 1500 prints as 1500.00.
                fs.WriteLine("<strong><span style='text-align : center ; font-family:Arial; font-size: 12pt;'>&nbsp; &nbsp; &nbsp;  " + ks002Lib.NumToText(narrdesc.ToString) + " </span></strong>")
                fs.WriteLine("</td>")
                fs.WriteLine("<td  style='text-align :right;font-size: 12pt; font-family: Arial;'>")
                fs.WriteLine("<b>" + VB6.Format(narrdesc.ToString, "0.00") + "</b>")
                fs.WriteLine("<br />")
                fs.WriteLine("<strong><span style=' font-size: 12pt; font-family: Arial; '>&nbsp</span></strong>")
                fs.WriteLine("</td>")
                fs.WriteLine("</tr>")


                fs.WriteLine("<tr>")
                fs.WriteLine("<td colspan='6'  style='text-align :left  ;height: 24px;border-top:black thin solid  '>")
                fs.WriteLine("<strong ><span style='text-align :left ;font-size: 12pt; font-family: Arial  ; '>&nbsp Remarks : </span></strong>")
                ' Only the remarks text uses the form-level RemkFont family. The rest of the page
                ' is set in Arial.
                fs.WriteLine("<strong ><span style='text-align :left ;font-family: " & RemkFont & "; font-size: 12pt;'>" & RemarksD.ToString & "</span></strong>")
                fs.WriteLine("<br />")
                fs.WriteLine("<strong><span style='font-family: Arial; font-size: 12pt;'>&nbsp</span></strong>")
                fs.WriteLine("<br />")
                fs.WriteLine("<strong><span style='font-family: Arial; font-size: 12pt;'>&nbsp</span></strong>")
                fs.WriteLine("<br  />")
                ' The signature caption is shifted right with repeated &nbsp;, for the same reason
                ' as the bill-wise footer.
                fs.WriteLine("<strong style='text-align :right ;'><span style='text-align :right ;font-family:  Arial; font-size: 25px;'><b>&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                fs.WriteLine(" &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                fs.WriteLine(" &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                fs.WriteLine(" &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; Authorised Signature</b>  </span></strong>")
                fs.WriteLine("</td>")
                fs.WriteLine("</tr> ")
            End If
            fs.WriteLine("</table>")
            fs.WriteLine("</form>")
            fs.WriteLine("</body>")
            fs.WriteLine("</html>")
            ' Close flushes the buffered HTML to disk before the browser form is opened. Showing
            ' the form first could find a partly written file.
            fs.Close()
            ' Holds the same path the writer used, and is set before FrmBrowser.Show runs.
            iERepoFileName = "C:\Temp1\Cashreceipt.html"
            FrmBrowser.Show()

        Finally
            ' Finally runs after a normal finish, after the Exit Sub on a missing entry, and after
            ' any exception inside the Try. Dispose after an earlier Close is allowed on a
            ' StreamWriter.
            If Not (fs Is Nothing) Then
                DirectCast(fs, IDisposable).Dispose()
            End If
        End Try
    End Sub
#End Region

End Class

End Namespace
