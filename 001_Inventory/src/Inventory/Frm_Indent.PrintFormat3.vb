' Builds a printable HTML indent report for the entry number typed in txtcodeno and the current
' branchno, writes it to C:\Temp1\Indent1.html, then opens FrmBrowser. Three data sets are filled
' first: the company block (dsCname), the indent header (dsetM) and the ordered item lines (dset).
' The item loop writes one table row per line and runs a separate rate query per item against the
' connection cn, opening and closing it each time. Page breaks depend on the class-level counter
' Pline: each emitted report line adds one, and the header block is repeated whenever the count
' reaches 44.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: the entry comes from txtcodeno.Text and the branch from branchno. Each
    ''' call overwrites the form-level data sets dsCname, dsetM and dset, so code that reads them
    ''' afterwards sees this report's data.
    ''' </summary>
    Public Sub printPreviewWin()

        Dim tprice As Double
        Dim linecount As Integer = 0
        ' Pline is a form-level field, zeroed here and again after the footer, so every run starts
        ' its page arithmetic from the top of page one whatever an earlier run left behind.
        Pline = 0
        Dim pagecount As Integer = 1
        ' linepage sizes strArr and feeds the page-count arithmetic; the point where a page
        ' actually breaks is the literal 44 tested inside the item loop.
        Dim linepage As Integer = 50
        Dim strArr(linepage) As String
        Dim strpage As String
        Dim itemQty As Double
        tprice = 0
        ''C:Drive

        Dim file As System.IO.StreamWriter
        ' The path is fixed and any existing file there is overwritten. The writer is created
        ' before the Try, so if the folder cannot be opened the exception leaves the method with
        ' nothing to close.
        file = New System.IO.StreamWriter("C:\Temp1\Indent1.html")
        ' Everything from here to the footer is inside Try/Finally, so the writer is closed on the
        ' early Exit Sub and on any exception; in both cases the lines after End Try, which hand
        ' the file to the browser, do not run.
        Try

        'Add1 And Add2 From MstCmp

        adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
        ' The company row is chosen by branchno. SqlDataAdapter.Fill opens cn itself if it is
        ' closed and returns it to that state afterwards, so no explicit Open is needed for these
        ' three queries.
        adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
        ' Reset drops the tables and schema left by a previous run, so Tables(0) after Fill holds
        ' only this query's rows.
        dsCname.Reset()
        adp.Fill(dsCname, "Cmpny")

        'Header Details Begin

        adp = New SqlClient.SqlDataAdapter("SELECT dbo.TrnIndent.Series, dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.TrnIndent.Remk " & _
                                           "FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid " & _
                                           "WHERE (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIndent.EntNo = @EntNo) AND (dbo.TrnIndent.Branchno = @Branchno) AND (dbo.TrnIndent.IsEditDel = 'C')", cn)
        ' Only the current version of the entry (IsEditDel = 'C') in this branch is read, and the
        ' department name comes from MstGen rows whose MstName is 'DEPARTMENT'.
        adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
        adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
        dsetM.Reset()
        adp.Fill(dsetM, "MstInd")


        'Item Details SELECT

        adp = New SqlClient.SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnIndentL.IQty, dbo.TrnIndentL.Days, dbo.TrnIndentL.ReqDate, dbo.MstItm.Unit,MstGen_1.Det2Eng,TrnIndentL.Rate,TrnIndentL.Amount,MstItm.UnitStock " & _
                                           "FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID " & _
                                           "INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.TrnIndent.EntNo = @EntNo AND dbo.TrnIndent.IsEditDel = 'C' AND dbo.TrnIndent.Branchno = @Branchno AND MstGen_1.MstName = 'PRODUCT GROUP' Order by dbo.TrnIndentL.AutoNo", cn)
        ' Columns are read by position later: 0 ItemNo, 1 item name, 2 purchase-unit name, 3 IQty,
        ' 5 ReqDate, 6 MstItm.Unit, 7 product-group Det2Eng, 8 Rate, 9 Amount. Reordering the
        ' SELECT list changes every ItemArray index below. Rows come back in AutoNo order, which
        ' sets the printed serial numbers.
        adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
        adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
        dset.Reset()
        adp.Fill(dset, "IndDet")

        ' The item and header rows are checked here. The company row is later read through
        ' Rows(0), which throws if that query returned no row.
        If dset.Tables(0).Rows.Count = 0 OrElse dsetM.Tables(0).Rows.Count = 0 Then
            ' Nothing has been written yet at this point, so leaving here through Finally leaves
            ' Indent1.html as an empty file.
            MsgBox("No Data Found.")
            Exit Sub
        End If

        'Page Count
        Dim itemRowCount As Integer = dset.Tables(0).Rows.Count
        ' Worked example with 30 item rows: pagectr becomes "80" and retstr becomes "1.6", which
        ' Visual Basic compares numerically against 1.
        Dim pagectr As String = dset.Tables(0).Rows.Count + linepage
        Dim retstr As String = pagectr / 50
        If retstr > 1 Then

            ' InStr(".", retstr) searches for retstr inside the one-character string "."; for
            ' "1.6" it returns 0. strpage then takes as many leading characters as "0" has digits,
            ' one, giving "1".
            Dim indexOf As Integer = InStr(".", retstr)


            strpage = Mid(retstr, 1, indexOf.ToString().Length)
            ' Continuing the 30-row example: 50 + 30 + (1 + 1) * 5 gives an upper bound of 90 for
            ' strArr.
            ReDim strArr(linepage + (dset.Tables(0).Rows.Count) + ((CInt(strpage) + 1) * 5))
        Else
            ReDim strArr(linepage + (dset.Tables(0).Rows.Count))
        End If
        'Title
        file.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN "" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd "">")
        file.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
        file.WriteLine("<head>")
        file.WriteLine("<title>Indent Report</title>")
        file.WriteLine("<style type  = 'text/css'>")
        file.WriteLine("p{ ")
        file.WriteLine("font-family:Arial;")
        file.WriteLine("font-size:7pt;")
        file.WriteLine("margin-top: 1;")
        file.WriteLine("margin-bottom:1;")
        file.WriteLine("}")
        file.WriteLine("h3{")
        file.WriteLine("font-family:Arial;")
        file.WriteLine("font-size:10pt;")
        file.WriteLine("}")
        file.WriteLine("</style>")
        file.WriteLine(" <style type  = 'text/css'>")
        file.WriteLine(" .lbl{")
        file.WriteLine(" font-family:Arial;")
        file.WriteLine(" font-size:8pt; ")
        file.WriteLine(" color :Blue ;")
        file.WriteLine(" }")
        file.WriteLine(" .digit{")
        file.WriteLine(" font-family:Arial;")
        file.WriteLine(" font-size:10pt; ")
        file.WriteLine(" color :Blue ;")
        file.WriteLine(" }")
        file.WriteLine(".header{ ")
        file.WriteLine("font-family:Arial;")
        file.WriteLine("font-size:10pt;")
        file.WriteLine("}")
        file.WriteLine(" .lblHead{")
        file.WriteLine(" font-family:Arial;")
        file.WriteLine(" font-size:10pt; ")
        file.WriteLine(" }")
        file.WriteLine(" </style>")
        file.WriteLine("</head>")
        file.WriteLine("<body>")
        ' The outer 670-wide table holds the company block. Its row and cell, opened further down,
        ' are closed only by the page-break sequence inside the loop.
        file.WriteLine("<table width=""670"" >")
        file.WriteLine("<tr><td >&nbsp</td></tr>")

        ' Each increment counts one printed line. Tallying every increment up to the item loop
        ' gives Pline = 13 when the first item row is tested.
        linecount = linecount + 1
        Pline = Pline + 1
        ' Company name, then the two address lines, come from row 0 of dsCname by position
        ' (CmpNme, Add1, add2); a missing company row throws here.
        file.WriteLine("<tr><td class =""lblHead"" width=""657"" align=""center"" ><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td></tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr><td class =""lblHead"" align=""center"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td></tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr><td class =""lblHead"" align=""center"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td></tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr><td></td></tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr><td class =""lblHead"" align=""center""><u><b>Indent</b></u></td></tr> ")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr>")
        file.WriteLine("<td style=""height: 173px"">")
        file.WriteLine("<table width=""664"" style="" border-top: black thin solid"">")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr>")
        file.WriteLine("<td class =""lblHead"">")
        ' Indent number is printed as Series, a hyphen and CdIndNo; for example series "IND" with
        ' number 15 prints "IND-15".
        file.WriteLine("<b>Indent No &nbsp; &nbsp;: </b>" + dsetM.Tables(0).Rows(0).ItemArray(0) + "-" + dsetM.Tables(0).Rows(0).ItemArray(1).ToString + "")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("<tr>")
        file.WriteLine("<td class =""lblHead"">")
        file.WriteLine("<b>Indent Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(2) + "")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("<tr>")
        file.WriteLine("<td class =""lblHead"">")
        file.WriteLine("<b>Depatrment   : </b> " + dsetM.Tables(0).Rows(0).ItemArray(3) + "")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("</td>")
        file.WriteLine("</tr> ")
        file.WriteLine("</table>")
        linecount = linecount + 1
        Pline = Pline + 1

        ' The item table is left open: the loop and the blank padding rows are written into it,
        ' and the page-break branch closes it.
        file.WriteLine("<table width=""664"" style="" border-top: black thin solid;border-bottom : black thin solid"">")

        file.WriteLine("<tr>")
        file.WriteLine("<td class=""header"" style=""width: 15px;font-size :small;border-bottom : black thin solid ""><h3>#</h3></td>")
        file.WriteLine("<td class=""header"" align=""left"" style=""width: 60px;font-size :small ;border-bottom : black thin solid ""><b><h3>ItemNo</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""left"" style=""width: 300px;font-size :small; border-bottom : black thin solid""><b><h3>ItemName</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""left"" style=""width: 30px;font-size :small; border-bottom : black thin solid""><b><h3>Req.Date</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""left"" style=""width: 40px;font-size :small; border-bottom : black thin solid""><b><h3>Unit</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Stock</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>IndentQty</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Rate</h3></b></td>")
        file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Amount</h3></b></td>")
        file.WriteLine("</tr>")

        linecount = linecount + 1
        Pline = Pline + 1
        linecount = linecount + 1
        Pline = Pline + 1

        Dim Qty As Double
        Dim nItemAmount As Double
        Dim Amount As Double = 0
        Dim Rate As Double
        Dim ATemp As Double
        Dim Rate1 As Double
        Dim dr3 As SqlClient.SqlDataReader
        ' Both branches compute and print a row in the same way. The first branch also closes the
        ' page and writes a fresh header first.
        For i As Integer = 0 To (dset.Tables(0).Rows.Count - 1)
            Rate = 0
            Amount = 0
            ' Any item row can start a new page. It does so when 44 or more lines are
            ' already counted on the current page, and other rows go straight into the
            ' open table.
            If Pline >= 44 Then
                ' This closes the item table and then, after the Contd marker, the cell, row and
                ' outer table opened before the header block.
                file.WriteLine("</table>")

                file.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")

                file.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                ' Str gives a positive number a leading space, so page 1 prints as " 1 Contd...".
                file.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(pagecount) + " Contd...")

                file.WriteLine("</td> ")
                file.WriteLine("</tr> ")
                file.WriteLine("</table>")

                ' The CSS page-break-after on this empty paragraph forces the next content onto a
                ' new printed page.
                file.WriteLine("<p style = page-break-after:always> </p>")

                linecount = linecount + 1
                Pline = Pline + 1

                pagecount = pagecount + 1

                linecount = linecount + 1

                ' The repeated header adds 7 more counts, so after the first row on the new page
                ' Pline is 17. Page 1 holds rows 1 to 31, and row 32 opens page 2, which fills to
                ' row 59 (28 rows) before row 60 triggers the next break.
                Pline = 9

                ' Continuation pages repeat only the indent number, date, department and column
                ' headings, not the company lines.
                file.WriteLine("<table width=""664"" style="" border-top: black thin solid"">")

                linecount = linecount + 1
                Pline = Pline + 1
                file.WriteLine("<tr>")
                file.WriteLine("<td class =""lblHead"">")
                file.WriteLine("<b>Indent No &nbsp; &nbsp;: </b>" + dsetM.Tables(0).Rows(0).ItemArray(0) + "-" + dsetM.Tables(0).Rows(0).ItemArray(1).ToString + "")
                linecount = linecount + 1
                Pline = Pline + 1
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("<tr>")
                file.WriteLine("<td class =""lblHead"">")
                file.WriteLine("<b>Indent Date  : </b>" + dsetM.Tables(0).Rows(0).ItemArray(2) + "")
                linecount = linecount + 1
                Pline = Pline + 1
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("<tr>")
                file.WriteLine("<td class =""lblHead"">")
                file.WriteLine("<b>Depatrment   : </b> " + dsetM.Tables(0).Rows(0).ItemArray(3) + "")
                linecount = linecount + 1
                Pline = Pline + 1
                file.WriteLine("</td>")
                file.WriteLine("</tr> ")
                file.WriteLine("</table>")
                linecount = linecount + 1
                Pline = Pline + 1
                file.WriteLine("<table width=""664"" style="" border-top: black thin solid;border-bottom : black thin solid"">")

                file.WriteLine("<tr>")
                file.WriteLine("<td class=""header"" style=""width: 15px;font-size :small;border-bottom : black thin solid ""><h3>#</h3></td>")
                file.WriteLine("<td class=""header"" align=""left"" style=""width: 60px;font-size :small ;border-bottom : black thin solid ""><b><h3>ItemNo</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""left"" style=""width: 300px;font-size :small; border-bottom : black thin solid""><b><h3>ItemName</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""left"" style=""width: 30px;font-size :small; border-bottom : black thin solid""><b><h3>Req.Date</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""left"" style=""width: 40px;font-size :small; border-bottom : black thin solid""><b><h3>Unit</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Stock</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>IndentQty</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Rate</h3></b></td>")
                file.WriteLine("<td class=""header"" align=""right"" style=""width: 80px;font-size :small; border-bottom : black thin solid""><b><h3>Amount</h3></b></td>")
                file.WriteLine("</tr>")
                linecount = linecount + 1
                Pline = Pline + 1
                linecount = linecount + 1
                Pline = Pline + 1
                ' When the purchase-unit name equals the item's Unit, IQty is printed as is.
                ' Otherwise it is divided by Det2Eng, so IQty 24 with Det2Eng 12 prints 2.000. If
                ' Det2Eng is zero or not numeric, Val gives 0 and the Double division yields
                ' infinity or NaN rather than an exception.
                If dset.Tables(0).Rows(i).ItemArray(2) = dset.Tables(0).Rows(i).ItemArray(6) Then
                    itemQty = dset.Tables(0).Rows(i).ItemArray(3)
                Else
                    itemQty = Val(dset.Tables(0).Rows(i).ItemArray(3)) / Val(dset.Tables(0).Rows(i).ItemArray(7))
                End If

                ' Index 9 is the Amount column of the item query. That value is what is written
                ' under the Stock heading, with DBNull shown as 0.000.
                If (Not IsDBNull(dset.Tables(0).Rows(i).ItemArray(9))) Then
                    Qty = Val(dset.Tables(0).Rows(i).ItemArray(9))
                Else
                    Qty = 0
                End If
                Rate1 = 0

                ' Looks up the NewRate from the most recently dated GRN whose inspection and MIN
                ' chain leads to this item number, using only current ('C') GRN and inspection
                ' rows.
                cmd1 = New SqlClient.SqlCommand("SELECT  TOP 1 C.NewRate " & _
                                                "FROM TrnGRNL A INNER JOIN  TrnInspection B ON A.ICENTNo = B.EntNo INNER JOIN  TrnMINL C ON B.MinEntNo = C.EntNo " & _
                                                "INNER JOIN  TrnGRN D ON A.EntNo = D.EntNo INNER JOIN  Mstitm E ON C.CdItem = E.CdItem  " & _
                                                " WHERE     A.IsEditDel = 'C' AND B.IsEditDel='C' AND A.Data = 'GRN' AND B.data = 'INS' AND C.Data = 'MIN' aND E.ItemNo = @ItemNo ORDER BY D.GRNDT DESC", cn)
                cmd1.Parameters.AddWithValue("@ItemNo", dset.Tables(0).Rows(i).ItemArray(0))

                ' Each item reopens cn here and closes it after reading, so cn is closed when the
                ' loop ends.
                If cn.State = ConnectionState.Closed Then cn.Open()
                dr3 = cmd1.ExecuteReader()
                ' If the query returns no row, Read returns False, HasRows is False and Rate1
                ' stays 0.
                dr3.Read()
                If dr3.HasRows Then
                    Rate1 = dr3.GetValue(0)
                End If
                ' A zero or missing GRN rate falls back to the indent line's own Rate column; when
                ' that is DBNull too, Rate1 stays 0.
                If Rate1 = 0 Then
                    If (Not IsDBNull(dset.Tables(0).Rows(i).ItemArray(8))) Then
                        Rate1 = Val(dset.Tables(0).Rows(i).ItemArray(8).ToString())
                    Else
                        Rate1 = 0
                    End If

                End If

                nItemAmount = Rate1 * Val(itemQty)
                cn.Close()
                dr3.Close()
                ' The Rate and Amount printed in the row come from the indent line itself, not
                ' from the GRN-derived Rate1. DBNull values print as 0.00.
                If (Not IsDBNull(dset.Tables(0).Rows(i).Item("Rate"))) Then
                    Rate = Val(dset.Tables(0).Rows(i).Item("Rate"))
                Else
                    Rate = 0
                End If
                If (Not IsDBNull(dset.Tables(0).Rows(i).Item("Amount"))) Then
                    Amount = Val(dset.Tables(0).Rows(i).Item("Amount"))
                Else
                    Amount = 0
                End If
                ' tprice adds up the indent-line Amount of every row across all pages, and the
                ' footer prints it as the approximate indent value.
                tprice = tprice + Amount
                file.WriteLine("<tr>")
                ' The serial number is the row's position in dset plus one, so numbering continues
                ' across pages.
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + (i + 1).ToString() + "</p></td>")
                file.WriteLine("<td  align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small ;""><p>" + dset.Tables(0).Rows(i).ItemArray(0).ToString() + "</p></td>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + dset.Tables(0).Rows(i).ItemArray(1).ToString() + "</p></td>")
                ' The required date is printed day first, for example 05/03/2024 for 5 March.
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + Format(dset.Tables(0).Rows(i).Item("ReqDate"), "dd/MM/yyyy") + "</p></td>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(6).ToString() + "</p></td>")
                ' Numeric cells use VB6.Format: three decimals for the Stock and quantity cells,
                ' two for Rate and Amount.
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small;"" ><p>" + VB6.Format(Qty, "0.000") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small;"" ><p>" + VB6.Format(Val(itemQty), "0.000") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + VB6.Format(Rate, "0.00") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small;"" ><p>" + VB6.Format(Amount, "0.00") + "</p></td>")
                file.WriteLine("</tr>")

                ATemp += Val(itemQty) * Rate1
                linecount = linecount + 1
                Pline = Pline + 1


            Else
                ' Same unit conversion and lookups as the page-break branch, for rows that fit on
                ' the current page.
                If dset.Tables(0).Rows(i).ItemArray(2) = dset.Tables(0).Rows(i).ItemArray(6) Then
                    itemQty = dset.Tables(0).Rows(i).ItemArray(3)
                Else
                    itemQty = Val(dset.Tables(0).Rows(i).ItemArray(3)) / Val(dset.Tables(0).Rows(i).ItemArray(7))
                End If
                If (Not IsDBNull(dset.Tables(0).Rows(i).ItemArray(9))) Then
                    Qty = Val(dset.Tables(0).Rows(i).ItemArray(9))
                Else
                    Qty = 0
                End If
                Rate1 = 0
                cmd1 = New SqlClient.SqlCommand("SELECT  TOP 1 C.NewRate " & _
                                                "FROM TrnGRNL A INNER JOIN  TrnInspection B ON A.ICENTNo = B.EntNo INNER JOIN  TrnMINL C ON B.MinEntNo = C.EntNo " & _
                                                "INNER JOIN  TrnGRN D ON A.EntNo = D.EntNo INNER JOIN  Mstitm E ON C.CdItem = E.CdItem  " & _
                                                " WHERE     A.IsEditDel = 'C' And B.IsEditDel='C' AND A.Data = 'GRN' AND B.data = 'INS' AND C.Data = 'MIN' aND E.ItemNo = @ItemNo ORDER BY D.GRNDT DESC", cn)
                cmd1.Parameters.AddWithValue("@ItemNo", dset.Tables(0).Rows(i).ItemArray(0))
                If cn.State = ConnectionState.Closed Then cn.Open()
                dr3 = cmd1.ExecuteReader()
                dr3.Read()
                If dr3.HasRows Then
                    Rate1 = dr3.GetValue(0)
                End If
                cn.Close()
                dr3.Close()
                ' This branch does not test column 8 for DBNull before converting it with Val.
                If Rate1 = 0 Then
                    Rate1 = Val(dset.Tables(0).Rows(i).ItemArray(8).ToString())
                End If

                nItemAmount = Rate1 * Val(itemQty)
                If (Not IsDBNull(dset.Tables(0).Rows(i).Item("Rate"))) Then
                    Rate = Val(dset.Tables(0).Rows(i).Item("Rate"))
                Else
                    Rate = 0
                End If
                If (Not IsDBNull(dset.Tables(0).Rows(i).Item("Amount"))) Then
                    Amount = Val(dset.Tables(0).Rows(i).Item("Amount"))
                Else
                    Amount = 0
                End If
                tprice = tprice + Amount
                file.WriteLine("<tr>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p> " + (i + 1).ToString() + " </p></td>")
                file.WriteLine("<td  align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small ;""><p>" + dset.Tables(0).Rows(i).ItemArray(0).ToString() + "</p></td>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + dset.Tables(0).Rows(i).ItemArray(1).ToString() + "</p></td>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + Format(dset.Tables(0).Rows(i).Item("ReqDate"), "dd/MM/yyyy") + "</p></td>")
                file.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(6).ToString() + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ;font-size :small;"" ><p>" + VB6.Format(Qty, "0.000") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ;font-size :small;"" ><p>" + VB6.Format(Val(itemQty), "0.000") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;font-size :small; "" ><p>" + VB6.Format(Rate, "0.00") + "</p></td>")
                file.WriteLine("<td  align=""right"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ;font-size :small;"" ><p>" + VB6.Format(Amount, "0.00") + "</p></td>")
                file.WriteLine("</tr>")
                linecount = linecount + 1
                Pline = Pline + 1

                ATemp += Val(itemQty) * Rate1
            End If

        Next i
        ' Blank rows push the footer down on a short last page. The loop bounds are evaluated
        ' once, so 45 - Pline rows are added; at Pline 40 that is 5 rows. A page that already
        ' stands at 44 or more gets none.
        If Pline < 44 Then
            ' The loop variable i here is a new variable scoped to this For, separate from the
            ' item loop's i.
            For i As Integer = Pline To 44
                file.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                linecount = linecount + 1
                Pline = Pline + 1
            Next
        End If
        ' The footer tables follow the last item or padding row, with the indent-by name, total
        ' value, remarks, note and signature captions.
        file.WriteLine("<table> ")
        linecount = linecount + 1
        Pline = Pline + 1
        ' The employee name is padded with 25 spaces and cut to 24 characters, so a 10-character
        ' name gets 14 trailing spaces and a longer one is truncated. This keeps the value column
        ' in place.
        file.WriteLine("<tr><td class =""lblHead"" width=""657"" align=""Left"" ><b>Indent By : </b>" + (dsetM.Tables(0).Rows(0).ItemArray(4).ToString + Space(25)).Substring(0, 24) + "&nbsp;&nbsp;&nbsp;&nbsp;</td><td class =""lblHead"" width=""657"" align=""right"" ><b>Approximate Indent Value :  </b>    " + Format(tprice, "0.00") + "</b></td></tr>")

        file.WriteLine("</table> ")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<table> ")
        file.WriteLine("<tr>")
        file.WriteLine("<td  class =""lblHead"">")
        ' Remarks come from column 5 of the header row (TrnIndent.Remk).
        file.WriteLine("<b>Remarks   : </b> " + dsetM.Tables(0).Rows(0).ItemArray(5) + " ")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("<tr>")
        file.WriteLine("<td  class =""lblHead"">")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr>")
        file.WriteLine("<td  class =""lblHead"">")

        file.WriteLine("<b>Note   : </b><p>")

        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        file.WriteLine("<tr>")
        file.WriteLine("<td  class =""lblHead"">")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        linecount = linecount + 1
        Pline = Pline + 1

        file.WriteLine("<tr>")
        file.WriteLine("<td class =""lblHead"">")
        file.WriteLine("<b>Prepaired By</b> &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;")
        file.WriteLine("<b>Approved By</b> &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;")
        file.WriteLine("<b>Authorised Signature</b>")
        file.WriteLine("</td>")
        file.WriteLine("</tr> ")
        ' The print timestamp is taken from ServerDateTime rather than the local clock.
        file.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px;font-size :small"" align=""Left"">Print-Out Date Time : " & ServerDateTime & "</td> </tr>")
        linecount = linecount + 1
        Pline = Pline + 1
        ' Both counters return to 0 so the next report starts its page arithmetic from zero.
        linecount = 0
        Pline = 0
        file.WriteLine("</table>")

        file.WriteLine("</body>")
        file.WriteLine("</html>")
        Finally
            file.Close()
        End Try
        ' This runs only when the Try block completes normally, with the file closed. It records
        ' the same path the writer used and then shows FrmBrowser.
        iERepoFileName = "C:\Temp1\Indent1.html"
        FrmBrowser.Show()

    End Sub


End Class
End Namespace
