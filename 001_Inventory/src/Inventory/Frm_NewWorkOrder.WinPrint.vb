' Turns one work order entry into a printable HTML page and hands that page to the browser form.
' Win_Print runs four queries into named tables of the shared ds5 dataset and checks that line
' items and company details came back. It then streams the page from top to bottom: company
' header, party block, line-item grid with page breaks, filler rows, total, numbered terms and the
' signature line. The shared counter Pline tracks printed lines and decides where page breaks and
' padding fall. It is reset at the start, so each print ignores its earlier value. Every exit path
' calls ds5_reset for the four table names.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the work order for the entry number in txtcode as an HTML file at
    ''' C:\Temp1\WorkOrder1.html, stores that path in iERepoFileName and shows FrmBrowser. If the
    ''' entry has no line items or the branch no company row, it only shows "No Data Found.".
    ''' </summary>
    Private Sub Win_Print()

        Dim CCnt, PathPos As Integer
        Dim TotQCut As Double
        ' Pline is not declared in this method, so it is state outside it. Resetting it to 1 makes
        ' each print count lines afresh. Each header row below adds one or two to it, and its
        ' value later decides the page breaks and the padding.
        Pline = 1
        PathPos = 1
        ' REcInPage only sizes CompAdd. The page-break and padding limits further down are the
        ' fixed numbers 41 and 44, not this value.
        Dim REcInPage As Integer = 60
        Dim HdPrinted As Boolean
        Dim Z As Integer = 0
        Dim CompAdd(REcInPage) As String
        Dim J As Integer
        Dim Fs As System.IO.StreamWriter = Nothing
        HdPrinted = False

        Try
            ds5_reset("CompDtl")
            ds5_reset("PrtyDtl")
            ds5_reset("ItmDtl")
            ds5_reset("AmtDtl")

            Dim sSql As String
            ' Val reads the leading number of the text box, so "12abc" becomes "12" and text with
            ' no leading digits becomes "0". The result is spliced unquoted into the three entry
            ' queries below.
            Dim sEntNo As String = CStr(Val(txtcode.Text))
            ' Single quotes in branchno are doubled so the value stays inside its SQL string
            ' literal. Only the first returned company row is used below.
            sSql = "SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2,GstNo,GstDt, CstNo, CstDt,STxNo FROM MstCmp where CmpNo='" & Replace(branchno, "'", "''") & "'"
            fillds(sSql, "CompDtl", "")

            ' The party query has no IsEditDel filter, unlike the item and terms queries. Its
            ' column order matters, because the continuation header reads EntNo, OrderNo and
            ' OrderDT by positions 0, 1 and 2.
            sSql = "SELECT TrnTender.EntNo, TrnTender.OrderNo, TrnTender.OrderDT, MstLedger.LedNmE, MstLedger.Address1, MstLedger.Address2, MstLedger.City, MstLedger.District, MstLedger.Phone, MstLedger.Mobile, MstLedger.Email, MstLedger.GstNo, MstLedger.GstDt, MstLedger.CstNo, MstLedger.CstDt, MstLedger.PanNo,MstLedger.Other5 FROM TrnTender INNER JOIN MstLedger ON TrnTender.CdLed = MstLedger.CdLed WHERE (TrnTender.EntNo = " & sEntNo & ")"
            fillds(sSql, "PrtyDtl", "")

            ' Items are joined only to MstGen rows whose MstName is DEPARTMENT, and only for
            ' entries whose IsEditDel is 'C'. Any other entry returns no items and takes the "No
            ' Data Found." branch. Totamt comes from the header table, so every item row carries
            ' the same total.
            sSql = " SELECT TrnTenderL.NmOWork, TrnTenderL.Unit, TrnTenderL.Qty, TrnTenderL.Rate, TrnTenderL.Amount, MstGen.Name, TrnTender.Totamt FROM TrnTender INNER JOIN TrnTenderL ON TrnTender.Entno = TrnTenderL.Entno INNER JOIN  MstGen ON TrnTender.CdDepartment = MstGen.MstID WHERE (MstGen.MstName = 'DEPARTMENT') AND (TrnTender.IsEditDel = 'C') and (TrnTender.EntNo = " & sEntNo & ")"
            fillds(sSql, "ItmDtl", "")

            ' T1 to T10 are the ten terms-and-conditions texts, printed two per row near the end
            ' of the page.
            sSql = " SELECT     T1, T2, T3, T4, T5, T6, T7, T8, T9, T10 FROM TrnTender WHERE TrnTender.EntNo = " & sEntNo & " AND TrnTender.IsEditDel = 'C'"
            fillds(sSql, "AmtDtl", "")

            ' Only the line-item and company tables are checked for rows. PrtyDtl and AmtDtl are
            ' read at Rows(0) below without a check, so an empty one throws and lands in the Catch.
            If ds5.Tables("ItmDtl").Rows.Count = 0 OrElse ds5.Tables("CompDtl").Rows.Count = 0 Then
                MsgBox("No Data Found.")
            Else
                CCnt = ds5.Tables(0).Rows.Count
                Dim sPages As String = CStr((ds5.Tables("CompDtl").Rows.Count + REcInPage) / REcInPage)
                If sPages > 1 Then
                    Dim sp As String, EPos As Integer
                    sp = sPages
                    EPos = InStr(".", sPages)
                    Dim SU As String = Mid(sp, 1, EPos.ToString.Length)
                    ReDim CompAdd(REcInPage + ds5.Tables("CompDtl").Rows.Count + ((CInt(SU) + 1) * 5))
                Else
                    ReDim CompAdd(REcInPage + ds5.Tables(0).Rows.Count)
                End If

                ' This path is fixed and is overwritten on every print. If C:\Temp1 does not
                ' exist, the constructor throws and the Catch ends the print with a message.
                Fs = New System.IO.StreamWriter("C:\Temp1\WorkOrder1.html")
                ' The head block writes a doctype, a title and several style blocks. The p rule
                ' gives item cells 7pt Arial with tight margins, and lbl, digit and lblHead are
                ' the classes the body cells use.
                Fs.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.1//EN"" ""http://www.w3.org/TR/xhtml11/DTD/xhtml11.dtd"">")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<head>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<title>PO Printing</title>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<style type  = 'text/css'>")
                Fs.WriteLine("p{ ")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:7pt;")
                Fs.WriteLine("margin-top: 1;")
                Fs.WriteLine("margin-bottom:1;")
                Fs.WriteLine("}")
                Fs.WriteLine("h3{")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:8pt;")
                Fs.WriteLine("Font-weight : bold;")
                Fs.WriteLine("}")
                Fs.WriteLine("h4{")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:10pt;")
                Fs.WriteLine("}")
                Fs.WriteLine("</style>")
                Fs.WriteLine("<style type  = 'text/css'>")
                Fs.WriteLine(".lbl{ ")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:7pt;")
                Fs.WriteLine("color :Blue ;")
                Fs.WriteLine("}")
                Fs.WriteLine("</style>")
                Fs.WriteLine("<style type  = 'text/css'>")
                Fs.WriteLine(".tm{ ")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:7pt;")
                Fs.WriteLine("}")
                Fs.WriteLine("</style>")
                Fs.WriteLine("<style type  = 'text/css'>")
                Fs.WriteLine(".digit{ ")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:7pt;")
                Fs.WriteLine("color :Blue ;")
                Fs.WriteLine("}")
                Fs.WriteLine(" .lblHead{")
                Fs.WriteLine(" font-family:Arial;")
                Fs.WriteLine(" font-size:10pt; ")
                Fs.WriteLine(" }")
                Fs.WriteLine("</style>")
                Fs.WriteLine("<style type  = 'text/css'>")
                Fs.WriteLine(".Header{ ")
                Fs.WriteLine("font-family:Arial;")
                Fs.WriteLine("font-size:10pt;")
                Fs.WriteLine("}")
                Fs.WriteLine("</style>")

                HdPrinted = False
                ' HdPrinted chooses between two tax layouts. Orders dated after the fixed cutoff
                ' get one GSTIN line each for the company and the party. Older orders get Tin and
                ' CST lines with their dates. CDate throws on a null or unparseable OrderDT, which
                ' sends the whole print to the Catch.
                If CDate(ds5.Tables("PrtyDtl").Rows(0)("OrderDT")) > CDate("30 Jun 2017") Then
                    HdPrinted = True
                End If

                Fs.WriteLine("</head>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<body style=""font-variant: normal"">")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Fs.WriteLine("<table style=""width: 635px"">")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' The company name and both address lines are centred across the two columns. Each
                ' of these three rows adds two to Pline, so the header counts as taller than a
                ' plain row.
                Fs.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""center"" ><b>" & ds5.Tables("CompDtl").Rows(0)("CmpNme") & "</b></td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Pline = Pline + 1

                Fs.WriteLine("<tr><td colspan ='2' class =""lblHead""  align =""center"" >" & ds5.Tables("CompDtl").Rows(0)("Add1") & "</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Pline = Pline + 1

                Fs.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center"" >" & ds5.Tables("CompDtl").Rows(0)("Add2") & "</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Pline = Pline + 1

                If HdPrinted = True Then
                    ' In the GSTIN layout the company number comes from the sTxNo column, not
                    ' GstNo. DataRow column names are matched without regard to case, so "sTxNo"
                    ' finds STxNo.
                    Fs.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b>E Mail  : </b>" & ds5.Tables("CompDtl").Rows(0)("Email") & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>GSTIN :</b> " & ds5.Tables("CompDtl").Rows(0)("sTxNo") & "</td> </tr>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                Else
                    ' The older layout writes two rows: Tin with GstNo and Gstdt, then CST with
                    ' CstNo and CstDt. This leaves Pline one higher than the GSTIN layout does.
                    Fs.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b>E Mail  : </b>" & ds5.Tables("CompDtl").Rows(0)("Email") & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>Tin No :</b> " & ds5.Tables("CompDtl").Rows(0)("GstNo") & "<b>&nbsp;&nbsp;Date :</b> " & ds5.Tables("CompDtl").Rows(0)("Gstdt") & "</td> </tr>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                    Fs.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""></td><td class ='lblHead' style='width: 385px' align='Right'><b>CST No :</b> " & ds5.Tables("CompDtl").Rows(0)("CstNo") & "<b>&nbsp;&nbsp;Date :</b> " & ds5.Tables("CompDtl").Rows(0)("CstDt") & "</td> </tr>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                End If

                ' The Work Order title is the last row of the company header table. The bordered
                ' table that follows holds the party block.
                Fs.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center""  style=""height: 17px""><u><b>Work Order</b></u></td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("</table>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' In the party block the addressee sits on the left, with the order number and
                ' date on the right of the first two rows.
                Fs.WriteLine("<tr><td align=""left"" class =""lblHead"" colspan =""2""   style="" width: 267px"">To,</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' "Lednme" resolves to the LedNmE column through case-insensitive lookup.
                Fs.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px"">" & ds5.Tables("PrtyDtl").Rows(0)("Lednme") & "</td><td align =""left"" class =""lblHead""  style="" height: 16px; width: 200px;"">Order No    : - " & " " & ds5.Tables("PrtyDtl").Rows(0)("OrderNo") & "</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px;"">" & ds5.Tables("PrtyDtl").Rows(0)("Address1") & "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">Date   : - &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("OrderDt") & "</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" & ds5.Tables("PrtyDtl").Rows(0)("Address2") & "&nbsp " & ds5.Tables("PrtyDtl").Rows(0)("City") & " </td> </tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<tr><td align=""left"" class =""lblHead""  colspan=""2"">Mobile No: - " & ds5.Tables("PrtyDtl").Rows(0)("Mobile") & " &nbsp;&nbsp;</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                If HdPrinted = True Then
                    ' The party GSTIN is read from Other5. The older layout instead reads the
                    ' party's GstNo and GstDt for its Tin line.
                    Fs.WriteLine(" <tr><td class =""lblHead"" style=""width: 250px"" align=""Left"">GSTIN   : &nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("Other5") & "</td>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                Else
                    Fs.WriteLine(" <tr><td class =""lblHead"" style=""width: 250px"" align=""Left"">Tin No. : &nbsp;&nbsp;" & ds5.Tables("PrtyDtl").Rows(0)("GstNo") & "&nbsp;&nbsp;Date : " & ds5.Tables("PrtyDtl").Rows(0)("GstDt") & "</td>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                    Fs.WriteLine(" <tr><td class =""lblHead"" style=""width: 250px"" align=""Left"">CST No. : " & ds5.Tables("PrtyDtl").Rows(0)("CstNo") & "&nbsp;&nbsp;Date : " & ds5.Tables("PrtyDtl").Rows(0)("CstDt") & "</td>")
                    PathPos = PathPos + 1
                    Pline = Pline + 1
                End If
                ' The PAN row is written in both layouts and adds one more to Pline.
                Fs.WriteLine("<tr><td class =""lblHead"" colspan =""2""  >PAN Number : " & ds5.Tables("PrtyDtl").Rows(0)("PanNo") & "</td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("</table>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' The item grid table stays open through the rows, the padding and the total, and
                ' is closed after the total. A page break closes it and opens a fresh one.
                Fs.WriteLine("<table style=""width: 635px; height: 0px; border-bottom: black thin Solid;"">")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' This column header row is written once here and again after each page break.
                Fs.WriteLine("<tr>")
                Fs.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid;""><h3>#</h3></td>")
                Fs.WriteLine("<td align=""left"" style=""width: 800px; border-bottom: black thin Solid;""><h3>Name Of Work</h3></td>")
                Fs.WriteLine("<td align=""left"" style=""width: 100px; border-bottom: black thin Solid;""><h3>&nbsp;Unit</h3></td>")
                Fs.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid;""><h3>Qty</h3></td>")
                Fs.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid;""><h3>Rate</h3></td>")
                Fs.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid;""><h3>Amount</h3></td>")

                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                ' At this point Pline is 28 in the GSTIN layout and 30 in the older one, counting
                ' from the reset to 1.
                Pline = Pline + 1

                TotQCut = 0
                ' Starting at 28, rows Y = 0 to 12 fit and the first break comes before Y = 13.
                ' Starting at 30, eleven rows fit. After a break Pline restarts at 12, so each
                ' later page takes 29 rows, while Pline runs from 12 to 40, before the next break.
                For Y As Integer = 0 To ds5.Tables("ItmDtl").Rows.Count - 1

                    ' A "Contd..." break is written before any row once Pline has reached 41.
                    If Pline >= 41 Then
                        PathPos = PathPos + 1
                        Pline = Pline + 1
                        Fs.WriteLine("</table>")

                        Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        ' Z is printed before it is incremented, so the first break shows 0, the
                        ' second 1, and so on. Str puts a leading space before a non-negative
                        ' number.
                        Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(Z) & " Contd...")
                        ' The empty paragraph with page-break-after forces a new printed page when
                        ' the browser prints the file.
                        Fs.WriteLine("<p style = page-break-after:always> </p>")
                        PathPos = PathPos + 1
                        Pline = Pline + 1
                        Z = Z + 1
                        PathPos = PathPos + 1
                        ' Pline restarts at 7 rather than 1. The five writes below raise it to 12,
                        ' which is the count a continuation page starts from.
                        Pline = 7

                        Fs.WriteLine("<table style=""width: 635px; height: 0px; border-bottom: black thin Solid;"">")
                        PathPos = PathPos + 1
                        Pline = Pline + 1

                        ' The continuation header reads PrtyDtl by column position. ItemArray
                        ' entries 0, 1 and 2 are EntNo, OrderNo and OrderDT in the SELECT order,
                        ' so reordering that query changes what prints here.
                        Fs.WriteLine("<tr><td align =""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" & "PO No    : -  " & ds5.Tables("PrtyDtl").Rows(0).ItemArray(0).ToString & "-" & ds5.Tables("PrtyDtl").Rows(0).ItemArray(1).ToString & "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">Date   : - " & ds5.Tables("PrtyDtl").Rows(0).ItemArray(2) & "</td></tr>")
                        PathPos = PathPos + 1
                        Pline = Pline + 1

                        Fs.WriteLine("</table>")
                        PathPos = PathPos + 1
                        Pline = Pline + 1

                        Fs.WriteLine("<table style=""width: 635px;"">")
                        PathPos = PathPos + 1
                        Pline = Pline + 1

                        Fs.WriteLine("<tr>")
                        Fs.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid""><h3>#</h3></td>")
                        Fs.WriteLine("<td align=""left"" style=""width: 800px; border-bottom: black thin Solid""><h3>Name Of Work</h3></td>")
                        Fs.WriteLine("<td align=""left"" style=""width: 100px; border-bottom: black thin Solid""><h3>&nbsp;Unit</h3></td>")
                        Fs.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Qty</h3></td>")
                        Fs.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid""><h3>Rate</h3></td>")
                        Fs.WriteLine("<td align=""right"" style=""width: 200px; border-bottom: black thin Solid""><h3>Amount</h3></td>")
                        Fs.WriteLine("</tr>")
                        PathPos = PathPos + 1
                        Pline = Pline + 1
                    End If


                    Fs.WriteLine("<tr>")
                    ' The serial number is Y + 1 and keeps counting across page breaks.
                    Fs.WriteLine("<td align=""left"" style=""width: 15px""><p>" & (Y + 1).ToString & "</p></td>")
                    Fs.WriteLine("<td align=""left"" style=""width: 400px""><p>" & ds5.Tables("ItmDtl").Rows(Y)("nmowork") & "</p></td>")
                    Fs.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" & ds5.Tables("ItmDtl").Rows(Y)("Unit") & "</p></td>")
                    ' VB6.Format with "0.00" gives two decimals, so a quantity of 12.5 prints as
                    ' 12.50. Rate and Amount below use the same format.
                    Fs.WriteLine("<td align=""right"" style=""width: 65px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(Y)("Qty"), "0.00") & "</p></td>")
                    Fs.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(Y)("Rate"), "0.00") & "</p></td>")
                    Fs.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(Y)("Amount"), "0.00") & "</p></td></tr>")

                    PathPos = PathPos + 1
                    Pline = Pline + 1
                Next

                ' Padding fills the grid to a fixed height. The For bounds are fixed when the loop
                ' starts, so it writes 44 − Pline + 1 blank rows. With one item in the GSTIN
                ' layout Pline is 29, which gives 16 blank rows and leaves Pline at 45. After a
                ' page break the padding uses the count from the last page. At 44 or more, no rows
                ' are added.
                If Pline < 44 Then
                    For j = Pline To 44
                        Fs.WriteLine("<tr><td class =""lblHead"" >&nbsp</td></tr>")
                        PathPos = PathPos + 1
                        Pline = Pline + 1
                    Next
                End If

                ' The total is read from the first item row, since Totamt repeats on every row.
                ' The same two-decimal string is passed to ks002Lib.NumToText for the wide left
                ' cell and printed as digits in the right cell.
                Fs.WriteLine("<tr><td class =""lbl"" colspan =""5""  style=""width: 500px; height: 14px; border-top: black thin Solid""><b>Total Amount : </b> " & ks002Lib.NumToText(VB6.Format(ds5.Tables("ItmDtl").Rows(0)("totamt"), "0.00")) & "</td><td class =""digit""  align=""right"" style="" width: 200px;height: 14px; border-top: black thin Solid"" colspan =""2""><p>" & VB6.Format(ds5.Tables("ItmDtl").Rows(0)("totamt"), "0.00") & "</p></td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("</table>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' The terms heading adds two to Pline, like the company header rows.
                Fs.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""left"" ><b>Terms And Conditions:-</b></td></tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1
                Pline = Pline + 1

                ' Each of the five rows pairs an odd-numbered term with the next even one. A term
                ' whose text is empty or null is skipped, because DBNull.ToString returns an empty
                ' string. The tr itself is always written, so two empty terms leave an empty row.
                Fs.WriteLine(" <tr>")
                If ds5.Tables("AmtDtl").Rows(0)("T1").ToString <> "" Then
                    Fs.WriteLine("<td class =""lblHead"" style=""width: 300px"" align=""Left""><b> 1.  </b>" & ds5.Tables("AmtDtl").Rows(0)("T1") & "</td>")
                End If
                If ds5.Tables("AmtDtl").Rows(0)("T2").ToString <> "" Then
                    Fs.WriteLine("<td class ='lblHead' style='width: 385px' align='left'><b>&nbsp;2.</b> " & ds5.Tables("AmtDtl").Rows(0)("T2") & "</td>")
                End If
                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine(" <tr>")
                If ds5.Tables("AmtDtl").Rows(0)("T3").ToString <> "" Then
                    Fs.WriteLine("<td class =""lblHead"" style=""width: 300px"" align=""Left""><b> 3.  </b>" & ds5.Tables("AmtDtl").Rows(0)("T3") & "</td>")
                End If
                If ds5.Tables("AmtDtl").Rows(0)("T4").ToString <> "" Then
                    Fs.WriteLine("<td class ='lblHead' style='width: 385px' align='left'><b>&nbsp;4.</b> " & ds5.Tables("AmtDtl").Rows(0)("T4") & "</td>")
                End If
                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine(" <tr>")
                If ds5.Tables("AmtDtl").Rows(0)("T5").ToString <> "" Then
                    Fs.WriteLine("<td class =""lblHead"" style=""width: 300px"" align=""Left""><b> 5.  </b>" & ds5.Tables("AmtDtl").Rows(0)("T5") & "</td>")
                End If
                If ds5.Tables("AmtDtl").Rows(0)("T6").ToString <> "" Then
                    Fs.WriteLine("<td class ='lblHead' style='width: 385px' align='left'><b>&nbsp;6.</b> " & ds5.Tables("AmtDtl").Rows(0)("T6") & "</td>")
                End If
                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine(" <tr>")
                If ds5.Tables("AmtDtl").Rows(0)("T7").ToString <> "" Then
                    Fs.WriteLine("<td class =""lblHead"" style=""width: 300px"" align=""Left""><b> 7.  </b>" & ds5.Tables("AmtDtl").Rows(0)("T7") & "</td>")
                End If
                If ds5.Tables("AmtDtl").Rows(0)("T8").ToString <> "" Then
                    Fs.WriteLine("<td class ='lblHead' style='width: 385px' align='left'><b>&nbsp;8.</b> " & ds5.Tables("AmtDtl").Rows(0)("T8") & "</td>")
                End If
                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine(" <tr>")
                If ds5.Tables("AmtDtl").Rows(0)("T9").ToString <> "" Then
                    Fs.WriteLine("<td class =""lblHead"" style=""width: 300px"" align=""Left""><b> 9.  </b>" & ds5.Tables("AmtDtl").Rows(0)("T9") & "</td>")
                End If
                If ds5.Tables("AmtDtl").Rows(0)("T10").ToString <> "" Then
                    Fs.WriteLine("<td class ='lblHead' style='width: 385px' align='left'><b>10.</b> " & ds5.Tables("AmtDtl").Rows(0)("T10") & "</td>")
                End If
                Fs.WriteLine("</tr>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("</table>")
                PathPos = PathPos + 1
                Pline = Pline + 1

                Fs.WriteLine("<table style=""width: 635px"">")
                PathPos = PathPos + 1
                Pline = Pline + 1

                ' The closing block holds fixed text, a blank row and the signature row. "Prepared
                ' By" sits on the left and "Authorised Sign." is pushed to the right with
                ' non-breaking spaces.
                Fs.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; font-weight:bold"">")
                Fs.WriteLine("This is a computer generated printout,Hence no require speciman Signature.")
                Fs.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; "">&nbsp;</td></tr>")

                Fs.WriteLine("<tr><td class =""lblHead""  style="" height: 18px; border-bottom:black thin solid;width: 635px;"">&nbsp; &nbsp; &nbsp; &nbsp; (Prepared By) &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                Fs.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp;&nbsp; (Authorised Sign.)</td> </tr>")
                Fs.WriteLine("</table><Center></Center></body></html>")
                ' The writer is closed before the path is stored and the browser form is shown, so
                ' the file is complete on disk when FrmBrowser opens.
                Fs.Close()

                ' Reset removes every table and relation from ds5, so on this path nothing from
                ' the print stays in the shared dataset.
                ds5.Dispose()
                ds5.Reset()

                ' This literal must match the one passed to the StreamWriter above. Changing one
                ' means changing the other.
                iERepoFileName = "C:\Temp1\WorkOrder1.html"

                FrmBrowser.Show()
            End If

            ' These calls run after both the printed outcome and the "No Data Found." outcome.
            ds5_reset("CompDtl")
            ds5_reset("PrtyDtl")
            ds5_reset("ItmDtl")
            ds5_reset("AmtDtl")
        Catch ex As Exception
            ' Closing the writer releases the file so the next print can overwrite it. Whatever
            ' was written before the error stays in the file, and the user sees only the exception
            ' text.
            If Fs IsNot Nothing Then Fs.Close()
            MsgBox(ex.Message)
            ' These mirror the calls on the normal path, so a failed print still passes all four
            ' table names to ds5_reset before the next print.
            ds5_reset("CompDtl")
            ds5_reset("PrtyDtl")
            ds5_reset("ItmDtl")
            ds5_reset("AmtDtl")
        End Try

    End Sub


End Class

End Namespace
