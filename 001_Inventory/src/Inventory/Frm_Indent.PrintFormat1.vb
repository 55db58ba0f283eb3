' Builds a printable HTML preview of one stored indent and opens it in FrmBrowser. It reads the
' company heading for branchno, the indent header and the indent's item lines through the form's
' shared connection cn and adapter adp into the form's datasets dsCname, dsetM and dset, then
' writes the report to a fixed file. The form field Pline counts printed rows so the item loop
' knows when to start a new page, and it is reset both at the start and the end of the run. All
' three fills must finish before any writing, because the heading, every page header and the
' footer read row 0 of these datasets by column index.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form
#Region " Print Preview "
    ''' <summary>
    ''' Writes the report in one pass (heading, item rows with page breaks, blank padding, footer),
    ''' closes the file, records its path in iERepoFileName and shows FrmBrowser; it reads
    ''' txtcodeno.Text for the entry number and branchno for the branch.
    ''' </summary>
    Public Sub printPeviewWin()
        Dim i As Integer = 0
        ' Pline is a form field, so it is zeroed here so that row counting for the first page does
        ' not carry over from an earlier run.
        Pline = 0
        ' Page number printed beside "Contd..." at each page break; the first break prints page 1.
        Dim PgCont As Integer = 1
        Dim PerinPg As Integer = 50
        Dim LinePgArr As Integer
        Dim wrtr As System.IO.StreamWriter
        Dim linedataArr() As String
        linedataArr = New String((PerinPg)) {}
        ' The file is opened, and any earlier preview in it truncated, before the queries run, so
        ' the "No Data Found" path also leaves this file empty.
        wrtr = New System.IO.StreamWriter("C:\Temp1\Indent1.html")
        Try

        ' Company heading for the current branch; only row 0 is read, and the heading expects at
        ' least one such row.
        adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
        adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
        ' Reset drops the tables left by a previous call so Tables(0) holds only this fill;
        ' filling an existing table would add rows to it.
        dsCname.Reset()
        adp.Fill(dsCname, "Cmpny")

        ' Header row for the entry, limited to rows flagged IsEditDel = 'C'. Columns are read
        ' later by index: 0 Series, 1 CdIndNo, 2 IndDate, 3 department name, 4 employee name, 5
        ' Remk. The inner joins mean an indent without a DEPARTMENT match or a matching employee
        ' returns no row.
        adp = New SqlClient.SqlDataAdapter("SELECT dbo.TrnIndent.Series, dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.TrnIndent.Remk FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIndent.EntNo = @EntNo) AND (dbo.TrnIndent.Branchno = @Branchno) AND (dbo.TrnIndent.IsEditDel = 'C')", cn)
        adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
        adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
        dsetM.Reset()
        adp.Fill(dsetM, "MstInd")

        ' Item lines in AutoNo order, so serial numbers follow entry order. Columns by index: 0
        ' ItemNo, 1 ItemNmE, 2 purchase unit name from the UNIT entries, 3 IQty, 4 Days, 5
        ' ReqDate, 6 the item's Unit, 7 the product group's Det2Eng, which serves as the quantity
        ' divisor. Items lacking a UNIT or PRODUCT GROUP match are left out by the inner joins.
        adp = New SqlClient.SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnIndentL.IQty, dbo.TrnIndentL.Days, dbo.TrnIndentL.ReqDate, dbo.MstItm.Unit,MstGen_1.Det2Eng FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.TrnIndent.EntNo = @EntNo AND dbo.TrnIndent.IsEditDel = 'C' AND dbo.TrnIndent.Branchno = @Branchno AND MstGen_1.MstName = 'PRODUCT GROUP' Order by dbo.TrnIndentL.AutoNo", cn)
        adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
        adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
        dset.Reset()
        adp.Fill(dset, "IndDet")

        ' With no item lines or no header row, the writer is closed on an empty file and the viewer is not opened.
        If dset.Tables(0).Rows.Count() = 0 OrElse dsetM.Tables(0).Rows.Count() = 0 Then
            MsgBox("No Data Found.")
            wrtr.Close()
        Else
            Dim intNumberOfRows As Integer = dset.Tables(0).Rows.Count()
            Dim LinePgstr As String = CStr((dset.Tables(0).Rows.Count() + PerinPg)) / 50
            Dim NoofPg As String
            If LinePgstr > 1 Then
                LinePgArr = InStr(".", LinePgstr)
                NoofPg = Mid(LinePgstr, 1, LinePgArr.ToString.Length)
                linedataArr = New String((PerinPg + dset.Tables(0).Rows.Count() + (CInt(NoofPg) + 1) * 5)) {}
            Else
                linedataArr = New String((PerinPg + dset.Tables(0).Rows.Count())) {}
            End If
            wrtr.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN "" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd "">")
            wrtr.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            wrtr.WriteLine("<head>")
            wrtr.WriteLine("<title>Indent Report</title>")
            ' The p rule sets the 7pt text inside item cells; .lblHead and .header style the
            ' heading, header, footer and column-heading rows.
            wrtr.WriteLine("<style type  = 'text/css'>")
            wrtr.WriteLine("p{ ")
            wrtr.WriteLine("font-family:Arial;")
            wrtr.WriteLine("font-size:7pt;")
            wrtr.WriteLine("margin-top: 1;")
            wrtr.WriteLine("margin-bottom:1;")
            wrtr.WriteLine("}")
            wrtr.WriteLine("h3{")
            wrtr.WriteLine("font-family:Arial;")
            wrtr.WriteLine("font-size:10pt;")
            wrtr.WriteLine("}")
            wrtr.WriteLine("</style>")
            wrtr.WriteLine(" <style type  = 'text/css'>")
            wrtr.WriteLine(" .lbl{")
            wrtr.WriteLine(" font-family:Arial;")
            wrtr.WriteLine(" font-size:8pt; ")
            wrtr.WriteLine(" color :Blue ;")
            wrtr.WriteLine(" }")
            wrtr.WriteLine(" .digit{")
            wrtr.WriteLine(" font-family:Arial;")
            wrtr.WriteLine(" font-size:10pt; ")
            wrtr.WriteLine(" color :Blue ;")
            wrtr.WriteLine(" }")
            wrtr.WriteLine(".header{ ")
            wrtr.WriteLine("font-family:Arial;")
            wrtr.WriteLine("font-size:10pt;")
            wrtr.WriteLine("}")
            wrtr.WriteLine(" .lblHead{")
            wrtr.WriteLine(" font-family:Arial;")
            wrtr.WriteLine(" font-size:10pt; ")
            wrtr.WriteLine(" }")

            wrtr.WriteLine(" </style>")

            wrtr.WriteLine("</head>")
            wrtr.WriteLine("<body>")
            '***********
            'Print Page Heding
            wrtr.WriteLine("<table width=""670"" >")
            wrtr.WriteLine("<tr><td >&nbsp</td></tr>")
            ' Each "i += 1 : Pline += 1" counts one printed row toward the 44-row page limit; only
            ' Pline takes part in page-break decisions.
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr><td class =""lblHead"" width=""657"" align=""center"" ><b>" & dsCname.Tables(0).Rows(0).ItemArray(0) & "</b></td></tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr><td class =""lblHead"" align=""center"">" & dsCname.Tables(0).Rows(0).ItemArray(1) & "</td></tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr><td class =""lblHead"" align=""center"">" & dsCname.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr><td></td></tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr><td class =""lblHead"" align=""center""><u><b>Indent</b></u></td></tr> ")
            i += 1 : Pline += 1
            ' This cell wraps the header and item tables; it stays open while items are written,
            ' and the "</td></tr></table>" written at a page break closes it together with the
            ' outer table.
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td style=""height: 173px"">")
            wrtr.WriteLine("<table width=""664"" style="" border-top: black thin solid"">")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td class =""lblHead"">")
            ' The indent number prints as Series, a hyphen, then CdIndNo, e.g. series A with
            ' number 12 prints "A-12".
            wrtr.WriteLine("<b>Indent No &nbsp; &nbsp;: </b>" & dsetM.Tables(0).Rows(0).ItemArray(0) & "-" & dsetM.Tables(0).Rows(0).ItemArray(1).ToString & "")
            i += 1 : Pline += 1
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td class =""lblHead"">")
            wrtr.WriteLine("<b>Indent Date  : </b>" & dsetM.Tables(0).Rows(0).ItemArray(2) & "")
            i += 1 : Pline += 1
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td class =""lblHead"">")
            wrtr.WriteLine("<b>Depatrment   : </b> " & dsetM.Tables(0).Rows(0).ItemArray(3) & "")
            i += 1 : Pline += 1
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr> ")
            wrtr.WriteLine("</table>")
            i += 1 : Pline += 1
            ' The item table stays open across item rows and is closed either at a page break or
            ' after the blank padding rows.
            wrtr.WriteLine("<table width=""664"" style="" border-top: black thin solid;border-bottom : black thin solid"">")
            '***************************
            wrtr.WriteLine("<tr>")
            ' Column order here must match the cell order written per item: serial, ItemNo,
            ' ItemNmE, item unit, converted quantity, purchase unit, entered IQty, Days, ReqDate.
            wrtr.WriteLine("<td class=""header"" style=""width: 15px;font-size :small;border-bottom : black thin solid ""><h3>#</h3></td>")
            wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 58px;font-size :small ;border-bottom : black thin solid ""><b><h3>ItemNo</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 179px;font-size :small; border-bottom : black thin solid""><b><h3>ItemName</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 24px;font-size :small; border-bottom : black thin solid""><b><h3>Unit</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 43px;font-size :small; border-bottom : black thin solid""><b><h3>UnitQty</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""center"" style=""width: 49px;font-size :small; border-bottom : black thin solid""><b><h3>Pur.Unit</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 45px;font-size :small;border-bottom : black thin solid""><b><h3>Pur.Qty</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 26px;font-size :small;border-bottom : black thin solid""><b><h3>Day</h3></b></td>")
            wrtr.WriteLine("<td class=""header"" align=""center"" style=""width: 51px;font-size :small; border-bottom : black thin solid""><b><h3>Req.Date</h3></b></td>")
            wrtr.WriteLine("</tr>")
            ' The column-heading row is counted twice, bringing Pline to 13 before the first item;
            ' with one count per item, the first page holds 31 items (Pline 13 up to 44).
            i += 1 : Pline += 1
            i += 1 : Pline += 1
            '************
            Dim tq As Double = 0
            ' q holds the quantity shown in the UnitQty column, recomputed for each item.
            Dim q As Double = 0
            Dim j As Integer = 0
            ' j starts at 0, so the printed serial is j + 1.
            For j = j To dset.Tables(0).Rows.Count() - 1
                ' A page break is written before any item once 44 or more lines are already
                ' used. The break closes the table, prints the page number with "Contd...",
                ' repeats the indent header and column heads, and then writes that item.
                If Pline >= 44 Then
                    ' Break path: ends the item table, prints the page number, closes the outer
                    ' cell and table, then forces a printer page break before repeating the
                    ' header.
                    wrtr.WriteLine("</table>")
                    wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    ' Str leaves a leading space before a positive number, so the first break
                    ' prints " 1 Contd...".
                    wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(PgCont) & " Contd...")
                    wrtr.WriteLine("</td> ")
                    wrtr.WriteLine("</tr> ")
                    wrtr.WriteLine("</table>")
                    wrtr.WriteLine("<p style = page-break-after:always> </p>")
                    i += 1 : Pline += 1
                    ' Incremented after printing, so the next break shows the following page
                    ' number.
                    PgCont += 1
                    '************NEW PG*****************************
                    i += 1 : Pline = 9
                    ' Continuation pages repeat only indent number, date and department plus the
                    ' column heads, not the company lines.
                    wrtr.WriteLine("<table width=""664"" style="" border-top: black thin solid"">")
                    i += 1 : Pline += 1
                    wrtr.WriteLine("<tr>")
                    wrtr.WriteLine("<td class =""lblHead"">")
                    wrtr.WriteLine("<b>Indent No &nbsp; &nbsp;: </b>" & dsetM.Tables(0).Rows(0).ItemArray(0) & "-" & dsetM.Tables(0).Rows(0).ItemArray(1).ToString & "")
                    i += 1 : Pline += 1
                    wrtr.WriteLine("</td>")
                    wrtr.WriteLine("</tr>")
                    wrtr.WriteLine("<tr>")
                    wrtr.WriteLine("<td class =""lblHead"">")
                    wrtr.WriteLine("<b>Indent Date  : </b>" & dsetM.Tables(0).Rows(0).ItemArray(2) & "")
                    i += 1 : Pline += 1
                    wrtr.WriteLine("</td>")
                    wrtr.WriteLine("</tr>")
                    wrtr.WriteLine("<tr>")
                    wrtr.WriteLine("<td class =""lblHead"">")
                    wrtr.WriteLine("<b>Depatrment   : </b> " & dsetM.Tables(0).Rows(0).ItemArray(3) & "")
                    i += 1 : Pline += 1
                    wrtr.WriteLine("</td>")
                    wrtr.WriteLine("</tr> ")
                    wrtr.WriteLine("</table>")
                    i += 1 : Pline += 1
                    wrtr.WriteLine("<table width=""664"" style="" border-top: black thin solid;border-bottom : black thin solid"">")
                    '***************************
                    wrtr.WriteLine("<tr>")
                    wrtr.WriteLine("<td class=""header"" style=""width: 15px;font-size :small;border-bottom : black thin solid ""><h3>#</h3></td>")
                    wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 58px;font-size :small ;border-bottom : black thin solid ""><b><h3>ItemNo</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 179px;font-size :small; border-bottom : black thin solid""><b><h3>ItemName</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""left"" style=""width: 24px;font-size :small; border-bottom : black thin solid""><b><h3>Unit</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 43px;font-size :small; border-bottom : black thin solid""><b><h3>UnitQty</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""center"" style=""width: 49px;font-size :small; border-bottom : black thin solid""><b><h3>Pur.Unit</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 45px;font-size :small;border-bottom : black thin solid""><b><h3>Pur.Qty</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""right"" style=""width: 26px;font-size :small;border-bottom : black thin solid""><b><h3>Day</h3></b></td>")
                    wrtr.WriteLine("<td class=""header"" align=""center"" style=""width: 51px;font-size :small; border-bottom : black thin solid""><b><h3>Req.Date</h3></b></td>")
                    wrtr.WriteLine("</tr>")
                    i += 1 : Pline += 1
                    i += 1 : Pline += 1
                    ' When the purchase unit name equals the item's unit text, the entered
                    ' quantity is shown as is; otherwise IQty is divided by Det2Eng, both read
                    ' with Val, e.g. IQty 24 and Det2Eng "12" give 2.00.
                    If dset.Tables(0).Rows(j).ItemArray(2) = dset.Tables(0).Rows(j).ItemArray(6) Then
                        q = dset.Tables(0).Rows(j).ItemArray(3)
                    Else
                        q = Val(dset.Tables(0).Rows(j).ItemArray(3)) / Val(dset.Tables(0).Rows(j).ItemArray(7))
                    End If
                    wrtr.WriteLine("<tr>")
                    ' These cells repeat the layout of the non-break branch below; any change to
                    ' item row markup has to be made in both branches.
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 15px;font-size :small; "" ><p>" & (j + 1).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 58px;font-size :small ;""><p>" & dset.Tables(0).Rows(j).ItemArray(0).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 179px;font-size :small; "" ><p>" & dset.Tables(0).Rows(j).ItemArray(1).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 24px;font-size :small;"" ><p>" & dset.Tables(0).Rows(j).ItemArray(6).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ;width: 43px;font-size :small;"" ><p>" & Microsoft.VisualBasic.Compatibility.VB6.Format(Val(q), "0.00") & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 49px;font-size :small; "" ><p>" & dset.Tables(0).Rows(j).ItemArray(2) & "</p></td>")
                    ' Pur.Qty always shows the entered IQty to two decimals, whichever way q was
                    ' computed.
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 45px;font-size :small;"" ><p>" & Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00") & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 26px;font-size :small;"" ><p>" & dset.Tables(0).Rows(j).ItemArray(4).ToString & "</p></td>")
                    ' The required date is printed as day/month/year, e.g. 05/03/2024 for 5 March
                    ' 2024.
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 51px;font-size :small;"" ><p>" & Format(dset.Tables(0).Rows(j).ItemArray(5), "dd/MM/yyyy") & "</p></td>")
                    wrtr.WriteLine("</tr>")
                    i += 1 : Pline += 1
                Else
                    ' Same unit conversion as in the page-break branch, for items that fit on the
                    ' current page.
                    If dset.Tables(0).Rows(j).ItemArray(2) = dset.Tables(0).Rows(j).ItemArray(6) Then
                        q = dset.Tables(0).Rows(j).ItemArray(3)
                    Else
                        q = Val(dset.Tables(0).Rows(j).ItemArray(3)) / Val(dset.Tables(0).Rows(j).ItemArray(7))
                    End If
                    wrtr.WriteLine("<tr>")
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 15px;font-size :small; "" ><p> " & (j + 1).ToString & " </p></td>")
                    wrtr.WriteLine("<td  align=""left""  style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 58px;font-size :small ;""><p>" & dset.Tables(0).Rows(j).ItemArray(0).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 179px;font-size :small; "" ><p>" & dset.Tables(0).Rows(j).ItemArray(1).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""left"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 24px;font-size :small;"" ><p>" & dset.Tables(0).Rows(j).ItemArray(6).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF ;width: 43px;font-size :small;"" ><p>" & Microsoft.VisualBasic.Compatibility.VB6.Format(Val(q), "0.00") & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 49px;font-size :small; "" ><p>" & dset.Tables(0).Rows(j).ItemArray(2) & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 45px;font-size :small;"" ><p>" & Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00") & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 26px;font-size :small;"" ><p>" & dset.Tables(0).Rows(j).ItemArray(4).ToString & "</p></td>")
                    wrtr.WriteLine("<td  align=""center"" style=""border-left-width: 1; border-right-width: 1; border-top: 1px solid #FFFFFF; border-bottom: 1px solid #FFFFFF;width: 51px;font-size :small;"" ><p>" & Format(dset.Tables(0).Rows(j).ItemArray(5), "dd/MM/yyyy") & "</p></td>")
                    wrtr.WriteLine("</tr>")
                    ' One count per item row.
                    i += 1 : Pline += 1
                End If
            Next j
            'add some blank lines after the data is written
            If Pline < 44 Then
                ' The For bounds are fixed on entry, so 44 - Pline + 1 rows are written; e.g. 3
                ' items leave Pline at 16, giving 29 blank rows, and Pline ends at 45.
                For j = Pline To 44
                    wrtr.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    i += 1 : Pline += 1
                Next
            End If
            ' Counts the closing of the item table; from here on the counts no longer trigger page
            ' breaks.
            i += 1 : Pline += 1
            wrtr.WriteLine("</table> ") ' end of Border 
            wrtr.WriteLine("<table> ")
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td  class =""lblHead"">")
            ' Remk from the header row, printed once below the last page's items.
            wrtr.WriteLine("<b>Remarks   : </b> " & dsetM.Tables(0).Rows(0).ItemArray(5) & " ")
            i += 1 : Pline += 1
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td  class =""lblHead"">")
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td  class =""lblHead"">")
            wrtr.WriteLine("<b>Note   : </b> ")
            i += 1 : Pline += 1
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td  class =""lblHead"">")
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td  class =""lblHead"">")
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr>")
            i += 1 : Pline += 1
            wrtr.WriteLine("<tr>")
            wrtr.WriteLine("<td class =""lblHead"">")
            ' Indent By shows the employee name matched on IndBy; the non-breaking spaces push the
            ' signature label to the right on the same line.
            wrtr.WriteLine("<b>Indent By : </b>" & dsetM.Tables(0).Rows(0).ItemArray(4) & " &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            wrtr.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;  <b>Authorised Signature</b>")
            wrtr.WriteLine("</td>")
            wrtr.WriteLine("</tr> ")
            i += 1 : Pline += 1
            ' The printed time comes from ServerDateTime, not from the local clock.
            wrtr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px;font-size :small"" align=""Left"">" & ServerDateTime & "</td> </tr>")
            i += 1 : Pline += 1
            ' Leaves the form's Pline at zero for the next caller.
            i = 0 : Pline = 0
            wrtr.WriteLine("</table>")
            wrtr.WriteLine("</body>")
            wrtr.WriteLine("</html>")
            ' Closing flushes the buffered text to disk before FrmBrowser is shown.
            wrtr.Close()
            ' The same fixed path the writer opened; it is stored before FrmBrowser.Show, so it
            ' holds the new file's path by the time that form is opened.
            iERepoFileName = "C:\Temp1\Indent1.html"
            FrmBrowser.Show()
        End If
        Finally
            ' Releases the file if a query or write throws after the writer was opened; on the
            ' normal paths the writer is already closed, and a second Close on a StreamWriter has
            ' no further effect.
            wrtr.Close()
        End Try

    End Sub
#End Region

End Class
End Namespace
