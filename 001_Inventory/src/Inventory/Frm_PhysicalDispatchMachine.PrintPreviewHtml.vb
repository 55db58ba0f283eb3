' Builds a printable preview of one physical dispatch entry. Three parameterised queries run
' through the form's shared adapter adp and connection cn: dsCname gets the branch company row, ds
' gets the dispatch header row, and dset gets the item lines. The HTML is then streamed into one
' file in two passes that use the same sequence of header, item table, padding, total, signatures
' and footer. The form-level Pline counter sets where an item list breaks and how many blank rows
' come before the total, and it is reset between passes. After the file is closed, its path goes
' into iERepoFileName and FrmBrowser is shown.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the dispatch report and a gate pass copy into one HTML file, then opens it in
    ''' FrmBrowser. Pline counts printed lines so each copy can break and pad its pages; both copies
    ''' follow the same layout.
    ''' </summary>
    Private Sub PrintPreviewHtml()


        ' Declared outside the Try and set to Nothing, so the Finally block can tell whether the
        ' writer was ever created before it closes it.
        Dim iHFile As System.IO.StreamWriter = Nothing
        ' Every step sits inside this Try, from opening the file through the queries to showing
        ' the browser form, so any exception stops all further output.
        Try
            ' j is raised together with Pline at each counted line. Unlike Pline, it is not set
            ' back to 7 at a page break, so it keeps a running count for the whole copy.
            Dim j As Integer = 0
            ' The line count starts from zero for this report.
            Pline = 0
            ' Starts at 1, so the first "Contd..." note on either copy reads page 1.
            Dim pageNo As Integer = 1
            ' Infers Integer from the literal 50. It sizes lineprint here and is added to the item
            ' count when the array is resized below.
            Dim pagemo = 50
            ' A VB upper bound declares indexes 0 to 50, which is 51 elements.
            Dim lineprint(pagemo) As String

            ' Opening the writer replaces any earlier report at this fixed path. C:\Temp1 must
            ' already exist, or the constructor throws and the Catch below shows the error.
            iHFile = New System.IO.StreamWriter("C:\Temp1\DispatchDetail.html")

            ' Nine company columns are selected, but only the first three are printed below:
            ' CmpNme, Add1 and add2. adp is a form-level adapter that is replaced by a new one for
            ' each of the three queries, so each Fill must run before the next assignment.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2," _
            & " city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@BranchNo", cn)
            ' branchno is sent as text, and SQL Server converts it to match CmpNo.
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            ' Reset drops tables left from an earlier run, so Tables(0) is always the result of
            ' the Fill that follows. ds and dset are reset the same way below.
            dsCname.Reset()
            ' Naming the table "Cmpny" does not affect lookups, because every later read goes
            ' through Tables(0).
            adp.Fill(dsCname, "Cmpny")

            ' Header fields come only from the first row of this result, read by index. 0 Series,
            ' 1 PhysicalDispNo, 2 physicalDispDt, 3 DispatchNo, 4 PhysicalDispDt, 5 ItemNo, 6
            ' ItemNmE, 7 TranspoterNm, 8 TruckNo, 9 DriverName, 10 ContactNo, 11 LedNmE, 12
            ' Address1, 13 Address2, 14 City, 15 CdDispatch. Adding or reordering a column shifts
            ' every label below.
            sql = "SELECT TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo, TrnPhysicalDispatch.physicalDispDt," _
            & " TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatch.PhysicalDispDt, MstItm.ItemNo, MstItm.ItemNmE," _
            & " TrnPhysicalDispatch.TranspoterNm, TrnPhysicalDispatch.TruckNo, TrnPhysicalDispatch.DriverName," _
            & " TrnPhysicalDispatch.ContactNo, MstLedger.LedNmE, MstLedger.Address1, MstLedger.Address2,MstLedger.City," _
            & "TrnPhysicalDispatch.CdDispatch " _
            & " FROM TrnPhysicalDispatch INNER JOIN MstItm " _
            & "ON TrnPhysicalDispatch.CdDispatch = MstItm.CdItem INNER JOIN MstLedger ON" _
            & " TrnPhysicalDispatch.CdParty = MstLedger.CdLed WHERE TrnPhysicalDispatch.EntNo = @EntNo AND TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = @BranchNo"

            ' Only rows with IsEditDel 'C' for the current branch are read. The item query below
            ' applies the same filter through its join.
            adp = New SqlClient.SqlDataAdapter(sql, cn)
            ' The entry number is passed as typed in the text box, and the branch number as a
            ' string.
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            ' The same two parameter names are bound again on this adapter's own command.
            ' Parameters are not shared between the three adapters.
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            ds.Reset()
            ' The header query also inner-joins MstItm on CdDispatch and MstLedger on CdParty. An
            ' entry whose dispatch code or party has no match returns no header row even when item
            ' lines exist, and the first Rows(0) read below then throws.
            adp.Fill(ds, "TrnPhysicalDispatch")

            ' Item columns by index: 0 ItemNo, 1 ItemNmE, 2 Unit, 3 ReqQty, 4 Qty, 5 DispStatus, 6
            ' Weight, 7 DrawingNo. The server works out Weight as item weight times dispatched
            ' quantity, e.g. ItWeight 2.5 and Qty 4 give 10. Lines with Qty of zero or less are
            ' left out of both the list and the total.
            adp = New SqlClient.SqlDataAdapter("SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.Qty, " _
             & "TrnPhysicalDispatchL.DispStatus, (MstItm.ItWeight * TrnPhysicalDispatchL.Qty) as Weight, MstItm.DrawingNo " _
             & "FROM TrnPhysicalDispatchL INNER JOIN MstItm " _
            & "ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo" _
            & " WHERE TrnPhysicalDispatchL.EntNo = @EntNo " _
            & "AND TrnPhysicalDispatchL.Qty > 0 AND TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = @BranchNo ", cn)
            ' Each adapter has its own SelectCommand, so both values are bound again here.
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            dset.Reset()
            ' This Fill decides which branch runs. The empty check below looks only at dset, not
            ' at ds or dsCname.
            adp.Fill(dset, "TrnPhysicalDispatchL")

            ' With no item lines, no HTML is written and the browser is not opened.
            If dset.Tables(0).Rows.Count = 0 Then
                ' At this point the StreamWriter has already created or truncated the file. The
                ' Finally block closes it, so an earlier report at the same path is left empty on
                ' disk.
                MsgBox("No Data Found.")
            Else
                ' Rows.Count + pagemo is computed as an Integer and stored as its text. For
                ' example, 12 item lines give "62".
                Dim total As String = dset.Tables(0).Rows.Count + pagemo
                ' The / operator converts total to a Double and returns a Double, so pages holds
                ' the text of a number that may have a decimal part.
                Dim pages As String = total / MaxLine
                Dim nos As String
                Dim strsplit As String
                Dim ipos As Integer
                ' Comparing the String pages with the Integer 1 makes VB convert pages to a Double
                ' first.
                If pages > 1 Then
                    ' strsplit keeps a copy of the text of pages. Mid$ reads from that copy on the
                    ' next lines.
                    strsplit = pages
                    ipos = InStr(".", pages)
                    nos = Mid$(strsplit, 1, ipos.ToString.Length)
                    ' ReDim without Preserve builds a new, empty array. Its size is the 50 base
                    ' lines, one per item, and four more for each page count in nos plus one. For
                    ' example, 12 items with nos "1" give 50 + 12 + 8 = 70 as the upper bound.
                    ReDim lineprint(pagemo + (dset.Tables(0).Rows.Count) + ((CInt(nos) + 1) * 4))
                Else
                    ' When pages is 1 or less, no per-page extra is added. For example, 12 items
                    ' give an upper bound of 62.
                    ReDim lineprint(pagemo + (dset.Tables(0).Rows.Count))
                End If


                ' The document is declared as XHTML 1.0 Transitional. The styles below rely on the
                ' browser form honouring CSS page-break-before when it prints.
                iHFile.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                iHFile.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
                iHFile.WriteLine("<head>")
                iHFile.WriteLine("<title>PHYSICAL DISPATCH REPORT</title>")
                ' The p rule sets 8pt Arial with 1 margins. Every item cell wraps its text in a p,
                ' so this controls the item row height.
                iHFile.WriteLine("<style type  = 'text/css'>")
                iHFile.WriteLine("p{ ")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:8pt;")
                iHFile.WriteLine("margin-top: 1;")
                iHFile.WriteLine("margin-bottom:1;")
                iHFile.WriteLine("}")
                ' h3 is used only for the item table column headings, at 8pt bold.
                iHFile.WriteLine("h3{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:8pt;")
                iHFile.WriteLine("Font-weight : bold;")
                iHFile.WriteLine("}")
                iHFile.WriteLine("h4{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:10pt;")
                iHFile.WriteLine("}")
                iHFile.WriteLine("</style>")
                ' lbl and digit colour the Total Weight label and figure blue. lblHead is used for
                ' every header and signature cell.
                iHFile.WriteLine("<style type  = 'text/css'>")
                iHFile.WriteLine(".lbl{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:8pt; ")
                iHFile.WriteLine("color :Blue ;")
                iHFile.WriteLine("}")
                iHFile.WriteLine(".digit{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:10pt; ")
                iHFile.WriteLine("color :Blue ;")
                iHFile.WriteLine("}")
                iHFile.WriteLine(".Header{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:10pt; ")
                iHFile.WriteLine("}")
                iHFile.WriteLine(".lblHead{")
                iHFile.WriteLine("font-family:Arial;")
                iHFile.WriteLine("font-size:10pt; ")
                iHFile.WriteLine("}")

                ' The pb class sets page-break-before, so each <p class='pb'> starts a new printed
                ' page. The 1pt font keeps the empty paragraph from adding visible height.
                iHFile.WriteLine(".pb  { page-break-before: always;font-size:1pt}")

                iHFile.WriteLine("</style>")
                iHFile.WriteLine("</head>")
                ' All content sits in one body. The two copies are separated only by the pb
                ' paragraphs.
                iHFile.WriteLine("<body>")

                ' This outer table holds the whole first copy. Its rows contain the nested header
                ' table, the item table and the total table, and it is closed only after the
                ' signature row.
                iHFile.WriteLine("<table border='0'  style='font-family: Courier; width: 635px;'>")
                ' Needs a MstCmp row for this branch. Without one, Rows(0) throws and the Catch
                ' reports it.
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
                ' Every visible header row raises both counters by one, so Pline reflects the
                ' printed lines that the 45-line break and the 53-line padding depend on.
                j = j + 1
                Pline = Pline + 1
                ' The second and third company values are printed as they are, each on its own
                ' centred row.
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
                j = j + 1
                Pline = Pline + 1
                ' This title row is what separates the first copy from the gate pass. The gate
                ' pass writes the same row with DISPATCH GATE PASS.
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>PHYSICAL DISPATCH</strong></span></td> </tr>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine(" <tr> ")
                ' This cell holds a nested two-column table. Its 435px and 200px columns pair each
                ' label with a date or a second value.
                iHFile.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")
                iHFile.WriteLine("<table width='713' border='0' cellpadding='0' cellspacing='0' style='width: 635px'> ")
                j = j + 1
                Pline = Pline + 1
                ' Dgatepass is reused for every header in both copies and is recomputed from the
                ' same row each time, so it never changes between them.
                Dim Dgatepass As String
                ' An empty value leaves the date blank. Any other value is shown as day/month/year
                ' with two-digit day and month.
                If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                    Dgatepass = ""
                Else
                    ' The Format overload with an object and a pattern expects a date-typed value
                    ' for this pattern to work.
                    Dgatepass = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                End If
                iHFile.WriteLine("<tr> ")
                ' The number prints as Series, a hyphen, then PhysicalDispNo, e.g. series PD and
                ' number 125 give "PD-125".
                iHFile.WriteLine("<td width='435' align='left' class ='lblHead' style='height: 4px; width: 435px;'>PhysicalDispatch : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")

                ' The date cell follows the entry number in the same row, so the two together
                ' count as one line.
                iHFile.WriteLine("<td width='278' align='left' class ='lblHead'  style='height: 4px; width: 200px;'>Date : " & Dgatepass.ToString & "</td> ")

                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</tr>")
                Dim DispatchDt As String
                ' Index 4 is selected under the same column name as index 2, differing only in
                ' letter case.
                If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                    DispatchDt = ""
                Else
                    DispatchDt = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                End If
                ' The machine row is left out only when both the dispatch date and DispatchNo are
                ' empty. Either one alone still prints the row.
                If DispatchDt = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then

                Else
                    iHFile.WriteLine("<tr>")
                    ' On the first page this line shows DispatchNo (index 3), paired with
                    ' DispatchDt in the next cell.
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'> Machine  No : " & ds.Tables(0).Rows(0).ItemArray(3).ToString & "</td>")

                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Date : " & DispatchDt.ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If


                ' The test checks both ItemNo and ItemNmE, but only the item name is printed.
                If ds.Tables(0).Rows(0).ItemArray(5) = "" And ds.Tables(0).Rows(0).ItemArray(6) = "" Then
                Else
                    ' The equipment row has only one cell, so the 200px column stays empty for
                    ' this line.
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>  EQP   Name : " & ds.Tables(0).Rows(0).ItemArray(6).ToString & " </td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If
                ' The transporter row is printed if either the name or the vehicle number is
                ' present.
                If ds.Tables(0).Rows(0).ItemArray(7) = "" And ds.Tables(0).Rows(0).ItemArray(8) = "" Then
                Else
                    ' VB's And evaluates both sides, so both columns are read even when the first
                    ' is non-empty.
                    iHFile.WriteLine("<tr>")
                    ' Transporter name goes in the left column and vehicle number in the right, as
                    ' one counted line.
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Trans. Name : " & ds.Tables(0).Rows(0).ItemArray(7).ToString & "</td>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Vehicle No : " & ds.Tables(0).Rows(0).ItemArray(8).ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If

                ' The driver row is printed if either the name or the contact number is present.
                If ds.Tables(0).Rows(0).ItemArray(9) = "" And ds.Tables(0).Rows(0).ItemArray(10) = "" Then
                Else
                    iHFile.WriteLine("<tr>")
                    ' Driver name and contact number share one row, filling both columns.
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Driver Name : " & ds.Tables(0).Rows(0).ItemArray(9).ToString & "</td>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Contact No : " & ds.Tables(0).Rows(0).ItemArray(10).ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If
                ' This spacer row is always written and counted in Pline.
                iHFile.WriteLine("<tr>")
                ' colspan 2 stretches the blank cell across both columns of the nested table.
                iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' The party name takes two counted lines: the label, then the name on its own
                ' indented line.
                If ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                Else
                    ' The label row spans both columns, so the name on the next row can start
                    ' under it, indented.
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 635px' colspan ='2'>Party Name : </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                    iHFile.WriteLine("<tr> ")
                    ' The ten nbsp entities on the next line make the indent. Address and city
                    ' rows reuse the same indent, so all of them line up under the party name.
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(11).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If


                ' An empty first address line is replaced by a blank row, so the header keeps the
                ' same line count either way.
                If ds.Tables(0).Rows(0).ItemArray(12) = "" Then

                    ' The blank row stands in for the first address line so the city still lands
                    ' on the same line below.
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                Else
                    ' The first address line is printed with the same indent as the party name.
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style='width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(12).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If

                ' An empty second address line gets no blank row, so the header is one line
                ' shorter in that case.
                If ds.Tables(0).Rows(0).ItemArray(13) <> "" Then
                    ' Nothing is written for an empty second address line, so later rows move up
                    ' one line.
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'   style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(13).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If
                ' An empty city is replaced by a blank row, as with the first address line.
                If ds.Tables(0).Rows(0).ItemArray(14) <> "" Then
                    ' A non-empty city prints with the same indent.
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'   style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(14).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                Else
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If

                ' Closing the nested header table and its outer cell is counted as one more line,
                ' even though no visible text is written.
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</tr>")



                ' The item table starts in its own row of the outer table, below the header block.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td style='width: 635px'>")

                ' cellpadding and cellspacing are zero so the ruled heading and the rows below sit
                ' tight. Row height then comes only from the p and h3 styles.
                iHFile.WriteLine("<table width='635'  cellpadding='0' cellspacing='0' style='width: 635px'>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("<tr>")

                ' The six heading cells define the columns that every item row fills: number,
                ' name, catalogue, unit, quantity and weight.
                iHFile.WriteLine("<td width='30'   style=' width: 30px; border-top: black thin solid; border-bottom: black thin solid; '><h3>#</h3></td>")
                iHFile.WriteLine("<td width='345'   style='width: 345px; border-top: black thin solid; border-bottom: black thin solid; '><h3>&nbsp; ItemName</h3></td>")
                ' The first page heading gives the catalogue column 140 wide. The continuation and
                ' gate pass headings use 100.
                iHFile.WriteLine("<td width='140'   align='Left' style=' border-top: black thin solid; border-bottom: black thin solid;'><h3>CatelogNo.</h3></td>")
                iHFile.WriteLine("<td width='40'   align='center' style=' border-top: black thin solid; border-bottom: black thin solid;'><h3>Unit</h3></td>")
                iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid;'><h3>Qty.</h3></td>")

                iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid;'><h3>Weight</h3></td>")

                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' This increment raises Pline without writing a row. It brings the 45-line break
                ' and the 53-line padding one real row closer.
                j = j + 1
                Pline = Pline + 1
                ' The item loop starts from the Pline count built up by the header. With every
                ' optional row present, Pline is 20 at the first item, so 25 items fit before the
                ' 26th triggers the break. With none of them present it is 13, which allows 32
                ' items.
                Dim total_Weight As Double = 0
                ' The item query has no ORDER BY, so rows print in whatever order the server
                ' returns them.
                For i = 0 To dset.Tables(0).Rows.Count - 1

                    ' This is the only page break in the item list. It fires at any item once 45
                    ' or more lines are already counted. The table is then closed,
                    ' a "Contd..." note and a page break are written, a short header is repeated,
                    ' and that item goes on the new page.
                    If Pline >= 45 Then


                        ' The order of closing tags matters. The item table closes first, then the
                        ' outer cell, row and table, so the page-break paragraph ends up outside
                        ' any table.
                        iHFile.WriteLine("</table>")
                        ' These two lines of nbsp push the "Contd..." note toward the right,
                        ' inside the outer cell that is still open.
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        ' Shows the number of the page just finished, then "Contd...". pageNo goes
                        ' up only after this line.
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(pageNo) & " Contd...")

                        ' These closing tags close the outer cell, row and table opened at the
                        ' start of the copy.
                        iHFile.WriteLine("</td> ")
                        iHFile.WriteLine("</tr> ")
                        iHFile.WriteLine("</table>")
                        ' The item that triggered the break is printed after this paragraph, so it
                        ' starts the new page.
                        iHFile.WriteLine("<p class='pb'>")

                        ' This increment comes just before Pline is set to 7, so only j keeps it.
                        j = j + 1
                        Pline = Pline + 1
                        ' pageNo rises after the note is written, so the next break in either copy
                        ' prints the new value.
                        pageNo = pageNo + 1
                        j = j + 1
                        ' Pline restarts at 7 for the new page and rises with each header line
                        ' written below. The padding loop after the items works from this value.
                        Pline = 7

                        ' The repeated header is shorter than the first one. It has the entry
                        ' number and date, the machine line and the party name, but no
                        ' transporter, driver, spacer or address rows.
                        iHFile.WriteLine("<table width='713' border='0' cellpadding='0' cellspacing='0' style='width: 635px'> ")
                        j = j + 1
                        Pline = Pline + 1
                        ' The date is recomputed from the same header row, so it matches the first
                        ' page.
                        If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                            Dgatepass = ""
                        Else
                            Dgatepass = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                        End If
                        iHFile.WriteLine("<tr> ")
                        iHFile.WriteLine("<td width='435' align='left' class ='lblHead' style='height: 4px; width: 435px;'>PhysicalDispatch : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
                        iHFile.WriteLine("<td width='278' align='left' class ='lblHead'  style='height: 4px; width: 200px;'>Date : " & Dgatepass.ToString & "</td> ")
                        j = j + 1
                        Pline = Pline + 1
                        iHFile.WriteLine("</tr>")


                        ' On the continuation page the machine line shows ItemNo and ItemNmE
                        ' (indexes 5 and 6), not DispatchNo as on the first page.
                        If ds.Tables(0).Rows(0).ItemArray(5) = "" And ds.Tables(0).Rows(0).ItemArray(6) = "" Then
                        Else
                            iHFile.WriteLine("<tr>")
                            ' The machine number cell here prints ItemNo, and the right cell
                            ' prints ItemNmE with no label.
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Machine No : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & " </td>")
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>" & ds.Tables(0).Rows(0).ItemArray(6).ToString & "</td>")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")

                        End If

                        ' The party name keeps its two counted lines on each continuation page.
                        If ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                        Else
                            iHFile.WriteLine("<tr>")
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 635px' colspan ='2'>Party Name : </td>")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")

                            iHFile.WriteLine("<tr> ")
                            iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                            iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                            iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(11).ToString & "</span></td> ")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")
                        End If



                        ' These closing tags close the short header table and the cell and row
                        ' that follow it.
                        iHFile.WriteLine(" </table>")
                        iHFile.WriteLine(" </td>")
                        iHFile.WriteLine(" </tr>")

                        ' A new row and cell are opened for the continued item table.
                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td style='width: 635px'>")

                        ' The continued item table uses the same zero padding and width as the
                        ' first page.
                        iHFile.WriteLine("<table width='635'  cellpadding='0' cellspacing='0' style='width: 635px'>")
                        j = j + 1
                        Pline = Pline + 1
                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td width='30'   style=' width: 30px; border-top: black thin solid; border-bottom: black thin solid; '><h3>#</h3></td>")
                        iHFile.WriteLine("<td width='345'   style='width: 345px; border-top: black thin solid; border-bottom: black thin solid; '><h3>&nbsp; ItemName</h3></td>")
                        ' Unlike the first page, every heading cell on the continuation also sets
                        ' its width in the style.
                        iHFile.WriteLine("<td width='100'   align='Left' style=' border-top: black thin solid; border-bottom: black thin solid; width: 100px; '><h3>Catelog No.</h3></td>")
                        iHFile.WriteLine("<td width='40'   align='center' style=' border-top: black thin solid; border-bottom: black thin solid; width: 40px; '><h3>Unit</h3></td>")
                        iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Qty.</h3></td>")

                        iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Weight</h3></td>")


                        iHFile.WriteLine("</tr>")
                        j = j + 1
                        Pline = Pline + 1

                        ' This is the same uncounted extra line that comes before the first item,
                        ' so the break and padding thresholds stay one row closer here too.
                        j = j + 1
                        Pline = Pline + 1

                        ' The current item i is written inside the break branch, and the Else
                        ' branch is skipped for it. Each item is therefore printed once, whether
                        ' or not a break comes before it.
                        iHFile.WriteLine("<tr>")
                        ' Numbering follows the position in the result, so it carries on across
                        ' the page break.
                        iHFile.WriteLine("<td style=' width: 30px;'><p>" & (i + 1).ToString & "</p></td>")
                        ' The name cell's style width is 385px, while its heading is 345px wide.
                        ' The table's own layout decides the final column widths.
                        iHFile.WriteLine("<td style='width: 385px;'><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                        ' The catalogue column shows DrawingNo (index 7), not ItemNo.
                        iHFile.WriteLine("<td align='center' style='width: 120px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(7) + "</p></td>")
                        ' Unit is printed as stored, right-aligned, with no formatting.
                        iHFile.WriteLine("<td align='right' style='width: 40px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")

                        ' Quantity and weight print with two decimals, e.g. 3 becomes 3.00 and
                        ' 12.5 becomes 12.50.
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4), "0.00") & "</p></td>")
                        ' Weight is the product the server worked out in the item query.
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(6), "0.00") & "</p></td>")

                        iHFile.WriteLine("</tr>")

                        ' With every optional row present, Pline is 16 after this item: 7, plus 1
                        ' for the header table, 1 for the date, 1 for the machine, 2 for the
                        ' party, 1 for the item table, 1 for the headings, 1 extra and 1 for this
                        ' item. The next 29 items then fit before 45, so a continuation page holds
                        ' 30 items.
                        j = j + 1
                        Pline = Pline + 1
                    Else

                        ' The normal branch writes the same six cells as the break branch, so rows
                        ' look the same on every page.
                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td style=' width: 30px;'><p>" & (i + 1).ToString & "</p></td>")
                        ' ItemNmE goes in the name cell, and the catalogue cell gets DrawingNo as
                        ' in the break branch.
                        iHFile.WriteLine("<td style='width: 385px;'><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                        iHFile.WriteLine("<td align='center' style='width: 120px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(7) + "</p></td>")
                        iHFile.WriteLine("<td align='right' style='width: 40px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")

                        ' VB6.Format with "0.00" gives two decimals, as in the break branch.
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4), "0.00") & "</p></td>")
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(6), "0.00") & "</p></td>")

                        iHFile.WriteLine("</tr>")

                        j = j + 1
                        Pline = Pline + 1



                    End If
                    ' Each line's weight is added after it is printed, on both branches, so the
                    ' page break does not change the total. Weights 10 and 7.25 give 17.25.
                    total_Weight += CDbl(dset.Tables(0).Rows(i).ItemArray(6))

                Next


                ' When Pline is already 53 or more, nothing is padded and the total follows the
                ' last item directly.
                If Pline < 53 Then
                    ' The loop bounds are fixed when the loop starts, so it writes 54 - Pline
                    ' empty rows. With Pline at 40 it writes 14 rows and Pline ends at 54. This
                    ' pushes the total and signature rows toward the same spot on the page.
                    For n = Pline To 53
                        ' Each padding row is a single nbsp cell in the item table, counted like
                        ' an item line.
                        iHFile.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")

                        j = j + 1
                        Pline = Pline + 1
                    Next
                End If

                ' This count is added before the item table closes, so the total rows always start
                ' above the padding limit.
                j = j + 1
                Pline = Pline + 1
                ' The item table closes here, followed by the outer cell and row that held it.
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                iHFile.WriteLine("</tr>")

                ' The total sits in its own table, in a new row of the outer table, so its ruled
                ' lines are not part of the item grid.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td style='width: 635px'>")
                ' The total table uses the same 635px width so its right edge lines up with the
                ' Weight column.
                iHFile.WriteLine("<table width='635' cellpadding='0' cellspacing='0' style='width: 635px'>")

                iHFile.WriteLine("<tr>")

                ' The label cell says colspan 4, but the row has only this cell and the figure
                ' cell.
                iHFile.WriteLine("<td align='right' colspan='4' class ='lbl' style='width: 400px; height: 18px; border-top: black thin solid; border-bottom: black thin solid'><b>Total Weight : </b></td>")
                ' The total is formatted from its string form with two decimals, so 17 prints as
                ' 17.00.
                iHFile.WriteLine("<td width='300' align='right' class ='digit' style='width: 300px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid'  >" & VB6.Format(total_Weight.ToString, "0.00") & "</td>")

                ' The total row counts as one line.
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1
                ' This closes the total table and the outer cell and row that hold it.
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                iHFile.WriteLine("</tr>")

                ' The closing of the total block is counted as another line.
                j = j + 1
                Pline = Pline + 1

                ' Two blank rows leave space for signing above the ruled signature line.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td class ='lblHead' style='width: 635px'>&nbsp</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td class ='lblHead' style='width: 635px'>&nbsp</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                iHFile.WriteLine("<tr>")
                ' The four role labels are spaced apart by runs of nbsp, and the bottom border
                ' draws one line under all of them.
                iHFile.WriteLine("<td class ='lblHead' style='height: 18px; border-bottom:black thin solid ; width: 635px;' align='left' >&nbsp;&nbsp;(Prepaired By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; (Checked By)&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;  &nbsp;  &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Security)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Authorised Sign.)&nbsp;&nbsp;</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' This closes the outer table. The footer line after it is outside every table.
                iHFile.WriteLine("</table>")
                ' ServerDateTime is written as is in the footer of each copy.
                iHFile.WriteLine("<Center>Print-Out Date Time : " & ServerDateTime & "</Center>")
                ' The line counters and the total are cleared so the gate pass gets a fresh line
                ' count and its own total. pageNo is not cleared, so the gate pass "Contd..."
                ' numbers continue from the first copy.
                j = 0
                Pline = 0
                ' Resetting total_Weight makes the gate pass loop sum the weights from zero.
                total_Weight = 0


                ' Forces the gate pass onto a new sheet.
                iHFile.WriteLine("<p class='pb'>")


                ' The gate pass opens its own outer table, which follows the same nesting as the
                ' first copy.
                iHFile.WriteLine("<table border='0'  style='font-family: Courier; width: 635px;'>")
                ' The company header reads the same dsCname row again, so both copies show the
                ' same branch details.
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
                j = j + 1
                Pline = Pline + 1
                ' Second copy, titled as a gate pass. The blocks below mirror the first copy line
                ' for line, so a layout change in one has to be made in the other as well.
                iHFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>DISPATCH GATE PASS</strong></span></td> </tr>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine(" <tr> ")
                iHFile.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")
                ' The gate pass header table repeats the first copy's two-column layout.
                iHFile.WriteLine("<table width='713' border='0' cellpadding='0' cellspacing='0' style='width: 635px'> ")
                j = j + 1
                Pline = Pline + 1
                ' Same date handling as the first copy. An empty value prints a blank date.
                If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                    Dgatepass = ""
                Else
                    Dgatepass = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                End If
                iHFile.WriteLine("<tr> ")
                iHFile.WriteLine("<td width='435' align='left' class ='lblHead' style='height: 4px; width: 435px;'>PhysicalDispatch : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")

                iHFile.WriteLine("<td width='278' align='left' class ='lblHead'  style='height: 4px; width: 200px;'>Date : " & Dgatepass.ToString & "</td> ")

                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</tr>")
                ' The machine-line date is taken from index 4, as on the first copy.
                If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                    DispatchDt = ""
                Else
                    DispatchDt = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                End If
                ' And evaluates both sides here too, and the row is left out only when both values
                ' are empty.
                If DispatchDt = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then

                Else
                    ' Like the first copy, this prints DispatchNo as the machine number.
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Machine  No : " & ds.Tables(0).Rows(0).ItemArray(3).ToString & "</td>")

                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Date : " & DispatchDt.ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If


                ' Only ItemNmE is printed, as on the first copy.
                If ds.Tables(0).Rows(0).ItemArray(5) = "" And ds.Tables(0).Rows(0).ItemArray(6) = "" Then
                Else
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>EQP   Name : " & ds.Tables(0).Rows(0).ItemArray(6).ToString & " </td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If
                ' The transporter row prints when either value is present.
                If ds.Tables(0).Rows(0).ItemArray(7) = "" And ds.Tables(0).Rows(0).ItemArray(8) = "" Then
                Else
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Trans. Name : " & ds.Tables(0).Rows(0).ItemArray(7).ToString & "</td>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Vehicle No : " & ds.Tables(0).Rows(0).ItemArray(8).ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If

                ' The driver row prints when either value is present.
                If ds.Tables(0).Rows(0).ItemArray(9) = "" And ds.Tables(0).Rows(0).ItemArray(10) = "" Then
                Else
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Driver Name : " & ds.Tables(0).Rows(0).ItemArray(9).ToString & "</td>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>Contact No : " & ds.Tables(0).Rows(0).ItemArray(10).ToString & "</td>")

                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If
                ' The spacer row is always counted, as on the first copy.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' The party label and the name each add a counted line.
                If ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                Else
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 635px' colspan ='2'>Party Name : </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(11).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If


                ' An empty first address line still takes one counted blank row.
                If ds.Tables(0).Rows(0).ItemArray(12) = "" Then

                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                Else
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style='width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(12).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If


                ' An empty second address line adds no row here either.
                If ds.Tables(0).Rows(0).ItemArray(13) <> "" Then
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'   style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(13).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                End If

                If ds.Tables(0).Rows(0).ItemArray(14) <> "" Then
                    iHFile.WriteLine("<tr> ")
                    iHFile.WriteLine("<td class ='lblHead' colspan ='2'   style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                    iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                    iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(14).ToString & "</span></td> ")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")
                Else
                    ' This blank row keeps the gate pass header the same height as the first
                    ' copy's.
                    iHFile.WriteLine("<tr>")
                    iHFile.WriteLine("<td colspan='2'>&nbsp; </td>")
                    j = j + 1
                    Pline = Pline + 1
                    iHFile.WriteLine("</tr>")

                End If

                ' The nested header table is closed and counted as one line.
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</tr>")



                ' The gate pass item table starts in a new row of its outer table.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td style='width: 635px'>")

                ' These are the same table settings as the first copy's item table.
                iHFile.WriteLine("<table width='635'  cellpadding='0' cellspacing='0' style='width: 635px'>")
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("<tr>")

                iHFile.WriteLine("<td width='30'   style=' width: 30px; border-top: black thin solid; border-bottom: black thin solid; '><h3>#</h3></td>")
                iHFile.WriteLine("<td width='345'   style='width: 345px; border-top: black thin solid; border-bottom: black thin solid; '><h3>&nbsp; ItemName</h3></td>")
                ' The gate pass first-page heading uses the 100px catalogue width of the
                ' continuation headings, not the first copy's 140.
                iHFile.WriteLine("<td width='100'   align='Left' style=' border-top: black thin solid; border-bottom: black thin solid; width: 100px; '><h3>CatelogNo.</h3></td>")
                iHFile.WriteLine("<td width='40'   align='center' style=' border-top: black thin solid; border-bottom: black thin solid; width: 40px; '><h3>Unit</h3></td>")
                iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Qty.</h3></td>")

                iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Weight</h3></td>")

                iHFile.WriteLine("</tr>")
                ' The heading row is counted as one line.
                j = j + 1
                Pline = Pline + 1

                ' This is the same uncounted extra line as in the first copy, so the gate pass
                ' breaks after the same number of items.
                j = j + 1
                Pline = Pline + 1
                ' Same page break rule as the first copy. Here Pline starts from the count
                ' built up by the gate pass header.
                For i = 0 To dset.Tables(0).Rows.Count - 1
                    ' The gate pass prints the same header rows as the first copy, so it breaks
                    ' after the same number of items.
                    If Pline >= 45 Then

                        iHFile.WriteLine("</table>")
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        ' pageNo was not reset, so this note carries on from the last value
                        ' reached in the first copy.
                        iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(pageNo) & " Contd...")

                        iHFile.WriteLine("</td> ")
                        iHFile.WriteLine("</tr> ")
                        iHFile.WriteLine("</table>")
                        iHFile.WriteLine("<p class='pb'>")

                        j = j + 1
                        Pline = Pline + 1
                        ' The gate pass page number keeps rising from that shared count.
                        pageNo = pageNo + 1
                        j = j + 1
                        ' The continuation page count restarts at 7, as in the first copy.
                        Pline = 7

                        ' The continuation header table on the gate pass matches the first copy's
                        ' shortened header.
                        iHFile.WriteLine("<table width='713' border='0' cellpadding='0' cellspacing='0' style='width: 635px'> ")
                        j = j + 1
                        Pline = Pline + 1
                        If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                            Dgatepass = ""
                        Else
                            Dgatepass = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                        End If
                        iHFile.WriteLine("<tr> ")
                        iHFile.WriteLine("<td width='435' align='left' class ='lblHead' style='height: 4px; width: 435px;'>PhysicalDispatch : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
                        iHFile.WriteLine("<td width='278' align='left' class ='lblHead'  style='height: 4px; width: 200px;'>Date : " & Dgatepass.ToString & "</td> ")
                        j = j + 1
                        Pline = Pline + 1
                        iHFile.WriteLine("</tr>")


                        ' The machine line shows ItemNo and ItemNmE here too.
                        If ds.Tables(0).Rows(0).ItemArray(5) = "" And ds.Tables(0).Rows(0).ItemArray(6) = "" Then
                        Else
                            iHFile.WriteLine("<tr>")
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 435px'>Machine No : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & " </td>")
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 200px'>" & ds.Tables(0).Rows(0).ItemArray(6).ToString & "</td>")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")

                        End If

                        ' The party name is repeated on the gate pass continuation page as well.
                        If ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                        Else
                            iHFile.WriteLine("<tr>")
                            iHFile.WriteLine("<td class ='lblHead' align='left' style='width: 635px' colspan ='2'>Party Name : </td>")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")

                            iHFile.WriteLine("<tr> ")
                            iHFile.WriteLine("<td class ='lblHead' colspan ='2'  style=' width: 635px;'>  <span class='lblHead' style='width: 635px'>")
                            iHFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp;")
                            iHFile.WriteLine("" & ds.Tables(0).Rows(0).ItemArray(11).ToString & "</span></td> ")
                            j = j + 1
                            Pline = Pline + 1
                            iHFile.WriteLine("</tr>")
                        End If



                        ' These closing tags close the short header and its cell and row.
                        iHFile.WriteLine(" </table>")
                        iHFile.WriteLine(" </td>")
                        iHFile.WriteLine(" </tr>")

                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td style='width: 635px'>")

                        ' The gate pass continued item table is opened here.
                        iHFile.WriteLine("<table width='635'  cellpadding='0' cellspacing='0' style='width: 635px'>")
                        j = j + 1
                        Pline = Pline + 1
                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td width='30'   style=' width: 30px; border-top: black thin solid; border-bottom: black thin solid; '><h3>#</h3></td>")
                        iHFile.WriteLine("<td width='345'   style='width: 345px; border-top: black thin solid; border-bottom: black thin solid; '><h3>&nbsp; ItemName</h3></td>")
                        ' The continuation heading widths match the first copy's continuation.
                        iHFile.WriteLine("<td width='100'   align='Left' style=' border-top: black thin solid; border-bottom: black thin solid; width: 100px; '><h3>Catelog No.</h3></td>")
                        iHFile.WriteLine("<td width='40'   align='center' style=' border-top: black thin solid; border-bottom: black thin solid; width: 40px; '><h3>Unit</h3></td>")
                        iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Qty.</h3></td>")

                        iHFile.WriteLine("<td width='60'   align='right' style=' border-top: black thin solid; border-bottom: black thin solid; width: 60px; '><h3>Weight</h3></td>")


                        iHFile.WriteLine("</tr>")
                        j = j + 1
                        Pline = Pline + 1

                        ' The same uncounted extra line appears before the continued items.
                        j = j + 1
                        Pline = Pline + 1

                        ' This prints the item that triggered the break, which prevents it from
                        ' being skipped.
                        iHFile.WriteLine("<tr>")
                        ' Item numbers restart at 1 on the gate pass because i restarts in this
                        ' loop.
                        iHFile.WriteLine("<td style=' width: 30px;'><p>" & (i + 1).ToString & "</p></td>")
                        iHFile.WriteLine("<td style='width: 385px;'><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                        iHFile.WriteLine("<td align='center' style='width: 120px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(7) + "</p></td>")
                        iHFile.WriteLine("<td align='right' style='width: 40px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")

                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4), "0.00") & "</p></td>")
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(6), "0.00") & "</p></td>")

                        iHFile.WriteLine("</tr>")

                        j = j + 1
                        Pline = Pline + 1


                    Else

                        ' The normal row matches the break row's cells.
                        iHFile.WriteLine("<tr>")
                        iHFile.WriteLine("<td style=' width: 30px;'><p>" & (i + 1).ToString & "</p></td>")
                        iHFile.WriteLine("<td style='width: 385px;'><p>" + dset.Tables(0).Rows(i).ItemArray(1) + "</p></td>")
                        iHFile.WriteLine("<td align='center' style='width: 120px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(7) + "</p></td>")
                        iHFile.WriteLine("<td align='right' style='width: 40px; ' ><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")

                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4), "0.00") & "</p></td>")
                        iHFile.WriteLine("<td align='right' style=' width: 60px;'><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(6), "0.00") & "</p></td>")

                        iHFile.WriteLine("</tr>")

                        j = j + 1
                        Pline = Pline + 1

                    End If
                    ' The total is rebuilt from zero for the gate pass, using the same per-line
                    ' weights.
                    total_Weight += CDbl(dset.Tables(0).Rows(i).ItemArray(6))
                Next
                ' The padding works as in the first copy. For example, 10 items with every header
                ' row give Pline 30 here, so 24 blank rows are written and Pline ends at 54.
                If Pline < 53 Then
                    ' The upper bound 53 is fixed when the loop starts, so raising Pline inside
                    ' does not shorten the loop.
                    For n = Pline To 53
                        iHFile.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                        j = j + 1
                        Pline = Pline + 1
                    Next
                End If

                ' This is counted before the item table closes, as in the first copy.
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                iHFile.WriteLine("</tr>")

                ' The total block opens in a new outer row.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td style='width: 635px'>")
                iHFile.WriteLine("<table width='635' cellpadding='0' cellspacing='0' style='width: 635px'>")

                iHFile.WriteLine("<tr>")

                ' The label cell declares colspan 4, as on the first copy.
                iHFile.WriteLine("<td align='right' colspan='4' class ='lbl' style='width: 400px; height: 18px; border-top: black thin solid; border-bottom: black thin solid'><b>Total Weight : </b></td>")
                ' The figure is formatted to two decimals from the text of the Double.
                iHFile.WriteLine("<td width='300' align='right' class ='digit' style='width: 300px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid'  >" & VB6.Format(total_Weight.ToString, "0.00") & "</td>")

                iHFile.WriteLine("</tr>")
                ' The total row counts as one line.
                j = j + 1
                Pline = Pline + 1
                iHFile.WriteLine("</table>")
                iHFile.WriteLine("</td>")
                iHFile.WriteLine("</tr>")

                j = j + 1
                Pline = Pline + 1

                ' Two blank rows come before the signature line, as on the first copy.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td class ='lblHead' style='width: 635px'>&nbsp</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td class ='lblHead' style='width: 635px'>&nbsp</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' The signature row repeats the same four labels.
                iHFile.WriteLine("<tr>")
                iHFile.WriteLine("<td class ='lblHead' style='height: 18px; border-bottom:black thin solid ; width: 635px;' align='left' >&nbsp;&nbsp;(Prepaired By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; (Checked By)&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;  &nbsp;  &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Security)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Authorised Sign.)&nbsp;&nbsp;</td>")
                iHFile.WriteLine("</tr>")
                j = j + 1
                Pline = Pline + 1

                ' This closes the gate pass outer table.
                iHFile.WriteLine("</table>")
                ' The footer time is the same ServerDateTime value used on the first copy.
                iHFile.WriteLine("<Center>Print-Out Date Time : " & ServerDateTime & "</Center>")


                ' The document is closed only after both copies have been written.
                iHFile.WriteLine("</body>")
                iHFile.WriteLine("</html>")
                ' The counters are zeroed after writing, so they do not carry values into anything
                ' else that reads Pline.
                j = 0
                Pline = 0


                ' Close flushes and releases the file, so it is complete on disk before it is
                ' shown.
                iHFile.Close()
                ' iERepoFileName holds the path of the finished file when FrmBrowser is shown.
                iERepoFileName = "C:\Temp1\DispatchDetail.html"
                ' Show does not wait for the form, so this method returns while the browser form
                ' stays open.
                FrmBrowser.Show()

            End If


        Catch ex As Exception
            ' Any failure ends the method here: a missing folder, a database error, or a missing
            ' company or dispatch row. The message shows the full exception text, and no report is
            ' opened.
            MsgBox(ex.ToString)
        Finally
            ' This covers the early "No Data Found" exit and the exception path. On the normal
            ' path the writer is already closed, and a second Close has no effect.
            If iHFile IsNot Nothing Then iHFile.Close()
        End Try

    End Sub


End Class
End Namespace
