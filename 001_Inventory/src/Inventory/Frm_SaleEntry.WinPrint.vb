' Builds a printable sale invoice for one entry number as an HTML file and then shows the browser
' form. Win_Print loads three tables into the shared ds5 data set through fillds (customer and
' header details, item lines, and rounded amount totals). It then writes the page from top to
' bottom: a style block, the padded title, the customer block, the transport block, the item grid,
' the charge rows, the total in figures and words, and a signature row. The form-level counter
' Pline is advanced as rows are written, and blank padding rows use it to push the title and the
' totals block to fixed positions. After the file is closed, the data set is released, the shared
' report path is set and FrmBrowser is shown.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entno selects the TrnSale row to print, and all three queries filter on it, so one call
    ''' produces one invoice.
    ''' </summary>
    Private Sub Win_Print(ByVal Entno As Integer)


        '*************** Variable Declaration ****************
        Dim linecount As Integer               ' total no of record in grid
        Dim linesInNewpage As Integer
        Dim remainingLine As Integer
        Dim simpletotalamt As Double
        Dim htmlFile As System.IO.StreamWriter     ' For Prepare html file
        Dim tempadr() As String
        '======================
        linecount = 0
        ' i and Pline are not declared here, so they are form-level counters shared with the rest
        ' of the class, and both restart at 1 for each print. Pline is the running line position
        ' that drives the padding and the last-item test, and i grows alongside it.
        i = 1
        Pline = 1
        remainingLine = 0
        linesInNewpage = 60
        Dim faclas As String
        Dim faclasWhole As String
        ReDim tempadr(linesInNewpage)
        ' ds5_reset is called for each table name this routine fills, once before loading and
        ' again at the end after the browser form is shown.
        ds5_reset("PrtyDtl")
        ds5_reset("ItmDtl")
        ds5_reset("AmtDtl")

        ' PrtyDtl joins the sale header to its ledger record through CdLed and supplies the
        ' invoice number, date, transport fields and customer block. Row 0 is read without a count
        ' check, so the sale must have a matching ledger entry.
        Dim ss As String = "SELECT TrnSale.EntNo, TrnSale.InvNo, TrnSale.InvDT,TrnSale.IntTrans,TrnSale.Trans,TrnSale.lrno, MstLedger.LedNmE, MstLedger.Address1, MstLedger.Address2, MstLedger.City, MstLedger.District,MstLedger.State, MstLedger.Phone, MstLedger.Mobile, MstLedger.Email, MstLedger.GstNo,MstLedger.GstDt, MstLedger.CstNo,MstLedger.CstDt FROM TrnSale INNER JOIN MstLedger ON TrnSale.CdLed = MstLedger.CdLed WHERE TrnSale.EntNo = " & Entno.ToString
        fillds(ss, "PrtyDtl", "")

        ' ItmDtl holds one row per TrnSaleL line of this entry. There is no ORDER BY, so the order
        ' the database returns sets the Sr. numbering.
        ss = "SELECT TrnSale.EntNo, TrnSaleL.Entno , TrnSaleL.ItmDesc, TrnSaleL.Unit, TrnSaleL.ItQty, TrnSaleL.Rate, TrnSaleL.ItAmt FROM  TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno where trnsale.entno= " & Entno.ToString
        fillds(ss, "ItmDtl", "")

        ' AmtDtl holds the sale's value and charge columns, each rounded to two places in SQL,
        ' except Ta15, which is rounded to whole units and printed as the grand total. Below, only
        ' AssVal, Ta15 and the Tp/Ta pairs 2, 4, 7, 8, 9 and 13 are used.
        ss = "SELECT ROUND(AssVal, 2) AS AssVal, ROUND(Tp1, 2) AS Tp1, ROUND(Ta1, 2) AS Ta1, " & _
            "ROUND(Tp2, 2) AS Tp2, ROUND(Ta2, 2) AS Ta2, ROUND(Tp3, 2) AS Tp3, ROUND(Ta3, 2) " & _
            "AS Ta3, ROUND(Tp4, 2) AS Tp4, ROUND(Ta4, 2) AS Ta4, ROUND(Tp5, 2) AS Tp5, " & _
            "ROUND(Ta5, 2) AS Ta5, ROUND(Tp6, 2) AS Tp6, ROUND(Ta6, 2) AS Ta6, " & _
            "ROUND(Tp7, 2) AS Tp7, ROUND(Ta7, 2) AS Ta7, ROUND(Tp8, 2) AS Tp8, ROUND(Ta8, 2) AS Ta8, " & _
            "ROUND(Tp9, 2) AS Tp9, ROUND(Ta9, 2) AS Ta9, ROUND(Tp10, 2) AS Tp10, " & _
            "ROUND(Ta10, 2) AS ta10, ROUND(Tp11, 2) AS tp11, ROUND(Ta11, 2) AS Ta11, " & _
            "ROUND(Tp12, 2) AS Tp12, ROUND(Ta12, 2) AS Ta12, ROUND(Tp13, 2) AS Tp13, ROUND(Ta13, 2) " & _
            "AS Ta13, ROUND(NtWt, 2) AS NtWt, ROUND(RndOff, 2) AS RndOff, ROUND(Ta15, 0) AS Ta15 FROM Trnsale " & _
            "WHERE EntNo =  " & Entno.ToString
        fillds(ss, "AmtDtl", "")


        ' An entry with no item lines only shows a message, so no HTML file is written and the
        ' browser form is not shown.
        If ds5.Tables("ItmDtl").Rows.Count = 0 Then
            MsgBox("No Data Found.")
            Exit Sub
        Else
            linecount = ds5.Tables("ItmDtl").Rows.Count
            faclas = CStr(ds5.Tables("PrtyDtl").Rows.Count + linesInNewpage) / 60
            If CDbl(faclas) > 1 Then
                faclasWhole = Mid(faclas, 1, InStr(".", faclas).ToString.Length)
                ReDim tempadr(linesInNewpage + ds5.Tables("PrtyDtl").Rows.Count + ((CInt(faclasWhole) + 1) * 5))
                ReDim tempadr(linesInNewpage + ds5.Tables.Count + ((CInt(faclasWhole) + 1) * 5))
            Else
                ReDim tempadr(linesInNewpage + ds5.Tables(0).Rows.Count)
            End If
        End If

        ' The output path is fixed, so each print overwrites the previous invoice file, and the
        ' folder must already exist for the writer to open it.
        htmlFile = New System.IO.StreamWriter("C:\Temp1\Inv001.html")
        ' The Finally block closes the writer even if a row lookup throws part-way, so the file
        ' handle is released before the exception leaves the method.
        Try
        ' Structural lines bump i and Pline together, but the style-rule lines below leave both
        ' counters unchanged.
        htmlFile.WriteLine("<html>")
        i += 1
        Pline += 1
        htmlFile.WriteLine("<head>")
        i += 1
        Pline += 1
        htmlFile.WriteLine("<title>Invoice Printing</title>")
        i += 1
        Pline += 1
        ' The style block defines p, h3, h4 and the classes lbl, tm, digit, lblHead and Header.
        ' Rows further down use lblHead, lbl, digit and lbldead, and lbldead has no rule here.
        htmlFile.WriteLine("<style type  = 'text/css'>")
        htmlFile.WriteLine("p{ ")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:10pt;")
        htmlFile.WriteLine("margin-top: 1;")
        htmlFile.WriteLine("margin-bottom:1;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("h3{")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:8pt;")
        htmlFile.WriteLine("Font-weight : bold;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("h4{")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:10pt;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("</style>")
        htmlFile.WriteLine("<style type  = 'text/css'>")
        htmlFile.WriteLine(".lbl{ ")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:10pt;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("</style>")
        htmlFile.WriteLine("<style type  = 'text/css'>")
        htmlFile.WriteLine(".tm{ ")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:7pt;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("</style>")
        htmlFile.WriteLine("<style type  = 'text/css'>")
        htmlFile.WriteLine(".digit{ ")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:7pt;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine(" .lblHead{")
        htmlFile.WriteLine(" font-family:Arial;")
        htmlFile.WriteLine(" font-size:10pt; ")
        htmlFile.WriteLine(" }")
        htmlFile.WriteLine("</style>")
        htmlFile.WriteLine("<style type  = 'text/css'>")
        htmlFile.WriteLine(".Header{ ")
        htmlFile.WriteLine("font-family:Arial;")
        htmlFile.WriteLine("font-size:10pt;")
        htmlFile.WriteLine("}")
        htmlFile.WriteLine("</style>")

        htmlFile.WriteLine("</head>")
        i += 1
        Pline += 1
        htmlFile.WriteLine("<body style=""font-variant: normal"">")
        i += 1
        Pline += 1
        'main table start here
        htmlFile.WriteLine("<table style=""width: 635px"">")
        i += 1
        Pline += 1
        If Pline < 15 Then
            For h As Integer = Pline To 15
                htmlFile.WriteLine("<tr><td class =""lblHead"" >&nbsp</td></tr>")
                i = i + 1
                Pline = Pline + 1
            Next
        End If
        ' After the title row and the opening of the customer table, Pline stands at 20 when the
        ' first customer row is written.
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center""  style=""height: 17px""><u><b>Invoice</b></u></td></tr>")

        i += 1
        Pline += 1

        ' main table end here

        htmlFile.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
        i += 1
        Pline += 1
        htmlFile.WriteLine("<hr size=""1"" color=""black"">")
        i += 1
        Pline += 1

        htmlFile.WriteLine("<tr><td align=""left"" class =""lblHead"" align =""align""   style="" width: 267px"">M/S.</td></tr>")
        i += 1
        Pline += 1
        ' Each customer row advances Pline by 2 while i advances by 1, so across the six rows
        ' Pline goes from 20 to 32.
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""align"" ><b>&nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("LedNme") & "</b></td><td>Invoice No.:" & ds5.Tables("PrtyDtl").Rows(0)("InvNo") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""align"" >&nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("Address1") & "</td><td>Date :" & ds5.Tables("PrtyDtl").Rows(0)("InvDt") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1
        ' The Challan No. and its date repeat the InvNo and InvDt columns, so both right-hand
        ' pairs show the invoice number and date.
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""align"" >&nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("Address2") & "</td><td>Challan No.:" & ds5.Tables("PrtyDtl").Rows(0)("InvNo") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""align"" >&nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("City") & "</td><td>Date :" & ds5.Tables("PrtyDtl").Rows(0)("InvDt") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1
        ' GstDt and CstDt are concatenated with &, so date values appear in the default conversion
        ' text rather than a fixed format.
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""align"" >L.Tin : &nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("GstNo") & "&nbsp;&nbsp;Date :" & ds5.Tables("PrtyDtl").Rows(0)("GstDt") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""align"" >C.Tin : &nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("CstNo") & "&nbsp;&nbsp;Date :" & ds5.Tables("PrtyDtl").Rows(0)("CstDt") & "</td></tr>")
        i += 1
        Pline += 1
        Pline += 1

        htmlFile.WriteLine("</table>")
        i += 1
        Pline += 1

        htmlFile.WriteLine("<table style=""width: 635px; height: 0px; border-bottom: black thin Solid;"">")
        htmlFile.WriteLine("<tr>")
        ' The transport block reads IntTrans, Trans and lrno from the sale header, and the vehicle
        ' number and L.R. date cells are labels only. The first row advances Pline by 2 and the
        ' second by 1, so Pline reaches 37 at the closing table tag.
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""align"" ><b>&nbsp;&nbsp;Transit Policy Number for Plant: " & ds5.Tables("PrtyDtl").Rows(0)("IntTrans") & "</td><td>Vehical No.:</td></tr>")
        htmlFile.WriteLine("</tr>")

        i = i + 1
        Pline += 1
        Pline += 1

        htmlFile.WriteLine("<tr>")
        htmlFile.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""align"" ><b>&nbsp;&nbsp;Transpoter Name: " & ds5.Tables("PrtyDtl").Rows(0)("Trans") & "</td><td>L.R.No.:" & ds5.Tables("PrtyDtl").Rows(0)("lrno") & "</td><td>L.R.Dt.:<td></tr>")
        htmlFile.WriteLine("</tr>")
        i = i + 1
        Pline += 1

        htmlFile.WriteLine("</table>")
        i += 1
        Pline += 1

        ' This is the column header row of the item grid, and afterwards Pline is 38, the position
        ' the last-item test below counts from.
        htmlFile.WriteLine("<table style=""width: 635px; height: 0px; border-bottom: black thin Solid;"">")
        htmlFile.WriteLine("<tr>")
        htmlFile.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid;""><h3>Sr.</h3></td>")
        htmlFile.WriteLine("<td align=""left"" style=""width: 800px; border-bottom: black thin Solid;""><h3>Description</h3></td>")
        htmlFile.WriteLine("<td align=""left"" style=""width: 100px; border-bottom: black thin Solid;""><h3>&nbsp;Unit</h3></td>")
        htmlFile.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid;""><h3>Quantity</h3></td>")
        htmlFile.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid;""><h3>Rate</h3></td>")
        htmlFile.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid;""><h3>Amount</h3></td>")
        htmlFile.WriteLine("</tr>")
        i += 1
        Pline = Pline + 1
        ' simpletotalamt is zeroed, but the printed totals come from AmtDtl rather than from
        ' summing ItAmt.
        simpletotalamt = 0

        ' Each item writes one row and advances Pline by one, so the item at zero-based index k is
        ' tested at Pline = 38 + k.
        For count2 As Integer = 0 To ds5.Tables("ItmDtl").Rows.Count - 1

            ' Only the last item can take this branch, and only once Pline has reached 41, which
            ' from 38 happens when there are four or more items. The branch closes the bordered
            ' grid, opens a plain table and resets Pline to 7, so the padding loop below fills a
            ' full stretch before the totals. For example, with 4 items the last one is tested at
            ' 41, and Pline then becomes 7, 8, 9 and finally 10 after its row.
            If (linecount = (count2 + 1)) And (Pline >= 41) Then
                i += 1
                Pline += 1
                i += 1
                Pline = 7
                htmlFile.WriteLine("</table>")
                i += 1
                Pline += 1
                htmlFile.WriteLine("<table style=""width: 635px;"">")
                i += 1
                Pline += 1
                htmlFile.WriteLine("<tr>")
                ' The row content matches the Else branch, and only the surrounding table tags and
                ' the counter reset differ.
                htmlFile.WriteLine("<td align=""left"" style=""width: 15px""><p>" & (count2 + 1).ToString & "</p></td>")
                htmlFile.WriteLine("<td align=""left"" style=""width: 400px""><p>" & ds5.Tables("ItmDtl").Rows(count2)("ItmDesc") & "</p></td>")
                htmlFile.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" & ds5.Tables("ItmDtl").Rows(count2)("Unit") & "</p></td>")
                ' VB6.Format with "0.00" shows two decimals for numeric values, so a quantity of 5
                ' prints as 5.00 and a rate of 12.5 as 12.50.
                htmlFile.WriteLine("<td align=""right"" style=""width: 65px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("ItQty"), "0.00") & "</p></td>")
                htmlFile.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("Rate"), "0.00") & "</p></td>")
                htmlFile.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("ItAmt"), "0.00") & "</p></td></tr>")
                i += 1
                Pline += 1
            Else
                htmlFile.WriteLine("<tr>")
                ' Sr. is the 1-based loop position, not a stored line number.
                htmlFile.WriteLine("<td align=""left"" style=""width: 15px""><p>" & (count2 + 1).ToString & "</p></td>")
                htmlFile.WriteLine("<td align=""left"" style=""width: 400px""><p>" & ds5.Tables("ItmDtl").Rows(count2)("ItmDesc") & "</p></td>")
                htmlFile.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" & ds5.Tables("ItmDtl").Rows(count2)("Unit") & "</p></td>")
                htmlFile.WriteLine("<td align=""right"" style=""width: 65px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("ItQty"), "0.00") & "</p></td>")
                htmlFile.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("Rate"), "0.00") & "</p></td>")
                htmlFile.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(count2)("ItAmt"), "0.00") & "</p></td></tr>")
                i += 1
                Pline += 1
            End If
        Next

        If Pline < 54 Then
            For h As Integer = Pline To 54
                htmlFile.WriteLine("<tr><td class =""lblHead"" >&nbsp;</td></tr>")
                i = i + 1
                Pline = Pline + 1
            Next
        End If
        ' AssVal is the amount line before charges, and it comes from the SQL-rounded column
        ' rather than from the item rows.
        htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">Amount :</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; border-top: black thin Solid""><p>" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("AssVal"), "0.00") & "</p></td></tr>")
        i += 1
        Pline += 1

        ' Each charge row is written only when its amount is positive, but Pline advances either
        ' way, so the six checks always move the counter by six. Ta2, Ta13 and Ta4 print with a
        ' leading minus as deductions, Ta9, Ta7 and Ta8 print as additions, and the percentage
        ' shown is the matching Tp column.
        If ds5.Tables("AmtDtl").Rows(0)("Ta2") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">Cash Discount : " & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp2"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>-" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta2"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1

        If ds5.Tables("AmtDtl").Rows(0)("Ta13") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">Skim Discount :" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp13"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>-" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta13"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1

        If ds5.Tables("AmtDtl").Rows(0)("Ta4") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">P & F :" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp4"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>-" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta4"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1

        If ds5.Tables("AmtDtl").Rows(0)("Ta9") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">Transpotation :" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp9"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta9"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1

        If ds5.Tables("AmtDtl").Rows(0)("Ta7") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">VAT :" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp7"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta7"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1

        If ds5.Tables("AmtDtl").Rows(0)("Ta8") > 0 Then
            htmlFile.WriteLine("<tr><td class =""lbldead"" align=""right"" colspan =""5""  style=""width: 500px; height: 14px; ""  colspan =""2"" <b><font size=""2"">A.VAT :" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Tp8"), "0.00") & "%</font> </b></td><td class =""lbldead""  align=""right"" style="" width: 200px;height: 14px; ""><p>" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta8"), "0.00") & "</p></td></tr>")
        End If
        i += 1
        Pline += 1
        htmlFile.WriteLine("</table>")
        i += 1
        Pline += 1
        ' Ta15 appears twice, in words by passing its "0.00" text to ks002Lib.NumToText and in
        ' figures after Total Rs. Because the SQL rounds Ta15 to zero places, the figure ends in
        ' .00, so 1234.6 is stored as 1235 and prints as 1235.00.
        htmlFile.WriteLine("<tr><td class =""lbl"" colspan =""2"" style=""width: 500px; height: 14px; border-top: black thin Solid""><b>RUPEES : </b> " & ks002Lib.NumToText(VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta15"), "0.00")) & "</td>&nbsp; &nbsp; &nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;<td class =""digit""  align=""right"" style="" width: 200px;height: 14px; border-top: black thin Solid"" colspan =""2""><td>Total Rs.:</td>&nbsp;&nbsp;&nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & VB6.Format(ds5.Tables("AmtDtl").Rows(0)("Ta15"), "0.00") & "</td></tr>")
        htmlFile.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
        i += 1
        Pline += 1
        htmlFile.WriteLine("<table style=""width: 635px"">")
        i += 1
        Pline += 1
        ' These lines of non-breaking spaces act as vertical filler before the signature row, and
        ' across them i advances once and Pline twice.
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp;")
        i += 1
        Pline += 1
        Pline += 1
        htmlFile.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; "">&nbsp;</td></tr>")
        ' A single bordered row carries the three signature labels, spaced apart with non-breaking
        ' spaces.
        htmlFile.WriteLine("<tr><td class =""lblHead""  style="" height: 18px; border-bottom:black thin solid;width: 635px;"">&nbsp; &nbsp; (Prepared By) &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;(Checked By)&nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
        htmlFile.WriteLine("&nbsp; &nbsp; (Authorised Sign.)</td> </tr>")

        htmlFile.WriteLine("</table><Center></Center></body></html>")
        Finally
        ' Close flushes the buffered text, so the file is complete on disk before FrmBrowser is
        ' shown below.
        htmlFile.Close()
        End Try
        ' Once the writer is closed, the shared data set is disposed and reset, so nothing is read
        ' from ds5 after this point in this routine.
        ds5.Dispose()
        ds5.Reset()
        ' The shared file-name field is set to the path just written before FrmBrowser is shown,
        ' so keep that order if either line moves.
        iERepoFileName = "C:\Temp1\Inv001.html"
        FrmBrowser.Show()
        ds5_reset("PrtyDtl")
        ds5_reset("ItmDtl")
        ds5_reset("AmtDtl")
    End Sub


End Class
End Namespace
