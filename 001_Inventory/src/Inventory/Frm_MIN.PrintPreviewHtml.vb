' Builds a printable Material Inward Note as an HTML file for the entry number in txtcode and the
' branch in branchno, then opens it in FrmBrowser. Data comes from SQL Server through the
' form-level adapter into four datasets: company details, MIN header rows (with purchase-order and
' indent references when cmbtype is "Purchase Order"), item lines, and tax data looked up through
' the commodity in cmbcomd. The title, header rows, item table, totals and signature line are then
' streamed out in that order. The form-level Pline counter tracks rows written, so the final item
' can be moved onto a second page and short notes can be padded. Any exception ends in a message
' box showing the exception text.
Imports System.Data.SqlClient
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
    Partial Public Class Frm_MIN
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Reads txtcode, cmbtype, cmbcomd, mtbmindate and branchno from the form and reuses the
        ''' form's shared connection cn, adapter adp and datasets, which is why each dataset is
        ''' Reset before its Fill. Exits without writing anything when the commodity is not found or
        ''' the MIN has no item lines.
        ''' </summary>
        Public Sub PrintPreviewHtml()
            Try

                Dim lint As Integer = 0
                ' Pline is form-level. It counts the report rows written and drives both the
                ' page-break test in the item loop and the blank-row padding after it, so it is
                ' zeroed here and again once the file is complete.
                Pline = 0
                Dim page As Integer = 1
                Dim PicRows As Integer = 50
                Dim picarr1() As String
                ReDim picarr1(PicRows)

                sql = "update TrnMinl set Approvedqty='0' where Approvedqty is NULL"
                cmd1 = New SqlCommand(sql, cn)
                cn.Close()

                ' Company details for the branch. Only column 0 (CmpNme) is printed, as the
                ' centred title, and a branch with no MstCmp row makes the title line throw into
                ' the Catch.
                adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@branchno", cn)
                adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno)
                dsCname.Reset()
                adp.Fill(dsCname, "Cmpny")

                ' Both queries return the same 19 columns in the same order (Series, CdMINNo,
                ' MINDt, ChlnNo, ChlnDt, PO series/no/date, indent series/no/date, BillNo, BillDt,
                ' GetEntNo, GetEntDt, TransNm, VehicleNo, LRNo, Amt), so the header code below can
                ' read ds by position whichever branch ran.
                If cmbtype.Text = "Purchase Order" Then
                    ' Goes MIN to MIN lines to purchase order through TrnMINL.POEntNo, and reaches
                    ' the indent through TrnPOL1 with a right outer join, so a PO without an
                    ' indent still yields a row with null indent columns. DISTINCT gives one row
                    ' per distinct PO/indent pair, so a MIN spanning several orders returns
                    ' several rows. Only this branch excludes MINType 'D'.
                    adp = New SqlDataAdapter("SELECT DISTINCT a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, c.Series AS PoSeries, c.CdPoNo, c.PODate, e.Series AS IndSeries, e.CdIndNo, e.IndDate,  a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM dbo.TrnIndent e INNER JOIN dbo.TrnPOL1 d ON e.EntNo = d.IndentEntno RIGHT OUTER JOIN dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo INNER JOIN dbo.TrnPurchaseOrder c ON b.POEntNo = c.EntNo ON d.EntNo = c.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @branchno) AND (a.EntNo = @entno) AND a.MINType <> 'D'", cn)
                    adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno)
                    adp.SelectCommand.Parameters.AddWithValue("@entno", txtcode.Text)
                    cmd = New SqlCommand("SELECT DISTINCT a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, c.Series AS PoSeries, c.CdPoNo, c.PODate, e.Series AS IndSeries, e.CdIndNo, e.IndDate,  a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo INNER JOIN dbo.TrnPurchaseOrder c ON b.POEntNo = c.EntNo INNER JOIN dbo.TrnPOL1 d ON c.EntNo = d.EntNo INNER JOIN dbo.TrnIndent e ON d.IndentEntno = e.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @branchno) AND (a.EntNo = @entno) AND a.MINType <> 'D'", cn)
                    cmd.Parameters.AddWithValue("@branchno", branchno)
                    cmd.Parameters.AddWithValue("@entno", txtcode.Text)
                    ds.Reset()
                    adp.Fill(ds, "TrnMIN")
                Else
                    ' Non-PO inward notes get empty literals in the PO and indent positions, which
                    ' later turns both reference lines into "Direct".
                    adp = New SqlDataAdapter("SELECT DISTINCT  a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, '' AS poseries, '' AS CdPoNo, '' AS PodATE, '' AS IndSeries, '' AS CdIndnO, '' AS iNDEDATE,a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM  dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @branchno) AND a.EntNo = @entno", cn)
                    adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno)
                    adp.SelectCommand.Parameters.AddWithValue("@entno", txtcode.Text)
                    ds.Reset()
                    adp.Fill(ds, "TrnMIN")
                End If

                ' Item lines in TrnMINL.Autono order, with the purchase unit name taken from
                ' MstGen entries of type UNIT; a line whose CdPurUnit has no such entry drops out
                ' through the inner join. Positions used later: 0 item name, 2 challan qty, 3
                ' received, 4 approved, 6 rate, 7 amount, 8 ItemNo, 10 MstItm.Unit. Rejct at 5 is
                ' RecdQty minus Approvedqty.
                adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name AS Unit, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.RecdQty - dbo.TrnMINL.Approvedqty AS Rejct, dbo.TrnMINL.Rate, dbo.TrnMINL.Amount, dbo.MstItm.ItemNo, dbo.TrnMINL.UnitQty, dbo.MstItm.Unit AS Unit FROM dbo.TrnMIN INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdPurUnit = dbo.MstGen.MstID WHERE (dbo.TrnMIN.EntNo = @entno) AND (dbo.TrnMIN.Branchno = @branchno) AND  (dbo.TrnMIN.IsEditDel = 'C') and (dbo.TrnMINL.IsEditDel = 'C') and (dbo.MstGen.MstName = 'UNIT') order by dbo.TrnMINL.Autono", cn)
                adp.SelectCommand.Parameters.AddWithValue("@entno", txtcode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno)
                dset.Reset()
                adp.Fill(dset, "TrnMINL")
                cn.Close()

                cn.Open()
                ' Resolves the commodity chosen in cmbcomd to its MstGen id of type COMMODITY; the
                ' Mstid ordering means the lowest id is read first when the name repeats.
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                Dim trnpono As Integer
                ' When no commodity matches, the method leaves here silently, before any file is
                ' written or the browser is shown.
                If dr.Read Then
                    trnpono = dr.GetInt32(0)
                Else
                    Exit Sub
                End If
                cn.Close()
                Dim MIDt As String
                ' mtbmindate is a masked box, so an untouched date reads as the bare mask "/  /"
                ' and gives an empty MIDt. Otherwise the date is reformatted as two-digit day,
                ' three-letter month and four-digit year; text that is not a date throws into the
                ' Catch.
                If mtbmindate.Text.Trim = "/  /" Then
                    MIDt = ""
                Else
                    MIDt = Convert.ToString(Format(Convert.ToDateTime(mtbmindate.Text), "dd/MMM/yyyy"))
                End If

                ' Tax layout for the commodity: the inner query picks the single MstComTax entry
                ' with the latest EffDt not after the MIN date, and that entry's MstTaxFeild rows
                ' come back in DOrder, with TaxName1 as tname and Taxper1 as ReportString.
                Dim sqlTax As String = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " & _
                             " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
                             " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = '" & Convert.ToString(trnpono) & "'  AND Effdt <= '" & MIDt & "'" & _
                             " ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "
                adp = New SqlDataAdapter(sqlTax, cn)
                dsetV.Reset()
                adp.Fill(dsetV, "TrnV")

                ' Tax percentage and amount pairs stored on the MIN header itself, filtered by
                ' entry, branch and IsEditDel 'C' like the other header queries.
                adp = New SqlDataAdapter("SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6,Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Ta13, Tp13, Tp14, Ta14 FROM dbo.TrnMIN A WHERE (EntNo = @entno) AND (Branchno = @branchno) AND  (IsEditDel = 'C')", cn)
                adp.SelectCommand.Parameters.AddWithValue("@entno", txtcode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno)

                dsetVatDet.Reset()
                adp.Fill(dsetVatDet, "VatDet")

                ' An entry with no item lines stops here with a message, again before the output
                ' file is created.
                If dset.Tables(0).Rows.Count = 0 Then
                    MsgBox("No Data Found.")
                    Exit Sub
                Else
                    ' Kept for the item loop, where it identifies the last item row for the
                    ' page-break test.
                    Dim TrnMINRowNo As Integer = dset.Tables(0).Rows.Count
                    Dim Page1Rows As String = dset.Tables(0).Rows.Count + dsetVatDet.Tables(0).Rows.Count + PicRows
                    Dim Strpage As String = Page1Rows / 50
                    If Strpage > 1 Then 'Must Be Grater Than page.
                        Dim leftstr1 As String = Strpage
                        Dim leftstr As String = Mid$(leftstr1, 1, InStr(".", leftstr1).ToString.Length)
                        ReDim picarr1(PicRows + dset.Tables(0).Rows.Count + ((CInt(leftstr) + 1) * 4))
                    Else
                        ReDim picarr1(PicRows + dset.Tables(0).Rows.Count)
                    End If
                    ' The report always goes to the same fixed path and overwrites any earlier
                    ' file; the C:\Temp1 folder must already exist, or the constructor throws into
                    ' the Catch. The Using block disposes the writer even when a later line
                    ' throws, which leaves a partial file.
                    Using sw As New StreamWriter("C:\Temp1\Min Detailhtml.html")
                    ' The style blocks that follow set the fonts for item cells (p), column
                    ' headings (h3) and the lbl, digit and lblHead classes used by the title,
                    ' header rows and totals.
                    sw.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sw.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
                    sw.WriteLine("<head>  <title>MIN Report</title>")
                    sw.WriteLine("<style type  = 'text/css'>")
                    sw.WriteLine("p{ ")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:7pt;")
                    sw.WriteLine("margin-top: 1;")
                    sw.WriteLine("margin-bottom:1;")
                    sw.WriteLine("}")
                    sw.WriteLine("h3{")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:8pt;")
                    sw.WriteLine("Font-weight : bold;")
                    sw.WriteLine("}")
                    sw.WriteLine("h4{")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:10pt;")
                    sw.WriteLine("}")
                    sw.WriteLine("</style>")

                    'css
                    sw.WriteLine("<style type  = 'text/css'>")
                    sw.WriteLine(".lbl{ ")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:7pt;")
                    sw.WriteLine("color :Blue ;")
                    sw.WriteLine("}")
                    sw.WriteLine("</style>")

                    'css
                    sw.WriteLine("<style type  = 'text/css'>")
                    sw.WriteLine(".digit{ ")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:7pt;")
                    sw.WriteLine("color :Blue ;")
                    sw.WriteLine("}")
                    sw.WriteLine("</style>")


                    sw.WriteLine("<style type  = 'text/css'>")
                    'css
                    sw.WriteLine(".Header{ ")
                    sw.WriteLine("font-family:Arial;")
                    sw.WriteLine("font-size:10pt;")
                    sw.WriteLine("}")
                    sw.WriteLine(" .lblHead{")
                    sw.WriteLine(" font-family:Arial;")
                    sw.WriteLine(" font-size:10pt; ")
                    sw.WriteLine(" }")
                    sw.WriteLine("</style>")

                    sw.WriteLine("</head>")
                    sw.WriteLine("<body>")
                    ' Outer single-column table. Every section below is one of its rows, and the
                    ' header and item sections are tables nested inside those rows, 635px wide.
                    sw.WriteLine("<table border=""0""  style=""font-family: Courier"">")
                    sw.WriteLine("    <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER""><b>" & dsCname.Tables(0).Rows(0).ItemArray(0) & "</b></td> </tr>")
                    ' Each report row written bumps lint and Pline together; the two title rows
                    ' count as 2.
                    lint += 1
                    Pline += 1
                    sw.WriteLine("    <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>Material Inward Note</strong></span></td> </tr>")
                    lint += 1
                    Pline += 1
                    sw.WriteLine("    <tr> <td style=""width: 635px; height: 29px"">")
                    sw.WriteLine("         <table border=""0"" cellpadding=""0"" cellspacing=""0.5"" style=""width: 635px""> ")
                    Dim strDate As String
                    ' Column 2 is MINDt. An empty value leaves the date cell blank; otherwise it
                    ' is shown as day/month/year with two-digit day and month.
                    If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                        strDate = ""
                    Else

                        strDate = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    End If

                    ' The MIN number is printed as series and number joined with a hyphen, e.g.
                    ' series "M" and number 12 give "M-12".
                    sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"" style=""height: 4px"">MIN     No : " & _
                                   ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & " </td> <td class =""lblHead"" align=""right"" style=""height: 4px"">Date : " & strDate & "</td> </tr>")
                    lint += 1
                    Pline += 1

                    Dim strDate1 As String

                    If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                        strDate1 = ""
                    Else

                        strDate1 = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                    End If
                    ' The challan row is left out only when both the challan date and the challan
                    ' number are empty; either one alone is enough to print it.
                    If strDate1 = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"" style=""height: 4px"">Challan No : " & _
                                       ds.Tables(0).Rows(0).ItemArray(3).ToString & " </td> <td class =""lblHead"" align=""right"" style=""height: 4px"">Date : " & strDate1 & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If

                    Dim strText As String = ""
                    Dim strdt As String = ""
                    Dim indeno As String = ""
                    Dim pono As String = ""

                    ' PO and indent references are gathered from every ds row, since DISTINCT may
                    ' return several, whereas all other header fields come from row 0 only.
                    If ds.Tables(0).Rows.Count = 0 Then

                    Else
                        For s As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            ' strdt holds the previous row's indent reference, so only a repeat of
                            ' the immediately preceding indent is skipped; the same indent on
                            ' non-adjacent rows is listed again.
                            If strdt = ds.Tables(0).Rows(s).ItemArray(8).ToString & "-" & ds.Tables(0).Rows(s).ItemArray(9).ToString & "," Then

                            Else

                                strText = strText & ds.Tables(0).Rows(s).ItemArray(8).ToString & "-" & ds.Tables(0).Rows(s).ItemArray(9).ToString & ","
                            End If

                            ' Wrapping both sides in commas makes this a whole-entry match on the
                            ' comma-separated list, so "P-1" is not mistaken for part of "P-12".
                            ' Any earlier occurrence, adjacent or not, is skipped.
                            If ("," & pono).Contains("," & ds.Tables(0).Rows(s).ItemArray(5).ToString & "-" & ds.Tables(0).Rows(s).ItemArray(6).ToString & ",") Then

                            Else

                                pono = pono & ds.Tables(0).Rows(s).ItemArray(5).ToString & "-" & ds.Tables(0).Rows(s).ItemArray(6).ToString & ","
                            End If


                            strdt = ds.Tables(0).Rows(s).ItemArray(8).ToString & "-" & ds.Tables(0).Rows(s).ItemArray(9).ToString & ","

                        Next
                        ' Drops the trailing comma left by the loop, e.g. "I-3,I-4," becomes
                        ' "I-3,I-4". Every row appends at least "-,", so neither string is empty
                        ' here.
                        strText = Mid$(strText, 1, strText.Length - 1)
                        pono = Mid$(pono, 1, pono.Length - 1)
                    End If


                    Dim strDate4 As String

                    ' Column 10 is the indent date. An empty one becomes "-" rather than blank so
                    ' it can be matched together with a "-" reference below.
                    If ds.Tables(0).Rows(0).ItemArray(10).ToString = "" Then
                        strDate4 = "-"
                    Else

                        strDate4 = Format(ds.Tables(0).Rows(0).ItemArray(10), "dd/MM/yyyy")
                    End If
                    ' Empty indent series and number collapse to the single reference "-", as for
                    ' a non-PO note or a PO with no indent. With no indent date either, this
                    ' prints "Indent No : Direct" with date "-"; otherwise the collected list and
                    ' row 0's indent date are printed.
                    If strText = "-" And strDate4 = "-" Then
                        strText = "Direct"
                        strDate4 = "-"
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">Indent  No : " & strText & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate4 & "</td> </tr>")

                        lint += 1
                        Pline += 1
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">Indent  No : " & strText & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate4 & "</td> </tr>")

                        lint += 1
                        Pline += 1
                    End If

                    Dim strDate2 As String
                    If ds.Tables(0).Rows(0).ItemArray(7).ToString = "" Then
                        strDate2 = ""
                    Else

                        strDate2 = Format(ds.Tables(0).Rows(0).ItemArray(7), "dd/MM/yyyy")
                    End If
                    ' Same rule for the purchase order: reference "-" with no PO date prints
                    ' "Direct". Unlike the indent date, an empty PO date stays blank when a
                    ' reference exists.
                    If strDate2 = "" And pono = "-" Then
                        pono = "Direct"
                        strDate2 = "-"
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">P.O.    No : " & _
                                     pono & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate2 & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">P.O.    No : " & _
                                     pono & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate2 & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If

                    Dim strDate22 As String
                    If ds.Tables(0).Rows(0).ItemArray(12).ToString = "" Then
                        strDate22 = ""
                    Else

                        strDate22 = Format(ds.Tables(0).Rows(0).ItemArray(12), "dd/MM/yyyy")
                    End If
                    ' The bill row is skipped only when both BillNo and BillDt are empty. The gate
                    ' entry, transporter/vehicle and LR rows below follow the same all-empty test.
                    If strDate22 = "" And ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">Bill    No : " & _
                                       ds.Tables(0).Rows(0).ItemArray(11).ToString & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate22 & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If
                    Dim strDate444 As String
                    If ds.Tables(0).Rows(0).ItemArray(14).ToString = "" Then
                        strDate444 = ""
                    Else

                        strDate444 = Format(ds.Tables(0).Rows(0).ItemArray(14), "dd/MM/yyyy")
                    End If
                    If strDate444 = "" And ds.Tables(0).Rows(0).ItemArray(13) = "" Then
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">Gate Ent No : " & _
                                       ds.Tables(0).Rows(0).ItemArray(13).ToString & " </td> <td class =""lblHead"" align=""right"">Date : " & strDate444 & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If

                    ' Transporter and vehicle share one row, so it prints if either has a value.
                    If ds.Tables(0).Rows(0).ItemArray(15) = "" And ds.Tables(0).Rows(0).ItemArray(16) = "" Then
                    Else
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">Trans. Name : " & _
                                     ds.Tables(0).Rows(0).ItemArray(15).ToString & " </td> <td class =""lblHead"" align=""right"">Vehicle No : " & ds.Tables(0).Rows(0).ItemArray(16).ToString & "</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If

                    If ds.Tables(0).Rows(0).ItemArray(17) = "" Then
                    Else
                        ' LR number has no date, so the right-hand cell holds only a non-breaking
                        ' space.
                        sw.WriteLine("            <tr> <td class =""lblHead"" align=""left"">LR.     No : " & ds.Tables(0).Rows(0).ItemArray(17).ToString & " </td> <td class =""lblHead"" align=""right"">&NBSP</td> </tr>")
                        lint += 1
                        Pline += 1
                    End If

                    ' Closes the header table and opens the item table. Its heading row uses the
                    ' same nine column widths as each item row, so the columns line up.
                    sw.WriteLine("</table> </td> </tr>")
                    sw.WriteLine("<tr> <td style=""width: 635px"">")
                    sw.WriteLine("<table style=""width: 635px"" >")
                    sw.WriteLine("<tr> <td style=""height: 19px; width: 15px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>#</h3></td>")

                    sw.WriteLine("<td  style=""width: 45px; height: 19px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>ItmNo</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; width: 150px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>ItmName</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; width: 34px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>Unt</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 68px;text-align:right  ; ""><h3>Chal.Qty</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 73px;text-align:right  ; ""><h3>Recd.Qty</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 60px;text-align:right  ; ""><h3>AppQty</h3></td>")

                    sw.WriteLine("<td  style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 60px;text-align:right  ; ""><h3>Rate</h3></td>")
                    sw.WriteLine("<td  style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 80px;text-align:right  ; ""><h3>Amount</h3></td></tr>")
                    lint += 1
                    Pline += 1
                    Dim j As Integer
                    Dim totAmt As Double = 0
                    ' Every row's amount is added into totAmt after the branch, whichever branch
                    ' writes the row.
                    For j = 0 To dset.Tables(0).Rows.Count - 1


                        ' The page-break test fires only on the last item row: if the count has
                        ' reached 45 by then, that final row is moved to a new page. With all
                        ' optional header rows present there are 11 rows before the first item, so
                        ' a 35-item note reaches Pline 45 at its last item and breaks, while a
                        ' 34-item note does not. Earlier rows never break, however many there are.
                        If TrnMINRowNo = j + 1 And Pline >= 45 Then

                            ' Ends the first page: closes the item table, writes the spacer and
                            ' page number with "Contd...", then closes the outer table.
                            sw.WriteLine("</table>")
                            sw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                            sw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                            ' Str prefixes the positive page number with a space, giving " 1
                            ' Contd..." on the first page.
                            sw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(page) & " Contd...")
                            sw.WriteLine("</td> ")
                            sw.WriteLine("</tr> ")
                            sw.WriteLine("</table>")
                            ' The CSS page-break-after on this empty paragraph makes printing
                            ' start a new sheet after it.
                            sw.WriteLine("<p style = page-break-after:always> </p>")
                            lint += 1
                            Pline += 1
                            page += 1
                            lint += 1

                            ' The line count restarts at 7 for the new page. The repeated MIN row,
                            ' column headings, the extra bump below and the carried item add 4 to
                            ' it, giving 11.
                            Pline = 7
                            sw.WriteLine("<table border=""0"" cellpadding=""0"" cellspacing=""0.5"" style=""width: 635px""> ")
                            Dim strDate6 As String
                            ' Only the MIN number and date are repeated on the continuation page;
                            ' the other header rows are not.
                            If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                                strDate6 = ""
                            Else

                                strDate6 = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                            End If
                            sw.WriteLine("<tr> <td class =""lblHead"" align=""left"" style=""height: 4px"">MIN     No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & " </td> <td class =""lblHead"" align=""right"" style=""height: 4px"">Date : " & strDate6 & "</td> </tr>")
                            lint += 1
                            Pline += 1
                            sw.WriteLine("</table> </td> </tr>")
                            sw.WriteLine("<tr> <td style=""width: 635px"">")
                            sw.WriteLine("<table style=""width: 635px"" >")
                            sw.WriteLine("<tr>  <td style=""height: 19px; width: 15px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>#</h3></td>")

                            sw.WriteLine("<td  style=""width: 45px; height: 19px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>ItmNo</h3></td>")
                            sw.WriteLine("<td   style=""height: 19px; width: 150px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>ItmName</h3></td>")
                            sw.WriteLine("<td    style=""height: 19px; width: 34px; border-top: black thin solid; border-bottom: black thin solid;text-align:left ;""><h3>Unt</h3></td>")
                            sw.WriteLine("<td    style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 68px;text-align:right  ; ""><h3>Chal.Qty</h3></td>")
                            sw.WriteLine("<td     style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 73px;text-align:right  ; ""><h3>Recd.Qty</h3></td>")
                            sw.WriteLine("<td   style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 60px;text-align:right  ; ""><h3>AppQty</h3></td>")

                            sw.WriteLine("<td   style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 60px;text-align:right  ; ""><h3>Rate</h3></td>")
                            sw.WriteLine("<td   style=""height: 19px; border-top: black thin solid; border-bottom: black thin solid;width: 80px;text-align:right  ; ""><h3>Amount</h3></td></tr>")
                            lint += 1
                            Pline += 1

                            lint += 1
                            Pline += 1
                            sw.WriteLine("<tr>")

                            ' The carried row is written exactly as the normal branch writes it
                            ' and is numbered j + 1, so numbering continues from the first page.
                            sw.WriteLine("<td style=""height: 15px; width: 15px;text-align:left ""><p>" & CStr(j + 1) & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 45px;text-align:left ""><p>" & dset.Tables(0).Rows(j).ItemArray(8) & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 150px;text-align:left ""><p>" & dset.Tables(0).Rows(j).ItemArray(0) & "</p></td>")

                            sw.WriteLine("<td style=""height: 15px; width: 34px;text-align:left "" ><p>" & dset.Tables(0).Rows(j).ItemArray(10) & "</p></td>")
                            ' Quantities, rate and amount are shown with two decimals, e.g. 12.5
                            ' prints as 12.50.
                            sw.WriteLine("<td style=""height: 15px; width: 68px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(2).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 73px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 60px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(4).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 60px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(6).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 80px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(7).ToString, "0.00") & "</p></td></tr>")
                            lint += 1
                            Pline += 1
                        Else
                            sw.WriteLine("<tr>")
                            sw.WriteLine("<td style=""height: 15px; width: 15px;text-align:left ""><p>" & CStr(j + 1) & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 45px;text-align:left ""><p>" & dset.Tables(0).Rows(j).ItemArray(8) & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 150px;text-align:left ""><p>" & dset.Tables(0).Rows(j).ItemArray(0) & "</p></td>")

                            ' The unit column prints MstItm.Unit at position 10, not the MstGen
                            ' unit name at position 1.
                            sw.WriteLine("<td style=""height: 15px; width: 34px;text-align:left "" ><p>" & dset.Tables(0).Rows(j).ItemArray(10) & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 68px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(2).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 73px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 60px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(4).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 60px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(6).ToString, "0.00") & "</p></td>")
                            sw.WriteLine("<td style=""height: 15px; width: 80px;text-align:right ""><p>" & VB6.Format(dset.Tables(0).Rows(j).ItemArray(7).ToString, "0.00") & "</p></td></tr>")
                            lint += 1
                            Pline += 1
                        End If

                        ' The printed total is the sum of the lines' own Amount values, not the
                        ' header Amt column in ds.
                        totAmt += dset.Tables(0).Rows(j).ItemArray(7)
                    Next j

                    sw.WriteLine("</table></td></tr>")


                    ' Short notes are padded with blank rows to push the total row down. From a
                    ' count of 12, rows 12 through 19 inclusive add 8 blank rows and leave Pline
                    ' at 20; a count of 19 or more gets no padding.
                    If Pline < 19 Then
                        For l As Integer = Pline To 19
                            sw.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                            lint += 1
                            Pline += 1
                        Next
                    End If
                    sw.WriteLine("<tr><td><table cellpadding=""0"" cellspacing=""0"" style=""width: 635px"">")
                    sw.WriteLine("<tr>")
                    ' The total appears twice: in words from ks002Lib.NumToText on the left, and
                    ' as a two-decimal figure on the right.
                    sw.WriteLine("<td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-top: black thin solid; border-bottom: black thin solid""><b>Total Amount : </b>" & ks002Lib.NumToText(totAmt) & "</td>")
                    sw.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid"" align=""Right"">" & VB6.Format(totAmt.ToString, "0.00") & "</td></tr><tr>")
                    lint += 1
                    Pline += 1
                    Dim VatTax(26) As String
                    Dim VatNo As Integer = 0
                    Dim VatIdx As Integer = 0
                    While VatIdx <= 12
                        If dsetVatDet.Tables(0).Rows(0).ItemArray(VatNo) = 0 And dsetVatDet.Tables(0).Rows(0).ItemArray(VatNo + 1) = 0 Then
                            VatTax(VatNo) = ""
                            VatTax(VatNo + 1) = ""
                        Else
                            VatTax(VatNo) = dsetVatDet.Tables(0).Rows(0).ItemArray(VatNo).ToString
                            VatTax(VatNo + 1) = dsetVatDet.Tables(0).Rows(0).ItemArray(VatNo + 1).ToString
                        End If
                        VatNo = VatNo + 2
                        VatIdx = VatIdx + 1
                    End While
                    sw.WriteLine("</table></td></tr>")
                    ' A blank spacer row precedes the signature line, which places the two
                    ' captions apart with non-breaking spaces above a bottom border.
                    sw.WriteLine("<tr><td class =""lblHead"" style=""width: 635px"">&nbsp</td></tr>")
                    lint += 1
                    Pline += 1
                    sw.WriteLine("<tr><td class =""lblHead"" style=""height: 18px; border-bottom:black thin solid;width: 635px; "" align=""left"">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Prepaired By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; (Approved By)</td> </tr>")
                    sw.WriteLine("</table></body></html>")

                    ' The counters go back to zero so the form-level Pline does not carry into the
                    ' next report.
                    lint = 0
                    Pline = 0
                    sw.Close()
                    End Using

                    ' The path is stored in the form-level iERepoFileName before FrmBrowser is
                    ' shown. The writer has already been closed here because the Using block has
                    ' ended.
                    iERepoFileName = "C:\Temp1\Min Detailhtml.html"


                    FrmBrowser.Show()
                End If

            Catch ex As Exception
                ' Every failure ends here with the full exception text: a missing first row in ds
                ' or dsCname, a bad date in mtbmindate, or an unwritable output path. The browser
                ' is not shown in that case.
                MsgBox(ex.ToString)
            End Try
        End Sub
    End Class
End Namespace
