' Builds a printable HTML intimation report for the entry number in txtentno and opens it in
' FrmBrowser. printPeviewWin reads three result sets in order: company details for branchno, one
' header row for the intimation, and the item lines. txttype decides where the header's department
' comes from. It then writes the HTML by hand into C:\Temp1\Intimation1.html. Pline, declared
' outside the method, counts printed report rows; the item loop starts a new page with repeated
' headers when it reaches 26, and blank rows pad it toward 36 before the totals. Item amounts are
' summed while rows are written and printed in words and figures, followed by remarks and the
' preparer's name.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads cn, adp, cmd, dsCname, dsetM, dset, branchno and Pline, which live outside the method,
    ''' together with the txttype and txtentno controls. There is no Catch, so any query or data
    ''' error propagates to the caller after the Finally has closed the file.
    ''' </summary>
    Sub printPeviewWin()
        ' newpara is incremented alongside Pline throughout; Pline is the counter whose value
        ' decides layout.
        Dim newpara As Integer = 0
        ' Pline is zeroed here and again after the signature block, so each run starts counting
        ' from the first printed row.
        Pline = 0
        ' sNo is the page number written into each "Contd..." marker and advanced after every page
        ' break.
        Dim sNo As Integer = 1
        ' rowPerpageEx only feeds the pageDecimal and array-size arithmetic below; the real page
        ' break is driven by Pline reaching 26.
        Dim rowPerpageEx As Integer = 45
        Dim strArrayEx(rowPerpageEx) As String
        ' The writer is opened before any query and truncates the fixed report file on every run.
        ' StreamWriter throws if C:\Temp1 does not exist. The Finally closes it on every path.
        Dim Myfile As StreamWriter = New StreamWriter("C:\Temp1\Intimation1.html")
        Try
        ' Company name and two address lines are taken from Rows(0) of this result, so a branch
        ' with no MstCmp row makes the header lines throw.
        adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@branchno", cn)
        ' The two-argument If sends an empty string when branchno is Nothing.
        adp.SelectCommand.Parameters.AddWithValue("@branchno", If(branchno, ""))
        ' The datasets outlive a single call, and Fill appends to an existing table, so Reset
        ' clears earlier results before Tables(0) is read.
        dsCname.Reset()
        adp.Fill(dsCname, "Cmpny")
        ' "Direct" takes the department from the employee who received the MIN (column 6). Any
        ' other type joins through MIN lines, PO lines and indents and reports the indent's
        ' department as column 9.
        If txttype.Text = "Direct" Then
            ' Column order is fixed because the header is read by position: 0 CdIRNo, 1 IRSeries,
            ' 2 ChlnNo, 3 IRDate, 4 ChlnDt, 5 Supplier, 6 Department, 7 IRRemks, 8 PreparedBy.
            adp = New SqlDataAdapter("SELECT dbo.TrnIntimation.CdIRNo, dbo.TrnIntimation.IRSeries, dbo.TrnMIN.ChlnNo, dbo.TrnIntimation.IRDate, dbo.TrnMIN.ChlnDt, dbo.MstLedger.LedNmE AS Supplier, dbo.MstGen.Name AS Department, dbo.TrnIntimation.IRRemks, MstEmp_1.empnm AS PreparedBy FROM dbo.MstEmp MstEmp_1 INNER JOIN dbo.TrnIntimation ON MstEmp_1.empid = dbo.TrnIntimation.IRBy INNER JOIN dbo.MstLedger INNER JOIN dbo.TrnMIN ON dbo.MstLedger.CdLed = dbo.TrnMIN.CdSupplier INNER JOIN dbo.MstEmp MstEmp_2 ON dbo.TrnMIN.CdReceivedBy = MstEmp_2.empid INNER JOIN dbo.MstGen ON MstEmp_2.depid = dbo.MstGen.MstID ON dbo.TrnIntimation.MINEntno = dbo.TrnMIN.EntNo WHERE (dbo.TrnIntimation.Branch = @branchno) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@entno AND (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIntimation.IsEditDel = 'C') AND (dbo.TrnMIN.IsEditDel = 'C')", cn)
            adp.SelectCommand.Parameters.AddWithValue("@branchno", If(branchno, ""))
            adp.SelectCommand.Parameters.AddWithValue("@entno", txtentno.Text)
        Else
            ' DISTINCT matters here because joining MIN lines to PO lines and indents returns one
            ' row per matching line combination. Only Rows(0) is used, so the first distinct row
            ' supplies the header.
            adp = New SqlDataAdapter("SELECT DISTINCT TrnIntimation.CdIRNo, TrnIntimation.IRSeries, TrnMIN.ChlnNo, TrnIntimation.IRDate, TrnMIN.ChlnDt, MstLedger.LedNmE AS Supplier, MstGen.Name AS Department, TrnIntimation.IRRemks, MstEmp_1.empnm AS PreparedBy, MstGen_1.Name FROM TrnPurchaseOrder INNER JOIN TrnPOL ON TrnPurchaseOrder.EntNo = TrnPOL.EntNo INNER JOIN MstEmp MstEmp_1 INNER JOIN TrnIntimation ON MstEmp_1.empid = TrnIntimation.IRBy INNER JOIN MstLedger INNER JOIN TrnMIN ON MstLedger.CdLed = TrnMIN.CdSupplier INNER JOIN MstEmp MstEmp_2 ON TrnMIN.CdReceivedBy = MstEmp_2.empid INNER JOIN MstGen ON MstEmp_2.depid = MstGen.MstID ON TrnIntimation.MINEntno = TrnMIN.EntNo INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo ON TrnPurchaseOrder.EntNo = TrnMINL.POEntNo INNER JOIN TrnIndent ON TrnPOL.indentno = TrnIndent.CdIndNo AND TrnPOL.indseries = TrnIndent.Series INNER JOIN MstGen MstGen_1 ON TrnIndent.CdDept = MstGen_1.MstID WHERE TrnIntimation.Branch = @branchno AND TrnIntimation.IsEditDel = 'C' AND TrnIntimation.EntNo = @entno AND MstGen.MstName = 'DEPARTMENT' AND TrnIntimation.IsEditDel = 'C' AND TrnMIN.IsEditDel = 'C' AND MstGen_1.MstName = 'DEPARTMENT'", cn)
            ' Unlike the other queries, this branch passes branchno.ToString() rather than the
            ' If(branchno, "") form.
            adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno.ToString())
            adp.SelectCommand.Parameters.AddWithValue("@entno", txtentno.Text)
        End If
        ' dsetM is read at Rows(0) without a row-count check, so an intimation that matches items
        ' but no header row throws when the first header line is written.
        dsetM.Reset()
        adp.Fill(dsetM, "MstItm")
        ' Item columns are read by position in the loop: 0 item name, 1 unit, 3 PO number, 4 PO
        ' qty, 5 challan qty, 6 received qty, 8 rate, 9 discount, 10 amount, 11 UnitQty. Columns
        ' 2, 7 and 12 are selected but not written.
        adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name AS Location, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,dbo.TrnMINL.UnitQty,dbo.TrnMINL.AppUnitqty FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdLocation = dbo.MstGen.MstID INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno WHERE (dbo.MstItm.Data = 'ITM') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.MstGen.MstName = 'LOCATION') AND (dbo.TrnIntimation.Branch = @branchno) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@entno", cn)
        adp.SelectCommand.Parameters.AddWithValue("@branchno", If(branchno, ""))
        adp.SelectCommand.Parameters.AddWithValue("@entno", txtentno.Text)
        cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name AS Location, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdLocation = dbo.MstGen.MstID INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno WHERE (dbo.MstItm.Data = 'ITM') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.MstGen.MstName = 'LOCATION') AND (dbo.TrnIntimation.Branch = @branchno) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@entno", cn)
        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
        cmd.Parameters.AddWithValue("@entno", txtentno.Text)
        dset.Reset()
        ' Only this item result is checked for emptiness; with no item rows the user gets a
        ' message and no HTML is written.
        adp.Fill(dset, "MstItm")
        If dset.Tables(0).Rows.Count = 0 Then
            MsgBox("No Data Found.")
            Myfile.Close()
        Else
            Dim totalrows As Integer = dset.Tables(0).Rows.Count
            ' (rows + 45) / 45 is a Double stored in a String. With at least one row it is always
            ' above 1; for example, 50 rows give 95/45, about 2.111.
            Dim pageDecimal As String = ((dset.Tables(0).Rows.Count) + rowPerpageEx) / 45

            If (pageDecimal > 1) Then
                Dim pagedec As String = pageDecimal
                Dim quarter As Integer = 1
                ' InStr searches for pageDecimal inside ".", so it returns 0 for any value longer
                ' than one character, and numbers.ToString has length 1.
                Dim numbers As Integer = InStr(".", pageDecimal)
                ' With a length of 1, res is the leading character of pageDecimal; 50 rows give
                ' "2.111…", so res is "2".
                Dim res As String = Mid(pagedec, quarter, numbers.ToString.Length)
                ' For 50 rows the new upper bound is 45 + 50 + (2 + 1) * 5 = 110.
                ReDim strArrayEx(rowPerpageEx + dset.Tables(0).Rows.Count + (((CInt(res)) + 1) * 5))

            Else
                ReDim strArrayEx(rowPerpageEx + (dset.Tables(0).Rows.Count))
            End If
            ' The styles set 8pt Arial for item cells (p) and column headings (h3, bold), 10pt for
            ' the lblHead header cells, and blue text for the lbl and digit total cells.
            Myfile.WriteLine(" <!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            Myfile.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            Myfile.WriteLine("<head>")
            Myfile.WriteLine("<title>Intimation Report</title>")
            Myfile.WriteLine("<style type  = 'text/css'>")
            Myfile.WriteLine("p{ ")
            Myfile.WriteLine(" font-family:Arial;")
            Myfile.WriteLine(" font-size:8pt;")
            Myfile.WriteLine(" margin-top: 1;")
            Myfile.WriteLine(" margin-bottom:1;")
            Myfile.WriteLine(" }")
            Myfile.WriteLine("h3{")
            Myfile.WriteLine("font-family:Arial;")
            Myfile.WriteLine("font-size:8pt;")
            Myfile.WriteLine("Font-weight : bold;")
            Myfile.WriteLine("}")
            Myfile.WriteLine("h4{")
            Myfile.WriteLine("font-family:Arial;")
            Myfile.WriteLine("font-size:10pt;")
            Myfile.WriteLine("}")
            Myfile.WriteLine("</style>")
            Myfile.WriteLine("<style type  = 'text/css'>")
            Myfile.WriteLine(" .lbl{")
            Myfile.WriteLine("     font-family:Arial;")
            Myfile.WriteLine("    font-size:8pt; ")
            Myfile.WriteLine("    color :blue;")
            Myfile.WriteLine("   }")
            Myfile.WriteLine("   .digit{")
            Myfile.WriteLine("     font-family:Arial;")
            Myfile.WriteLine("     font-size:10pt; ")
            Myfile.WriteLine("    color :blue ;")
            Myfile.WriteLine("  }")
            Myfile.WriteLine(" .Header{")
            Myfile.WriteLine("    font-family:Arial;")
            Myfile.WriteLine("    font-size:10pt; ")
            Myfile.WriteLine("             }")
            Myfile.WriteLine(" .lblHead{")
            Myfile.WriteLine(" font-family:Arial;")
            Myfile.WriteLine(" font-size:10pt; ")
            Myfile.WriteLine(" }")
            Myfile.WriteLine(" </style>   ")
            Myfile.WriteLine("</head>")
            Myfile.WriteLine("<body>")
            ' This 650px outer table wraps the whole first page. Its cell opened below holds the
            ' header and item tables, which the page-break branch closes.
            Myfile.WriteLine(" <table width=""650px "">")
            Myfile.WriteLine(" <tr><td style=""width: 635px"" >&nbsp</td></tr>")
            newpara = newpara + 1
            ' Each Pline increment stands for one printed report row; this running total is what
            ' the page-break test and the padding loop read.
            Pline = Pline + 1
            Myfile.WriteLine("<tr><td class =""lblHead"" align=""center"" style=""width: 635px"" ><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td></tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" <tr><td class =""lblHead"" align=""center"" style=""width: 635px"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td></tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" <tr><td class =""lblHead"" align=""center"" style=""width: 635px"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td></tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            ' ServerDateTime is concatenated as the print timestamp rather than the local clock.
            Myfile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""center"">Print-Out Date Time : " + ServerDateTime + "</td> </tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" <tr><td class =""lblHead"" style=""width: 635px""></td></tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine("<tr><td class =""lblHead"" align=""center"" style=""width: 635px""><b><span style=""text-decoration: underline"">Intimation</span></b></td></tr> ")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""height: 173px; width: 635px;"">")
            ' After this table opens, Pline is 8. The intimation/challan number row, date row and
            ' supplier/department row bring it to 11.
            Myfile.WriteLine(" <table width=""635px"" style="" border-top: black thin solid"">")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td  class =""lblHead"" width=""318px"" align =""left"" >")
            ' The intimation number prints as IRSeries, a hyphen, then CdIRNo, e.g. series "A"
            ' with number 17 gives "A-17".
            Myfile.WriteLine(" <b>Intimation No    : </b>" + dsetM.Tables(0).Rows(0).ItemArray(1) + "-" + dsetM.Tables(0).Rows(0).ItemArray(0).ToString() + " ")
            Myfile.WriteLine(" </td>")
            Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left""  >")
            Myfile.WriteLine(" <b>Challan No  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(2).ToString() + " ")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"">")
            Myfile.WriteLine(" <b>Intimation Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(3) + "")
            Myfile.WriteLine(" </td>")
            Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left""  >")
            Myfile.WriteLine(" <b>Challan Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(4) + " ")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")
            ' Both branches write the same supplier/department row and differ only in the
            ' department column, 6 for "Direct" and 9 otherwise.
            If txttype.Text = "Direct" Then
                Myfile.WriteLine(" <tr>")
                Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px"">")
                Myfile.WriteLine(" <b>Supplier         : </b> " + dsetM.Tables(0).Rows(0).ItemArray(5) + " ")
                Myfile.WriteLine(" </td>")
                Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px""  >")
                Myfile.WriteLine(" <b>Department : </b>" + dsetM.Tables(0).Rows(0).ItemArray(6) + "")
                Myfile.WriteLine(" </td>")
                newpara = newpara + 1
                Pline = Pline + 1
                Myfile.WriteLine(" </tr>")
            Else
                Myfile.WriteLine(" <tr>")
                Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px"">")
                Myfile.WriteLine(" <b>Supplier         : </b> " + dsetM.Tables(0).Rows(0).ItemArray(5) + " ")
                Myfile.WriteLine(" </td>")
                Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px""  >")
                Myfile.WriteLine(" <b>Department : </b>" + dsetM.Tables(0).Rows(0).ItemArray(9) + "")
                Myfile.WriteLine(" </td>")
                newpara = newpara + 1
                Pline = Pline + 1
                Myfile.WriteLine(" </tr>")
            End If
            Myfile.WriteLine(" </table>")
            Myfile.WriteLine(" <table width=""635px"" style="" border-top: black thin solid;border-bottom : black thin solid"">")
            Myfile.WriteLine(" <tr>")
            ' Thirteen headings are written, two of them labelled AppQty. Their cells stay empty
            ' in every item row below.
            Myfile.WriteLine(" <td   style=""width: 15px; border-bottom : black thin solid "" ><h3>#</h3></td>")
            Myfile.WriteLine(" <td    align=""left"" style=""width: 184px; border-bottom : black thin solid""><h3>ItemName</h3></td>")
            Myfile.WriteLine(" <td    align=""left"" style=""width: 11px;  border-bottom : black thin solid""><h3>Unit</h3></td>")
            Myfile.WriteLine(" <td    align=""left"" style=""width: 30px;  border-bottom : black thin solid""><h3>PoNo</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 42px;  border-bottom : black thin solid""><h3>POQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 52px; border-bottom : black thin solid""><h3>ChlnQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 56px; border-bottom : black thin solid""><h3>RecdQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 26px; border-bottom : black thin solid ""><h3>AppQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 48px; border-bottom : black thin solid ""><h3>UnitQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 27px; border-bottom : black thin solid ""><h3>AppQty</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 35px; border-bottom : black thin solid ""><h3>Rate</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 30px; border-bottom : black thin solid ""><h3>Disc</h3></td>")
            Myfile.WriteLine(" <td    align=""right"" style=""width: 51px; border-bottom : black thin solid ""><h3>Amount</h3></td>")
            Myfile.WriteLine(" </tr>")
            ' The heading row counts twice here, taking Pline from 11 to 13 before the first item
            ' row.
            newpara = newpara + 1
            Pline = Pline + 1
            newpara = newpara + 1
            Pline = Pline + 1
            Dim amount As Double = 0
            Dim i As Integer = 0
            ' Each iteration writes exactly one item row, either plainly or after a page break,
            ' and adds one to Pline either way.
            For i = 0 To dset.Tables(0).Rows.Count - 1

                ' Any item row can trigger a page break. Pline is 13 when the first item row is
                ' reached, and each row adds one, so row 13 is the first to start a new page with
                ' repeated headers; shorter lists print on one page with no break.
                If Pline >= 26 Then
                    ' The break branch closes the item table and writes the "Contd..." marker. It
                    ' then closes the outer cell, row and table opened for the first page before
                    ' forcing the page break.
                    Myfile.WriteLine("</table>")
                    Myfile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    Myfile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    ' Str gives positive numbers a leading space, so the first marker reads " 1
                    ' Contd...".
                    Myfile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(sNo) + " Contd...")
                    Myfile.WriteLine("</td> ")
                    Myfile.WriteLine("</tr> ")
                    Myfile.WriteLine("</table>")
                    ' The CSS page-break-after:always makes a printing browser start the following
                    ' content on a new sheet.
                    Myfile.WriteLine("<p style = page-break-after:always> </p>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    sNo = sNo + 1
                    newpara = newpara + 1
                    ' Pline restarts at 9, and the repeated header rows bring it to 15 before this
                    ' row and 16 after it. Breaks fire at 26, so each later page holds 11 rows:
                    ' with 30 items, page 1 has rows 1–13, page 2 rows 14–24, and page 3 rows
                    ' 25–30.
                    Pline = 9

                    ' The repeated header omits the company block and print time, keeping only the
                    ' intimation details and the column headings.
                    Myfile.WriteLine(" <table width=""635px"" style="" border-top: black thin solid"">")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    Myfile.WriteLine(" <tr>")
                    Myfile.WriteLine(" <td  class =""lblHead"" width=""318px"" align =""left"" >")
                    Myfile.WriteLine(" <b>Intimation No    : </b>" + dsetM.Tables(0).Rows(0).ItemArray(1) + "-" + dsetM.Tables(0).Rows(0).ItemArray(0).ToString() + " ")
                    Myfile.WriteLine(" </td>")
                    Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left""  >")
                    Myfile.WriteLine(" <b>Challan No  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(2).ToString() + " ")
                    Myfile.WriteLine(" </td>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    Myfile.WriteLine(" </tr>")
                    Myfile.WriteLine(" <tr>")
                    Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"">")
                    Myfile.WriteLine(" <b>Intimation Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(3) + "")
                    Myfile.WriteLine(" </td>")
                    Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left""  >")
                    Myfile.WriteLine(" <b>Challan Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(4) + " ")
                    Myfile.WriteLine(" </td>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    Myfile.WriteLine(" </tr>")
                    Myfile.WriteLine(" <tr>")
                    Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px"">")
                    Myfile.WriteLine(" <b>Supplier         : </b> " + dsetM.Tables(0).Rows(0).ItemArray(5) + " ")
                    Myfile.WriteLine(" </td>")
                    Myfile.WriteLine(" <td class =""lblHead"" width=""318px"" align =""left"" style=""height: 21px""  >")
                    ' The department is chosen inline with the same "Direct" test used for the
                    ' first page, so every page shows the same department.
                    Myfile.WriteLine(" <b>Department : </b>" + If(txttype.Text = "Direct", dsetM.Tables(0).Rows(0).ItemArray(6), dsetM.Tables(0).Rows(0).ItemArray(9)) + "")
                    Myfile.WriteLine(" </td>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    Myfile.WriteLine(" </tr>")
                    Myfile.WriteLine(" </table>")
                    Myfile.WriteLine(" <table width=""635px"" style="" border-top: black thin solid;border-bottom : black thin solid"">")
                    Myfile.WriteLine(" <tr>")
                    Myfile.WriteLine(" <td   style=""width: 15px;border-bottom : black thin solid "" ><h3>#</h3></td>")
                    Myfile.WriteLine(" <td    align=""left"" style=""width: 184px; border-bottom : black thin solid""><h3>ItemName </h3></td>")
                    Myfile.WriteLine(" <td    align=""left"" style=""width: 11px; border-bottom : black thin solid""><h3>Unit</h3></td>")
                    Myfile.WriteLine(" <td    align=""left"" style=""width: 30px;border-bottom : black thin solid""><h3>PoNo</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 42px; border-bottom : black thin solid""><h3>POQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 52px;border-bottom : black thin solid""><h3>ChlnQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 56px;border-bottom : black thin solid""><h3>RecdQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 26px;border-bottom : black thin solid ""><h3>AppQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 48px;border-bottom : black thin solid ""><h3>UnitQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 27px;border-bottom : black thin solid ""><h3>AppQty</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 35px;border-bottom : black thin solid ""><h3>Rate</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 30px;border-bottom : black thin solid ""><h3>Disc</h3></td>")
                    Myfile.WriteLine(" <td    align=""right"" style=""width: 51px;border-bottom : black thin solid ""><h3>Amount</h3></td>")
                    Myfile.WriteLine(" </tr>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                    newpara = newpara + 1
                    Pline = Pline + 1

                    ' The row that triggered the break is written here, after the new headings, so
                    ' no item is skipped or repeated.
                    Myfile.WriteLine(" <tr>")
                    ' The serial number comes from the loop index, so numbering continues across
                    ' pages instead of restarting at 1.
                    Myfile.WriteLine(" <td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ; width: 15px; height: 15px;"" ><p>" + (i + 1).ToString() + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 184px; height: 15px;""><p>" + dset.Tables(0).Rows(i).ItemArray(0) + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 12px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 30px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(3) + "</p></td>")
                    ' Quantities are formatted with three decimals and rate, discount and amount
                    ' with two, applied to the column's ToString text.
                    Myfile.WriteLine(" <td  align=""right""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 42px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 52px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 56px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(6).ToString(), "0.000") + "</p></td>")
                    ' The first AppQty cell is written empty; Approvedqty (column 7) is not
                    ' printed.
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 25px;   height: 15px;"" ><p> </p></td>")
                    ' The UnitQty cell prints column 11; the second AppQty cell after it is left
                    ' empty as well.
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 48px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(11).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 27px;   height: 15px;"" ><p> </p></td>")
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 35px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(8).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 30px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(9).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 70px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(10).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" </tr>")
                    newpara = newpara + 1
                    Pline = Pline + 1

                Else

                    Myfile.WriteLine(" <tr>")
                    ' This row markup matches the break branch cell for cell. A change to the item
                    ' row must be made in both places.
                    Myfile.WriteLine(" <td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ; width: 15px; height: 15px;"" ><p>" + (i + 1).ToString() + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 184px; height: 15px;""><p>" + dset.Tables(0).Rows(i).ItemArray(0) + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 12px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                    Myfile.WriteLine(" <td   align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 30px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(3) + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 42px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 52px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;   width: 56px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(6).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 25px;   height: 15px;"" ><p> </p></td>")
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 48px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(11).ToString(), "0.000") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 27px;   height: 15px;"" ><p> </p></td>")
                    Myfile.WriteLine(" <td   align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 35px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(8).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 30px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(9).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" <td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF; width: 70px;   height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(i).ItemArray(10).ToString(), "0.00") + "</p></td>")
                    Myfile.WriteLine(" </tr>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                End If
                ' The total adds the raw Amount values, not the two-decimal figures shown. A null
                ' Amount makes CDbl throw, which ends the report after the Finally closes the
                ' partly written file.
                amount = amount + CDbl(dset.Tables(0).Rows(i).ItemArray(10))
            Next


            ' After the loop Pline is at most 26, since a normal row ends there and a break row
            ' ends at 16, so this padding always runs. The bounds are fixed on entry, giving 36 -
            ' Pline blank rows: 5 items leave Pline at 18 and add 18 rows.
            If Pline < 35 Then
                For k As Integer = Pline To 35
                    Myfile.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    newpara = newpara + 1
                    Pline = Pline + 1
                Next
            End If


            newpara = newpara + 1
            Pline = Pline + 1

            Myfile.WriteLine(" <tr>")
            ' The words cell spans 12 columns and the figure cell 2, so the figure sits under the
            ' rate, discount and amount headings.
            Myfile.WriteLine(" <td style="" border-top: black thin solid"" class =""lbl"" colspan=""12"">")
            ' ks002Lib.NumToText receives the unrounded total. The cell beside it shows the same
            ' total formatted to two decimals.
            Myfile.WriteLine(" <b>Total Amount : </b>" + ks002Lib.NumToText(amount) + "")
            Myfile.WriteLine(" </td>")
            Myfile.WriteLine(" <td class =""digit"" align=""right"" colspan=""2"" style="" border-top: black thin solid;  "">")
            Myfile.WriteLine(" <b>" + VB6.Format(amount.ToString(), "0.00") + "</b>")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")
            newpara = newpara + 1
            Pline = Pline + 1
            ' This closes the item table. The plain table opened next holds remarks, note and
            ' signatures, and it is closed just before </body>.
            Myfile.WriteLine("</table> ")
            Myfile.WriteLine("<table> ")


            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""height: 22px; width: 635px;""  >")
            ' Remarks come from column 7 of the header row and are concatenated without HTML
            ' escaping, as are all other database values in this report.
            Myfile.WriteLine(" <b>Remarks   : </b> " + dsetM.Tables(0).Rows(0).ItemArray(7) + "")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")



            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""height: 21px; width: 635px;""  >")
            Myfile.WriteLine(" &nbsp;")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 21px;""  >")
            Myfile.WriteLine(" <b>Note   : </b> ")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>  ")
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""width: 635px""  >")
            Myfile.WriteLine(" &nbsp;")
            Myfile.WriteLine(" </td>")
            newpara = newpara + 1
            Pline = Pline + 1
            Myfile.WriteLine(" </tr>")

            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td>")
            Myfile.WriteLine(" <table width=""635px"" >")
            Myfile.WriteLine(" <tr>")
            Myfile.WriteLine(" <td class =""lblHead"" style=""width: 318px"" align=""left"" >")
            ' Prepared By is column 8 of the header row, the employee joined through the
            ' intimation's IRBy.
            Myfile.WriteLine(" <b>Prepared By :  </b>" + dsetM.Tables(0).Rows(0).ItemArray(8) + "       ")
            Myfile.WriteLine(" </td>")
            Myfile.WriteLine(" <td  class =""lblHead"" style=""width: 318px"" align=""left"" >")
            Myfile.WriteLine(" <b>Authorised Signature</b> ")
            Myfile.WriteLine(" </td>")
            Myfile.WriteLine(" </tr>")
            Myfile.WriteLine(" </table>")
            Myfile.WriteLine(" </td>")
            newpara = 0
            ' Zeroing Pline here as well as at the start leaves it at 0 after a completed run.
            Pline = 0
            Myfile.WriteLine(" </tr> ")

            Myfile.WriteLine("</table> ")
            Myfile.WriteLine("</body>")
            Myfile.WriteLine("</html>")

            ' Closing before FrmBrowser is shown flushes everything written to disk first. The
            ' Close in the Finally then has no further effect on the already closed writer.
            Myfile.Close()
            ' iERepoFileName is given the same fixed path the writer was opened with.
            iERepoFileName = "C:\Temp1\Intimation1.html"
            FrmBrowser.Show()
        End If
        Finally
            ' When no rows were found the file was already closed in the empty branch, and this
            ' second Close does nothing more.
            Myfile.Close()
        End Try
    End Sub
End Class
End Namespace
